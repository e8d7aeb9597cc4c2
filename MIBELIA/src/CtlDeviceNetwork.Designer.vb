<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDeviceNetwork
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GrpNetwork = New System.Windows.Forms.GroupBox()
        Me.ChkPPPoE = New System.Windows.Forms.CheckBox()
        Me.ChkDHCP = New System.Windows.Forms.CheckBox()
        Me.CTxtPPPoEPassword = New MireRen.CtlTextBox()
        Me.CTxtDevPort = New MireRen.CtlTextBox()
        Me.CTxtDevPreferredDNS = New MireRen.CtlTextBox()
        Me.CTxtPPPoEUserID = New MireRen.CtlTextBox()
        Me.CTxtHTTPPort = New MireRen.CtlTextBox()
        Me.CTxtDevSubnetMask = New MireRen.CtlTextBox()
        Me.CTxtAlarmPort = New MireRen.CtlTextBox()
        Me.CTxtDevDefaultGateway = New MireRen.CtlTextBox()
        Me.CTxtAlarmIPAddress = New MireRen.CtlTextBox()
        Me.CTxtDevIPv4Address = New MireRen.CtlTextBox()
        Me.TabNetwork = New System.Windows.Forms.TabControl()
        Me.TpTCPIP = New System.Windows.Forms.TabPage()
        Me.TpPort = New System.Windows.Forms.TabPage()
        Me.CCboAutoNegotiation = New MireRen.CtlComboBox()
        Me.CChkDHCP = New MireRen.CtlCheckBox()
        Me.CTxtIPv4Address = New MireRen.CtlTextBox()
        Me.CTxtIPv4SubnetMask = New MireRen.CtlTextBox()
        Me.CTxtIPv4DefaultGateway = New MireRen.CtlTextBox()
        Me.CCboIPv6AcceptRouterAdvert = New MireRen.CtlComboBox()
        Me.CTxtIPv6DefaultGateway = New MireRen.CtlTextBox()
        Me.CTxtIPv6SubnetMask = New MireRen.CtlTextBox()
        Me.CTxtIPv6Address = New MireRen.CtlTextBox()
        Me.CTxtHwAddress = New MireRen.CtlTextBox()
        Me.CTxtMTU = New MireRen.CtlTextBox()
        Me.CTxtDNS0 = New MireRen.CtlTextBox()
        Me.CTxtDNS1 = New MireRen.CtlTextBox()
        Me.CTxtPortHTTP = New MireRen.CtlTextBox()
        Me.CTxtPortRTSP = New MireRen.CtlTextBox()
        Me.CTxtPortHTTPS = New MireRen.CtlTextBox()
        Me.CTxtPortService = New MireRen.CtlTextBox()
        Me.GrpNetwork.SuspendLayout()
        Me.TabNetwork.SuspendLayout()
        Me.TpTCPIP.SuspendLayout()
        Me.TpPort.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpNetwork
        '
        Me.GrpNetwork.Controls.Add(Me.ChkPPPoE)
        Me.GrpNetwork.Controls.Add(Me.ChkDHCP)
        Me.GrpNetwork.Controls.Add(Me.CTxtPPPoEPassword)
        Me.GrpNetwork.Controls.Add(Me.CTxtDevPort)
        Me.GrpNetwork.Controls.Add(Me.CTxtDevPreferredDNS)
        Me.GrpNetwork.Controls.Add(Me.CTxtPPPoEUserID)
        Me.GrpNetwork.Controls.Add(Me.CTxtHTTPPort)
        Me.GrpNetwork.Controls.Add(Me.CTxtDevSubnetMask)
        Me.GrpNetwork.Controls.Add(Me.CTxtAlarmPort)
        Me.GrpNetwork.Controls.Add(Me.CTxtDevDefaultGateway)
        Me.GrpNetwork.Controls.Add(Me.CTxtAlarmIPAddress)
        Me.GrpNetwork.Controls.Add(Me.CTxtDevIPv4Address)
        Me.GrpNetwork.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GrpNetwork.Location = New System.Drawing.Point(0, 375)
        Me.GrpNetwork.Name = "GrpNetwork"
        Me.GrpNetwork.Size = New System.Drawing.Size(528, 134)
        Me.GrpNetwork.TabIndex = 2
        Me.GrpNetwork.TabStop = False
        Me.GrpNetwork.Visible = False
        '
        'ChkPPPoE
        '
        Me.ChkPPPoE.AutoSize = True
        Me.ChkPPPoE.Location = New System.Drawing.Point(344, 52)
        Me.ChkPPPoE.Name = "ChkPPPoE"
        Me.ChkPPPoE.Size = New System.Drawing.Size(126, 16)
        Me.ChkPPPoE.TabIndex = 46
        Me.ChkPPPoE.Text = "是否启用PPPoE拨号"
        Me.ChkPPPoE.UseVisualStyleBackColor = True
        '
        'ChkDHCP
        '
        Me.ChkDHCP.AutoSize = True
        Me.ChkDHCP.Location = New System.Drawing.Point(344, 24)
        Me.ChkDHCP.Name = "ChkDHCP"
        Me.ChkDHCP.Size = New System.Drawing.Size(156, 16)
        Me.ChkDHCP.TabIndex = 46
        Me.ChkDHCP.Text = "是否启用DHCP自动获取IP"
        Me.ChkDHCP.UseVisualStyleBackColor = True
        '
        'CTxtPPPoEPassword
        '
        Me.CTxtPPPoEPassword.AcceptsReturn = False
        Me.CTxtPPPoEPassword.AcceptsTab = False
        Me.CTxtPPPoEPassword.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPPPoEPassword.CaptionL = "PPPoE密码"
        Me.CTxtPPPoEPassword.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPPPoEPassword.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPPPoEPassword.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPPPoEPassword.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPPPoEPassword.CaptionLWidth = 60
        Me.CTxtPPPoEPassword.CaptionR = "Label2"
        Me.CTxtPPPoEPassword.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPPPoEPassword.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPPPoEPassword.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPPPoEPassword.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPPPoEPassword.CaptionRWidth = 0
        Me.CTxtPPPoEPassword.Decimals = 2
        Me.CTxtPPPoEPassword.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPPPoEPassword.HighlightFocused = False
        Me.CTxtPPPoEPassword.IsReadOnly = True
        Me.CTxtPPPoEPassword.Location = New System.Drawing.Point(343, 101)
        Me.CTxtPPPoEPassword.MaxLength = 32767
        Me.CTxtPPPoEPassword.Multiline = False
        Me.CTxtPPPoEPassword.Name = "CTxtPPPoEPassword"
        Me.CTxtPPPoEPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPPPoEPassword.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPPPoEPassword.SelectionLength = CType(0, Long)
        Me.CTxtPPPoEPassword.SelectionStart = CType(0, Long)
        Me.CTxtPPPoEPassword.Size = New System.Drawing.Size(163, 21)
        Me.CTxtPPPoEPassword.TabIndex = 45
        Me.CTxtPPPoEPassword.Tag1 = Nothing
        Me.CTxtPPPoEPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPPPoEPassword.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPPPoEPassword.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtPPPoEPassword.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPPPoEPassword.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtPPPoEPassword.Tooltip = ""
        Me.CTxtPPPoEPassword.UseSystemPasswordChar = False
        '
        'CTxtDevPort
        '
        Me.CTxtDevPort.AcceptsReturn = False
        Me.CTxtDevPort.AcceptsTab = False
        Me.CTxtDevPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevPort.CaptionL = "设备端口号"
        Me.CTxtDevPort.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevPort.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevPort.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevPort.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevPort.CaptionLWidth = 60
        Me.CTxtDevPort.CaptionR = "Label2"
        Me.CTxtDevPort.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevPort.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevPort.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevPort.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevPort.CaptionRWidth = 0
        Me.CTxtDevPort.Decimals = 2
        Me.CTxtDevPort.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevPort.HighlightFocused = False
        Me.CTxtDevPort.IsReadOnly = False
        Me.CTxtDevPort.Location = New System.Drawing.Point(174, 101)
        Me.CTxtDevPort.MaxLength = 32767
        Me.CTxtDevPort.Multiline = False
        Me.CTxtDevPort.Name = "CTxtDevPort"
        Me.CTxtDevPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevPort.SelectionLength = CType(0, Long)
        Me.CTxtDevPort.SelectionStart = CType(0, Long)
        Me.CTxtDevPort.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevPort.TabIndex = 45
        Me.CTxtDevPort.Tag1 = Nothing
        Me.CTxtDevPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevPort.TextBackColor = System.Drawing.Color.White
        Me.CTxtDevPort.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevPort.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevPort.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtDevPort.Tooltip = ""
        Me.CTxtDevPort.UseSystemPasswordChar = False
        '
        'CTxtDevPreferredDNS
        '
        Me.CTxtDevPreferredDNS.AcceptsReturn = False
        Me.CTxtDevPreferredDNS.AcceptsTab = False
        Me.CTxtDevPreferredDNS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevPreferredDNS.CaptionL = "首选DNS"
        Me.CTxtDevPreferredDNS.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevPreferredDNS.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevPreferredDNS.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevPreferredDNS.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevPreferredDNS.CaptionLWidth = 60
        Me.CTxtDevPreferredDNS.CaptionR = "Label2"
        Me.CTxtDevPreferredDNS.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevPreferredDNS.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevPreferredDNS.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevPreferredDNS.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevPreferredDNS.CaptionRWidth = 0
        Me.CTxtDevPreferredDNS.Decimals = 2
        Me.CTxtDevPreferredDNS.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevPreferredDNS.HighlightFocused = False
        Me.CTxtDevPreferredDNS.IsReadOnly = False
        Me.CTxtDevPreferredDNS.Location = New System.Drawing.Point(7, 101)
        Me.CTxtDevPreferredDNS.MaxLength = 32767
        Me.CTxtDevPreferredDNS.Multiline = False
        Me.CTxtDevPreferredDNS.Name = "CTxtDevPreferredDNS"
        Me.CTxtDevPreferredDNS.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevPreferredDNS.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevPreferredDNS.SelectionLength = CType(0, Long)
        Me.CTxtDevPreferredDNS.SelectionStart = CType(0, Long)
        Me.CTxtDevPreferredDNS.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevPreferredDNS.TabIndex = 45
        Me.CTxtDevPreferredDNS.Tag1 = Nothing
        Me.CTxtDevPreferredDNS.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevPreferredDNS.TextBackColor = System.Drawing.Color.White
        Me.CTxtDevPreferredDNS.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevPreferredDNS.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevPreferredDNS.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtDevPreferredDNS.Tooltip = ""
        Me.CTxtDevPreferredDNS.UseSystemPasswordChar = False
        '
        'CTxtPPPoEUserID
        '
        Me.CTxtPPPoEUserID.AcceptsReturn = False
        Me.CTxtPPPoEUserID.AcceptsTab = False
        Me.CTxtPPPoEUserID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPPPoEUserID.CaptionL = "PPPoE账号"
        Me.CTxtPPPoEUserID.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPPPoEUserID.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPPPoEUserID.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPPPoEUserID.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPPPoEUserID.CaptionLWidth = 60
        Me.CTxtPPPoEUserID.CaptionR = "Label2"
        Me.CTxtPPPoEUserID.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPPPoEUserID.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPPPoEUserID.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPPPoEUserID.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPPPoEUserID.CaptionRWidth = 0
        Me.CTxtPPPoEUserID.Decimals = 2
        Me.CTxtPPPoEUserID.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPPPoEUserID.HighlightFocused = False
        Me.CTxtPPPoEUserID.IsReadOnly = True
        Me.CTxtPPPoEUserID.Location = New System.Drawing.Point(343, 74)
        Me.CTxtPPPoEUserID.MaxLength = 32767
        Me.CTxtPPPoEUserID.Multiline = False
        Me.CTxtPPPoEUserID.Name = "CTxtPPPoEUserID"
        Me.CTxtPPPoEUserID.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPPPoEUserID.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPPPoEUserID.SelectionLength = CType(0, Long)
        Me.CTxtPPPoEUserID.SelectionStart = CType(0, Long)
        Me.CTxtPPPoEUserID.Size = New System.Drawing.Size(163, 21)
        Me.CTxtPPPoEUserID.TabIndex = 45
        Me.CTxtPPPoEUserID.Tag1 = Nothing
        Me.CTxtPPPoEUserID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPPPoEUserID.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPPPoEUserID.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtPPPoEUserID.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPPPoEUserID.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtPPPoEUserID.Tooltip = ""
        Me.CTxtPPPoEUserID.UseSystemPasswordChar = False
        '
        'CTxtHTTPPort
        '
        Me.CTxtHTTPPort.AcceptsReturn = False
        Me.CTxtHTTPPort.AcceptsTab = False
        Me.CTxtHTTPPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHTTPPort.CaptionL = "HTTP端口"
        Me.CTxtHTTPPort.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHTTPPort.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHTTPPort.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHTTPPort.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHTTPPort.CaptionLWidth = 60
        Me.CTxtHTTPPort.CaptionR = "Label2"
        Me.CTxtHTTPPort.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHTTPPort.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHTTPPort.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHTTPPort.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHTTPPort.CaptionRWidth = 0
        Me.CTxtHTTPPort.Decimals = 2
        Me.CTxtHTTPPort.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHTTPPort.HighlightFocused = False
        Me.CTxtHTTPPort.IsReadOnly = False
        Me.CTxtHTTPPort.Location = New System.Drawing.Point(174, 74)
        Me.CTxtHTTPPort.MaxLength = 32767
        Me.CTxtHTTPPort.Multiline = False
        Me.CTxtHTTPPort.Name = "CTxtHTTPPort"
        Me.CTxtHTTPPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHTTPPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHTTPPort.SelectionLength = CType(0, Long)
        Me.CTxtHTTPPort.SelectionStart = CType(0, Long)
        Me.CTxtHTTPPort.Size = New System.Drawing.Size(163, 21)
        Me.CTxtHTTPPort.TabIndex = 45
        Me.CTxtHTTPPort.Tag1 = Nothing
        Me.CTxtHTTPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHTTPPort.TextBackColor = System.Drawing.Color.White
        Me.CTxtHTTPPort.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtHTTPPort.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHTTPPort.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtHTTPPort.Tooltip = ""
        Me.CTxtHTTPPort.UseSystemPasswordChar = False
        '
        'CTxtDevSubnetMask
        '
        Me.CTxtDevSubnetMask.AcceptsReturn = False
        Me.CTxtDevSubnetMask.AcceptsTab = False
        Me.CTxtDevSubnetMask.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevSubnetMask.CaptionL = "子网掩码"
        Me.CTxtDevSubnetMask.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevSubnetMask.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevSubnetMask.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevSubnetMask.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevSubnetMask.CaptionLWidth = 60
        Me.CTxtDevSubnetMask.CaptionR = "Label2"
        Me.CTxtDevSubnetMask.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevSubnetMask.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevSubnetMask.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevSubnetMask.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevSubnetMask.CaptionRWidth = 0
        Me.CTxtDevSubnetMask.Decimals = 2
        Me.CTxtDevSubnetMask.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevSubnetMask.HighlightFocused = False
        Me.CTxtDevSubnetMask.IsReadOnly = False
        Me.CTxtDevSubnetMask.Location = New System.Drawing.Point(7, 74)
        Me.CTxtDevSubnetMask.MaxLength = 32767
        Me.CTxtDevSubnetMask.Multiline = False
        Me.CTxtDevSubnetMask.Name = "CTxtDevSubnetMask"
        Me.CTxtDevSubnetMask.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevSubnetMask.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevSubnetMask.SelectionLength = CType(0, Long)
        Me.CTxtDevSubnetMask.SelectionStart = CType(0, Long)
        Me.CTxtDevSubnetMask.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevSubnetMask.TabIndex = 45
        Me.CTxtDevSubnetMask.Tag1 = Nothing
        Me.CTxtDevSubnetMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevSubnetMask.TextBackColor = System.Drawing.Color.White
        Me.CTxtDevSubnetMask.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevSubnetMask.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevSubnetMask.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtDevSubnetMask.Tooltip = ""
        Me.CTxtDevSubnetMask.UseSystemPasswordChar = False
        '
        'CTxtAlarmPort
        '
        Me.CTxtAlarmPort.AcceptsReturn = False
        Me.CTxtAlarmPort.AcceptsTab = False
        Me.CTxtAlarmPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtAlarmPort.CaptionL = "报警端口"
        Me.CTxtAlarmPort.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtAlarmPort.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAlarmPort.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAlarmPort.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAlarmPort.CaptionLWidth = 60
        Me.CTxtAlarmPort.CaptionR = "Label2"
        Me.CTxtAlarmPort.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtAlarmPort.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAlarmPort.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAlarmPort.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAlarmPort.CaptionRWidth = 0
        Me.CTxtAlarmPort.Decimals = 2
        Me.CTxtAlarmPort.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAlarmPort.HighlightFocused = False
        Me.CTxtAlarmPort.IsReadOnly = False
        Me.CTxtAlarmPort.Location = New System.Drawing.Point(174, 47)
        Me.CTxtAlarmPort.MaxLength = 32767
        Me.CTxtAlarmPort.Multiline = False
        Me.CTxtAlarmPort.Name = "CTxtAlarmPort"
        Me.CTxtAlarmPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtAlarmPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtAlarmPort.SelectionLength = CType(0, Long)
        Me.CTxtAlarmPort.SelectionStart = CType(0, Long)
        Me.CTxtAlarmPort.Size = New System.Drawing.Size(163, 21)
        Me.CTxtAlarmPort.TabIndex = 45
        Me.CTxtAlarmPort.Tag1 = Nothing
        Me.CTxtAlarmPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtAlarmPort.TextBackColor = System.Drawing.Color.White
        Me.CTxtAlarmPort.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtAlarmPort.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtAlarmPort.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtAlarmPort.Tooltip = ""
        Me.CTxtAlarmPort.UseSystemPasswordChar = False
        '
        'CTxtDevDefaultGateway
        '
        Me.CTxtDevDefaultGateway.AcceptsReturn = False
        Me.CTxtDevDefaultGateway.AcceptsTab = False
        Me.CTxtDevDefaultGateway.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevDefaultGateway.CaptionL = "默认网关"
        Me.CTxtDevDefaultGateway.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevDefaultGateway.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevDefaultGateway.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevDefaultGateway.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevDefaultGateway.CaptionLWidth = 60
        Me.CTxtDevDefaultGateway.CaptionR = "Label2"
        Me.CTxtDevDefaultGateway.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevDefaultGateway.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevDefaultGateway.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevDefaultGateway.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevDefaultGateway.CaptionRWidth = 0
        Me.CTxtDevDefaultGateway.Decimals = 2
        Me.CTxtDevDefaultGateway.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevDefaultGateway.HighlightFocused = False
        Me.CTxtDevDefaultGateway.IsReadOnly = False
        Me.CTxtDevDefaultGateway.Location = New System.Drawing.Point(7, 47)
        Me.CTxtDevDefaultGateway.MaxLength = 32767
        Me.CTxtDevDefaultGateway.Multiline = False
        Me.CTxtDevDefaultGateway.Name = "CTxtDevDefaultGateway"
        Me.CTxtDevDefaultGateway.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevDefaultGateway.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevDefaultGateway.SelectionLength = CType(0, Long)
        Me.CTxtDevDefaultGateway.SelectionStart = CType(0, Long)
        Me.CTxtDevDefaultGateway.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevDefaultGateway.TabIndex = 45
        Me.CTxtDevDefaultGateway.Tag1 = Nothing
        Me.CTxtDevDefaultGateway.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevDefaultGateway.TextBackColor = System.Drawing.Color.White
        Me.CTxtDevDefaultGateway.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevDefaultGateway.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevDefaultGateway.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtDevDefaultGateway.Tooltip = ""
        Me.CTxtDevDefaultGateway.UseSystemPasswordChar = False
        '
        'CTxtAlarmIPAddress
        '
        Me.CTxtAlarmIPAddress.AcceptsReturn = False
        Me.CTxtAlarmIPAddress.AcceptsTab = False
        Me.CTxtAlarmIPAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtAlarmIPAddress.CaptionL = "报警地址"
        Me.CTxtAlarmIPAddress.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtAlarmIPAddress.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAlarmIPAddress.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAlarmIPAddress.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAlarmIPAddress.CaptionLWidth = 60
        Me.CTxtAlarmIPAddress.CaptionR = "Label2"
        Me.CTxtAlarmIPAddress.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtAlarmIPAddress.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAlarmIPAddress.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAlarmIPAddress.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAlarmIPAddress.CaptionRWidth = 0
        Me.CTxtAlarmIPAddress.Decimals = 2
        Me.CTxtAlarmIPAddress.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAlarmIPAddress.HighlightFocused = False
        Me.CTxtAlarmIPAddress.IsReadOnly = False
        Me.CTxtAlarmIPAddress.Location = New System.Drawing.Point(174, 20)
        Me.CTxtAlarmIPAddress.MaxLength = 32767
        Me.CTxtAlarmIPAddress.Multiline = False
        Me.CTxtAlarmIPAddress.Name = "CTxtAlarmIPAddress"
        Me.CTxtAlarmIPAddress.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtAlarmIPAddress.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtAlarmIPAddress.SelectionLength = CType(0, Long)
        Me.CTxtAlarmIPAddress.SelectionStart = CType(0, Long)
        Me.CTxtAlarmIPAddress.Size = New System.Drawing.Size(163, 21)
        Me.CTxtAlarmIPAddress.TabIndex = 45
        Me.CTxtAlarmIPAddress.Tag1 = Nothing
        Me.CTxtAlarmIPAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtAlarmIPAddress.TextBackColor = System.Drawing.Color.White
        Me.CTxtAlarmIPAddress.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtAlarmIPAddress.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtAlarmIPAddress.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtAlarmIPAddress.Tooltip = ""
        Me.CTxtAlarmIPAddress.UseSystemPasswordChar = False
        '
        'CTxtDevIPv4Address
        '
        Me.CTxtDevIPv4Address.AcceptsReturn = False
        Me.CTxtDevIPv4Address.AcceptsTab = False
        Me.CTxtDevIPv4Address.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevIPv4Address.CaptionL = "IPv4地址"
        Me.CTxtDevIPv4Address.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevIPv4Address.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevIPv4Address.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevIPv4Address.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevIPv4Address.CaptionLWidth = 60
        Me.CTxtDevIPv4Address.CaptionR = "Label2"
        Me.CTxtDevIPv4Address.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevIPv4Address.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevIPv4Address.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevIPv4Address.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevIPv4Address.CaptionRWidth = 0
        Me.CTxtDevIPv4Address.Decimals = 2
        Me.CTxtDevIPv4Address.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevIPv4Address.HighlightFocused = False
        Me.CTxtDevIPv4Address.IsReadOnly = False
        Me.CTxtDevIPv4Address.Location = New System.Drawing.Point(7, 20)
        Me.CTxtDevIPv4Address.MaxLength = 32767
        Me.CTxtDevIPv4Address.Multiline = False
        Me.CTxtDevIPv4Address.Name = "CTxtDevIPv4Address"
        Me.CTxtDevIPv4Address.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevIPv4Address.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevIPv4Address.SelectionLength = CType(0, Long)
        Me.CTxtDevIPv4Address.SelectionStart = CType(0, Long)
        Me.CTxtDevIPv4Address.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevIPv4Address.TabIndex = 45
        Me.CTxtDevIPv4Address.Tag1 = Nothing
        Me.CTxtDevIPv4Address.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevIPv4Address.TextBackColor = System.Drawing.Color.White
        Me.CTxtDevIPv4Address.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevIPv4Address.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevIPv4Address.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtDevIPv4Address.Tooltip = ""
        Me.CTxtDevIPv4Address.UseSystemPasswordChar = False
        '
        'TabNetwork
        '
        Me.TabNetwork.Controls.Add(Me.TpTCPIP)
        Me.TabNetwork.Controls.Add(Me.TpPort)
        Me.TabNetwork.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabNetwork.Location = New System.Drawing.Point(0, 0)
        Me.TabNetwork.Name = "TabNetwork"
        Me.TabNetwork.SelectedIndex = 0
        Me.TabNetwork.Size = New System.Drawing.Size(528, 375)
        Me.TabNetwork.TabIndex = 3
        '
        'TpTCPIP
        '
        Me.TpTCPIP.Controls.Add(Me.CTxtDNS1)
        Me.TpTCPIP.Controls.Add(Me.CTxtDNS0)
        Me.TpTCPIP.Controls.Add(Me.CTxtMTU)
        Me.TpTCPIP.Controls.Add(Me.CTxtHwAddress)
        Me.TpTCPIP.Controls.Add(Me.CTxtIPv6DefaultGateway)
        Me.TpTCPIP.Controls.Add(Me.CTxtIPv6SubnetMask)
        Me.TpTCPIP.Controls.Add(Me.CTxtIPv6Address)
        Me.TpTCPIP.Controls.Add(Me.CCboIPv6AcceptRouterAdvert)
        Me.TpTCPIP.Controls.Add(Me.CTxtIPv4DefaultGateway)
        Me.TpTCPIP.Controls.Add(Me.CTxtIPv4SubnetMask)
        Me.TpTCPIP.Controls.Add(Me.CTxtIPv4Address)
        Me.TpTCPIP.Controls.Add(Me.CChkDHCP)
        Me.TpTCPIP.Controls.Add(Me.CCboAutoNegotiation)
        Me.TpTCPIP.Location = New System.Drawing.Point(4, 22)
        Me.TpTCPIP.Name = "TpTCPIP"
        Me.TpTCPIP.Padding = New System.Windows.Forms.Padding(3)
        Me.TpTCPIP.Size = New System.Drawing.Size(520, 349)
        Me.TpTCPIP.TabIndex = 0
        Me.TpTCPIP.Text = "TCP/IP"
        Me.TpTCPIP.UseVisualStyleBackColor = True
        '
        'TpPort
        '
        Me.TpPort.Controls.Add(Me.CTxtPortService)
        Me.TpPort.Controls.Add(Me.CTxtPortHTTPS)
        Me.TpPort.Controls.Add(Me.CTxtPortRTSP)
        Me.TpPort.Controls.Add(Me.CTxtPortHTTP)
        Me.TpPort.Location = New System.Drawing.Point(4, 22)
        Me.TpPort.Name = "TpPort"
        Me.TpPort.Padding = New System.Windows.Forms.Padding(3)
        Me.TpPort.Size = New System.Drawing.Size(520, 349)
        Me.TpPort.TabIndex = 1
        Me.TpPort.Text = "端口"
        Me.TpPort.UseVisualStyleBackColor = True
        '
        'CCboAutoNegotiation
        '
        Me.CCboAutoNegotiation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboAutoNegotiation.CaptionL = "网卡类型"
        Me.CCboAutoNegotiation.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboAutoNegotiation.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboAutoNegotiation.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboAutoNegotiation.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboAutoNegotiation.CaptionLWidth = 90
        Me.CCboAutoNegotiation.CaptionR = "CaptionR"
        Me.CCboAutoNegotiation.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboAutoNegotiation.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboAutoNegotiation.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboAutoNegotiation.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboAutoNegotiation.CaptionRWidth = 0
        Me.CCboAutoNegotiation.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboAutoNegotiation.DropDownHeight = 106
        Me.CCboAutoNegotiation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboAutoNegotiation.DropDownWidth = 418
        Me.CCboAutoNegotiation.DroppedDown = False
        Me.CCboAutoNegotiation.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboAutoNegotiation.HighlightFocused = False
        Me.CCboAutoNegotiation.IsReadOnly = False
        Me.CCboAutoNegotiation.ItemHeight = 12
        Me.CCboAutoNegotiation.Location = New System.Drawing.Point(6, 6)
        Me.CCboAutoNegotiation.MaxDropDownItems = 8
        Me.CCboAutoNegotiation.Name = "CCboAutoNegotiation"
        Me.CCboAutoNegotiation.SelectedIndex = -1
        Me.CCboAutoNegotiation.SelectedItem = Nothing
        Me.CCboAutoNegotiation.SelectedText = ""
        Me.CCboAutoNegotiation.SelectedValue = ""
        Me.CCboAutoNegotiation.Size = New System.Drawing.Size(508, 20)
        Me.CCboAutoNegotiation.TabIndex = 0
        Me.CCboAutoNegotiation.Tag1 = Nothing
        '
        'CChkDHCP
        '
        Me.CChkDHCP.CaptionL = ""
        Me.CChkDHCP.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CChkDHCP.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CChkDHCP.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CChkDHCP.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CChkDHCP.CaptionLWidth = 90
        Me.CChkDHCP.CaptionR = "CaptionR"
        Me.CChkDHCP.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CChkDHCP.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CChkDHCP.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CChkDHCP.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CChkDHCP.CaptionRWidth = 0
        Me.CChkDHCP.CheckAlign = MireRen.CtlCheckBox.CheckAlignEnum.前景
        Me.CChkDHCP.Checked = False
        Me.CChkDHCP.DisplayStyle = MireRen.CtlCheckBox.DisplayStyleEnum.复选框
        Me.CChkDHCP.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CChkDHCP.HighlightFocused = False
        Me.CChkDHCP.IsReadOnly = False
        Me.CChkDHCP.Location = New System.Drawing.Point(6, 32)
        Me.CChkDHCP.Name = "CChkDHCP"
        Me.CChkDHCP.Size = New System.Drawing.Size(177, 14)
        Me.CChkDHCP.TabIndex = 1
        Me.CChkDHCP.Tag1 = Nothing
        Me.CChkDHCP.Text = "自动获取"
        Me.CChkDHCP.Value = ""
        '
        'CTxtIPv4Address
        '
        Me.CTxtIPv4Address.AcceptsReturn = False
        Me.CTxtIPv4Address.AcceptsTab = False
        Me.CTxtIPv4Address.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv4Address.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv4Address.CaptionL = "设备IPv4地址"
        Me.CTxtIPv4Address.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv4Address.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv4Address.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv4Address.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv4Address.CaptionLWidth = 90
        Me.CTxtIPv4Address.CaptionR = "Label2"
        Me.CTxtIPv4Address.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv4Address.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv4Address.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv4Address.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv4Address.CaptionRWidth = 0
        Me.CTxtIPv4Address.Decimals = 2
        Me.CTxtIPv4Address.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv4Address.HighlightFocused = False
        Me.CTxtIPv4Address.IsReadOnly = False
        Me.CTxtIPv4Address.Location = New System.Drawing.Point(6, 52)
        Me.CTxtIPv4Address.MaxLength = 32767
        Me.CTxtIPv4Address.Multiline = False
        Me.CTxtIPv4Address.Name = "CTxtIPv4Address"
        Me.CTxtIPv4Address.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv4Address.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv4Address.SelectionLength = CType(0, Long)
        Me.CTxtIPv4Address.SelectionStart = CType(0, Long)
        Me.CTxtIPv4Address.Size = New System.Drawing.Size(508, 21)
        Me.CTxtIPv4Address.TabIndex = 46
        Me.CTxtIPv4Address.Tag1 = Nothing
        Me.CTxtIPv4Address.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv4Address.TextBackColor = System.Drawing.Color.White
        Me.CTxtIPv4Address.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtIPv4Address.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv4Address.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtIPv4Address.Tooltip = ""
        Me.CTxtIPv4Address.UseSystemPasswordChar = False
        '
        'CTxtIPv4SubnetMask
        '
        Me.CTxtIPv4SubnetMask.AcceptsReturn = False
        Me.CTxtIPv4SubnetMask.AcceptsTab = False
        Me.CTxtIPv4SubnetMask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv4SubnetMask.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv4SubnetMask.CaptionL = "IPv4子网掩码"
        Me.CTxtIPv4SubnetMask.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv4SubnetMask.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv4SubnetMask.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv4SubnetMask.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv4SubnetMask.CaptionLWidth = 90
        Me.CTxtIPv4SubnetMask.CaptionR = "Label2"
        Me.CTxtIPv4SubnetMask.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv4SubnetMask.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv4SubnetMask.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv4SubnetMask.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv4SubnetMask.CaptionRWidth = 0
        Me.CTxtIPv4SubnetMask.Decimals = 2
        Me.CTxtIPv4SubnetMask.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv4SubnetMask.HighlightFocused = False
        Me.CTxtIPv4SubnetMask.IsReadOnly = False
        Me.CTxtIPv4SubnetMask.Location = New System.Drawing.Point(6, 79)
        Me.CTxtIPv4SubnetMask.MaxLength = 32767
        Me.CTxtIPv4SubnetMask.Multiline = False
        Me.CTxtIPv4SubnetMask.Name = "CTxtIPv4SubnetMask"
        Me.CTxtIPv4SubnetMask.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv4SubnetMask.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv4SubnetMask.SelectionLength = CType(0, Long)
        Me.CTxtIPv4SubnetMask.SelectionStart = CType(0, Long)
        Me.CTxtIPv4SubnetMask.Size = New System.Drawing.Size(508, 21)
        Me.CTxtIPv4SubnetMask.TabIndex = 47
        Me.CTxtIPv4SubnetMask.Tag1 = Nothing
        Me.CTxtIPv4SubnetMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv4SubnetMask.TextBackColor = System.Drawing.Color.White
        Me.CTxtIPv4SubnetMask.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtIPv4SubnetMask.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv4SubnetMask.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtIPv4SubnetMask.Tooltip = ""
        Me.CTxtIPv4SubnetMask.UseSystemPasswordChar = False
        '
        'CTxtIPv4DefaultGateway
        '
        Me.CTxtIPv4DefaultGateway.AcceptsReturn = False
        Me.CTxtIPv4DefaultGateway.AcceptsTab = False
        Me.CTxtIPv4DefaultGateway.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv4DefaultGateway.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv4DefaultGateway.CaptionL = "IPv4默认网关"
        Me.CTxtIPv4DefaultGateway.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv4DefaultGateway.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv4DefaultGateway.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv4DefaultGateway.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv4DefaultGateway.CaptionLWidth = 90
        Me.CTxtIPv4DefaultGateway.CaptionR = "Label2"
        Me.CTxtIPv4DefaultGateway.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv4DefaultGateway.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv4DefaultGateway.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv4DefaultGateway.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv4DefaultGateway.CaptionRWidth = 0
        Me.CTxtIPv4DefaultGateway.Decimals = 2
        Me.CTxtIPv4DefaultGateway.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv4DefaultGateway.HighlightFocused = False
        Me.CTxtIPv4DefaultGateway.IsReadOnly = False
        Me.CTxtIPv4DefaultGateway.Location = New System.Drawing.Point(6, 106)
        Me.CTxtIPv4DefaultGateway.MaxLength = 32767
        Me.CTxtIPv4DefaultGateway.Multiline = False
        Me.CTxtIPv4DefaultGateway.Name = "CTxtIPv4DefaultGateway"
        Me.CTxtIPv4DefaultGateway.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv4DefaultGateway.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv4DefaultGateway.SelectionLength = CType(0, Long)
        Me.CTxtIPv4DefaultGateway.SelectionStart = CType(0, Long)
        Me.CTxtIPv4DefaultGateway.Size = New System.Drawing.Size(508, 21)
        Me.CTxtIPv4DefaultGateway.TabIndex = 48
        Me.CTxtIPv4DefaultGateway.Tag1 = Nothing
        Me.CTxtIPv4DefaultGateway.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv4DefaultGateway.TextBackColor = System.Drawing.Color.White
        Me.CTxtIPv4DefaultGateway.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtIPv4DefaultGateway.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv4DefaultGateway.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtIPv4DefaultGateway.Tooltip = ""
        Me.CTxtIPv4DefaultGateway.UseSystemPasswordChar = False
        '
        'CCboIPv6AcceptRouterAdvert
        '
        Me.CCboIPv6AcceptRouterAdvert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboIPv6AcceptRouterAdvert.CaptionL = "IPv6 模式"
        Me.CCboIPv6AcceptRouterAdvert.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboIPv6AcceptRouterAdvert.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboIPv6AcceptRouterAdvert.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboIPv6AcceptRouterAdvert.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboIPv6AcceptRouterAdvert.CaptionLWidth = 90
        Me.CCboIPv6AcceptRouterAdvert.CaptionR = "CaptionR"
        Me.CCboIPv6AcceptRouterAdvert.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboIPv6AcceptRouterAdvert.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboIPv6AcceptRouterAdvert.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboIPv6AcceptRouterAdvert.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboIPv6AcceptRouterAdvert.CaptionRWidth = 0
        Me.CCboIPv6AcceptRouterAdvert.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboIPv6AcceptRouterAdvert.DropDownHeight = 106
        Me.CCboIPv6AcceptRouterAdvert.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboIPv6AcceptRouterAdvert.DropDownWidth = 418
        Me.CCboIPv6AcceptRouterAdvert.DroppedDown = False
        Me.CCboIPv6AcceptRouterAdvert.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboIPv6AcceptRouterAdvert.HighlightFocused = False
        Me.CCboIPv6AcceptRouterAdvert.IsReadOnly = False
        Me.CCboIPv6AcceptRouterAdvert.ItemHeight = 12
        Me.CCboIPv6AcceptRouterAdvert.Location = New System.Drawing.Point(6, 133)
        Me.CCboIPv6AcceptRouterAdvert.MaxDropDownItems = 8
        Me.CCboIPv6AcceptRouterAdvert.Name = "CCboIPv6AcceptRouterAdvert"
        Me.CCboIPv6AcceptRouterAdvert.SelectedIndex = -1
        Me.CCboIPv6AcceptRouterAdvert.SelectedItem = Nothing
        Me.CCboIPv6AcceptRouterAdvert.SelectedText = ""
        Me.CCboIPv6AcceptRouterAdvert.SelectedValue = ""
        Me.CCboIPv6AcceptRouterAdvert.Size = New System.Drawing.Size(508, 20)
        Me.CCboIPv6AcceptRouterAdvert.TabIndex = 49
        Me.CCboIPv6AcceptRouterAdvert.Tag1 = Nothing
        '
        'CTxtIPv6DefaultGateway
        '
        Me.CTxtIPv6DefaultGateway.AcceptsReturn = False
        Me.CTxtIPv6DefaultGateway.AcceptsTab = False
        Me.CTxtIPv6DefaultGateway.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv6DefaultGateway.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv6DefaultGateway.CaptionL = "IPv6默认网关"
        Me.CTxtIPv6DefaultGateway.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv6DefaultGateway.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6DefaultGateway.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6DefaultGateway.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6DefaultGateway.CaptionLWidth = 90
        Me.CTxtIPv6DefaultGateway.CaptionR = "Label2"
        Me.CTxtIPv6DefaultGateway.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv6DefaultGateway.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6DefaultGateway.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6DefaultGateway.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6DefaultGateway.CaptionRWidth = 0
        Me.CTxtIPv6DefaultGateway.Decimals = 2
        Me.CTxtIPv6DefaultGateway.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv6DefaultGateway.HighlightFocused = False
        Me.CTxtIPv6DefaultGateway.IsReadOnly = False
        Me.CTxtIPv6DefaultGateway.Location = New System.Drawing.Point(6, 213)
        Me.CTxtIPv6DefaultGateway.MaxLength = 32767
        Me.CTxtIPv6DefaultGateway.Multiline = False
        Me.CTxtIPv6DefaultGateway.Name = "CTxtIPv6DefaultGateway"
        Me.CTxtIPv6DefaultGateway.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv6DefaultGateway.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv6DefaultGateway.SelectionLength = CType(0, Long)
        Me.CTxtIPv6DefaultGateway.SelectionStart = CType(0, Long)
        Me.CTxtIPv6DefaultGateway.Size = New System.Drawing.Size(508, 21)
        Me.CTxtIPv6DefaultGateway.TabIndex = 52
        Me.CTxtIPv6DefaultGateway.Tag1 = Nothing
        Me.CTxtIPv6DefaultGateway.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv6DefaultGateway.TextBackColor = System.Drawing.Color.White
        Me.CTxtIPv6DefaultGateway.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtIPv6DefaultGateway.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv6DefaultGateway.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtIPv6DefaultGateway.Tooltip = ""
        Me.CTxtIPv6DefaultGateway.UseSystemPasswordChar = False
        '
        'CTxtIPv6SubnetMask
        '
        Me.CTxtIPv6SubnetMask.AcceptsReturn = False
        Me.CTxtIPv6SubnetMask.AcceptsTab = False
        Me.CTxtIPv6SubnetMask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv6SubnetMask.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv6SubnetMask.CaptionL = "IPv6子网掩码"
        Me.CTxtIPv6SubnetMask.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv6SubnetMask.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6SubnetMask.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6SubnetMask.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6SubnetMask.CaptionLWidth = 90
        Me.CTxtIPv6SubnetMask.CaptionR = "Label2"
        Me.CTxtIPv6SubnetMask.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv6SubnetMask.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6SubnetMask.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6SubnetMask.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6SubnetMask.CaptionRWidth = 0
        Me.CTxtIPv6SubnetMask.Decimals = 2
        Me.CTxtIPv6SubnetMask.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv6SubnetMask.HighlightFocused = False
        Me.CTxtIPv6SubnetMask.IsReadOnly = False
        Me.CTxtIPv6SubnetMask.Location = New System.Drawing.Point(6, 186)
        Me.CTxtIPv6SubnetMask.MaxLength = 32767
        Me.CTxtIPv6SubnetMask.Multiline = False
        Me.CTxtIPv6SubnetMask.Name = "CTxtIPv6SubnetMask"
        Me.CTxtIPv6SubnetMask.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv6SubnetMask.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv6SubnetMask.SelectionLength = CType(0, Long)
        Me.CTxtIPv6SubnetMask.SelectionStart = CType(0, Long)
        Me.CTxtIPv6SubnetMask.Size = New System.Drawing.Size(508, 21)
        Me.CTxtIPv6SubnetMask.TabIndex = 51
        Me.CTxtIPv6SubnetMask.Tag1 = Nothing
        Me.CTxtIPv6SubnetMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv6SubnetMask.TextBackColor = System.Drawing.Color.White
        Me.CTxtIPv6SubnetMask.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtIPv6SubnetMask.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv6SubnetMask.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtIPv6SubnetMask.Tooltip = ""
        Me.CTxtIPv6SubnetMask.UseSystemPasswordChar = False
        '
        'CTxtIPv6Address
        '
        Me.CTxtIPv6Address.AcceptsReturn = False
        Me.CTxtIPv6Address.AcceptsTab = False
        Me.CTxtIPv6Address.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv6Address.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv6Address.CaptionL = "设备IPv6地址"
        Me.CTxtIPv6Address.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv6Address.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6Address.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6Address.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6Address.CaptionLWidth = 90
        Me.CTxtIPv6Address.CaptionR = "Label2"
        Me.CTxtIPv6Address.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv6Address.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6Address.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6Address.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6Address.CaptionRWidth = 0
        Me.CTxtIPv6Address.Decimals = 2
        Me.CTxtIPv6Address.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv6Address.HighlightFocused = False
        Me.CTxtIPv6Address.IsReadOnly = False
        Me.CTxtIPv6Address.Location = New System.Drawing.Point(6, 159)
        Me.CTxtIPv6Address.MaxLength = 32767
        Me.CTxtIPv6Address.Multiline = False
        Me.CTxtIPv6Address.Name = "CTxtIPv6Address"
        Me.CTxtIPv6Address.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv6Address.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv6Address.SelectionLength = CType(0, Long)
        Me.CTxtIPv6Address.SelectionStart = CType(0, Long)
        Me.CTxtIPv6Address.Size = New System.Drawing.Size(508, 21)
        Me.CTxtIPv6Address.TabIndex = 50
        Me.CTxtIPv6Address.Tag1 = Nothing
        Me.CTxtIPv6Address.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv6Address.TextBackColor = System.Drawing.Color.White
        Me.CTxtIPv6Address.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtIPv6Address.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv6Address.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtIPv6Address.Tooltip = ""
        Me.CTxtIPv6Address.UseSystemPasswordChar = False
        '
        'CTxtHwAddress
        '
        Me.CTxtHwAddress.AcceptsReturn = False
        Me.CTxtHwAddress.AcceptsTab = False
        Me.CTxtHwAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtHwAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHwAddress.CaptionL = "物理地址"
        Me.CTxtHwAddress.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHwAddress.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHwAddress.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHwAddress.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHwAddress.CaptionLWidth = 90
        Me.CTxtHwAddress.CaptionR = "Label2"
        Me.CTxtHwAddress.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHwAddress.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHwAddress.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHwAddress.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHwAddress.CaptionRWidth = 0
        Me.CTxtHwAddress.Decimals = 2
        Me.CTxtHwAddress.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHwAddress.HighlightFocused = False
        Me.CTxtHwAddress.IsReadOnly = True
        Me.CTxtHwAddress.Location = New System.Drawing.Point(6, 240)
        Me.CTxtHwAddress.MaxLength = 32767
        Me.CTxtHwAddress.Multiline = False
        Me.CTxtHwAddress.Name = "CTxtHwAddress"
        Me.CTxtHwAddress.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHwAddress.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHwAddress.SelectionLength = CType(0, Long)
        Me.CTxtHwAddress.SelectionStart = CType(0, Long)
        Me.CTxtHwAddress.Size = New System.Drawing.Size(508, 21)
        Me.CTxtHwAddress.TabIndex = 53
        Me.CTxtHwAddress.Tag1 = Nothing
        Me.CTxtHwAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHwAddress.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHwAddress.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtHwAddress.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHwAddress.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtHwAddress.Tooltip = ""
        Me.CTxtHwAddress.UseSystemPasswordChar = False
        '
        'CTxtMTU
        '
        Me.CTxtMTU.AcceptsReturn = False
        Me.CTxtMTU.AcceptsTab = False
        Me.CTxtMTU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtMTU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtMTU.CaptionL = "MTU"
        Me.CTxtMTU.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtMTU.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtMTU.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMTU.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMTU.CaptionLWidth = 90
        Me.CTxtMTU.CaptionR = "Label2"
        Me.CTxtMTU.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtMTU.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtMTU.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMTU.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMTU.CaptionRWidth = 0
        Me.CTxtMTU.Decimals = 2
        Me.CTxtMTU.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtMTU.HighlightFocused = False
        Me.CTxtMTU.IsReadOnly = False
        Me.CTxtMTU.Location = New System.Drawing.Point(6, 267)
        Me.CTxtMTU.MaxLength = 32767
        Me.CTxtMTU.Multiline = False
        Me.CTxtMTU.Name = "CTxtMTU"
        Me.CTxtMTU.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtMTU.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtMTU.SelectionLength = CType(0, Long)
        Me.CTxtMTU.SelectionStart = CType(0, Long)
        Me.CTxtMTU.Size = New System.Drawing.Size(508, 21)
        Me.CTxtMTU.TabIndex = 54
        Me.CTxtMTU.Tag1 = Nothing
        Me.CTxtMTU.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtMTU.TextBackColor = System.Drawing.Color.White
        Me.CTxtMTU.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtMTU.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtMTU.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtMTU.Tooltip = ""
        Me.CTxtMTU.UseSystemPasswordChar = False
        '
        'CTxtDNS0
        '
        Me.CTxtDNS0.AcceptsReturn = False
        Me.CTxtDNS0.AcceptsTab = False
        Me.CTxtDNS0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtDNS0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDNS0.CaptionL = "首选DNS服务器"
        Me.CTxtDNS0.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDNS0.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDNS0.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDNS0.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDNS0.CaptionLWidth = 90
        Me.CTxtDNS0.CaptionR = "Label2"
        Me.CTxtDNS0.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDNS0.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDNS0.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDNS0.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDNS0.CaptionRWidth = 0
        Me.CTxtDNS0.Decimals = 2
        Me.CTxtDNS0.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDNS0.HighlightFocused = False
        Me.CTxtDNS0.IsReadOnly = False
        Me.CTxtDNS0.Location = New System.Drawing.Point(6, 294)
        Me.CTxtDNS0.MaxLength = 32767
        Me.CTxtDNS0.Multiline = False
        Me.CTxtDNS0.Name = "CTxtDNS0"
        Me.CTxtDNS0.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDNS0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDNS0.SelectionLength = CType(0, Long)
        Me.CTxtDNS0.SelectionStart = CType(0, Long)
        Me.CTxtDNS0.Size = New System.Drawing.Size(508, 21)
        Me.CTxtDNS0.TabIndex = 55
        Me.CTxtDNS0.Tag1 = Nothing
        Me.CTxtDNS0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDNS0.TextBackColor = System.Drawing.Color.White
        Me.CTxtDNS0.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDNS0.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDNS0.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtDNS0.Tooltip = ""
        Me.CTxtDNS0.UseSystemPasswordChar = False
        '
        'CTxtDNS1
        '
        Me.CTxtDNS1.AcceptsReturn = False
        Me.CTxtDNS1.AcceptsTab = False
        Me.CTxtDNS1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtDNS1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDNS1.CaptionL = "备用DNS服务器"
        Me.CTxtDNS1.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDNS1.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDNS1.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDNS1.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDNS1.CaptionLWidth = 90
        Me.CTxtDNS1.CaptionR = "Label2"
        Me.CTxtDNS1.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDNS1.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDNS1.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDNS1.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDNS1.CaptionRWidth = 0
        Me.CTxtDNS1.Decimals = 2
        Me.CTxtDNS1.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDNS1.HighlightFocused = False
        Me.CTxtDNS1.IsReadOnly = False
        Me.CTxtDNS1.Location = New System.Drawing.Point(6, 321)
        Me.CTxtDNS1.MaxLength = 32767
        Me.CTxtDNS1.Multiline = False
        Me.CTxtDNS1.Name = "CTxtDNS1"
        Me.CTxtDNS1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDNS1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDNS1.SelectionLength = CType(0, Long)
        Me.CTxtDNS1.SelectionStart = CType(0, Long)
        Me.CTxtDNS1.Size = New System.Drawing.Size(508, 21)
        Me.CTxtDNS1.TabIndex = 56
        Me.CTxtDNS1.Tag1 = Nothing
        Me.CTxtDNS1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDNS1.TextBackColor = System.Drawing.Color.White
        Me.CTxtDNS1.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDNS1.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDNS1.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtDNS1.Tooltip = ""
        Me.CTxtDNS1.UseSystemPasswordChar = False
        '
        'CTxtPortHTTP
        '
        Me.CTxtPortHTTP.AcceptsReturn = False
        Me.CTxtPortHTTP.AcceptsTab = False
        Me.CTxtPortHTTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPortHTTP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPortHTTP.CaptionL = "HTTP端口"
        Me.CTxtPortHTTP.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPortHTTP.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortHTTP.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortHTTP.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortHTTP.CaptionLWidth = 90
        Me.CTxtPortHTTP.CaptionR = "Label2"
        Me.CTxtPortHTTP.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPortHTTP.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortHTTP.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortHTTP.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortHTTP.CaptionRWidth = 0
        Me.CTxtPortHTTP.Decimals = 2
        Me.CTxtPortHTTP.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPortHTTP.HighlightFocused = False
        Me.CTxtPortHTTP.IsReadOnly = False
        Me.CTxtPortHTTP.Location = New System.Drawing.Point(6, 6)
        Me.CTxtPortHTTP.MaxLength = 32767
        Me.CTxtPortHTTP.Multiline = False
        Me.CTxtPortHTTP.Name = "CTxtPortHTTP"
        Me.CTxtPortHTTP.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPortHTTP.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPortHTTP.SelectionLength = CType(0, Long)
        Me.CTxtPortHTTP.SelectionStart = CType(0, Long)
        Me.CTxtPortHTTP.Size = New System.Drawing.Size(508, 21)
        Me.CTxtPortHTTP.TabIndex = 47
        Me.CTxtPortHTTP.Tag1 = Nothing
        Me.CTxtPortHTTP.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPortHTTP.TextBackColor = System.Drawing.Color.White
        Me.CTxtPortHTTP.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtPortHTTP.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPortHTTP.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtPortHTTP.Tooltip = ""
        Me.CTxtPortHTTP.UseSystemPasswordChar = False
        '
        'CTxtPortRTSP
        '
        Me.CTxtPortRTSP.AcceptsReturn = False
        Me.CTxtPortRTSP.AcceptsTab = False
        Me.CTxtPortRTSP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPortRTSP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPortRTSP.CaptionL = "RTSP端口"
        Me.CTxtPortRTSP.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPortRTSP.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortRTSP.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortRTSP.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortRTSP.CaptionLWidth = 90
        Me.CTxtPortRTSP.CaptionR = "Label2"
        Me.CTxtPortRTSP.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPortRTSP.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortRTSP.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortRTSP.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortRTSP.CaptionRWidth = 0
        Me.CTxtPortRTSP.Decimals = 2
        Me.CTxtPortRTSP.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPortRTSP.HighlightFocused = False
        Me.CTxtPortRTSP.IsReadOnly = False
        Me.CTxtPortRTSP.Location = New System.Drawing.Point(6, 33)
        Me.CTxtPortRTSP.MaxLength = 32767
        Me.CTxtPortRTSP.Multiline = False
        Me.CTxtPortRTSP.Name = "CTxtPortRTSP"
        Me.CTxtPortRTSP.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPortRTSP.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPortRTSP.SelectionLength = CType(0, Long)
        Me.CTxtPortRTSP.SelectionStart = CType(0, Long)
        Me.CTxtPortRTSP.Size = New System.Drawing.Size(508, 21)
        Me.CTxtPortRTSP.TabIndex = 48
        Me.CTxtPortRTSP.Tag1 = Nothing
        Me.CTxtPortRTSP.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPortRTSP.TextBackColor = System.Drawing.Color.White
        Me.CTxtPortRTSP.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtPortRTSP.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPortRTSP.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtPortRTSP.Tooltip = ""
        Me.CTxtPortRTSP.UseSystemPasswordChar = False
        '
        'CTxtPortHTTPS
        '
        Me.CTxtPortHTTPS.AcceptsReturn = False
        Me.CTxtPortHTTPS.AcceptsTab = False
        Me.CTxtPortHTTPS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPortHTTPS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPortHTTPS.CaptionL = "HTTPS端口"
        Me.CTxtPortHTTPS.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPortHTTPS.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortHTTPS.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortHTTPS.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortHTTPS.CaptionLWidth = 90
        Me.CTxtPortHTTPS.CaptionR = "Label2"
        Me.CTxtPortHTTPS.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPortHTTPS.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortHTTPS.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortHTTPS.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortHTTPS.CaptionRWidth = 0
        Me.CTxtPortHTTPS.Decimals = 2
        Me.CTxtPortHTTPS.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPortHTTPS.HighlightFocused = False
        Me.CTxtPortHTTPS.IsReadOnly = False
        Me.CTxtPortHTTPS.Location = New System.Drawing.Point(6, 60)
        Me.CTxtPortHTTPS.MaxLength = 32767
        Me.CTxtPortHTTPS.Multiline = False
        Me.CTxtPortHTTPS.Name = "CTxtPortHTTPS"
        Me.CTxtPortHTTPS.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPortHTTPS.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPortHTTPS.SelectionLength = CType(0, Long)
        Me.CTxtPortHTTPS.SelectionStart = CType(0, Long)
        Me.CTxtPortHTTPS.Size = New System.Drawing.Size(508, 21)
        Me.CTxtPortHTTPS.TabIndex = 49
        Me.CTxtPortHTTPS.Tag1 = Nothing
        Me.CTxtPortHTTPS.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPortHTTPS.TextBackColor = System.Drawing.Color.White
        Me.CTxtPortHTTPS.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtPortHTTPS.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPortHTTPS.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtPortHTTPS.Tooltip = ""
        Me.CTxtPortHTTPS.UseSystemPasswordChar = False
        '
        'CTxtPortService
        '
        Me.CTxtPortService.AcceptsReturn = False
        Me.CTxtPortService.AcceptsTab = False
        Me.CTxtPortService.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPortService.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPortService.CaptionL = "服务端口"
        Me.CTxtPortService.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPortService.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortService.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortService.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortService.CaptionLWidth = 90
        Me.CTxtPortService.CaptionR = "Label2"
        Me.CTxtPortService.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPortService.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPortService.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPortService.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPortService.CaptionRWidth = 0
        Me.CTxtPortService.Decimals = 2
        Me.CTxtPortService.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPortService.HighlightFocused = False
        Me.CTxtPortService.IsReadOnly = False
        Me.CTxtPortService.Location = New System.Drawing.Point(6, 87)
        Me.CTxtPortService.MaxLength = 32767
        Me.CTxtPortService.Multiline = False
        Me.CTxtPortService.Name = "CTxtPortService"
        Me.CTxtPortService.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPortService.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPortService.SelectionLength = CType(0, Long)
        Me.CTxtPortService.SelectionStart = CType(0, Long)
        Me.CTxtPortService.Size = New System.Drawing.Size(508, 21)
        Me.CTxtPortService.TabIndex = 50
        Me.CTxtPortService.Tag1 = Nothing
        Me.CTxtPortService.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPortService.TextBackColor = System.Drawing.Color.White
        Me.CTxtPortService.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtPortService.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPortService.TextFormat = MireRen.ModAppCtl.TextFormatEnum.T_字符
        Me.CTxtPortService.Tooltip = ""
        Me.CTxtPortService.UseSystemPasswordChar = False
        '
        'CtlDeviceNetwork
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabNetwork)
        Me.Controls.Add(Me.GrpNetwork)
        Me.Name = "CtlDeviceNetwork"
        Me.Size = New System.Drawing.Size(528, 509)
        Me.GrpNetwork.ResumeLayout(False)
        Me.GrpNetwork.PerformLayout()
        Me.TabNetwork.ResumeLayout(False)
        Me.TpTCPIP.ResumeLayout(False)
        Me.TpPort.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpNetwork As System.Windows.Forms.GroupBox
    Friend WithEvents ChkPPPoE As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDHCP As System.Windows.Forms.CheckBox
    Private WithEvents CTxtPPPoEPassword As MireRen.CtlTextBox
    Private WithEvents CTxtDevPort As MireRen.CtlTextBox
    Private WithEvents CTxtDevPreferredDNS As MireRen.CtlTextBox
    Private WithEvents CTxtPPPoEUserID As MireRen.CtlTextBox
    Private WithEvents CTxtHTTPPort As MireRen.CtlTextBox
    Private WithEvents CTxtDevSubnetMask As MireRen.CtlTextBox
    Private WithEvents CTxtAlarmPort As MireRen.CtlTextBox
    Private WithEvents CTxtDevDefaultGateway As MireRen.CtlTextBox
    Private WithEvents CTxtAlarmIPAddress As MireRen.CtlTextBox
    Private WithEvents CTxtDevIPv4Address As MireRen.CtlTextBox
    Friend WithEvents TabNetwork As System.Windows.Forms.TabControl
    Friend WithEvents TpTCPIP As System.Windows.Forms.TabPage
    Friend WithEvents TpPort As System.Windows.Forms.TabPage
    Private WithEvents CTxtIPv4DefaultGateway As MireRen.CtlTextBox
    Private WithEvents CTxtIPv4SubnetMask As MireRen.CtlTextBox
    Private WithEvents CTxtIPv4Address As MireRen.CtlTextBox
    Friend WithEvents CChkDHCP As MireRen.CtlCheckBox
    Friend WithEvents CCboAutoNegotiation As MireRen.CtlComboBox
    Private WithEvents CTxtIPv6DefaultGateway As MireRen.CtlTextBox
    Private WithEvents CTxtIPv6SubnetMask As MireRen.CtlTextBox
    Private WithEvents CTxtIPv6Address As MireRen.CtlTextBox
    Friend WithEvents CCboIPv6AcceptRouterAdvert As MireRen.CtlComboBox
    Private WithEvents CTxtMTU As MireRen.CtlTextBox
    Private WithEvents CTxtHwAddress As MireRen.CtlTextBox
    Private WithEvents CTxtDNS1 As MireRen.CtlTextBox
    Private WithEvents CTxtDNS0 As MireRen.CtlTextBox
    Private WithEvents CTxtPortService As MireRen.CtlTextBox
    Private WithEvents CTxtPortHTTPS As MireRen.CtlTextBox
    Private WithEvents CTxtPortRTSP As MireRen.CtlTextBox
    Private WithEvents CTxtPortHTTP As MireRen.CtlTextBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlSADPDeviceInfo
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
        Me.plDeviceInfo = New System.Windows.Forms.Panel()
        Me.GrpNetworkInfo = New System.Windows.Forms.GroupBox()
        Me.CTxtAdminPWD = New MireRen.CtlTextBox()
        Me.GrpIPv4 = New System.Windows.Forms.GroupBox()
        Me.CTxtIP = New MireRen.CtlTextBox()
        Me.CTxtSubnetMask = New MireRen.CtlTextBox()
        Me.CTxtGateway = New MireRen.CtlTextBox()
        Me.GrpIPv6 = New System.Windows.Forms.GroupBox()
        Me.CTxtIPv6 = New MireRen.CtlTextBox()
        Me.CTxtIPv6SubnetPrefixLength = New MireRen.CtlTextBox()
        Me.CTxtGatewayIPv6 = New MireRen.CtlTextBox()
        Me.CTxtAdmin = New MireRen.CtlTextBox()
        Me.GrpDeviceInfo = New System.Windows.Forms.GroupBox()
        Me.BtnSerialNumberCopy = New System.Windows.Forms.Button()
        Me.BtnSoftwareVersionCopy = New System.Windows.Forms.Button()
        Me.ChkEnableDHCP = New System.Windows.Forms.CheckBox()
        Me.CTxtHttpPort = New MireRen.CtlTextBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CTxtPort = New MireRen.CtlTextBox()
        Me.BtnMACAddressCopy = New System.Windows.Forms.Button()
        Me.CTxtSoftwareVersion = New MireRen.CtlTextBox()
        Me.CTxtMACAddress = New MireRen.CtlTextBox()
        Me.CTxtSerialNumber = New MireRen.CtlTextBox()
        Me.LblUpdateDeviceParamCaption = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnModify = New System.Windows.Forms.Button()
        Me.plDeviceInfo.SuspendLayout()
        Me.GrpNetworkInfo.SuspendLayout()
        Me.GrpIPv4.SuspendLayout()
        Me.GrpIPv6.SuspendLayout()
        Me.GrpDeviceInfo.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'plDeviceInfo
        '
        Me.plDeviceInfo.Controls.Add(Me.GrpNetworkInfo)
        Me.plDeviceInfo.Controls.Add(Me.GrpDeviceInfo)
        Me.plDeviceInfo.Controls.Add(Me.LblUpdateDeviceParamCaption)
        Me.plDeviceInfo.Controls.Add(Me.Panel5)
        Me.plDeviceInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.plDeviceInfo.Location = New System.Drawing.Point(0, 0)
        Me.plDeviceInfo.Name = "plDeviceInfo"
        Me.plDeviceInfo.Size = New System.Drawing.Size(630, 350)
        Me.plDeviceInfo.TabIndex = 3
        '
        'GrpNetworkInfo
        '
        Me.GrpNetworkInfo.Controls.Add(Me.CTxtAdminPWD)
        Me.GrpNetworkInfo.Controls.Add(Me.GrpIPv4)
        Me.GrpNetworkInfo.Controls.Add(Me.GrpIPv6)
        Me.GrpNetworkInfo.Controls.Add(Me.CTxtAdmin)
        Me.GrpNetworkInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpNetworkInfo.Location = New System.Drawing.Point(0, 124)
        Me.GrpNetworkInfo.Name = "GrpNetworkInfo"
        Me.GrpNetworkInfo.Size = New System.Drawing.Size(630, 187)
        Me.GrpNetworkInfo.TabIndex = 9
        Me.GrpNetworkInfo.TabStop = False
        Me.GrpNetworkInfo.Text = "网络信息"
        '
        'CTxtAdminPWD
        '
        Me.CTxtAdminPWD.AcceptsReturn = False
        Me.CTxtAdminPWD.AcceptsTab = False
        Me.CTxtAdminPWD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtAdminPWD.CaptionL = "管理员密码"
        Me.CTxtAdminPWD.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtAdminPWD.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAdminPWD.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAdminPWD.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAdminPWD.CaptionLWidth = 80
        Me.CTxtAdminPWD.CaptionR = "Label2"
        Me.CTxtAdminPWD.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtAdminPWD.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAdminPWD.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAdminPWD.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAdminPWD.CaptionRWidth = 0
        Me.CTxtAdminPWD.Decimals = 2
        Me.CTxtAdminPWD.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAdminPWD.HighlightFocused = False
        Me.CTxtAdminPWD.IsReadOnly = False
        Me.CTxtAdminPWD.Location = New System.Drawing.Point(8, 152)
        Me.CTxtAdminPWD.MaxLength = 32767
        Me.CTxtAdminPWD.Multiline = False
        Me.CTxtAdminPWD.Name = "CTxtAdminPWD"
        Me.CTxtAdminPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.CTxtAdminPWD.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtAdminPWD.SelectedText = ""
        Me.CTxtAdminPWD.SelectionLength = 0
        Me.CTxtAdminPWD.SelectionStart = 0
        Me.CTxtAdminPWD.Size = New System.Drawing.Size(300, 21)
        Me.CTxtAdminPWD.TabIndex = 0
        Me.CTxtAdminPWD.Tag1 = Nothing
        Me.CTxtAdminPWD.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtAdminPWD.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtAdminPWD.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAdminPWD.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtAdminPWD.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtAdminPWD.Tooltip = ""
        Me.CTxtAdminPWD.UseSystemPasswordChar = False
        '
        'GrpIPv4
        '
        Me.GrpIPv4.Controls.Add(Me.CTxtIP)
        Me.GrpIPv4.Controls.Add(Me.CTxtSubnetMask)
        Me.GrpIPv4.Controls.Add(Me.CTxtGateway)
        Me.GrpIPv4.Location = New System.Drawing.Point(3, 20)
        Me.GrpIPv4.Name = "GrpIPv4"
        Me.GrpIPv4.Size = New System.Drawing.Size(315, 99)
        Me.GrpIPv4.TabIndex = 6
        Me.GrpIPv4.TabStop = False
        Me.GrpIPv4.Text = "IPv4设置"
        '
        'CTxtIP
        '
        Me.CTxtIP.AcceptsReturn = False
        Me.CTxtIP.AcceptsTab = False
        Me.CTxtIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIP.CaptionL = "IP地址"
        Me.CTxtIP.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIP.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIP.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIP.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIP.CaptionLWidth = 80
        Me.CTxtIP.CaptionR = "Label2"
        Me.CTxtIP.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIP.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIP.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIP.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIP.CaptionRWidth = 0
        Me.CTxtIP.Decimals = 2
        Me.CTxtIP.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIP.HighlightFocused = False
        Me.CTxtIP.IsReadOnly = False
        Me.CTxtIP.Location = New System.Drawing.Point(5, 20)
        Me.CTxtIP.MaxLength = 32767
        Me.CTxtIP.Multiline = False
        Me.CTxtIP.Name = "CTxtIP"
        Me.CTxtIP.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIP.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIP.SelectedText = ""
        Me.CTxtIP.SelectionLength = 0
        Me.CTxtIP.SelectionStart = 0
        Me.CTxtIP.Size = New System.Drawing.Size(300, 21)
        Me.CTxtIP.TabIndex = 0
        Me.CTxtIP.Tag1 = Nothing
        Me.CTxtIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIP.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtIP.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIP.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIP.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtIP.Tooltip = ""
        Me.CTxtIP.UseSystemPasswordChar = False
        '
        'CTxtSubnetMask
        '
        Me.CTxtSubnetMask.AcceptsReturn = False
        Me.CTxtSubnetMask.AcceptsTab = False
        Me.CTxtSubnetMask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtSubnetMask.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtSubnetMask.CaptionL = "子网掩码"
        Me.CTxtSubnetMask.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtSubnetMask.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSubnetMask.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSubnetMask.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSubnetMask.CaptionLWidth = 80
        Me.CTxtSubnetMask.CaptionR = "Label2"
        Me.CTxtSubnetMask.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtSubnetMask.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSubnetMask.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSubnetMask.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSubnetMask.CaptionRWidth = 0
        Me.CTxtSubnetMask.Decimals = 2
        Me.CTxtSubnetMask.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSubnetMask.HighlightFocused = False
        Me.CTxtSubnetMask.IsReadOnly = False
        Me.CTxtSubnetMask.Location = New System.Drawing.Point(5, 47)
        Me.CTxtSubnetMask.MaxLength = 32767
        Me.CTxtSubnetMask.Multiline = False
        Me.CTxtSubnetMask.Name = "CTxtSubnetMask"
        Me.CTxtSubnetMask.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtSubnetMask.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtSubnetMask.SelectedText = ""
        Me.CTxtSubnetMask.SelectionLength = 0
        Me.CTxtSubnetMask.SelectionStart = 0
        Me.CTxtSubnetMask.Size = New System.Drawing.Size(300, 21)
        Me.CTxtSubnetMask.TabIndex = 0
        Me.CTxtSubnetMask.Tag1 = Nothing
        Me.CTxtSubnetMask.Text = "255.255.255.255"
        Me.CTxtSubnetMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtSubnetMask.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtSubnetMask.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSubnetMask.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtSubnetMask.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtSubnetMask.Tooltip = ""
        Me.CTxtSubnetMask.UseSystemPasswordChar = False
        '
        'CTxtGateway
        '
        Me.CTxtGateway.AcceptsReturn = False
        Me.CTxtGateway.AcceptsTab = False
        Me.CTxtGateway.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtGateway.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtGateway.CaptionL = "网关地址"
        Me.CTxtGateway.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtGateway.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGateway.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGateway.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGateway.CaptionLWidth = 80
        Me.CTxtGateway.CaptionR = "Label2"
        Me.CTxtGateway.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtGateway.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGateway.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGateway.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGateway.CaptionRWidth = 0
        Me.CTxtGateway.Decimals = 2
        Me.CTxtGateway.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtGateway.HighlightFocused = False
        Me.CTxtGateway.IsReadOnly = False
        Me.CTxtGateway.Location = New System.Drawing.Point(5, 74)
        Me.CTxtGateway.MaxLength = 32767
        Me.CTxtGateway.Multiline = False
        Me.CTxtGateway.Name = "CTxtGateway"
        Me.CTxtGateway.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtGateway.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtGateway.SelectedText = ""
        Me.CTxtGateway.SelectionLength = 0
        Me.CTxtGateway.SelectionStart = 0
        Me.CTxtGateway.Size = New System.Drawing.Size(300, 21)
        Me.CTxtGateway.TabIndex = 0
        Me.CTxtGateway.Tag1 = Nothing
        Me.CTxtGateway.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtGateway.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtGateway.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtGateway.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtGateway.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtGateway.Tooltip = ""
        Me.CTxtGateway.UseSystemPasswordChar = False
        '
        'GrpIPv6
        '
        Me.GrpIPv6.Controls.Add(Me.CTxtIPv6)
        Me.GrpIPv6.Controls.Add(Me.CTxtIPv6SubnetPrefixLength)
        Me.GrpIPv6.Controls.Add(Me.CTxtGatewayIPv6)
        Me.GrpIPv6.Location = New System.Drawing.Point(324, 20)
        Me.GrpIPv6.Name = "GrpIPv6"
        Me.GrpIPv6.Size = New System.Drawing.Size(300, 99)
        Me.GrpIPv6.TabIndex = 7
        Me.GrpIPv6.TabStop = False
        Me.GrpIPv6.Text = "IPv6设置"
        '
        'CTxtIPv6
        '
        Me.CTxtIPv6.AcceptsReturn = False
        Me.CTxtIPv6.AcceptsTab = False
        Me.CTxtIPv6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv6.CaptionL = "IP地址"
        Me.CTxtIPv6.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv6.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6.CaptionLWidth = 80
        Me.CTxtIPv6.CaptionR = "Label2"
        Me.CTxtIPv6.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv6.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6.CaptionRWidth = 0
        Me.CTxtIPv6.Decimals = 2
        Me.CTxtIPv6.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv6.HighlightFocused = False
        Me.CTxtIPv6.IsReadOnly = False
        Me.CTxtIPv6.Location = New System.Drawing.Point(5, 20)
        Me.CTxtIPv6.MaxLength = 32767
        Me.CTxtIPv6.Multiline = False
        Me.CTxtIPv6.Name = "CTxtIPv6"
        Me.CTxtIPv6.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv6.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv6.SelectedText = ""
        Me.CTxtIPv6.SelectionLength = 0
        Me.CTxtIPv6.SelectionStart = 0
        Me.CTxtIPv6.Size = New System.Drawing.Size(285, 21)
        Me.CTxtIPv6.TabIndex = 0
        Me.CTxtIPv6.Tag1 = Nothing
        Me.CTxtIPv6.Text = "fe80::ace6:28c5:9c20:557b%10"
        Me.CTxtIPv6.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv6.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtIPv6.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv6.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv6.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtIPv6.Tooltip = ""
        Me.CTxtIPv6.UseSystemPasswordChar = False
        '
        'CTxtIPv6SubnetPrefixLength
        '
        Me.CTxtIPv6SubnetPrefixLength.AcceptsReturn = False
        Me.CTxtIPv6SubnetPrefixLength.AcceptsTab = False
        Me.CTxtIPv6SubnetPrefixLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIPv6SubnetPrefixLength.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtIPv6SubnetPrefixLength.CaptionL = "子网前缀长度"
        Me.CTxtIPv6SubnetPrefixLength.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIPv6SubnetPrefixLength.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6SubnetPrefixLength.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6SubnetPrefixLength.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6SubnetPrefixLength.CaptionLWidth = 80
        Me.CTxtIPv6SubnetPrefixLength.CaptionR = "Label2"
        Me.CTxtIPv6SubnetPrefixLength.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIPv6SubnetPrefixLength.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIPv6SubnetPrefixLength.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIPv6SubnetPrefixLength.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIPv6SubnetPrefixLength.CaptionRWidth = 0
        Me.CTxtIPv6SubnetPrefixLength.Decimals = 2
        Me.CTxtIPv6SubnetPrefixLength.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv6SubnetPrefixLength.HighlightFocused = False
        Me.CTxtIPv6SubnetPrefixLength.IsReadOnly = False
        Me.CTxtIPv6SubnetPrefixLength.Location = New System.Drawing.Point(5, 47)
        Me.CTxtIPv6SubnetPrefixLength.MaxLength = 32767
        Me.CTxtIPv6SubnetPrefixLength.Multiline = False
        Me.CTxtIPv6SubnetPrefixLength.Name = "CTxtIPv6SubnetPrefixLength"
        Me.CTxtIPv6SubnetPrefixLength.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtIPv6SubnetPrefixLength.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtIPv6SubnetPrefixLength.SelectedText = ""
        Me.CTxtIPv6SubnetPrefixLength.SelectionLength = 0
        Me.CTxtIPv6SubnetPrefixLength.SelectionStart = 0
        Me.CTxtIPv6SubnetPrefixLength.Size = New System.Drawing.Size(285, 21)
        Me.CTxtIPv6SubnetPrefixLength.TabIndex = 0
        Me.CTxtIPv6SubnetPrefixLength.Tag1 = Nothing
        Me.CTxtIPv6SubnetPrefixLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtIPv6SubnetPrefixLength.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtIPv6SubnetPrefixLength.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIPv6SubnetPrefixLength.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtIPv6SubnetPrefixLength.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtIPv6SubnetPrefixLength.Tooltip = ""
        Me.CTxtIPv6SubnetPrefixLength.UseSystemPasswordChar = False
        '
        'CTxtGatewayIPv6
        '
        Me.CTxtGatewayIPv6.AcceptsReturn = False
        Me.CTxtGatewayIPv6.AcceptsTab = False
        Me.CTxtGatewayIPv6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtGatewayIPv6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtGatewayIPv6.CaptionL = "网关地址"
        Me.CTxtGatewayIPv6.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtGatewayIPv6.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGatewayIPv6.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGatewayIPv6.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGatewayIPv6.CaptionLWidth = 80
        Me.CTxtGatewayIPv6.CaptionR = "Label2"
        Me.CTxtGatewayIPv6.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtGatewayIPv6.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGatewayIPv6.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGatewayIPv6.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGatewayIPv6.CaptionRWidth = 0
        Me.CTxtGatewayIPv6.Decimals = 2
        Me.CTxtGatewayIPv6.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtGatewayIPv6.HighlightFocused = False
        Me.CTxtGatewayIPv6.IsReadOnly = False
        Me.CTxtGatewayIPv6.Location = New System.Drawing.Point(5, 74)
        Me.CTxtGatewayIPv6.MaxLength = 32767
        Me.CTxtGatewayIPv6.Multiline = False
        Me.CTxtGatewayIPv6.Name = "CTxtGatewayIPv6"
        Me.CTxtGatewayIPv6.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtGatewayIPv6.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtGatewayIPv6.SelectedText = ""
        Me.CTxtGatewayIPv6.SelectionLength = 0
        Me.CTxtGatewayIPv6.SelectionStart = 0
        Me.CTxtGatewayIPv6.Size = New System.Drawing.Size(285, 21)
        Me.CTxtGatewayIPv6.TabIndex = 0
        Me.CTxtGatewayIPv6.Tag1 = Nothing
        Me.CTxtGatewayIPv6.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtGatewayIPv6.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtGatewayIPv6.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtGatewayIPv6.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtGatewayIPv6.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtGatewayIPv6.Tooltip = ""
        Me.CTxtGatewayIPv6.UseSystemPasswordChar = False
        '
        'CTxtAdmin
        '
        Me.CTxtAdmin.AcceptsReturn = False
        Me.CTxtAdmin.AcceptsTab = False
        Me.CTxtAdmin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtAdmin.CaptionL = "用户名"
        Me.CTxtAdmin.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtAdmin.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAdmin.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAdmin.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAdmin.CaptionLWidth = 80
        Me.CTxtAdmin.CaptionR = "Label2"
        Me.CTxtAdmin.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtAdmin.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAdmin.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAdmin.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAdmin.CaptionRWidth = 0
        Me.CTxtAdmin.Decimals = 2
        Me.CTxtAdmin.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAdmin.HighlightFocused = False
        Me.CTxtAdmin.IsReadOnly = True
        Me.CTxtAdmin.Location = New System.Drawing.Point(8, 125)
        Me.CTxtAdmin.MaxLength = 32767
        Me.CTxtAdmin.Multiline = False
        Me.CTxtAdmin.Name = "CTxtAdmin"
        Me.CTxtAdmin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtAdmin.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtAdmin.SelectedText = ""
        Me.CTxtAdmin.SelectionLength = 0
        Me.CTxtAdmin.SelectionStart = 0
        Me.CTxtAdmin.Size = New System.Drawing.Size(300, 21)
        Me.CTxtAdmin.TabIndex = 8
        Me.CTxtAdmin.Tag1 = Nothing
        Me.CTxtAdmin.Text = "admin"
        Me.CTxtAdmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtAdmin.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAdmin.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAdmin.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtAdmin.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtAdmin.Tooltip = ""
        Me.CTxtAdmin.UseSystemPasswordChar = False
        '
        'GrpDeviceInfo
        '
        Me.GrpDeviceInfo.Controls.Add(Me.BtnSerialNumberCopy)
        Me.GrpDeviceInfo.Controls.Add(Me.BtnSoftwareVersionCopy)
        Me.GrpDeviceInfo.Controls.Add(Me.ChkEnableDHCP)
        Me.GrpDeviceInfo.Controls.Add(Me.CTxtHttpPort)
        Me.GrpDeviceInfo.Controls.Add(Me.CheckBox2)
        Me.GrpDeviceInfo.Controls.Add(Me.CTxtPort)
        Me.GrpDeviceInfo.Controls.Add(Me.BtnMACAddressCopy)
        Me.GrpDeviceInfo.Controls.Add(Me.CTxtSoftwareVersion)
        Me.GrpDeviceInfo.Controls.Add(Me.CTxtMACAddress)
        Me.GrpDeviceInfo.Controls.Add(Me.CTxtSerialNumber)
        Me.GrpDeviceInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.GrpDeviceInfo.Location = New System.Drawing.Point(0, 24)
        Me.GrpDeviceInfo.Name = "GrpDeviceInfo"
        Me.GrpDeviceInfo.Size = New System.Drawing.Size(630, 100)
        Me.GrpDeviceInfo.TabIndex = 8
        Me.GrpDeviceInfo.TabStop = False
        Me.GrpDeviceInfo.Text = "设备信息"
        Me.GrpDeviceInfo.Visible = False
        '
        'BtnSerialNumberCopy
        '
        Me.BtnSerialNumberCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSerialNumberCopy.Location = New System.Drawing.Point(549, 73)
        Me.BtnSerialNumberCopy.Name = "BtnSerialNumberCopy"
        Me.BtnSerialNumberCopy.Size = New System.Drawing.Size(75, 23)
        Me.BtnSerialNumberCopy.TabIndex = 8
        Me.BtnSerialNumberCopy.Text = "复制"
        Me.BtnSerialNumberCopy.UseVisualStyleBackColor = True
        '
        'BtnSoftwareVersionCopy
        '
        Me.BtnSoftwareVersionCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSoftwareVersionCopy.Location = New System.Drawing.Point(549, 46)
        Me.BtnSoftwareVersionCopy.Name = "BtnSoftwareVersionCopy"
        Me.BtnSoftwareVersionCopy.Size = New System.Drawing.Size(75, 23)
        Me.BtnSoftwareVersionCopy.TabIndex = 8
        Me.BtnSoftwareVersionCopy.Text = "复制"
        Me.BtnSoftwareVersionCopy.UseVisualStyleBackColor = True
        '
        'ChkEnableDHCP
        '
        Me.ChkEnableDHCP.AutoSize = True
        Me.ChkEnableDHCP.Location = New System.Drawing.Point(381, 74)
        Me.ChkEnableDHCP.Name = "ChkEnableDHCP"
        Me.ChkEnableDHCP.Size = New System.Drawing.Size(72, 16)
        Me.ChkEnableDHCP.TabIndex = 1
        Me.ChkEnableDHCP.Text = "使用DHCP"
        Me.ChkEnableDHCP.UseVisualStyleBackColor = True
        '
        'CTxtHttpPort
        '
        Me.CTxtHttpPort.AcceptsReturn = False
        Me.CTxtHttpPort.AcceptsTab = False
        Me.CTxtHttpPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHttpPort.CaptionL = "HTTP端口"
        Me.CTxtHttpPort.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHttpPort.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHttpPort.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHttpPort.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHttpPort.CaptionLWidth = 80
        Me.CTxtHttpPort.CaptionR = "Label2"
        Me.CTxtHttpPort.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHttpPort.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHttpPort.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHttpPort.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHttpPort.CaptionRWidth = 0
        Me.CTxtHttpPort.Decimals = 2
        Me.CTxtHttpPort.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHttpPort.HighlightFocused = False
        Me.CTxtHttpPort.IsReadOnly = False
        Me.CTxtHttpPort.Location = New System.Drawing.Point(258, 46)
        Me.CTxtHttpPort.MaxLength = 32767
        Me.CTxtHttpPort.Multiline = False
        Me.CTxtHttpPort.Name = "CTxtHttpPort"
        Me.CTxtHttpPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHttpPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHttpPort.SelectedText = ""
        Me.CTxtHttpPort.SelectionLength = 0
        Me.CTxtHttpPort.SelectionStart = 0
        Me.CTxtHttpPort.Size = New System.Drawing.Size(285, 21)
        Me.CTxtHttpPort.TabIndex = 0
        Me.CTxtHttpPort.Tag1 = Nothing
        Me.CTxtHttpPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHttpPort.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtHttpPort.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHttpPort.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHttpPort.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtHttpPort.Tooltip = ""
        Me.CTxtHttpPort.UseSystemPasswordChar = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(459, 74)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "使用萤石云"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'CTxtPort
        '
        Me.CTxtPort.AcceptsReturn = False
        Me.CTxtPort.AcceptsTab = False
        Me.CTxtPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPort.CaptionL = "端口"
        Me.CTxtPort.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPort.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPort.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPort.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPort.CaptionLWidth = 80
        Me.CTxtPort.CaptionR = "Label2"
        Me.CTxtPort.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPort.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPort.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPort.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPort.CaptionRWidth = 0
        Me.CTxtPort.Decimals = 2
        Me.CTxtPort.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPort.HighlightFocused = False
        Me.CTxtPort.IsReadOnly = False
        Me.CTxtPort.Location = New System.Drawing.Point(243, 19)
        Me.CTxtPort.MaxLength = 32767
        Me.CTxtPort.Multiline = False
        Me.CTxtPort.Name = "CTxtPort"
        Me.CTxtPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPort.SelectedText = ""
        Me.CTxtPort.SelectionLength = 0
        Me.CTxtPort.SelectionStart = 0
        Me.CTxtPort.Size = New System.Drawing.Size(300, 21)
        Me.CTxtPort.TabIndex = 0
        Me.CTxtPort.Tag1 = Nothing
        Me.CTxtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPort.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtPort.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPort.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPort.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtPort.Tooltip = ""
        Me.CTxtPort.UseSystemPasswordChar = False
        '
        'BtnMACAddressCopy
        '
        Me.BtnMACAddressCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnMACAddressCopy.Location = New System.Drawing.Point(549, 19)
        Me.BtnMACAddressCopy.Name = "BtnMACAddressCopy"
        Me.BtnMACAddressCopy.Size = New System.Drawing.Size(75, 23)
        Me.BtnMACAddressCopy.TabIndex = 8
        Me.BtnMACAddressCopy.Text = "复制"
        Me.BtnMACAddressCopy.UseVisualStyleBackColor = True
        '
        'CTxtSoftwareVersion
        '
        Me.CTxtSoftwareVersion.AcceptsReturn = False
        Me.CTxtSoftwareVersion.AcceptsTab = False
        Me.CTxtSoftwareVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtSoftwareVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtSoftwareVersion.CaptionL = "软件版本"
        Me.CTxtSoftwareVersion.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtSoftwareVersion.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSoftwareVersion.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSoftwareVersion.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSoftwareVersion.CaptionLWidth = 80
        Me.CTxtSoftwareVersion.CaptionR = "Label2"
        Me.CTxtSoftwareVersion.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtSoftwareVersion.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSoftwareVersion.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSoftwareVersion.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSoftwareVersion.CaptionRWidth = 0
        Me.CTxtSoftwareVersion.Decimals = 2
        Me.CTxtSoftwareVersion.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSoftwareVersion.HighlightFocused = False
        Me.CTxtSoftwareVersion.IsReadOnly = True
        Me.CTxtSoftwareVersion.Location = New System.Drawing.Point(8, 47)
        Me.CTxtSoftwareVersion.MaxLength = 32767
        Me.CTxtSoftwareVersion.Multiline = False
        Me.CTxtSoftwareVersion.Name = "CTxtSoftwareVersion"
        Me.CTxtSoftwareVersion.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtSoftwareVersion.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtSoftwareVersion.SelectedText = ""
        Me.CTxtSoftwareVersion.SelectionLength = 0
        Me.CTxtSoftwareVersion.SelectionStart = 0
        Me.CTxtSoftwareVersion.Size = New System.Drawing.Size(535, 21)
        Me.CTxtSoftwareVersion.TabIndex = 7
        Me.CTxtSoftwareVersion.Tag1 = Nothing
        Me.CTxtSoftwareVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtSoftwareVersion.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSoftwareVersion.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSoftwareVersion.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtSoftwareVersion.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtSoftwareVersion.Tooltip = ""
        Me.CTxtSoftwareVersion.UseSystemPasswordChar = False
        '
        'CTxtMACAddress
        '
        Me.CTxtMACAddress.AcceptsReturn = False
        Me.CTxtMACAddress.AcceptsTab = False
        Me.CTxtMACAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtMACAddress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtMACAddress.CaptionL = "物理地址"
        Me.CTxtMACAddress.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtMACAddress.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtMACAddress.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMACAddress.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMACAddress.CaptionLWidth = 80
        Me.CTxtMACAddress.CaptionR = "Label2"
        Me.CTxtMACAddress.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtMACAddress.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtMACAddress.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMACAddress.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMACAddress.CaptionRWidth = 0
        Me.CTxtMACAddress.Decimals = 2
        Me.CTxtMACAddress.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtMACAddress.HighlightFocused = False
        Me.CTxtMACAddress.IsReadOnly = True
        Me.CTxtMACAddress.Location = New System.Drawing.Point(8, 20)
        Me.CTxtMACAddress.MaxLength = 32767
        Me.CTxtMACAddress.Multiline = False
        Me.CTxtMACAddress.Name = "CTxtMACAddress"
        Me.CTxtMACAddress.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtMACAddress.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtMACAddress.SelectedText = ""
        Me.CTxtMACAddress.SelectionLength = 0
        Me.CTxtMACAddress.SelectionStart = 0
        Me.CTxtMACAddress.Size = New System.Drawing.Size(535, 21)
        Me.CTxtMACAddress.TabIndex = 6
        Me.CTxtMACAddress.Tag1 = Nothing
        Me.CTxtMACAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtMACAddress.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtMACAddress.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtMACAddress.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtMACAddress.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtMACAddress.Tooltip = ""
        Me.CTxtMACAddress.UseSystemPasswordChar = False
        '
        'CTxtSerialNumber
        '
        Me.CTxtSerialNumber.AcceptsReturn = False
        Me.CTxtSerialNumber.AcceptsTab = False
        Me.CTxtSerialNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtSerialNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtSerialNumber.CaptionL = "设备序列号"
        Me.CTxtSerialNumber.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtSerialNumber.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSerialNumber.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSerialNumber.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSerialNumber.CaptionLWidth = 80
        Me.CTxtSerialNumber.CaptionR = "Label2"
        Me.CTxtSerialNumber.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtSerialNumber.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSerialNumber.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSerialNumber.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSerialNumber.CaptionRWidth = 0
        Me.CTxtSerialNumber.Decimals = 2
        Me.CTxtSerialNumber.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSerialNumber.HighlightFocused = False
        Me.CTxtSerialNumber.IsReadOnly = True
        Me.CTxtSerialNumber.Location = New System.Drawing.Point(8, 74)
        Me.CTxtSerialNumber.MaxLength = 32767
        Me.CTxtSerialNumber.Multiline = False
        Me.CTxtSerialNumber.Name = "CTxtSerialNumber"
        Me.CTxtSerialNumber.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtSerialNumber.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtSerialNumber.SelectedText = ""
        Me.CTxtSerialNumber.SelectionLength = 0
        Me.CTxtSerialNumber.SelectionStart = 0
        Me.CTxtSerialNumber.Size = New System.Drawing.Size(535, 21)
        Me.CTxtSerialNumber.TabIndex = 0
        Me.CTxtSerialNumber.Tag1 = Nothing
        Me.CTxtSerialNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtSerialNumber.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSerialNumber.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSerialNumber.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtSerialNumber.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TYPE_NORMAL
        Me.CTxtSerialNumber.Tooltip = ""
        Me.CTxtSerialNumber.UseSystemPasswordChar = False
        '
        'LblUpdateDeviceParamCaption
        '
        Me.LblUpdateDeviceParamCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblUpdateDeviceParamCaption.Location = New System.Drawing.Point(0, 0)
        Me.LblUpdateDeviceParamCaption.Name = "LblUpdateDeviceParamCaption"
        Me.LblUpdateDeviceParamCaption.Size = New System.Drawing.Size(630, 24)
        Me.LblUpdateDeviceParamCaption.TabIndex = 0
        Me.LblUpdateDeviceParamCaption.Text = "修改网络参数"
        Me.LblUpdateDeviceParamCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblUpdateDeviceParamCaption.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.BtnCancel)
        Me.Panel5.Controls.Add(Me.BtnModify)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 311)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(630, 39)
        Me.Panel5.TabIndex = 10
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(549, 11)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "取消"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnModify
        '
        Me.BtnModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnModify.Location = New System.Drawing.Point(468, 11)
        Me.BtnModify.Name = "BtnModify"
        Me.BtnModify.Size = New System.Drawing.Size(75, 23)
        Me.BtnModify.TabIndex = 3
        Me.BtnModify.Text = "修改"
        Me.BtnModify.UseVisualStyleBackColor = True
        '
        'CtlSADPDeviceInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.plDeviceInfo)
        Me.Name = "CtlSADPDeviceInfo"
        Me.Size = New System.Drawing.Size(630, 350)
        Me.plDeviceInfo.ResumeLayout(False)
        Me.GrpNetworkInfo.ResumeLayout(False)
        Me.GrpIPv4.ResumeLayout(False)
        Me.GrpIPv6.ResumeLayout(False)
        Me.GrpDeviceInfo.ResumeLayout(False)
        Me.GrpDeviceInfo.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents plDeviceInfo As System.Windows.Forms.Panel
    Friend WithEvents GrpNetworkInfo As System.Windows.Forms.GroupBox
    Friend WithEvents CTxtAdminPWD As MireRen.CtlTextBox
    Friend WithEvents GrpIPv4 As System.Windows.Forms.GroupBox
    Friend WithEvents CTxtIP As MireRen.CtlTextBox
    Friend WithEvents CTxtSubnetMask As MireRen.CtlTextBox
    Friend WithEvents CTxtGateway As MireRen.CtlTextBox
    Friend WithEvents CTxtPort As MireRen.CtlTextBox
    Friend WithEvents CTxtHttpPort As MireRen.CtlTextBox
    Friend WithEvents ChkEnableDHCP As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpIPv6 As System.Windows.Forms.GroupBox
    Friend WithEvents CTxtIPv6 As MireRen.CtlTextBox
    Friend WithEvents CTxtIPv6SubnetPrefixLength As MireRen.CtlTextBox
    Friend WithEvents CTxtGatewayIPv6 As MireRen.CtlTextBox
    Friend WithEvents CTxtAdmin As MireRen.CtlTextBox
    Friend WithEvents GrpDeviceInfo As System.Windows.Forms.GroupBox
    Friend WithEvents BtnSerialNumberCopy As System.Windows.Forms.Button
    Friend WithEvents BtnSoftwareVersionCopy As System.Windows.Forms.Button
    Friend WithEvents BtnMACAddressCopy As System.Windows.Forms.Button
    Friend WithEvents CTxtSoftwareVersion As MireRen.CtlTextBox
    Friend WithEvents CTxtMACAddress As MireRen.CtlTextBox
    Friend WithEvents CTxtSerialNumber As MireRen.CtlTextBox
    Friend WithEvents LblUpdateDeviceParamCaption As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnModify As System.Windows.Forms.Button

End Class

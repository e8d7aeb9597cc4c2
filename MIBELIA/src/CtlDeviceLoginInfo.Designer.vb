<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDeviceLoginInfo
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

    Friend WithEvents TabDeviceAdd As System.Windows.Forms.TabControl
    Friend WithEvents TpIP As System.Windows.Forms.TabPage
    Friend WithEvents PlButton As System.Windows.Forms.Panel
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents ChkTLS As System.Windows.Forms.CheckBox
    Private WithEvents CTxtUsername As MireRen.CtlTextBox
    Private WithEvents CTxtDevName As MireRen.CtlTextBox
    Private WithEvents CTxtPort As MireRen.CtlTextBox
    Private WithEvents CTxtPassword As MireRen.CtlTextBox
    Friend WithEvents CCboDevType As MireRen.CtlComboBox
    Friend WithEvents ChkVerify As System.Windows.Forms.CheckBox
    Friend WithEvents CTxtIP As MireRen.CtlIPv4Box

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabDeviceAdd = New System.Windows.Forms.TabControl()
        Me.TpIP = New System.Windows.Forms.TabPage()
        Me.PlVerify = New System.Windows.Forms.Panel()
        Me.ChkTLS = New System.Windows.Forms.CheckBox()
        Me.ChkVerify = New System.Windows.Forms.CheckBox()
        Me.PlPassword = New System.Windows.Forms.Panel()
        Me.CTxtPassword = New MireRen.CtlTextBox()
        Me.PlUsername = New System.Windows.Forms.Panel()
        Me.CTxtUsername = New MireRen.CtlTextBox()
        Me.PlSN = New System.Windows.Forms.Panel()
        Me.CTxtSN = New MireRen.CtlTextBox()
        Me.PlButton = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.PlPort = New System.Windows.Forms.Panel()
        Me.CTxtPort = New MireRen.CtlTextBox()
        Me.PlIP = New System.Windows.Forms.Panel()
        Me.CTxtIP = New MireRen.CtlIPv4Box()
        Me.PlMAC = New System.Windows.Forms.Panel()
        Me.CTxtMAC = New MireRen.CtlMACBox()
        Me.PlDevName = New System.Windows.Forms.Panel()
        Me.CTxtDevName = New MireRen.CtlTextBox()
        Me.PlDevType = New System.Windows.Forms.Panel()
        Me.CCboDevType = New MireRen.CtlComboBox()
        Me.TabDeviceAdd.SuspendLayout()
        Me.TpIP.SuspendLayout()
        Me.PlVerify.SuspendLayout()
        Me.PlPassword.SuspendLayout()
        Me.PlUsername.SuspendLayout()
        Me.PlSN.SuspendLayout()
        Me.PlButton.SuspendLayout()
        Me.PlPort.SuspendLayout()
        Me.PlIP.SuspendLayout()
        Me.PlMAC.SuspendLayout()
        Me.PlDevName.SuspendLayout()
        Me.PlDevType.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabDeviceAdd
        '
        Me.TabDeviceAdd.Controls.Add(Me.TpIP)
        Me.TabDeviceAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabDeviceAdd.Location = New System.Drawing.Point(0, 0)
        Me.TabDeviceAdd.Name = "TabDeviceAdd"
        Me.TabDeviceAdd.SelectedIndex = 0
        Me.TabDeviceAdd.Size = New System.Drawing.Size(332, 415)
        Me.TabDeviceAdd.TabIndex = 1
        '
        'TpIP
        '
        Me.TpIP.Controls.Add(Me.PlVerify)
        Me.TpIP.Controls.Add(Me.PlPassword)
        Me.TpIP.Controls.Add(Me.PlUsername)
        Me.TpIP.Controls.Add(Me.PlSN)
        Me.TpIP.Controls.Add(Me.PlButton)
        Me.TpIP.Controls.Add(Me.PlPort)
        Me.TpIP.Controls.Add(Me.PlIP)
        Me.TpIP.Controls.Add(Me.PlMAC)
        Me.TpIP.Controls.Add(Me.PlDevName)
        Me.TpIP.Controls.Add(Me.PlDevType)
        Me.TpIP.Location = New System.Drawing.Point(4, 22)
        Me.TpIP.Name = "TpIP"
        Me.TpIP.Padding = New System.Windows.Forms.Padding(3)
        Me.TpIP.Size = New System.Drawing.Size(324, 389)
        Me.TpIP.TabIndex = 0
        Me.TpIP.Text = "IP/域名"
        Me.TpIP.UseVisualStyleBackColor = True
        '
        'PlVerify
        '
        Me.PlVerify.Controls.Add(Me.ChkTLS)
        Me.PlVerify.Controls.Add(Me.ChkVerify)
        Me.PlVerify.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlVerify.Location = New System.Drawing.Point(3, 259)
        Me.PlVerify.Name = "PlVerify"
        Me.PlVerify.Size = New System.Drawing.Size(318, 32)
        Me.PlVerify.TabIndex = 55
        '
        'ChkTLS
        '
        Me.ChkTLS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkTLS.AutoSize = True
        Me.ChkTLS.Location = New System.Drawing.Point(213, 6)
        Me.ChkTLS.Name = "ChkTLS"
        Me.ChkTLS.Size = New System.Drawing.Size(102, 16)
        Me.ChkTLS.TabIndex = 8
        Me.ChkTLS.Text = "传输加密(TLS)"
        Me.ChkTLS.UseVisualStyleBackColor = True
        Me.ChkTLS.Visible = False
        '
        'ChkVerify
        '
        Me.ChkVerify.AutoSize = True
        Me.ChkVerify.Checked = True
        Me.ChkVerify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkVerify.Enabled = False
        Me.ChkVerify.Location = New System.Drawing.Point(56, 6)
        Me.ChkVerify.Name = "ChkVerify"
        Me.ChkVerify.Size = New System.Drawing.Size(48, 16)
        Me.ChkVerify.TabIndex = 7
        Me.ChkVerify.Text = "验证"
        Me.ChkVerify.UseVisualStyleBackColor = True
        '
        'PlPassword
        '
        Me.PlPassword.Controls.Add(Me.CTxtPassword)
        Me.PlPassword.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPassword.Location = New System.Drawing.Point(3, 227)
        Me.PlPassword.Name = "PlPassword"
        Me.PlPassword.Size = New System.Drawing.Size(318, 32)
        Me.PlPassword.TabIndex = 54
        '
        'CTxtPassword
        '
        Me.CTxtPassword.AcceptsReturn = False
        Me.CTxtPassword.AcceptsTab = False
        Me.CTxtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPassword.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPassword.CaptionL = "密码"
        Me.CTxtPassword.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPassword.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPassword.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPassword.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPassword.CaptionLWidth = 60
        Me.CTxtPassword.CaptionR = "Label2"
        Me.CTxtPassword.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPassword.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPassword.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPassword.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPassword.CaptionRWidth = 0
        Me.CTxtPassword.Decimals = 2
        Me.CTxtPassword.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPassword.HighlightFocused = False
        Me.CTxtPassword.IsReadOnly = False
        Me.CTxtPassword.Location = New System.Drawing.Point(3, 6)
        Me.CTxtPassword.MaxLength = 32767
        Me.CTxtPassword.Multiline = False
        Me.CTxtPassword.Name = "CTxtPassword"
        Me.CTxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.CTxtPassword.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPassword.SelectedText = ""
        Me.CTxtPassword.SelectionLength = 0
        Me.CTxtPassword.SelectionStart = 0
        Me.CTxtPassword.Separator = False
        Me.CTxtPassword.Size = New System.Drawing.Size(312, 21)
        Me.CTxtPassword.TabIndex = 6
        Me.CTxtPassword.Tag1 = Nothing
        Me.CTxtPassword.Tag2 = Nothing
        Me.CTxtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPassword.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtPassword.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPassword.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPassword.TextFormat = MireRen.ModAppCtl.TextFormatEnum.AllowEmpty
        Me.CTxtPassword.Tooltip = ""
        Me.CTxtPassword.UseSystemPasswordChar = True
        '
        'PlUsername
        '
        Me.PlUsername.Controls.Add(Me.CTxtUsername)
        Me.PlUsername.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlUsername.Location = New System.Drawing.Point(3, 195)
        Me.PlUsername.Name = "PlUsername"
        Me.PlUsername.Size = New System.Drawing.Size(318, 32)
        Me.PlUsername.TabIndex = 53
        '
        'CTxtUsername
        '
        Me.CTxtUsername.AcceptsReturn = False
        Me.CTxtUsername.AcceptsTab = False
        Me.CTxtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtUsername.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtUsername.CaptionL = "用户名"
        Me.CTxtUsername.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtUsername.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtUsername.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtUsername.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtUsername.CaptionLWidth = 60
        Me.CTxtUsername.CaptionR = "Label2"
        Me.CTxtUsername.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtUsername.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtUsername.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtUsername.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtUsername.CaptionRWidth = 0
        Me.CTxtUsername.Decimals = 2
        Me.CTxtUsername.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtUsername.HighlightFocused = False
        Me.CTxtUsername.IsReadOnly = False
        Me.CTxtUsername.Location = New System.Drawing.Point(3, 6)
        Me.CTxtUsername.MaxLength = 32767
        Me.CTxtUsername.Multiline = False
        Me.CTxtUsername.Name = "CTxtUsername"
        Me.CTxtUsername.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtUsername.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtUsername.SelectedText = ""
        Me.CTxtUsername.SelectionLength = 0
        Me.CTxtUsername.SelectionStart = 0
        Me.CTxtUsername.Separator = False
        Me.CTxtUsername.Size = New System.Drawing.Size(312, 21)
        Me.CTxtUsername.TabIndex = 5
        Me.CTxtUsername.Tag1 = Nothing
        Me.CTxtUsername.Tag2 = Nothing
        Me.CTxtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtUsername.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtUsername.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtUsername.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtUsername.TextFormat = MireRen.ModAppCtl.TextFormatEnum.AllowEmpty
        Me.CTxtUsername.Tooltip = ""
        Me.CTxtUsername.UseSystemPasswordChar = False
        '
        'PlSN
        '
        Me.PlSN.Controls.Add(Me.CTxtSN)
        Me.PlSN.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlSN.Location = New System.Drawing.Point(3, 163)
        Me.PlSN.Name = "PlSN"
        Me.PlSN.Size = New System.Drawing.Size(318, 32)
        Me.PlSN.TabIndex = 57
        '
        'CTxtSN
        '
        Me.CTxtSN.AcceptsReturn = False
        Me.CTxtSN.AcceptsTab = False
        Me.CTxtSN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtSN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtSN.CaptionL = "序号"
        Me.CTxtSN.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtSN.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSN.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSN.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSN.CaptionLWidth = 60
        Me.CTxtSN.CaptionR = "Label2"
        Me.CTxtSN.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtSN.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtSN.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtSN.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtSN.CaptionRWidth = 0
        Me.CTxtSN.Decimals = 2
        Me.CTxtSN.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSN.HighlightFocused = False
        Me.CTxtSN.IsReadOnly = False
        Me.CTxtSN.Location = New System.Drawing.Point(3, 6)
        Me.CTxtSN.MaxLength = 32767
        Me.CTxtSN.Multiline = False
        Me.CTxtSN.Name = "CTxtSN"
        Me.CTxtSN.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtSN.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtSN.SelectedText = ""
        Me.CTxtSN.SelectionLength = 0
        Me.CTxtSN.SelectionStart = 0
        Me.CTxtSN.Separator = False
        Me.CTxtSN.Size = New System.Drawing.Size(312, 21)
        Me.CTxtSN.TabIndex = 5
        Me.CTxtSN.Tag1 = Nothing
        Me.CTxtSN.Tag2 = Nothing
        Me.CTxtSN.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtSN.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtSN.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtSN.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtSN.TextFormat = MireRen.ModAppCtl.TextFormatEnum.AllowEmpty
        Me.CTxtSN.Tooltip = ""
        Me.CTxtSN.UseSystemPasswordChar = False
        '
        'PlButton
        '
        Me.PlButton.Controls.Add(Me.BtnCancel)
        Me.PlButton.Controls.Add(Me.BtnOK)
        Me.PlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlButton.Location = New System.Drawing.Point(3, 357)
        Me.PlButton.Name = "PlButton"
        Me.PlButton.Size = New System.Drawing.Size(318, 29)
        Me.PlButton.TabIndex = 2
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(239, 3)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 10
        Me.BtnCancel.Text = "取消"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Location = New System.Drawing.Point(158, 3)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 9
        Me.BtnOK.Text = "添加"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'PlPort
        '
        Me.PlPort.Controls.Add(Me.CTxtPort)
        Me.PlPort.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPort.Location = New System.Drawing.Point(3, 131)
        Me.PlPort.Name = "PlPort"
        Me.PlPort.Size = New System.Drawing.Size(318, 32)
        Me.PlPort.TabIndex = 52
        '
        'CTxtPort
        '
        Me.CTxtPort.AcceptsReturn = False
        Me.CTxtPort.AcceptsTab = False
        Me.CTxtPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPort.CaptionL = "端口"
        Me.CTxtPort.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPort.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPort.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPort.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPort.CaptionLWidth = 60
        Me.CTxtPort.CaptionR = "Label2"
        Me.CTxtPort.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPort.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPort.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPort.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPort.CaptionRWidth = 0
        Me.CTxtPort.Decimals = 0
        Me.CTxtPort.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPort.HighlightFocused = False
        Me.CTxtPort.IsReadOnly = False
        Me.CTxtPort.Location = New System.Drawing.Point(3, 6)
        Me.CTxtPort.MaxLength = 32767
        Me.CTxtPort.Multiline = False
        Me.CTxtPort.Name = "CTxtPort"
        Me.CTxtPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPort.SelectedText = ""
        Me.CTxtPort.SelectionLength = 0
        Me.CTxtPort.SelectionStart = 0
        Me.CTxtPort.Separator = False
        Me.CTxtPort.Size = New System.Drawing.Size(312, 21)
        Me.CTxtPort.TabIndex = 2
        Me.CTxtPort.Tag1 = Nothing
        Me.CTxtPort.Tag2 = Nothing
        Me.CTxtPort.Text = "8000"
        Me.CTxtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPort.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtPort.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPort.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPort.TextFormat = MireRen.ModAppCtl.TextFormatEnum.UnsignedIntNumber
        Me.CTxtPort.Tooltip = ""
        Me.CTxtPort.UseSystemPasswordChar = False
        '
        'PlIP
        '
        Me.PlIP.Controls.Add(Me.CTxtIP)
        Me.PlIP.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlIP.Location = New System.Drawing.Point(3, 99)
        Me.PlIP.Name = "PlIP"
        Me.PlIP.Size = New System.Drawing.Size(318, 32)
        Me.PlIP.TabIndex = 51
        '
        'CTxtIP
        '
        Me.CTxtIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIP.CaptionL = "地址"
        Me.CTxtIP.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIP.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIP.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIP.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIP.CaptionLWidth = 60
        Me.CTxtIP.CaptionR = "CaptionR"
        Me.CTxtIP.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIP.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CTxtIP.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIP.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIP.CaptionRWidth = 0
        Me.CTxtIP.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtIP.HighlightFocused = False
        Me.CTxtIP.Ipv4Type = MireRen.CtlIPv4Box.Ipv4TypeEnum.ENUM_IPADDRESS_ADDRESS
        Me.CTxtIP.IsReadOnly = False
        Me.CTxtIP.Location = New System.Drawing.Point(3, 6)
        Me.CTxtIP.Name = "CTxtIP"
        Me.CTxtIP.Size = New System.Drawing.Size(312, 21)
        Me.CTxtIP.TabIndex = 2
        Me.CTxtIP.Tag1 = Nothing
        Me.CTxtIP.Tag2 = Nothing
        Me.CTxtIP.Text = "1.0.0.0"
        '
        'PlMAC
        '
        Me.PlMAC.Controls.Add(Me.CTxtMAC)
        Me.PlMAC.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlMAC.Location = New System.Drawing.Point(3, 67)
        Me.PlMAC.Name = "PlMAC"
        Me.PlMAC.Size = New System.Drawing.Size(318, 32)
        Me.PlMAC.TabIndex = 56
        '
        'CTxtMAC
        '
        Me.CTxtMAC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtMAC.BackColor = System.Drawing.SystemColors.Control
        Me.CTxtMAC.CaptionL = "MAC"
        Me.CTxtMAC.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtMAC.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CTxtMAC.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMAC.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMAC.CaptionLWidth = 60
        Me.CTxtMAC.CaptionR = "CaptionR"
        Me.CTxtMAC.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtMAC.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CTxtMAC.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMAC.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMAC.CaptionRWidth = 0
        Me.CTxtMAC.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtMAC.HighlightFocused = False
        Me.CTxtMAC.IsReadOnly = False
        Me.CTxtMAC.Location = New System.Drawing.Point(3, 6)
        Me.CTxtMAC.Name = "CTxtMAC"
        Me.CTxtMAC.Size = New System.Drawing.Size(312, 21)
        Me.CTxtMAC.TabIndex = 2
        Me.CTxtMAC.Tag1 = Nothing
        Me.CTxtMAC.Tag2 = Nothing
        Me.CTxtMAC.Text = "FF:FF:FF:FF:FF:FF"
        '
        'PlDevName
        '
        Me.PlDevName.Controls.Add(Me.CTxtDevName)
        Me.PlDevName.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlDevName.Location = New System.Drawing.Point(3, 35)
        Me.PlDevName.Name = "PlDevName"
        Me.PlDevName.Size = New System.Drawing.Size(318, 32)
        Me.PlDevName.TabIndex = 50
        '
        'CTxtDevName
        '
        Me.CTxtDevName.AcceptsReturn = False
        Me.CTxtDevName.AcceptsTab = False
        Me.CTxtDevName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtDevName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevName.CaptionL = "设备名称"
        Me.CTxtDevName.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevName.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevName.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevName.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevName.CaptionLWidth = 60
        Me.CTxtDevName.CaptionR = "Label2"
        Me.CTxtDevName.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevName.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevName.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevName.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevName.CaptionRWidth = 0
        Me.CTxtDevName.Decimals = 2
        Me.CTxtDevName.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevName.HighlightFocused = False
        Me.CTxtDevName.IsReadOnly = False
        Me.CTxtDevName.Location = New System.Drawing.Point(3, 6)
        Me.CTxtDevName.MaxLength = 32767
        Me.CTxtDevName.Multiline = False
        Me.CTxtDevName.Name = "CTxtDevName"
        Me.CTxtDevName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevName.SelectedText = ""
        Me.CTxtDevName.SelectionLength = 0
        Me.CTxtDevName.SelectionStart = 0
        Me.CTxtDevName.Separator = False
        Me.CTxtDevName.Size = New System.Drawing.Size(312, 21)
        Me.CTxtDevName.TabIndex = 1
        Me.CTxtDevName.Tag1 = Nothing
        Me.CTxtDevName.Tag2 = Nothing
        Me.CTxtDevName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevName.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtDevName.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevName.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevName.TextFormat = MireRen.ModAppCtl.TextFormatEnum.AllowEmpty
        Me.CTxtDevName.Tooltip = ""
        Me.CTxtDevName.UseSystemPasswordChar = False
        '
        'PlDevType
        '
        Me.PlDevType.Controls.Add(Me.CCboDevType)
        Me.PlDevType.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlDevType.Location = New System.Drawing.Point(3, 3)
        Me.PlDevType.Name = "PlDevType"
        Me.PlDevType.Size = New System.Drawing.Size(318, 32)
        Me.PlDevType.TabIndex = 49
        '
        'CCboDevType
        '
        Me.CCboDevType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboDevType.CaptionL = "设备类型"
        Me.CCboDevType.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboDevType.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboDevType.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboDevType.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboDevType.CaptionLWidth = 60
        Me.CCboDevType.CaptionR = "CaptionR"
        Me.CCboDevType.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboDevType.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboDevType.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboDevType.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboDevType.CaptionRWidth = 0
        Me.CCboDevType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboDevType.DropDownHeight = 106
        Me.CCboDevType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboDevType.DropDownWidth = 252
        Me.CCboDevType.DroppedDown = False
        Me.CCboDevType.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboDevType.HighlightFocused = False
        Me.CCboDevType.IsReadOnly = False
        Me.CCboDevType.ItemHeight = 12
        Me.CCboDevType.Location = New System.Drawing.Point(3, 6)
        Me.CCboDevType.MaxDropDownItems = 8
        Me.CCboDevType.Name = "CCboDevType"
        Me.CCboDevType.SelectedIndex = -1
        Me.CCboDevType.SelectedItem = Nothing
        Me.CCboDevType.SelectedText = Nothing
        Me.CCboDevType.SelectedValue = ""
        Me.CCboDevType.Size = New System.Drawing.Size(312, 20)
        Me.CCboDevType.TabIndex = 0
        Me.CCboDevType.Tag1 = Nothing
        Me.CCboDevType.Tag2 = Nothing
        '
        'CtlDeviceLoginInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabDeviceAdd)
        Me.Name = "CtlDeviceLoginInfo"
        Me.Size = New System.Drawing.Size(332, 415)
        Me.TabDeviceAdd.ResumeLayout(False)
        Me.TpIP.ResumeLayout(False)
        Me.PlVerify.ResumeLayout(False)
        Me.PlVerify.PerformLayout()
        Me.PlPassword.ResumeLayout(False)
        Me.PlUsername.ResumeLayout(False)
        Me.PlSN.ResumeLayout(False)
        Me.PlButton.ResumeLayout(False)
        Me.PlPort.ResumeLayout(False)
        Me.PlIP.ResumeLayout(False)
        Me.PlMAC.ResumeLayout(False)
        Me.PlDevName.ResumeLayout(False)
        Me.PlDevType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PlDevName As System.Windows.Forms.Panel
    Friend WithEvents PlDevType As System.Windows.Forms.Panel
    Friend WithEvents PlUsername As System.Windows.Forms.Panel
    Friend WithEvents PlPort As System.Windows.Forms.Panel
    Friend WithEvents PlIP As System.Windows.Forms.Panel
    Friend WithEvents PlVerify As System.Windows.Forms.Panel
    Friend WithEvents PlPassword As System.Windows.Forms.Panel
    Friend WithEvents PlMAC As System.Windows.Forms.Panel
    Private WithEvents CTxtMAC As MireRen.CtlMACBox
    Friend WithEvents PlSN As System.Windows.Forms.Panel
    Private WithEvents CTxtSN As MireRen.CtlTextBox

End Class

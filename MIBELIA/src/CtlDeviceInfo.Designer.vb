<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDeviceInfo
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabDeviceInfo = New System.Windows.Forms.TabControl()
        Me.TpDeviceLocal = New System.Windows.Forms.TabPage()
        Me.TpDeviceInfo = New System.Windows.Forms.TabPage()
        Me.TpTemp = New System.Windows.Forms.TabPage()
        Me.CtlDeviceLoginInfo1 = New MIBELIA.CtlDeviceLoginInfo()
        Me.CTxtHardwareId = New MireRen.CtlTextBox()
        Me.CTxtFirmwareVersion = New MireRen.CtlTextBox()
        Me.CTxtDevName = New MireRen.CtlTextBox()
        Me.CTxtManufacturer = New MireRen.CtlTextBox()
        Me.CTxtDevSerialNumber = New MireRen.CtlTextBox()
        Me.CTxtModel = New MireRen.CtlTextBox()
        Me.CTxtDevLanCount = New MireRen.CtlTextBox()
        Me.CTxtDevZeroChannelCount = New MireRen.CtlTextBox()
        Me.CTxtDevIPChannelCount = New MireRen.CtlTextBox()
        Me.CTxtDevAnalogAlarmOutput = New MireRen.CtlTextBox()
        Me.CTxtDevAnalogAlarmInput = New MireRen.CtlTextBox()
        Me.CTxtDevAnalogChannelCount = New MireRen.CtlTextBox()
        Me.CTxtDevType = New MireRen.CtlTextBox()
        Me.CTxtDevMasterVersion = New MireRen.CtlTextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabDeviceInfo.SuspendLayout()
        Me.TpDeviceLocal.SuspendLayout()
        Me.TpDeviceInfo.SuspendLayout()
        Me.TpTemp.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CTxtDevLanCount)
        Me.GroupBox2.Controls.Add(Me.CTxtDevZeroChannelCount)
        Me.GroupBox2.Controls.Add(Me.CTxtDevIPChannelCount)
        Me.GroupBox2.Controls.Add(Me.CTxtDevAnalogAlarmOutput)
        Me.GroupBox2.Controls.Add(Me.CTxtDevAnalogAlarmInput)
        Me.GroupBox2.Controls.Add(Me.CTxtDevAnalogChannelCount)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 76)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(508, 82)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "模拟信息"
        Me.GroupBox2.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CTxtDevType)
        Me.GroupBox1.Controls.Add(Me.CTxtDevMasterVersion)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(508, 64)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        Me.GroupBox1.Visible = False
        '
        'TabDeviceInfo
        '
        Me.TabDeviceInfo.Controls.Add(Me.TpDeviceLocal)
        Me.TabDeviceInfo.Controls.Add(Me.TpDeviceInfo)
        Me.TabDeviceInfo.Controls.Add(Me.TpTemp)
        Me.TabDeviceInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabDeviceInfo.Location = New System.Drawing.Point(0, 0)
        Me.TabDeviceInfo.Name = "TabDeviceInfo"
        Me.TabDeviceInfo.SelectedIndex = 0
        Me.TabDeviceInfo.Size = New System.Drawing.Size(528, 332)
        Me.TabDeviceInfo.TabIndex = 45
        '
        'TpDeviceLocal
        '
        Me.TpDeviceLocal.Controls.Add(Me.CtlDeviceLoginInfo1)
        Me.TpDeviceLocal.Location = New System.Drawing.Point(4, 22)
        Me.TpDeviceLocal.Name = "TpDeviceLocal"
        Me.TpDeviceLocal.Size = New System.Drawing.Size(520, 306)
        Me.TpDeviceLocal.TabIndex = 2
        Me.TpDeviceLocal.Text = "本地配置"
        Me.TpDeviceLocal.UseVisualStyleBackColor = True
        '
        'TpDeviceInfo
        '
        Me.TpDeviceInfo.Controls.Add(Me.CTxtHardwareId)
        Me.TpDeviceInfo.Controls.Add(Me.CTxtFirmwareVersion)
        Me.TpDeviceInfo.Controls.Add(Me.CTxtDevName)
        Me.TpDeviceInfo.Controls.Add(Me.CTxtManufacturer)
        Me.TpDeviceInfo.Controls.Add(Me.CTxtDevSerialNumber)
        Me.TpDeviceInfo.Controls.Add(Me.CTxtModel)
        Me.TpDeviceInfo.Location = New System.Drawing.Point(4, 22)
        Me.TpDeviceInfo.Name = "TpDeviceInfo"
        Me.TpDeviceInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TpDeviceInfo.Size = New System.Drawing.Size(520, 306)
        Me.TpDeviceInfo.TabIndex = 0
        Me.TpDeviceInfo.Text = "设备信息"
        Me.TpDeviceInfo.UseVisualStyleBackColor = True
        '
        'TpTemp
        '
        Me.TpTemp.Controls.Add(Me.GroupBox2)
        Me.TpTemp.Controls.Add(Me.GroupBox1)
        Me.TpTemp.Location = New System.Drawing.Point(4, 22)
        Me.TpTemp.Name = "TpTemp"
        Me.TpTemp.Padding = New System.Windows.Forms.Padding(3)
        Me.TpTemp.Size = New System.Drawing.Size(520, 306)
        Me.TpTemp.TabIndex = 1
        Me.TpTemp.Text = "TabPage2"
        Me.TpTemp.UseVisualStyleBackColor = True
        '
        'CtlDeviceLoginInfo1
        '
        Me.CtlDeviceLoginInfo1.Action = MIBELIA.CtlDeviceLoginInfo.ActionEnum.AddNew
        Me.CtlDeviceLoginInfo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDeviceLoginInfo1.Location = New System.Drawing.Point(0, 0)
        Me.CtlDeviceLoginInfo1.Name = "CtlDeviceLoginInfo1"
        Me.CtlDeviceLoginInfo1.ShowButton = False
        Me.CtlDeviceLoginInfo1.Size = New System.Drawing.Size(520, 306)
        Me.CtlDeviceLoginInfo1.TabIndex = 0
        '
        'CTxtHardwareId
        '
        Me.CTxtHardwareId.AcceptsReturn = False
        Me.CTxtHardwareId.AcceptsTab = False
        Me.CTxtHardwareId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtHardwareId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHardwareId.CaptionL = "硬件ID"
        Me.CTxtHardwareId.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHardwareId.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHardwareId.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHardwareId.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHardwareId.CaptionLWidth = 60
        Me.CTxtHardwareId.CaptionR = "Label2"
        Me.CTxtHardwareId.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHardwareId.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHardwareId.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHardwareId.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHardwareId.CaptionRWidth = 0
        Me.CTxtHardwareId.Decimals = 2
        Me.CTxtHardwareId.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHardwareId.HighlightFocused = False
        Me.CTxtHardwareId.IsReadOnly = True
        Me.CTxtHardwareId.Location = New System.Drawing.Point(6, 113)
        Me.CTxtHardwareId.MaxLength = 32767
        Me.CTxtHardwareId.Multiline = False
        Me.CTxtHardwareId.Name = "CTxtHardwareId"
        Me.CTxtHardwareId.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHardwareId.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHardwareId.SelectionLength = 0
        Me.CTxtHardwareId.SelectionStart = 0
        Me.CTxtHardwareId.Size = New System.Drawing.Size(508, 21)
        Me.CTxtHardwareId.TabIndex = 48
        Me.CTxtHardwareId.Tag1 = Nothing
        Me.CTxtHardwareId.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHardwareId.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHardwareId.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtHardwareId.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHardwareId.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtHardwareId.Tooltip = ""
        Me.CTxtHardwareId.UseSystemPasswordChar = False
        '
        'CTxtFirmwareVersion
        '
        Me.CTxtFirmwareVersion.AcceptsReturn = False
        Me.CTxtFirmwareVersion.AcceptsTab = False
        Me.CTxtFirmwareVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtFirmwareVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtFirmwareVersion.CaptionL = "固件版本"
        Me.CTxtFirmwareVersion.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtFirmwareVersion.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtFirmwareVersion.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFirmwareVersion.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFirmwareVersion.CaptionLWidth = 60
        Me.CTxtFirmwareVersion.CaptionR = "Label2"
        Me.CTxtFirmwareVersion.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtFirmwareVersion.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtFirmwareVersion.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFirmwareVersion.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFirmwareVersion.CaptionRWidth = 0
        Me.CTxtFirmwareVersion.Decimals = 2
        Me.CTxtFirmwareVersion.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtFirmwareVersion.HighlightFocused = False
        Me.CTxtFirmwareVersion.IsReadOnly = True
        Me.CTxtFirmwareVersion.Location = New System.Drawing.Point(6, 140)
        Me.CTxtFirmwareVersion.MaxLength = 32767
        Me.CTxtFirmwareVersion.Multiline = False
        Me.CTxtFirmwareVersion.Name = "CTxtFirmwareVersion"
        Me.CTxtFirmwareVersion.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtFirmwareVersion.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtFirmwareVersion.SelectionLength = 0
        Me.CTxtFirmwareVersion.SelectionStart = 0
        Me.CTxtFirmwareVersion.Size = New System.Drawing.Size(508, 21)
        Me.CTxtFirmwareVersion.TabIndex = 47
        Me.CTxtFirmwareVersion.Tag1 = Nothing
        Me.CTxtFirmwareVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtFirmwareVersion.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtFirmwareVersion.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtFirmwareVersion.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtFirmwareVersion.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtFirmwareVersion.Tooltip = ""
        Me.CTxtFirmwareVersion.UseSystemPasswordChar = False
        '
        'CTxtDevName
        '
        Me.CTxtDevName.AcceptsReturn = False
        Me.CTxtDevName.AcceptsTab = False
        Me.CTxtDevName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtDevName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevName.CaptionL = "名称"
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
        Me.CTxtDevName.Location = New System.Drawing.Point(6, 6)
        Me.CTxtDevName.MaxLength = 32767
        Me.CTxtDevName.Multiline = False
        Me.CTxtDevName.Name = "CTxtDevName"
        Me.CTxtDevName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevName.SelectionLength = 0
        Me.CTxtDevName.SelectionStart = 0
        Me.CTxtDevName.Size = New System.Drawing.Size(508, 21)
        Me.CTxtDevName.TabIndex = 39
        Me.CTxtDevName.Tag1 = Nothing
        Me.CTxtDevName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevName.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtDevName.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevName.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevName.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevName.Tooltip = ""
        Me.CTxtDevName.UseSystemPasswordChar = False
        '
        'CTxtManufacturer
        '
        Me.CTxtManufacturer.AcceptsReturn = False
        Me.CTxtManufacturer.AcceptsTab = False
        Me.CTxtManufacturer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtManufacturer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtManufacturer.CaptionL = "制造商"
        Me.CTxtManufacturer.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtManufacturer.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtManufacturer.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtManufacturer.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtManufacturer.CaptionLWidth = 60
        Me.CTxtManufacturer.CaptionR = "Label2"
        Me.CTxtManufacturer.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtManufacturer.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtManufacturer.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtManufacturer.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtManufacturer.CaptionRWidth = 0
        Me.CTxtManufacturer.Decimals = 2
        Me.CTxtManufacturer.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtManufacturer.HighlightFocused = False
        Me.CTxtManufacturer.IsReadOnly = True
        Me.CTxtManufacturer.Location = New System.Drawing.Point(6, 32)
        Me.CTxtManufacturer.MaxLength = 32767
        Me.CTxtManufacturer.Multiline = False
        Me.CTxtManufacturer.Name = "CTxtManufacturer"
        Me.CTxtManufacturer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtManufacturer.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtManufacturer.SelectionLength = 0
        Me.CTxtManufacturer.SelectionStart = 0
        Me.CTxtManufacturer.Size = New System.Drawing.Size(508, 21)
        Me.CTxtManufacturer.TabIndex = 45
        Me.CTxtManufacturer.Tag1 = Nothing
        Me.CTxtManufacturer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtManufacturer.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtManufacturer.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtManufacturer.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtManufacturer.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtManufacturer.Tooltip = ""
        Me.CTxtManufacturer.UseSystemPasswordChar = False
        '
        'CTxtDevSerialNumber
        '
        Me.CTxtDevSerialNumber.AcceptsReturn = False
        Me.CTxtDevSerialNumber.AcceptsTab = False
        Me.CTxtDevSerialNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtDevSerialNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevSerialNumber.CaptionL = "序列号"
        Me.CTxtDevSerialNumber.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevSerialNumber.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevSerialNumber.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevSerialNumber.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevSerialNumber.CaptionLWidth = 60
        Me.CTxtDevSerialNumber.CaptionR = "Label2"
        Me.CTxtDevSerialNumber.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevSerialNumber.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevSerialNumber.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevSerialNumber.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevSerialNumber.CaptionRWidth = 0
        Me.CTxtDevSerialNumber.Decimals = 2
        Me.CTxtDevSerialNumber.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevSerialNumber.HighlightFocused = False
        Me.CTxtDevSerialNumber.IsReadOnly = True
        Me.CTxtDevSerialNumber.Location = New System.Drawing.Point(6, 86)
        Me.CTxtDevSerialNumber.MaxLength = 32767
        Me.CTxtDevSerialNumber.Multiline = False
        Me.CTxtDevSerialNumber.Name = "CTxtDevSerialNumber"
        Me.CTxtDevSerialNumber.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevSerialNumber.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevSerialNumber.SelectionLength = 0
        Me.CTxtDevSerialNumber.SelectionStart = 0
        Me.CTxtDevSerialNumber.Size = New System.Drawing.Size(508, 21)
        Me.CTxtDevSerialNumber.TabIndex = 44
        Me.CTxtDevSerialNumber.Tag1 = Nothing
        Me.CTxtDevSerialNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevSerialNumber.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevSerialNumber.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevSerialNumber.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevSerialNumber.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevSerialNumber.Tooltip = ""
        Me.CTxtDevSerialNumber.UseSystemPasswordChar = False
        '
        'CTxtModel
        '
        Me.CTxtModel.AcceptsReturn = False
        Me.CTxtModel.AcceptsTab = False
        Me.CTxtModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtModel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtModel.CaptionL = "型号"
        Me.CTxtModel.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtModel.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtModel.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtModel.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtModel.CaptionLWidth = 60
        Me.CTxtModel.CaptionR = "Label2"
        Me.CTxtModel.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtModel.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtModel.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtModel.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtModel.CaptionRWidth = 0
        Me.CTxtModel.Decimals = 2
        Me.CTxtModel.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtModel.HighlightFocused = False
        Me.CTxtModel.IsReadOnly = True
        Me.CTxtModel.Location = New System.Drawing.Point(6, 59)
        Me.CTxtModel.MaxLength = 32767
        Me.CTxtModel.Multiline = False
        Me.CTxtModel.Name = "CTxtModel"
        Me.CTxtModel.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtModel.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtModel.SelectionLength = 0
        Me.CTxtModel.SelectionStart = 0
        Me.CTxtModel.Size = New System.Drawing.Size(508, 21)
        Me.CTxtModel.TabIndex = 46
        Me.CTxtModel.Tag1 = Nothing
        Me.CTxtModel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtModel.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtModel.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtModel.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtModel.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtModel.Tooltip = ""
        Me.CTxtModel.UseSystemPasswordChar = False
        '
        'CTxtDevLanCount
        '
        Me.CTxtDevLanCount.AcceptsReturn = False
        Me.CTxtDevLanCount.AcceptsTab = False
        Me.CTxtDevLanCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevLanCount.CaptionL = "网口数"
        Me.CTxtDevLanCount.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevLanCount.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevLanCount.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevLanCount.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevLanCount.CaptionLWidth = 60
        Me.CTxtDevLanCount.CaptionR = "Label2"
        Me.CTxtDevLanCount.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevLanCount.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevLanCount.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevLanCount.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevLanCount.CaptionRWidth = 0
        Me.CTxtDevLanCount.Decimals = 2
        Me.CTxtDevLanCount.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevLanCount.HighlightFocused = False
        Me.CTxtDevLanCount.IsReadOnly = True
        Me.CTxtDevLanCount.Location = New System.Drawing.Point(337, 47)
        Me.CTxtDevLanCount.MaxLength = 32767
        Me.CTxtDevLanCount.Multiline = False
        Me.CTxtDevLanCount.Name = "CTxtDevLanCount"
        Me.CTxtDevLanCount.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevLanCount.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevLanCount.SelectionLength = 0
        Me.CTxtDevLanCount.SelectionStart = 0
        Me.CTxtDevLanCount.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevLanCount.TabIndex = 48
        Me.CTxtDevLanCount.Tag1 = Nothing
        Me.CTxtDevLanCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevLanCount.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevLanCount.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevLanCount.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevLanCount.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevLanCount.Tooltip = ""
        Me.CTxtDevLanCount.UseSystemPasswordChar = False
        '
        'CTxtDevZeroChannelCount
        '
        Me.CTxtDevZeroChannelCount.AcceptsReturn = False
        Me.CTxtDevZeroChannelCount.AcceptsTab = False
        Me.CTxtDevZeroChannelCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevZeroChannelCount.CaptionL = "零通道数"
        Me.CTxtDevZeroChannelCount.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevZeroChannelCount.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevZeroChannelCount.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevZeroChannelCount.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevZeroChannelCount.CaptionLWidth = 60
        Me.CTxtDevZeroChannelCount.CaptionR = "Label2"
        Me.CTxtDevZeroChannelCount.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevZeroChannelCount.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevZeroChannelCount.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevZeroChannelCount.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevZeroChannelCount.CaptionRWidth = 0
        Me.CTxtDevZeroChannelCount.Decimals = 2
        Me.CTxtDevZeroChannelCount.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevZeroChannelCount.HighlightFocused = False
        Me.CTxtDevZeroChannelCount.IsReadOnly = True
        Me.CTxtDevZeroChannelCount.Location = New System.Drawing.Point(337, 20)
        Me.CTxtDevZeroChannelCount.MaxLength = 32767
        Me.CTxtDevZeroChannelCount.Multiline = False
        Me.CTxtDevZeroChannelCount.Name = "CTxtDevZeroChannelCount"
        Me.CTxtDevZeroChannelCount.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevZeroChannelCount.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevZeroChannelCount.SelectionLength = 0
        Me.CTxtDevZeroChannelCount.SelectionStart = 0
        Me.CTxtDevZeroChannelCount.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevZeroChannelCount.TabIndex = 47
        Me.CTxtDevZeroChannelCount.Tag1 = Nothing
        Me.CTxtDevZeroChannelCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevZeroChannelCount.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevZeroChannelCount.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevZeroChannelCount.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevZeroChannelCount.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevZeroChannelCount.Tooltip = ""
        Me.CTxtDevZeroChannelCount.UseSystemPasswordChar = False
        '
        'CTxtDevIPChannelCount
        '
        Me.CTxtDevIPChannelCount.AcceptsReturn = False
        Me.CTxtDevIPChannelCount.AcceptsTab = False
        Me.CTxtDevIPChannelCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevIPChannelCount.CaptionL = "IP通道数"
        Me.CTxtDevIPChannelCount.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevIPChannelCount.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevIPChannelCount.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevIPChannelCount.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevIPChannelCount.CaptionLWidth = 60
        Me.CTxtDevIPChannelCount.CaptionR = "Label2"
        Me.CTxtDevIPChannelCount.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevIPChannelCount.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevIPChannelCount.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevIPChannelCount.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevIPChannelCount.CaptionRWidth = 0
        Me.CTxtDevIPChannelCount.Decimals = 2
        Me.CTxtDevIPChannelCount.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevIPChannelCount.HighlightFocused = False
        Me.CTxtDevIPChannelCount.IsReadOnly = True
        Me.CTxtDevIPChannelCount.Location = New System.Drawing.Point(168, 20)
        Me.CTxtDevIPChannelCount.MaxLength = 32767
        Me.CTxtDevIPChannelCount.Multiline = False
        Me.CTxtDevIPChannelCount.Name = "CTxtDevIPChannelCount"
        Me.CTxtDevIPChannelCount.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevIPChannelCount.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevIPChannelCount.SelectionLength = 0
        Me.CTxtDevIPChannelCount.SelectionStart = 0
        Me.CTxtDevIPChannelCount.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevIPChannelCount.TabIndex = 46
        Me.CTxtDevIPChannelCount.Tag1 = Nothing
        Me.CTxtDevIPChannelCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevIPChannelCount.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevIPChannelCount.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevIPChannelCount.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevIPChannelCount.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevIPChannelCount.Tooltip = ""
        Me.CTxtDevIPChannelCount.UseSystemPasswordChar = False
        '
        'CTxtDevAnalogAlarmOutput
        '
        Me.CTxtDevAnalogAlarmOutput.AcceptsReturn = False
        Me.CTxtDevAnalogAlarmOutput.AcceptsTab = False
        Me.CTxtDevAnalogAlarmOutput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevAnalogAlarmOutput.CaptionL = "报警输出"
        Me.CTxtDevAnalogAlarmOutput.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevAnalogAlarmOutput.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogAlarmOutput.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevAnalogAlarmOutput.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevAnalogAlarmOutput.CaptionLWidth = 60
        Me.CTxtDevAnalogAlarmOutput.CaptionR = "Label2"
        Me.CTxtDevAnalogAlarmOutput.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevAnalogAlarmOutput.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogAlarmOutput.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevAnalogAlarmOutput.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevAnalogAlarmOutput.CaptionRWidth = 0
        Me.CTxtDevAnalogAlarmOutput.Decimals = 2
        Me.CTxtDevAnalogAlarmOutput.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevAnalogAlarmOutput.HighlightFocused = False
        Me.CTxtDevAnalogAlarmOutput.IsReadOnly = True
        Me.CTxtDevAnalogAlarmOutput.Location = New System.Drawing.Point(168, 47)
        Me.CTxtDevAnalogAlarmOutput.MaxLength = 32767
        Me.CTxtDevAnalogAlarmOutput.Multiline = False
        Me.CTxtDevAnalogAlarmOutput.Name = "CTxtDevAnalogAlarmOutput"
        Me.CTxtDevAnalogAlarmOutput.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevAnalogAlarmOutput.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevAnalogAlarmOutput.SelectionLength = 0
        Me.CTxtDevAnalogAlarmOutput.SelectionStart = 0
        Me.CTxtDevAnalogAlarmOutput.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevAnalogAlarmOutput.TabIndex = 45
        Me.CTxtDevAnalogAlarmOutput.Tag1 = Nothing
        Me.CTxtDevAnalogAlarmOutput.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevAnalogAlarmOutput.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogAlarmOutput.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevAnalogAlarmOutput.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevAnalogAlarmOutput.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevAnalogAlarmOutput.Tooltip = ""
        Me.CTxtDevAnalogAlarmOutput.UseSystemPasswordChar = False
        '
        'CTxtDevAnalogAlarmInput
        '
        Me.CTxtDevAnalogAlarmInput.AcceptsReturn = False
        Me.CTxtDevAnalogAlarmInput.AcceptsTab = False
        Me.CTxtDevAnalogAlarmInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevAnalogAlarmInput.CaptionL = "报警输入"
        Me.CTxtDevAnalogAlarmInput.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevAnalogAlarmInput.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogAlarmInput.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevAnalogAlarmInput.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevAnalogAlarmInput.CaptionLWidth = 60
        Me.CTxtDevAnalogAlarmInput.CaptionR = "Label2"
        Me.CTxtDevAnalogAlarmInput.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevAnalogAlarmInput.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogAlarmInput.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevAnalogAlarmInput.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevAnalogAlarmInput.CaptionRWidth = 0
        Me.CTxtDevAnalogAlarmInput.Decimals = 2
        Me.CTxtDevAnalogAlarmInput.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevAnalogAlarmInput.HighlightFocused = False
        Me.CTxtDevAnalogAlarmInput.IsReadOnly = True
        Me.CTxtDevAnalogAlarmInput.Location = New System.Drawing.Point(1, 47)
        Me.CTxtDevAnalogAlarmInput.MaxLength = 32767
        Me.CTxtDevAnalogAlarmInput.Multiline = False
        Me.CTxtDevAnalogAlarmInput.Name = "CTxtDevAnalogAlarmInput"
        Me.CTxtDevAnalogAlarmInput.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevAnalogAlarmInput.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevAnalogAlarmInput.SelectionLength = 0
        Me.CTxtDevAnalogAlarmInput.SelectionStart = 0
        Me.CTxtDevAnalogAlarmInput.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevAnalogAlarmInput.TabIndex = 44
        Me.CTxtDevAnalogAlarmInput.Tag1 = Nothing
        Me.CTxtDevAnalogAlarmInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevAnalogAlarmInput.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogAlarmInput.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevAnalogAlarmInput.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevAnalogAlarmInput.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevAnalogAlarmInput.Tooltip = ""
        Me.CTxtDevAnalogAlarmInput.UseSystemPasswordChar = False
        '
        'CTxtDevAnalogChannelCount
        '
        Me.CTxtDevAnalogChannelCount.AcceptsReturn = False
        Me.CTxtDevAnalogChannelCount.AcceptsTab = False
        Me.CTxtDevAnalogChannelCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevAnalogChannelCount.CaptionL = "通道数"
        Me.CTxtDevAnalogChannelCount.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevAnalogChannelCount.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogChannelCount.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevAnalogChannelCount.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevAnalogChannelCount.CaptionLWidth = 60
        Me.CTxtDevAnalogChannelCount.CaptionR = "Label2"
        Me.CTxtDevAnalogChannelCount.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevAnalogChannelCount.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogChannelCount.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevAnalogChannelCount.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevAnalogChannelCount.CaptionRWidth = 0
        Me.CTxtDevAnalogChannelCount.Decimals = 2
        Me.CTxtDevAnalogChannelCount.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevAnalogChannelCount.HighlightFocused = False
        Me.CTxtDevAnalogChannelCount.IsReadOnly = True
        Me.CTxtDevAnalogChannelCount.Location = New System.Drawing.Point(1, 20)
        Me.CTxtDevAnalogChannelCount.MaxLength = 32767
        Me.CTxtDevAnalogChannelCount.Multiline = False
        Me.CTxtDevAnalogChannelCount.Name = "CTxtDevAnalogChannelCount"
        Me.CTxtDevAnalogChannelCount.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevAnalogChannelCount.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevAnalogChannelCount.SelectionLength = 0
        Me.CTxtDevAnalogChannelCount.SelectionStart = 0
        Me.CTxtDevAnalogChannelCount.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevAnalogChannelCount.TabIndex = 43
        Me.CTxtDevAnalogChannelCount.Tag1 = Nothing
        Me.CTxtDevAnalogChannelCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevAnalogChannelCount.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevAnalogChannelCount.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevAnalogChannelCount.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevAnalogChannelCount.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevAnalogChannelCount.Tooltip = ""
        Me.CTxtDevAnalogChannelCount.UseSystemPasswordChar = False
        '
        'CTxtDevType
        '
        Me.CTxtDevType.AcceptsReturn = False
        Me.CTxtDevType.AcceptsTab = False
        Me.CTxtDevType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevType.CaptionL = "类型"
        Me.CTxtDevType.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevType.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevType.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevType.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevType.CaptionLWidth = 60
        Me.CTxtDevType.CaptionR = "Label2"
        Me.CTxtDevType.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevType.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevType.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevType.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevType.CaptionRWidth = 0
        Me.CTxtDevType.Decimals = 2
        Me.CTxtDevType.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevType.HighlightFocused = False
        Me.CTxtDevType.IsReadOnly = True
        Me.CTxtDevType.Location = New System.Drawing.Point(6, 20)
        Me.CTxtDevType.MaxLength = 32767
        Me.CTxtDevType.Multiline = False
        Me.CTxtDevType.Name = "CTxtDevType"
        Me.CTxtDevType.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevType.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevType.SelectionLength = 0
        Me.CTxtDevType.SelectionStart = 0
        Me.CTxtDevType.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevType.TabIndex = 40
        Me.CTxtDevType.Tag1 = Nothing
        Me.CTxtDevType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevType.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevType.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevType.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevType.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevType.Tooltip = ""
        Me.CTxtDevType.UseSystemPasswordChar = False
        '
        'CTxtDevMasterVersion
        '
        Me.CTxtDevMasterVersion.AcceptsReturn = False
        Me.CTxtDevMasterVersion.AcceptsTab = False
        Me.CTxtDevMasterVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDevMasterVersion.CaptionL = "主控版本"
        Me.CTxtDevMasterVersion.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDevMasterVersion.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevMasterVersion.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevMasterVersion.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevMasterVersion.CaptionLWidth = 60
        Me.CTxtDevMasterVersion.CaptionR = "Label2"
        Me.CTxtDevMasterVersion.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDevMasterVersion.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevMasterVersion.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDevMasterVersion.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDevMasterVersion.CaptionRWidth = 0
        Me.CTxtDevMasterVersion.Decimals = 2
        Me.CTxtDevMasterVersion.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDevMasterVersion.HighlightFocused = False
        Me.CTxtDevMasterVersion.IsReadOnly = True
        Me.CTxtDevMasterVersion.Location = New System.Drawing.Point(175, 20)
        Me.CTxtDevMasterVersion.MaxLength = 32767
        Me.CTxtDevMasterVersion.Multiline = False
        Me.CTxtDevMasterVersion.Name = "CTxtDevMasterVersion"
        Me.CTxtDevMasterVersion.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDevMasterVersion.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDevMasterVersion.SelectionLength = 0
        Me.CTxtDevMasterVersion.SelectionStart = 0
        Me.CTxtDevMasterVersion.Size = New System.Drawing.Size(163, 21)
        Me.CTxtDevMasterVersion.TabIndex = 41
        Me.CTxtDevMasterVersion.Tag1 = Nothing
        Me.CTxtDevMasterVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDevMasterVersion.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDevMasterVersion.TextFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CTxtDevMasterVersion.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDevMasterVersion.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtDevMasterVersion.Tooltip = ""
        Me.CTxtDevMasterVersion.UseSystemPasswordChar = False
        '
        'CtlDeviceInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabDeviceInfo)
        Me.Name = "CtlDeviceInfo"
        Me.Size = New System.Drawing.Size(528, 332)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabDeviceInfo.ResumeLayout(False)
        Me.TpDeviceLocal.ResumeLayout(False)
        Me.TpDeviceInfo.ResumeLayout(False)
        Me.TpTemp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents CTxtDevSerialNumber As MireRen.CtlTextBox
    Friend WithEvents GroupBox2 As GroupBox
    Private WithEvents CTxtDevLanCount As MireRen.CtlTextBox
    Private WithEvents CTxtDevZeroChannelCount As MireRen.CtlTextBox
    Private WithEvents CTxtDevIPChannelCount As MireRen.CtlTextBox
    Private WithEvents CTxtDevAnalogAlarmOutput As MireRen.CtlTextBox
    Private WithEvents CTxtDevAnalogAlarmInput As MireRen.CtlTextBox
    Private WithEvents CTxtDevAnalogChannelCount As MireRen.CtlTextBox
    Private WithEvents CTxtDevMasterVersion As MireRen.CtlTextBox
    Private WithEvents CTxtDevType As MireRen.CtlTextBox
    Private WithEvents CTxtDevName As MireRen.CtlTextBox
    Private WithEvents CTxtManufacturer As MireRen.CtlTextBox
    Private WithEvents CTxtFirmwareVersion As MireRen.CtlTextBox
    Private WithEvents CTxtModel As MireRen.CtlTextBox
    Private WithEvents CTxtHardwareId As MireRen.CtlTextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TabDeviceInfo As TabControl
    Friend WithEvents TpDeviceInfo As TabPage
    Friend WithEvents TpTemp As TabPage
    Friend WithEvents TpDeviceLocal As TabPage
    Friend WithEvents CtlDeviceLoginInfo1 As CtlDeviceLoginInfo
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtlStatus
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GrpGyro = New System.Windows.Forms.GroupBox()
        Me.CTxtHeadingAngle = New MireRen.CtlTextBox()
        Me.CTxtPitchAngle = New MireRen.CtlTextBox()
        Me.CTxtRollAngle = New MireRen.CtlTextBox()
        Me.CTxtAltitude = New MireRen.CtlTextBox()
        Me.CTxtGyroscopeTemp = New MireRen.CtlTextBox()
        Me.CTxtBarotrauma = New MireRen.CtlTextBox()
        Me.CTxtDeviceStepDown = New MireRen.CtlTextBox()
        Me.CTxtDeviceLeak = New MireRen.CtlTextBox()
        Me.CTxtDeviceTemp2 = New MireRen.CtlTextBox()
        Me.CDtDeviceTime = New MireRen.CtlDateTimeBox()
        Me.CTxtVerticalCorner = New MireRen.CtlTextBox()
        Me.CTxtHorizontalCorner = New MireRen.CtlTextBox()
        Me.CTxtHumidity = New MireRen.CtlTextBox()
        Me.CTxtDeviceTemp = New MireRen.CtlTextBox()
        Me.CTxtHumidity2 = New MireRen.CtlTextBox()
        Me.BtnDefaultSetting = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.GrpGyro.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpGyro
        '
        Me.GrpGyro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpGyro.Controls.Add(Me.CTxtHeadingAngle)
        Me.GrpGyro.Controls.Add(Me.CTxtPitchAngle)
        Me.GrpGyro.Controls.Add(Me.CTxtRollAngle)
        Me.GrpGyro.Controls.Add(Me.CTxtAltitude)
        Me.GrpGyro.Controls.Add(Me.CTxtGyroscopeTemp)
        Me.GrpGyro.Controls.Add(Me.CTxtBarotrauma)
        Me.GrpGyro.Location = New System.Drawing.Point(3, 142)
        Me.GrpGyro.Name = "GrpGyro"
        Me.GrpGyro.Size = New System.Drawing.Size(344, 105)
        Me.GrpGyro.TabIndex = 17
        Me.GrpGyro.TabStop = False
        Me.GrpGyro.Text = "陀螺仪"
        '
        'CTxtHeadingAngle
        '
        Me.CTxtHeadingAngle.AcceptsReturn = False
        Me.CTxtHeadingAngle.AcceptsTab = False
        Me.CTxtHeadingAngle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHeadingAngle.CaptionL = "航向角"
        Me.CTxtHeadingAngle.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHeadingAngle.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHeadingAngle.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHeadingAngle.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHeadingAngle.CaptionLWidth = 60
        Me.CTxtHeadingAngle.CaptionR = "°"
        Me.CTxtHeadingAngle.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHeadingAngle.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHeadingAngle.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHeadingAngle.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHeadingAngle.CaptionRWidth = 30
        Me.CTxtHeadingAngle.Decimals = 2
        Me.CTxtHeadingAngle.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHeadingAngle.HighlightFocused = False
        Me.CTxtHeadingAngle.IsReadOnly = True
        Me.CTxtHeadingAngle.Location = New System.Drawing.Point(158, 74)
        Me.CTxtHeadingAngle.MaxLength = 32767
        Me.CTxtHeadingAngle.Multiline = False
        Me.CTxtHeadingAngle.Name = "CTxtHeadingAngle"
        Me.CTxtHeadingAngle.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHeadingAngle.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHeadingAngle.SelectedText = ""
        Me.CTxtHeadingAngle.SelectionLength = 0
        Me.CTxtHeadingAngle.SelectionStart = 0
        Me.CTxtHeadingAngle.Separator = False
        Me.CTxtHeadingAngle.Size = New System.Drawing.Size(146, 21)
        Me.CTxtHeadingAngle.TabIndex = 16
        Me.CTxtHeadingAngle.Tag1 = Nothing
        Me.CTxtHeadingAngle.Tag2 = Nothing
        Me.CTxtHeadingAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHeadingAngle.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHeadingAngle.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHeadingAngle.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHeadingAngle.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtHeadingAngle.Tooltip = ""
        Me.CTxtHeadingAngle.UseSystemPasswordChar = False
        '
        'CTxtPitchAngle
        '
        Me.CTxtPitchAngle.AcceptsReturn = False
        Me.CTxtPitchAngle.AcceptsTab = False
        Me.CTxtPitchAngle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPitchAngle.CaptionL = "俯仰角"
        Me.CTxtPitchAngle.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPitchAngle.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPitchAngle.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPitchAngle.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPitchAngle.CaptionLWidth = 60
        Me.CTxtPitchAngle.CaptionR = "°"
        Me.CTxtPitchAngle.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPitchAngle.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPitchAngle.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPitchAngle.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPitchAngle.CaptionRWidth = 30
        Me.CTxtPitchAngle.Decimals = 2
        Me.CTxtPitchAngle.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPitchAngle.HighlightFocused = False
        Me.CTxtPitchAngle.IsReadOnly = True
        Me.CTxtPitchAngle.Location = New System.Drawing.Point(158, 47)
        Me.CTxtPitchAngle.MaxLength = 32767
        Me.CTxtPitchAngle.Multiline = False
        Me.CTxtPitchAngle.Name = "CTxtPitchAngle"
        Me.CTxtPitchAngle.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPitchAngle.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPitchAngle.SelectedText = ""
        Me.CTxtPitchAngle.SelectionLength = 0
        Me.CTxtPitchAngle.SelectionStart = 0
        Me.CTxtPitchAngle.Separator = False
        Me.CTxtPitchAngle.Size = New System.Drawing.Size(146, 21)
        Me.CTxtPitchAngle.TabIndex = 15
        Me.CTxtPitchAngle.Tag1 = Nothing
        Me.CTxtPitchAngle.Tag2 = Nothing
        Me.CTxtPitchAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPitchAngle.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPitchAngle.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPitchAngle.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPitchAngle.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtPitchAngle.Tooltip = ""
        Me.CTxtPitchAngle.UseSystemPasswordChar = False
        '
        'CTxtRollAngle
        '
        Me.CTxtRollAngle.AcceptsReturn = False
        Me.CTxtRollAngle.AcceptsTab = False
        Me.CTxtRollAngle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtRollAngle.CaptionL = "横滚角"
        Me.CTxtRollAngle.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtRollAngle.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRollAngle.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRollAngle.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRollAngle.CaptionLWidth = 60
        Me.CTxtRollAngle.CaptionR = "°"
        Me.CTxtRollAngle.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtRollAngle.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRollAngle.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRollAngle.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRollAngle.CaptionRWidth = 30
        Me.CTxtRollAngle.Decimals = 2
        Me.CTxtRollAngle.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRollAngle.HighlightFocused = False
        Me.CTxtRollAngle.IsReadOnly = True
        Me.CTxtRollAngle.Location = New System.Drawing.Point(158, 20)
        Me.CTxtRollAngle.MaxLength = 32767
        Me.CTxtRollAngle.Multiline = False
        Me.CTxtRollAngle.Name = "CTxtRollAngle"
        Me.CTxtRollAngle.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtRollAngle.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtRollAngle.SelectedText = ""
        Me.CTxtRollAngle.SelectionLength = 0
        Me.CTxtRollAngle.SelectionStart = 0
        Me.CTxtRollAngle.Separator = False
        Me.CTxtRollAngle.Size = New System.Drawing.Size(146, 21)
        Me.CTxtRollAngle.TabIndex = 14
        Me.CTxtRollAngle.Tag1 = Nothing
        Me.CTxtRollAngle.Tag2 = Nothing
        Me.CTxtRollAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtRollAngle.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRollAngle.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRollAngle.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtRollAngle.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtRollAngle.Tooltip = ""
        Me.CTxtRollAngle.UseSystemPasswordChar = False
        '
        'CTxtAltitude
        '
        Me.CTxtAltitude.AcceptsReturn = False
        Me.CTxtAltitude.AcceptsTab = False
        Me.CTxtAltitude.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtAltitude.CaptionL = "海拔"
        Me.CTxtAltitude.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtAltitude.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAltitude.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAltitude.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAltitude.CaptionLWidth = 60
        Me.CTxtAltitude.CaptionR = "cm"
        Me.CTxtAltitude.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtAltitude.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAltitude.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtAltitude.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAltitude.CaptionRWidth = 30
        Me.CTxtAltitude.Decimals = 2
        Me.CTxtAltitude.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAltitude.HighlightFocused = False
        Me.CTxtAltitude.IsReadOnly = True
        Me.CTxtAltitude.Location = New System.Drawing.Point(6, 74)
        Me.CTxtAltitude.MaxLength = 32767
        Me.CTxtAltitude.Multiline = False
        Me.CTxtAltitude.Name = "CTxtAltitude"
        Me.CTxtAltitude.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtAltitude.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtAltitude.SelectedText = ""
        Me.CTxtAltitude.SelectionLength = 0
        Me.CTxtAltitude.SelectionStart = 0
        Me.CTxtAltitude.Separator = False
        Me.CTxtAltitude.Size = New System.Drawing.Size(146, 21)
        Me.CTxtAltitude.TabIndex = 19
        Me.CTxtAltitude.Tag1 = Nothing
        Me.CTxtAltitude.Tag2 = Nothing
        Me.CTxtAltitude.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtAltitude.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAltitude.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAltitude.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtAltitude.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtAltitude.Tooltip = ""
        Me.CTxtAltitude.UseSystemPasswordChar = False
        '
        'CTxtGyroscopeTemp
        '
        Me.CTxtGyroscopeTemp.AcceptsReturn = False
        Me.CTxtGyroscopeTemp.AcceptsTab = False
        Me.CTxtGyroscopeTemp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtGyroscopeTemp.CaptionL = "温度"
        Me.CTxtGyroscopeTemp.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtGyroscopeTemp.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGyroscopeTemp.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGyroscopeTemp.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGyroscopeTemp.CaptionLWidth = 60
        Me.CTxtGyroscopeTemp.CaptionR = "°C"
        Me.CTxtGyroscopeTemp.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtGyroscopeTemp.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGyroscopeTemp.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGyroscopeTemp.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGyroscopeTemp.CaptionRWidth = 30
        Me.CTxtGyroscopeTemp.Decimals = 2
        Me.CTxtGyroscopeTemp.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtGyroscopeTemp.HighlightFocused = False
        Me.CTxtGyroscopeTemp.IsReadOnly = True
        Me.CTxtGyroscopeTemp.Location = New System.Drawing.Point(6, 20)
        Me.CTxtGyroscopeTemp.MaxLength = 32767
        Me.CTxtGyroscopeTemp.Multiline = False
        Me.CTxtGyroscopeTemp.Name = "CTxtGyroscopeTemp"
        Me.CTxtGyroscopeTemp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtGyroscopeTemp.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtGyroscopeTemp.SelectedText = ""
        Me.CTxtGyroscopeTemp.SelectionLength = 0
        Me.CTxtGyroscopeTemp.SelectionStart = 0
        Me.CTxtGyroscopeTemp.Separator = False
        Me.CTxtGyroscopeTemp.Size = New System.Drawing.Size(146, 21)
        Me.CTxtGyroscopeTemp.TabIndex = 18
        Me.CTxtGyroscopeTemp.Tag1 = Nothing
        Me.CTxtGyroscopeTemp.Tag2 = Nothing
        Me.CTxtGyroscopeTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtGyroscopeTemp.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGyroscopeTemp.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtGyroscopeTemp.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtGyroscopeTemp.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtGyroscopeTemp.Tooltip = ""
        Me.CTxtGyroscopeTemp.UseSystemPasswordChar = False
        '
        'CTxtBarotrauma
        '
        Me.CTxtBarotrauma.AcceptsReturn = False
        Me.CTxtBarotrauma.AcceptsTab = False
        Me.CTxtBarotrauma.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtBarotrauma.CaptionL = "气压"
        Me.CTxtBarotrauma.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtBarotrauma.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtBarotrauma.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtBarotrauma.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtBarotrauma.CaptionLWidth = 60
        Me.CTxtBarotrauma.CaptionR = "Pa"
        Me.CTxtBarotrauma.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtBarotrauma.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtBarotrauma.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtBarotrauma.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtBarotrauma.CaptionRWidth = 30
        Me.CTxtBarotrauma.Decimals = 2
        Me.CTxtBarotrauma.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtBarotrauma.HighlightFocused = False
        Me.CTxtBarotrauma.IsReadOnly = True
        Me.CTxtBarotrauma.Location = New System.Drawing.Point(6, 47)
        Me.CTxtBarotrauma.MaxLength = 32767
        Me.CTxtBarotrauma.Multiline = False
        Me.CTxtBarotrauma.Name = "CTxtBarotrauma"
        Me.CTxtBarotrauma.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtBarotrauma.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtBarotrauma.SelectedText = ""
        Me.CTxtBarotrauma.SelectionLength = 0
        Me.CTxtBarotrauma.SelectionStart = 0
        Me.CTxtBarotrauma.Separator = False
        Me.CTxtBarotrauma.Size = New System.Drawing.Size(146, 21)
        Me.CTxtBarotrauma.TabIndex = 17
        Me.CTxtBarotrauma.Tag1 = Nothing
        Me.CTxtBarotrauma.Tag2 = Nothing
        Me.CTxtBarotrauma.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtBarotrauma.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtBarotrauma.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtBarotrauma.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtBarotrauma.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtBarotrauma.Tooltip = ""
        Me.CTxtBarotrauma.UseSystemPasswordChar = False
        '
        'CTxtDeviceStepDown
        '
        Me.CTxtDeviceStepDown.AcceptsReturn = False
        Me.CTxtDeviceStepDown.AcceptsTab = False
        Me.CTxtDeviceStepDown.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDeviceStepDown.CaptionL = "降压"
        Me.CTxtDeviceStepDown.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDeviceStepDown.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceStepDown.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceStepDown.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceStepDown.CaptionLWidth = 60
        Me.CTxtDeviceStepDown.CaptionR = ""
        Me.CTxtDeviceStepDown.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDeviceStepDown.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceStepDown.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceStepDown.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceStepDown.CaptionRWidth = 30
        Me.CTxtDeviceStepDown.Decimals = 2
        Me.CTxtDeviceStepDown.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceStepDown.HighlightFocused = False
        Me.CTxtDeviceStepDown.IsReadOnly = True
        Me.CTxtDeviceStepDown.Location = New System.Drawing.Point(161, 85)
        Me.CTxtDeviceStepDown.MaxLength = 32767
        Me.CTxtDeviceStepDown.Multiline = False
        Me.CTxtDeviceStepDown.Name = "CTxtDeviceStepDown"
        Me.CTxtDeviceStepDown.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDeviceStepDown.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDeviceStepDown.SelectedText = ""
        Me.CTxtDeviceStepDown.SelectionLength = 0
        Me.CTxtDeviceStepDown.SelectionStart = 0
        Me.CTxtDeviceStepDown.Separator = False
        Me.CTxtDeviceStepDown.Size = New System.Drawing.Size(146, 21)
        Me.CTxtDeviceStepDown.TabIndex = 23
        Me.CTxtDeviceStepDown.Tag1 = Nothing
        Me.CTxtDeviceStepDown.Tag2 = Nothing
        Me.CTxtDeviceStepDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDeviceStepDown.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceStepDown.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceStepDown.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDeviceStepDown.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtDeviceStepDown.Tooltip = ""
        Me.CTxtDeviceStepDown.UseSystemPasswordChar = False
        '
        'CTxtDeviceLeak
        '
        Me.CTxtDeviceLeak.AcceptsReturn = False
        Me.CTxtDeviceLeak.AcceptsTab = False
        Me.CTxtDeviceLeak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDeviceLeak.CaptionL = "漏水"
        Me.CTxtDeviceLeak.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDeviceLeak.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceLeak.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceLeak.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceLeak.CaptionLWidth = 60
        Me.CTxtDeviceLeak.CaptionR = ""
        Me.CTxtDeviceLeak.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDeviceLeak.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceLeak.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceLeak.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceLeak.CaptionRWidth = 30
        Me.CTxtDeviceLeak.Decimals = 2
        Me.CTxtDeviceLeak.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceLeak.HighlightFocused = False
        Me.CTxtDeviceLeak.IsReadOnly = True
        Me.CTxtDeviceLeak.Location = New System.Drawing.Point(161, 112)
        Me.CTxtDeviceLeak.MaxLength = 32767
        Me.CTxtDeviceLeak.Multiline = False
        Me.CTxtDeviceLeak.Name = "CTxtDeviceLeak"
        Me.CTxtDeviceLeak.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDeviceLeak.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDeviceLeak.SelectedText = ""
        Me.CTxtDeviceLeak.SelectionLength = 0
        Me.CTxtDeviceLeak.SelectionStart = 0
        Me.CTxtDeviceLeak.Separator = False
        Me.CTxtDeviceLeak.Size = New System.Drawing.Size(146, 21)
        Me.CTxtDeviceLeak.TabIndex = 22
        Me.CTxtDeviceLeak.Tag1 = Nothing
        Me.CTxtDeviceLeak.Tag2 = Nothing
        Me.CTxtDeviceLeak.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDeviceLeak.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceLeak.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceLeak.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDeviceLeak.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtDeviceLeak.Tooltip = ""
        Me.CTxtDeviceLeak.UseSystemPasswordChar = False
        '
        'CTxtDeviceTemp2
        '
        Me.CTxtDeviceTemp2.AcceptsReturn = False
        Me.CTxtDeviceTemp2.AcceptsTab = False
        Me.CTxtDeviceTemp2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDeviceTemp2.CaptionL = "温度1"
        Me.CTxtDeviceTemp2.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDeviceTemp2.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceTemp2.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceTemp2.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceTemp2.CaptionLWidth = 60
        Me.CTxtDeviceTemp2.CaptionR = "°C"
        Me.CTxtDeviceTemp2.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDeviceTemp2.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceTemp2.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceTemp2.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceTemp2.CaptionRWidth = 30
        Me.CTxtDeviceTemp2.Decimals = 2
        Me.CTxtDeviceTemp2.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceTemp2.HighlightFocused = False
        Me.CTxtDeviceTemp2.IsReadOnly = True
        Me.CTxtDeviceTemp2.Location = New System.Drawing.Point(161, 30)
        Me.CTxtDeviceTemp2.MaxLength = 32767
        Me.CTxtDeviceTemp2.Multiline = False
        Me.CTxtDeviceTemp2.Name = "CTxtDeviceTemp2"
        Me.CTxtDeviceTemp2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDeviceTemp2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDeviceTemp2.SelectedText = ""
        Me.CTxtDeviceTemp2.SelectionLength = 0
        Me.CTxtDeviceTemp2.SelectionStart = 0
        Me.CTxtDeviceTemp2.Separator = False
        Me.CTxtDeviceTemp2.Size = New System.Drawing.Size(146, 21)
        Me.CTxtDeviceTemp2.TabIndex = 21
        Me.CTxtDeviceTemp2.Tag1 = Nothing
        Me.CTxtDeviceTemp2.Tag2 = Nothing
        Me.CTxtDeviceTemp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDeviceTemp2.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceTemp2.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceTemp2.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDeviceTemp2.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtDeviceTemp2.Tooltip = ""
        Me.CTxtDeviceTemp2.UseSystemPasswordChar = False
        '
        'CDtDeviceTime
        '
        Me.CDtDeviceTime.CaptionL = "设备时间"
        Me.CDtDeviceTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtDeviceTime.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDtDeviceTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtDeviceTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtDeviceTime.CaptionLWidth = 60
        Me.CDtDeviceTime.CaptionR = "Label2"
        Me.CDtDeviceTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtDeviceTime.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDtDeviceTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtDeviceTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtDeviceTime.CaptionRWidth = 0
        Me.CDtDeviceTime.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.DateTime
        Me.CDtDeviceTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDtDeviceTime.HighlightFocused = False
        Me.CDtDeviceTime.IsReadOnly = True
        Me.CDtDeviceTime.Location = New System.Drawing.Point(9, 3)
        Me.CDtDeviceTime.Name = "CDtDeviceTime"
        Me.CDtDeviceTime.Size = New System.Drawing.Size(116, 21)
        Me.CDtDeviceTime.TabIndex = 20
        Me.CDtDeviceTime.Tag1 = Nothing
        Me.CDtDeviceTime.Tag2 = Nothing
        Me.CDtDeviceTime.TimeFormat = System.Windows.Forms.DateTimePickerFormat.Time
        Me.CDtDeviceTime.TimeShowUpDown = True
        Me.CDtDeviceTime.Value = New Date(2023, 6, 30, 16, 44, 22, 0)
        '
        'CTxtVerticalCorner
        '
        Me.CTxtVerticalCorner.AcceptsReturn = False
        Me.CTxtVerticalCorner.AcceptsTab = False
        Me.CTxtVerticalCorner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtVerticalCorner.CaptionL = "垂直转角"
        Me.CTxtVerticalCorner.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtVerticalCorner.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtVerticalCorner.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtVerticalCorner.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtVerticalCorner.CaptionLWidth = 60
        Me.CTxtVerticalCorner.CaptionR = "°"
        Me.CTxtVerticalCorner.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtVerticalCorner.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtVerticalCorner.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtVerticalCorner.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtVerticalCorner.CaptionRWidth = 30
        Me.CTxtVerticalCorner.Decimals = 2
        Me.CTxtVerticalCorner.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtVerticalCorner.HighlightFocused = False
        Me.CTxtVerticalCorner.IsReadOnly = True
        Me.CTxtVerticalCorner.Location = New System.Drawing.Point(9, 112)
        Me.CTxtVerticalCorner.MaxLength = 32767
        Me.CTxtVerticalCorner.Multiline = False
        Me.CTxtVerticalCorner.Name = "CTxtVerticalCorner"
        Me.CTxtVerticalCorner.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtVerticalCorner.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtVerticalCorner.SelectedText = ""
        Me.CTxtVerticalCorner.SelectionLength = 0
        Me.CTxtVerticalCorner.SelectionStart = 0
        Me.CTxtVerticalCorner.Separator = False
        Me.CTxtVerticalCorner.Size = New System.Drawing.Size(146, 21)
        Me.CTxtVerticalCorner.TabIndex = 19
        Me.CTxtVerticalCorner.Tag1 = Nothing
        Me.CTxtVerticalCorner.Tag2 = Nothing
        Me.CTxtVerticalCorner.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtVerticalCorner.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtVerticalCorner.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtVerticalCorner.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtVerticalCorner.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtVerticalCorner.Tooltip = ""
        Me.CTxtVerticalCorner.UseSystemPasswordChar = False
        '
        'CTxtHorizontalCorner
        '
        Me.CTxtHorizontalCorner.AcceptsReturn = False
        Me.CTxtHorizontalCorner.AcceptsTab = False
        Me.CTxtHorizontalCorner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHorizontalCorner.CaptionL = "水平转角"
        Me.CTxtHorizontalCorner.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHorizontalCorner.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHorizontalCorner.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHorizontalCorner.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHorizontalCorner.CaptionLWidth = 60
        Me.CTxtHorizontalCorner.CaptionR = "°"
        Me.CTxtHorizontalCorner.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHorizontalCorner.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHorizontalCorner.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHorizontalCorner.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHorizontalCorner.CaptionRWidth = 30
        Me.CTxtHorizontalCorner.Decimals = 2
        Me.CTxtHorizontalCorner.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHorizontalCorner.HighlightFocused = False
        Me.CTxtHorizontalCorner.IsReadOnly = True
        Me.CTxtHorizontalCorner.Location = New System.Drawing.Point(9, 84)
        Me.CTxtHorizontalCorner.MaxLength = 32767
        Me.CTxtHorizontalCorner.Multiline = False
        Me.CTxtHorizontalCorner.Name = "CTxtHorizontalCorner"
        Me.CTxtHorizontalCorner.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHorizontalCorner.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHorizontalCorner.SelectedText = ""
        Me.CTxtHorizontalCorner.SelectionLength = 0
        Me.CTxtHorizontalCorner.SelectionStart = 0
        Me.CTxtHorizontalCorner.Separator = False
        Me.CTxtHorizontalCorner.Size = New System.Drawing.Size(146, 21)
        Me.CTxtHorizontalCorner.TabIndex = 18
        Me.CTxtHorizontalCorner.Tag1 = Nothing
        Me.CTxtHorizontalCorner.Tag2 = Nothing
        Me.CTxtHorizontalCorner.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHorizontalCorner.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHorizontalCorner.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHorizontalCorner.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHorizontalCorner.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtHorizontalCorner.Tooltip = ""
        Me.CTxtHorizontalCorner.UseSystemPasswordChar = False
        '
        'CTxtHumidity
        '
        Me.CTxtHumidity.AcceptsReturn = False
        Me.CTxtHumidity.AcceptsTab = False
        Me.CTxtHumidity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHumidity.CaptionL = "湿度"
        Me.CTxtHumidity.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHumidity.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHumidity.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHumidity.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHumidity.CaptionLWidth = 60
        Me.CTxtHumidity.CaptionR = "%RH"
        Me.CTxtHumidity.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHumidity.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHumidity.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHumidity.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHumidity.CaptionRWidth = 30
        Me.CTxtHumidity.Decimals = 2
        Me.CTxtHumidity.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHumidity.HighlightFocused = False
        Me.CTxtHumidity.IsReadOnly = True
        Me.CTxtHumidity.Location = New System.Drawing.Point(9, 57)
        Me.CTxtHumidity.MaxLength = 32767
        Me.CTxtHumidity.Multiline = False
        Me.CTxtHumidity.Name = "CTxtHumidity"
        Me.CTxtHumidity.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHumidity.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHumidity.SelectedText = ""
        Me.CTxtHumidity.SelectionLength = 0
        Me.CTxtHumidity.SelectionStart = 0
        Me.CTxtHumidity.Separator = False
        Me.CTxtHumidity.Size = New System.Drawing.Size(146, 21)
        Me.CTxtHumidity.TabIndex = 16
        Me.CTxtHumidity.Tag1 = Nothing
        Me.CTxtHumidity.Tag2 = Nothing
        Me.CTxtHumidity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHumidity.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHumidity.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHumidity.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHumidity.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtHumidity.Tooltip = ""
        Me.CTxtHumidity.UseSystemPasswordChar = False
        '
        'CTxtDeviceTemp
        '
        Me.CTxtDeviceTemp.AcceptsReturn = False
        Me.CTxtDeviceTemp.AcceptsTab = False
        Me.CTxtDeviceTemp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDeviceTemp.CaptionL = "温度"
        Me.CTxtDeviceTemp.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDeviceTemp.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceTemp.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceTemp.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceTemp.CaptionLWidth = 60
        Me.CTxtDeviceTemp.CaptionR = "°C"
        Me.CTxtDeviceTemp.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDeviceTemp.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceTemp.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDeviceTemp.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDeviceTemp.CaptionRWidth = 30
        Me.CTxtDeviceTemp.Decimals = 2
        Me.CTxtDeviceTemp.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceTemp.HighlightFocused = False
        Me.CTxtDeviceTemp.IsReadOnly = True
        Me.CTxtDeviceTemp.Location = New System.Drawing.Point(9, 30)
        Me.CTxtDeviceTemp.MaxLength = 32767
        Me.CTxtDeviceTemp.Multiline = False
        Me.CTxtDeviceTemp.Name = "CTxtDeviceTemp"
        Me.CTxtDeviceTemp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDeviceTemp.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDeviceTemp.SelectedText = ""
        Me.CTxtDeviceTemp.SelectionLength = 0
        Me.CTxtDeviceTemp.SelectionStart = 0
        Me.CTxtDeviceTemp.Separator = False
        Me.CTxtDeviceTemp.Size = New System.Drawing.Size(146, 21)
        Me.CTxtDeviceTemp.TabIndex = 1
        Me.CTxtDeviceTemp.Tag1 = Nothing
        Me.CTxtDeviceTemp.Tag2 = Nothing
        Me.CTxtDeviceTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtDeviceTemp.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDeviceTemp.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDeviceTemp.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDeviceTemp.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtDeviceTemp.Tooltip = ""
        Me.CTxtDeviceTemp.UseSystemPasswordChar = False
        '
        'CTxtHumidity2
        '
        Me.CTxtHumidity2.AcceptsReturn = False
        Me.CTxtHumidity2.AcceptsTab = False
        Me.CTxtHumidity2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtHumidity2.CaptionL = "湿度1"
        Me.CTxtHumidity2.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtHumidity2.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHumidity2.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHumidity2.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHumidity2.CaptionLWidth = 60
        Me.CTxtHumidity2.CaptionR = "%RH"
        Me.CTxtHumidity2.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtHumidity2.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHumidity2.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtHumidity2.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtHumidity2.CaptionRWidth = 30
        Me.CTxtHumidity2.Decimals = 2
        Me.CTxtHumidity2.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHumidity2.HighlightFocused = False
        Me.CTxtHumidity2.IsReadOnly = True
        Me.CTxtHumidity2.Location = New System.Drawing.Point(161, 57)
        Me.CTxtHumidity2.MaxLength = 32767
        Me.CTxtHumidity2.Multiline = False
        Me.CTxtHumidity2.Name = "CTxtHumidity2"
        Me.CTxtHumidity2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtHumidity2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtHumidity2.SelectedText = ""
        Me.CTxtHumidity2.SelectionLength = 0
        Me.CTxtHumidity2.SelectionStart = 0
        Me.CTxtHumidity2.Separator = False
        Me.CTxtHumidity2.Size = New System.Drawing.Size(146, 21)
        Me.CTxtHumidity2.TabIndex = 24
        Me.CTxtHumidity2.Tag1 = Nothing
        Me.CTxtHumidity2.Tag2 = Nothing
        Me.CTxtHumidity2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtHumidity2.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtHumidity2.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtHumidity2.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtHumidity2.TextFormat = MireRen.ModAppCtl.TextFormatEnum.CommonText
        Me.CTxtHumidity2.Tooltip = ""
        Me.CTxtHumidity2.UseSystemPasswordChar = False
        '
        'BtnDefaultSetting
        '
        Me.BtnDefaultSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDefaultSetting.Location = New System.Drawing.Point(191, 3)
        Me.BtnDefaultSetting.Name = "BtnDefaultSetting"
        Me.BtnDefaultSetting.Size = New System.Drawing.Size(75, 21)
        Me.BtnDefaultSetting.TabIndex = 25
        Me.BtnDefaultSetting.Text = "默认设置"
        Me.BtnDefaultSetting.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Location = New System.Drawing.Point(272, 3)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 21)
        Me.BtnSave.TabIndex = 26
        Me.BtnSave.Text = "保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'CtlStatus
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnDefaultSetting)
        Me.Controls.Add(Me.CTxtHumidity2)
        Me.Controls.Add(Me.CTxtDeviceStepDown)
        Me.Controls.Add(Me.CTxtDeviceLeak)
        Me.Controls.Add(Me.CDtDeviceTime)
        Me.Controls.Add(Me.CTxtVerticalCorner)
        Me.Controls.Add(Me.CTxtHorizontalCorner)
        Me.Controls.Add(Me.GrpGyro)
        Me.Controls.Add(Me.CTxtHumidity)
        Me.Controls.Add(Me.CTxtDeviceTemp)
        Me.Controls.Add(Me.CTxtDeviceTemp2)
        Me.Name = "CtlStatus"
        Me.Size = New System.Drawing.Size(350, 253)
        Me.GrpGyro.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CTxtDeviceTemp As MireRen.CtlTextBox
    Friend WithEvents CTxtHumidity As MireRen.CtlTextBox
    Friend WithEvents GrpGyro As System.Windows.Forms.GroupBox
    Friend WithEvents CTxtAltitude As MireRen.CtlTextBox
    Friend WithEvents CTxtGyroscopeTemp As MireRen.CtlTextBox
    Friend WithEvents CTxtBarotrauma As MireRen.CtlTextBox
    Friend WithEvents CTxtHeadingAngle As MireRen.CtlTextBox
    Friend WithEvents CTxtPitchAngle As MireRen.CtlTextBox
    Friend WithEvents CTxtRollAngle As MireRen.CtlTextBox
    Friend WithEvents CTxtVerticalCorner As MireRen.CtlTextBox
    Friend WithEvents CTxtHorizontalCorner As MireRen.CtlTextBox
    Friend WithEvents CDtDeviceTime As MireRen.CtlDateTimeBox
    Friend WithEvents CTxtDeviceTemp2 As MireRen.CtlTextBox
    Friend WithEvents CTxtDeviceLeak As MireRen.CtlTextBox
    Friend WithEvents CTxtDeviceStepDown As MireRen.CtlTextBox
    Friend WithEvents CTxtHumidity2 As MireRen.CtlTextBox
    Friend WithEvents BtnDefaultSetting As Button
    Friend WithEvents BtnSave As Button
End Class

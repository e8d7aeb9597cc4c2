<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlCapture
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
        Me.components = New System.ComponentModel.Container()
        Me.PlLoopControl = New System.Windows.Forms.Panel()
        Me.CTxtEnableLoop = New MireRen.CtlTextBox()
        Me.CTxtLoopDuration = New MireRen.CtlTextBox()
        Me.PlTimeControl = New System.Windows.Forms.Panel()
        Me.CCboTriggerMode = New MireRen.CtlComboBox()
        Me.CCboTimeMode = New MireRen.CtlComboBox()
        Me.PlContinuousMode = New System.Windows.Forms.Panel()
        Me.CDtEnableTime = New MireRen.CtlDateTimeBox()
        Me.CTxtDuration = New MireRen.CtlTextBox()
        Me.PlCloseMode = New System.Windows.Forms.Panel()
        Me.CDtEnableTime0 = New MireRen.CtlDateTimeBox()
        Me.CDtDisableTime0 = New MireRen.CtlDateTimeBox()
        Me.PlManual = New System.Windows.Forms.Panel()
        Me.CTxtManualDuration = New MireRen.CtlTextBox()
        Me.BtnSetUp = New System.Windows.Forms.Button()
        Me.BtnGetDeviceInfo = New System.Windows.Forms.Button()
        Me.CCboControlMode = New MireRen.CtlComboBox()
        Me.BtnStop = New System.Windows.Forms.Button()
        Me.CCboCapTimeUnit = New MireRen.CtlComboBox()
        Me.TmrCapture = New System.Windows.Forms.Timer(Me.components)
        Me.PlLoopControl.SuspendLayout()
        Me.PlTimeControl.SuspendLayout()
        Me.PlContinuousMode.SuspendLayout()
        Me.PlCloseMode.SuspendLayout()
        Me.PlManual.SuspendLayout()
        Me.SuspendLayout()
        '
        'PlLoopControl
        '
        Me.PlLoopControl.Controls.Add(Me.CTxtEnableLoop)
        Me.PlLoopControl.Controls.Add(Me.CTxtLoopDuration)
        Me.PlLoopControl.Location = New System.Drawing.Point(3, 55)
        Me.PlLoopControl.Name = "PlLoopControl"
        Me.PlLoopControl.Size = New System.Drawing.Size(180, 48)
        Me.PlLoopControl.TabIndex = 28
        '
        'CTxtEnableLoop
        '
        Me.CTxtEnableLoop.AcceptsReturn = False
        Me.CTxtEnableLoop.AcceptsTab = False
        Me.CTxtEnableLoop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtEnableLoop.CaptionL = "触发时间"
        Me.CTxtEnableLoop.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtEnableLoop.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtEnableLoop.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtEnableLoop.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtEnableLoop.CaptionLWidth = 60
        Me.CTxtEnableLoop.CaptionR = "ms"
        Me.CTxtEnableLoop.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtEnableLoop.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtEnableLoop.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtEnableLoop.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtEnableLoop.CaptionRWidth = 30
        Me.CTxtEnableLoop.Decimals = 0
        Me.CTxtEnableLoop.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtEnableLoop.HighlightFocused = False
        Me.CTxtEnableLoop.IsReadOnly = False
        Me.CTxtEnableLoop.Location = New System.Drawing.Point(0, 0)
        Me.CTxtEnableLoop.MaxLength = 32767
        Me.CTxtEnableLoop.Multiline = False
        Me.CTxtEnableLoop.Name = "CTxtEnableLoop"
        Me.CTxtEnableLoop.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtEnableLoop.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtEnableLoop.SelectedText = ""
        Me.CTxtEnableLoop.SelectionLength = 0
        Me.CTxtEnableLoop.SelectionStart = 0
        Me.CTxtEnableLoop.Separator = False
        Me.CTxtEnableLoop.Size = New System.Drawing.Size(180, 21)
        Me.CTxtEnableLoop.TabIndex = 15
        Me.CTxtEnableLoop.Tag1 = Nothing
        Me.CTxtEnableLoop.Tag2 = Nothing
        Me.CTxtEnableLoop.Text = "0"
        Me.CTxtEnableLoop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CTxtEnableLoop.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtEnableLoop.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtEnableLoop.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtEnableLoop.TextFormat = MireRen.ModAppCtl.TextFormatEnum.LegalNumber
        Me.CTxtEnableLoop.Tooltip = ""
        Me.CTxtEnableLoop.UseSystemPasswordChar = False
        '
        'CTxtLoopDuration
        '
        Me.CTxtLoopDuration.AcceptsReturn = False
        Me.CTxtLoopDuration.AcceptsTab = False
        Me.CTxtLoopDuration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtLoopDuration.CaptionL = "持续时间"
        Me.CTxtLoopDuration.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtLoopDuration.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtLoopDuration.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtLoopDuration.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtLoopDuration.CaptionLWidth = 60
        Me.CTxtLoopDuration.CaptionR = "ms"
        Me.CTxtLoopDuration.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtLoopDuration.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtLoopDuration.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtLoopDuration.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtLoopDuration.CaptionRWidth = 30
        Me.CTxtLoopDuration.Decimals = 0
        Me.CTxtLoopDuration.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtLoopDuration.HighlightFocused = False
        Me.CTxtLoopDuration.IsReadOnly = False
        Me.CTxtLoopDuration.Location = New System.Drawing.Point(0, 27)
        Me.CTxtLoopDuration.MaxLength = 32767
        Me.CTxtLoopDuration.Multiline = False
        Me.CTxtLoopDuration.Name = "CTxtLoopDuration"
        Me.CTxtLoopDuration.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtLoopDuration.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtLoopDuration.SelectedText = ""
        Me.CTxtLoopDuration.SelectionLength = 0
        Me.CTxtLoopDuration.SelectionStart = 0
        Me.CTxtLoopDuration.Separator = False
        Me.CTxtLoopDuration.Size = New System.Drawing.Size(180, 21)
        Me.CTxtLoopDuration.TabIndex = 19
        Me.CTxtLoopDuration.Tag1 = Nothing
        Me.CTxtLoopDuration.Tag2 = Nothing
        Me.CTxtLoopDuration.Text = "0"
        Me.CTxtLoopDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CTxtLoopDuration.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtLoopDuration.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtLoopDuration.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtLoopDuration.TextFormat = MireRen.ModAppCtl.TextFormatEnum.LegalNumber
        Me.CTxtLoopDuration.Tooltip = ""
        Me.CTxtLoopDuration.UseSystemPasswordChar = False
        '
        'PlTimeControl
        '
        Me.PlTimeControl.Controls.Add(Me.CCboTriggerMode)
        Me.PlTimeControl.Controls.Add(Me.CCboTimeMode)
        Me.PlTimeControl.Controls.Add(Me.PlContinuousMode)
        Me.PlTimeControl.Controls.Add(Me.PlCloseMode)
        Me.PlTimeControl.Location = New System.Drawing.Point(3, 55)
        Me.PlTimeControl.Name = "PlTimeControl"
        Me.PlTimeControl.Size = New System.Drawing.Size(199, 147)
        Me.PlTimeControl.TabIndex = 29
        '
        'CCboTriggerMode
        '
        Me.CCboTriggerMode.BackColor = System.Drawing.SystemColors.Control
        Me.CCboTriggerMode.CaptionL = "触发方式"
        Me.CCboTriggerMode.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboTriggerMode.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboTriggerMode.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboTriggerMode.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboTriggerMode.CaptionLWidth = 60
        Me.CCboTriggerMode.CaptionR = "CaptionR"
        Me.CCboTriggerMode.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboTriggerMode.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboTriggerMode.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboTriggerMode.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboTriggerMode.CaptionRWidth = 0
        Me.CCboTriggerMode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboTriggerMode.DropDownHeight = 106
        Me.CCboTriggerMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboTriggerMode.DropDownWidth = 90
        Me.CCboTriggerMode.DroppedDown = False
        Me.CCboTriggerMode.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboTriggerMode.HighlightFocused = False
        Me.CCboTriggerMode.IsReadOnly = False
        Me.CCboTriggerMode.ItemHeight = 12
        Me.CCboTriggerMode.Location = New System.Drawing.Point(0, 50)
        Me.CCboTriggerMode.MaxDropDownItems = 8
        Me.CCboTriggerMode.Name = "CCboTriggerMode"
        Me.CCboTriggerMode.SelectedIndex = -1
        Me.CCboTriggerMode.SelectedItem = Nothing
        Me.CCboTriggerMode.SelectedText = Nothing
        Me.CCboTriggerMode.SelectedValue = ""
        Me.CCboTriggerMode.Size = New System.Drawing.Size(150, 20)
        Me.CCboTriggerMode.TabIndex = 27
        Me.CCboTriggerMode.Tag1 = Nothing
        Me.CCboTriggerMode.Tag2 = Nothing
        '
        'CCboTimeMode
        '
        Me.CCboTimeMode.CaptionL = "获取时间"
        Me.CCboTimeMode.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboTimeMode.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboTimeMode.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboTimeMode.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboTimeMode.CaptionLWidth = 60
        Me.CCboTimeMode.CaptionR = "Label2"
        Me.CCboTimeMode.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboTimeMode.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboTimeMode.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboTimeMode.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboTimeMode.CaptionRWidth = 0
        Me.CCboTimeMode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboTimeMode.DropDownHeight = 106
        Me.CCboTimeMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboTimeMode.DropDownWidth = 89
        Me.CCboTimeMode.DroppedDown = False
        Me.CCboTimeMode.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboTimeMode.HighlightFocused = False
        Me.CCboTimeMode.IsReadOnly = False
        Me.CCboTimeMode.ItemHeight = 12
        Me.CCboTimeMode.Location = New System.Drawing.Point(0, 0)
        Me.CCboTimeMode.MaxDropDownItems = 8
        Me.CCboTimeMode.Name = "CCboTimeMode"
        Me.CCboTimeMode.SelectedIndex = -1
        Me.CCboTimeMode.SelectedItem = Nothing
        Me.CCboTimeMode.SelectedText = Nothing
        Me.CCboTimeMode.SelectedValue = ""
        Me.CCboTimeMode.Size = New System.Drawing.Size(149, 20)
        Me.CCboTimeMode.TabIndex = 8
        Me.CCboTimeMode.Tag1 = Nothing
        Me.CCboTimeMode.Tag2 = Nothing
        '
        'PlContinuousMode
        '
        Me.PlContinuousMode.Controls.Add(Me.CDtEnableTime)
        Me.PlContinuousMode.Controls.Add(Me.CTxtDuration)
        Me.PlContinuousMode.Location = New System.Drawing.Point(0, 76)
        Me.PlContinuousMode.Name = "PlContinuousMode"
        Me.PlContinuousMode.Size = New System.Drawing.Size(180, 48)
        Me.PlContinuousMode.TabIndex = 21
        '
        'CDtEnableTime
        '
        Me.CDtEnableTime.CaptionL = "触发时间"
        Me.CDtEnableTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtEnableTime.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDtEnableTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtEnableTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtEnableTime.CaptionLWidth = 60
        Me.CDtEnableTime.CaptionR = "Label2"
        Me.CDtEnableTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtEnableTime.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDtEnableTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtEnableTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtEnableTime.CaptionRWidth = 0
        Me.CDtEnableTime.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.TimeOnly
        Me.CDtEnableTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDtEnableTime.HighlightFocused = False
        Me.CDtEnableTime.IsReadOnly = False
        Me.CDtEnableTime.Location = New System.Drawing.Point(0, 0)
        Me.CDtEnableTime.Name = "CDtEnableTime"
        Me.CDtEnableTime.Size = New System.Drawing.Size(150, 21)
        Me.CDtEnableTime.TabIndex = 10
        Me.CDtEnableTime.Tag1 = Nothing
        Me.CDtEnableTime.Tag2 = Nothing
        Me.CDtEnableTime.TimeFormat = System.Windows.Forms.DateTimePickerFormat.Time
        Me.CDtEnableTime.TimeShowUpDown = True
        Me.CDtEnableTime.Value = New Date(2023, 6, 27, 14, 50, 46, 0)
        '
        'CTxtDuration
        '
        Me.CTxtDuration.AcceptsReturn = False
        Me.CTxtDuration.AcceptsTab = False
        Me.CTxtDuration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtDuration.CaptionL = "持续时间"
        Me.CTxtDuration.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtDuration.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDuration.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDuration.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDuration.CaptionLWidth = 60
        Me.CTxtDuration.CaptionR = "ms"
        Me.CTxtDuration.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtDuration.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtDuration.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtDuration.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtDuration.CaptionRWidth = 30
        Me.CTxtDuration.Decimals = 0
        Me.CTxtDuration.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDuration.HighlightFocused = False
        Me.CTxtDuration.IsReadOnly = False
        Me.CTxtDuration.Location = New System.Drawing.Point(0, 27)
        Me.CTxtDuration.MaxLength = 32767
        Me.CTxtDuration.Multiline = False
        Me.CTxtDuration.Name = "CTxtDuration"
        Me.CTxtDuration.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtDuration.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtDuration.SelectedText = ""
        Me.CTxtDuration.SelectionLength = 0
        Me.CTxtDuration.SelectionStart = 0
        Me.CTxtDuration.Separator = False
        Me.CTxtDuration.Size = New System.Drawing.Size(180, 21)
        Me.CTxtDuration.TabIndex = 18
        Me.CTxtDuration.Tag1 = Nothing
        Me.CTxtDuration.Tag2 = Nothing
        Me.CTxtDuration.Text = "0"
        Me.CTxtDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CTxtDuration.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtDuration.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtDuration.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtDuration.TextFormat = MireRen.ModAppCtl.TextFormatEnum.LegalNumber
        Me.CTxtDuration.Tooltip = ""
        Me.CTxtDuration.UseSystemPasswordChar = False
        '
        'PlCloseMode
        '
        Me.PlCloseMode.Controls.Add(Me.CDtEnableTime0)
        Me.PlCloseMode.Controls.Add(Me.CDtDisableTime0)
        Me.PlCloseMode.Location = New System.Drawing.Point(0, 76)
        Me.PlCloseMode.Name = "PlCloseMode"
        Me.PlCloseMode.Size = New System.Drawing.Size(180, 48)
        Me.PlCloseMode.TabIndex = 20
        '
        'CDtEnableTime0
        '
        Me.CDtEnableTime0.CaptionL = "触发时间"
        Me.CDtEnableTime0.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtEnableTime0.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDtEnableTime0.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtEnableTime0.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtEnableTime0.CaptionLWidth = 60
        Me.CDtEnableTime0.CaptionR = "Label2"
        Me.CDtEnableTime0.CaptionRAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtEnableTime0.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDtEnableTime0.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtEnableTime0.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtEnableTime0.CaptionRWidth = 0
        Me.CDtEnableTime0.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.TimeOnly
        Me.CDtEnableTime0.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDtEnableTime0.HighlightFocused = False
        Me.CDtEnableTime0.IsReadOnly = False
        Me.CDtEnableTime0.Location = New System.Drawing.Point(0, 0)
        Me.CDtEnableTime0.Name = "CDtEnableTime0"
        Me.CDtEnableTime0.Size = New System.Drawing.Size(150, 21)
        Me.CDtEnableTime0.TabIndex = 10
        Me.CDtEnableTime0.Tag1 = Nothing
        Me.CDtEnableTime0.Tag2 = Nothing
        Me.CDtEnableTime0.TimeFormat = System.Windows.Forms.DateTimePickerFormat.Time
        Me.CDtEnableTime0.TimeShowUpDown = True
        Me.CDtEnableTime0.Value = New Date(2023, 6, 27, 14, 50, 46, 0)
        '
        'CDtDisableTime0
        '
        Me.CDtDisableTime0.CaptionL = "关闭时间"
        Me.CDtDisableTime0.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtDisableTime0.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDtDisableTime0.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtDisableTime0.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtDisableTime0.CaptionLWidth = 60
        Me.CDtDisableTime0.CaptionR = "Label2"
        Me.CDtDisableTime0.CaptionRAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtDisableTime0.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDtDisableTime0.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtDisableTime0.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtDisableTime0.CaptionRWidth = 0
        Me.CDtDisableTime0.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.TimeOnly
        Me.CDtDisableTime0.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDtDisableTime0.HighlightFocused = False
        Me.CDtDisableTime0.IsReadOnly = False
        Me.CDtDisableTime0.Location = New System.Drawing.Point(0, 27)
        Me.CDtDisableTime0.Name = "CDtDisableTime0"
        Me.CDtDisableTime0.Size = New System.Drawing.Size(150, 21)
        Me.CDtDisableTime0.TabIndex = 13
        Me.CDtDisableTime0.Tag1 = Nothing
        Me.CDtDisableTime0.Tag2 = Nothing
        Me.CDtDisableTime0.TimeFormat = System.Windows.Forms.DateTimePickerFormat.Time
        Me.CDtDisableTime0.TimeShowUpDown = True
        Me.CDtDisableTime0.Value = New Date(2023, 6, 27, 14, 50, 46, 0)
        '
        'PlManual
        '
        Me.PlManual.Controls.Add(Me.CTxtManualDuration)
        Me.PlManual.Location = New System.Drawing.Point(3, 55)
        Me.PlManual.Name = "PlManual"
        Me.PlManual.Size = New System.Drawing.Size(199, 21)
        Me.PlManual.TabIndex = 30
        '
        'CTxtManualDuration
        '
        Me.CTxtManualDuration.AcceptsReturn = False
        Me.CTxtManualDuration.AcceptsTab = False
        Me.CTxtManualDuration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtManualDuration.CaptionL = "持续时间"
        Me.CTxtManualDuration.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtManualDuration.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtManualDuration.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtManualDuration.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtManualDuration.CaptionLWidth = 60
        Me.CTxtManualDuration.CaptionR = "ms"
        Me.CTxtManualDuration.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtManualDuration.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtManualDuration.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtManualDuration.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtManualDuration.CaptionRWidth = 30
        Me.CTxtManualDuration.Decimals = 2
        Me.CTxtManualDuration.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtManualDuration.HighlightFocused = False
        Me.CTxtManualDuration.IsReadOnly = False
        Me.CTxtManualDuration.Location = New System.Drawing.Point(0, 0)
        Me.CTxtManualDuration.MaxLength = 32767
        Me.CTxtManualDuration.Multiline = False
        Me.CTxtManualDuration.Name = "CTxtManualDuration"
        Me.CTxtManualDuration.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtManualDuration.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtManualDuration.SelectedText = ""
        Me.CTxtManualDuration.SelectionLength = 0
        Me.CTxtManualDuration.SelectionStart = 0
        Me.CTxtManualDuration.Separator = False
        Me.CTxtManualDuration.Size = New System.Drawing.Size(160, 21)
        Me.CTxtManualDuration.TabIndex = 27
        Me.CTxtManualDuration.Tag1 = Nothing
        Me.CTxtManualDuration.Tag2 = Nothing
        Me.CTxtManualDuration.Text = "0.00"
        Me.CTxtManualDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CTxtManualDuration.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtManualDuration.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtManualDuration.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtManualDuration.TextFormat = MireRen.ModAppCtl.TextFormatEnum.LegalNumber
        Me.CTxtManualDuration.Tooltip = ""
        Me.CTxtManualDuration.UseSystemPasswordChar = False
        '
        'BtnSetUp
        '
        Me.BtnSetUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSetUp.Location = New System.Drawing.Point(196, 160)
        Me.BtnSetUp.Name = "BtnSetUp"
        Me.BtnSetUp.Size = New System.Drawing.Size(75, 23)
        Me.BtnSetUp.TabIndex = 31
        Me.BtnSetUp.Text = "设置"
        Me.BtnSetUp.UseVisualStyleBackColor = True
        '
        'BtnGetDeviceInfo
        '
        Me.BtnGetDeviceInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnGetDeviceInfo.Location = New System.Drawing.Point(196, 187)
        Me.BtnGetDeviceInfo.Name = "BtnGetDeviceInfo"
        Me.BtnGetDeviceInfo.Size = New System.Drawing.Size(75, 23)
        Me.BtnGetDeviceInfo.TabIndex = 32
        Me.BtnGetDeviceInfo.Text = "获取"
        Me.BtnGetDeviceInfo.UseVisualStyleBackColor = True
        '
        'CCboControlMode
        '
        Me.CCboControlMode.BackColor = System.Drawing.SystemColors.Control
        Me.CCboControlMode.CaptionL = "控制方式"
        Me.CCboControlMode.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboControlMode.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboControlMode.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboControlMode.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboControlMode.CaptionLWidth = 60
        Me.CCboControlMode.CaptionR = "CaptionR"
        Me.CCboControlMode.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboControlMode.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboControlMode.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboControlMode.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboControlMode.CaptionRWidth = 0
        Me.CCboControlMode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboControlMode.DropDownHeight = 106
        Me.CCboControlMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboControlMode.DropDownWidth = 90
        Me.CCboControlMode.DroppedDown = False
        Me.CCboControlMode.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboControlMode.HighlightFocused = False
        Me.CCboControlMode.IsReadOnly = False
        Me.CCboControlMode.ItemHeight = 12
        Me.CCboControlMode.Location = New System.Drawing.Point(3, 3)
        Me.CCboControlMode.MaxDropDownItems = 8
        Me.CCboControlMode.Name = "CCboControlMode"
        Me.CCboControlMode.SelectedIndex = -1
        Me.CCboControlMode.SelectedItem = Nothing
        Me.CCboControlMode.SelectedText = Nothing
        Me.CCboControlMode.SelectedValue = ""
        Me.CCboControlMode.Size = New System.Drawing.Size(150, 20)
        Me.CCboControlMode.TabIndex = 26
        Me.CCboControlMode.Tag1 = Nothing
        Me.CCboControlMode.Tag2 = Nothing
        '
        'BtnStop
        '
        Me.BtnStop.Location = New System.Drawing.Point(159, 2)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(75, 23)
        Me.BtnStop.TabIndex = 33
        Me.BtnStop.Text = "停止"
        Me.BtnStop.UseVisualStyleBackColor = True
        '
        'CCboCapTimeUnit
        '
        Me.CCboCapTimeUnit.BackColor = System.Drawing.SystemColors.Control
        Me.CCboCapTimeUnit.CaptionL = "时间单位"
        Me.CCboCapTimeUnit.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboCapTimeUnit.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboCapTimeUnit.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboCapTimeUnit.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboCapTimeUnit.CaptionLWidth = 60
        Me.CCboCapTimeUnit.CaptionR = "CaptionR"
        Me.CCboCapTimeUnit.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboCapTimeUnit.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboCapTimeUnit.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboCapTimeUnit.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboCapTimeUnit.CaptionRWidth = 0
        Me.CCboCapTimeUnit.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboCapTimeUnit.DropDownHeight = 106
        Me.CCboCapTimeUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboCapTimeUnit.DropDownWidth = 90
        Me.CCboCapTimeUnit.DroppedDown = False
        Me.CCboCapTimeUnit.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboCapTimeUnit.HighlightFocused = False
        Me.CCboCapTimeUnit.IsReadOnly = False
        Me.CCboCapTimeUnit.ItemHeight = 12
        Me.CCboCapTimeUnit.Location = New System.Drawing.Point(3, 29)
        Me.CCboCapTimeUnit.MaxDropDownItems = 8
        Me.CCboCapTimeUnit.Name = "CCboCapTimeUnit"
        Me.CCboCapTimeUnit.SelectedIndex = -1
        Me.CCboCapTimeUnit.SelectedItem = Nothing
        Me.CCboCapTimeUnit.SelectedText = Nothing
        Me.CCboCapTimeUnit.SelectedValue = ""
        Me.CCboCapTimeUnit.Size = New System.Drawing.Size(150, 20)
        Me.CCboCapTimeUnit.TabIndex = 34
        Me.CCboCapTimeUnit.Tag1 = Nothing
        Me.CCboCapTimeUnit.Tag2 = Nothing
        '
        'TmrCapture
        '
        Me.TmrCapture.Interval = 2000
        '
        'CtlCapture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PlManual)
        Me.Controls.Add(Me.CCboCapTimeUnit)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.BtnSetUp)
        Me.Controls.Add(Me.BtnGetDeviceInfo)
        Me.Controls.Add(Me.CCboControlMode)
        Me.Controls.Add(Me.PlLoopControl)
        Me.Controls.Add(Me.PlTimeControl)
        Me.Name = "CtlCapture"
        Me.Size = New System.Drawing.Size(274, 213)
        Me.PlLoopControl.ResumeLayout(False)
        Me.PlTimeControl.ResumeLayout(False)
        Me.PlContinuousMode.ResumeLayout(False)
        Me.PlCloseMode.ResumeLayout(False)
        Me.PlManual.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CCboControlMode As MireRen.CtlComboBox
    Friend WithEvents CTxtManualDuration As MireRen.CtlTextBox
    Friend WithEvents PlLoopControl As System.Windows.Forms.Panel
    Friend WithEvents CTxtEnableLoop As MireRen.CtlTextBox
    Friend WithEvents CTxtLoopDuration As MireRen.CtlTextBox
    Friend WithEvents PlTimeControl As System.Windows.Forms.Panel
    Friend WithEvents PlContinuousMode As System.Windows.Forms.Panel
    Friend WithEvents CDtEnableTime As MireRen.CtlDateTimeBox
    Friend WithEvents CTxtDuration As MireRen.CtlTextBox
    Friend WithEvents PlCloseMode As System.Windows.Forms.Panel
    Friend WithEvents CDtEnableTime0 As MireRen.CtlDateTimeBox
    Friend WithEvents CDtDisableTime0 As MireRen.CtlDateTimeBox
    Friend WithEvents CCboTimeMode As MireRen.CtlComboBox
    Friend WithEvents CCboTriggerMode As MireRen.CtlComboBox
    Friend WithEvents PlManual As System.Windows.Forms.Panel
    Friend WithEvents BtnSetUp As System.Windows.Forms.Button
    Friend WithEvents BtnGetDeviceInfo As System.Windows.Forms.Button
    Friend WithEvents BtnStop As System.Windows.Forms.Button
    Friend WithEvents CCboCapTimeUnit As MireRen.CtlComboBox
    Friend WithEvents TmrCapture As System.Windows.Forms.Timer

End Class

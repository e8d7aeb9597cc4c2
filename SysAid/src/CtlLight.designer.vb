<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlLight
    Inherits System.Windows.Forms.UserControl

    'Form 重写 Dispose，以清理组件列表。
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
        Me.BtnSetUp = New System.Windows.Forms.Button()
        Me.BtnGetDeviceInfo = New System.Windows.Forms.Button()
        Me.PlLightTime = New System.Windows.Forms.Panel()
        Me.CSTxtTimeLowH = New MireRen.CtlScrollTextBox()
        Me.CSTxtTimeLowM = New MireRen.CtlScrollTextBox()
        Me.CSTxtTimeHighH = New MireRen.CtlScrollTextBox()
        Me.CSTxtTimeHighM = New MireRen.CtlScrollTextBox()
        Me.PlLightBrightness = New System.Windows.Forms.Panel()
        Me.CSTxtBrightness = New MireRen.CtlScrollTextBox()
        Me.PlLightControl = New System.Windows.Forms.Panel()
        Me.CSTxtAutoLuxLow = New MireRen.CtlScrollTextBox()
        Me.CSTxtAutoLuxHigh = New MireRen.CtlScrollTextBox()
        Me.CCboLightMode = New MireRen.CtlComboBox()
        Me.CCboLightType = New MireRen.CtlComboBox()
        Me.PlPeriodic = New System.Windows.Forms.Panel()
        Me.CSTxtPeriodicOnTime = New MireRen.CtlScrollTextBox()
        Me.CSTxtPeriodicOffTime = New MireRen.CtlScrollTextBox()
        Me.CSTxtPeriodicStart = New MireRen.CtlTextBox()
        Me.CSTxtPeriodicStatus = New MireRen.CtlTextBox()
        Me.CSTxtPeriodicProgress = New MireRen.CtlScrollTextBox()
        Me.TmrLight = New System.Windows.Forms.Timer(Me.components)
        Me.PlLightTime.SuspendLayout()
        Me.PlLightBrightness.SuspendLayout()
        Me.PlLightControl.SuspendLayout()
        Me.PlPeriodic.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSetUp
        '
        Me.BtnSetUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSetUp.Location = New System.Drawing.Point(235, 260)
        Me.BtnSetUp.Name = "BtnSetUp"
        Me.BtnSetUp.Size = New System.Drawing.Size(75, 23)
        Me.BtnSetUp.TabIndex = 29
        Me.BtnSetUp.Text = "设置"
        Me.BtnSetUp.UseVisualStyleBackColor = True
        '
        'BtnGetDeviceInfo
        '
        Me.BtnGetDeviceInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnGetDeviceInfo.Location = New System.Drawing.Point(235, 287)
        Me.BtnGetDeviceInfo.Name = "BtnGetDeviceInfo"
        Me.BtnGetDeviceInfo.Size = New System.Drawing.Size(75, 23)
        Me.BtnGetDeviceInfo.TabIndex = 30
        Me.BtnGetDeviceInfo.Text = "获取"
        Me.BtnGetDeviceInfo.UseVisualStyleBackColor = True
        '
        'PlLightTime
        '
        Me.PlLightTime.Controls.Add(Me.CSTxtTimeLowH)
        Me.PlLightTime.Controls.Add(Me.CSTxtTimeLowM)
        Me.PlLightTime.Controls.Add(Me.CSTxtTimeHighH)
        Me.PlLightTime.Controls.Add(Me.CSTxtTimeHighM)
        Me.PlLightTime.Location = New System.Drawing.Point(3, 136)
        Me.PlLightTime.Name = "PlLightTime"
        Me.PlLightTime.Size = New System.Drawing.Size(210, 48)
        Me.PlLightTime.TabIndex = 28
        '
        'CSTxtTimeLowH
        '
        Me.CSTxtTimeLowH.AllowInput = False
        Me.CSTxtTimeLowH.CaptionL = "灯光时间"
        Me.CSTxtTimeLowH.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtTimeLowH.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeLowH.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeLowH.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeLowH.CaptionLWidth = 60
        Me.CSTxtTimeLowH.CaptionR = "LUX"
        Me.CSTxtTimeLowH.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtTimeLowH.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeLowH.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeLowH.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeLowH.CaptionRWidth = 0
        Me.CSTxtTimeLowH.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtTimeLowH.HighlightFocused = False
        Me.CSTxtTimeLowH.IsReadOnly = False
        Me.CSTxtTimeLowH.Location = New System.Drawing.Point(0, 0)
        Me.CSTxtTimeLowH.Maximum = CType(23, Long)
        Me.CSTxtTimeLowH.Minimum = CType(0, Long)
        Me.CSTxtTimeLowH.Name = "CSTxtTimeLowH"
        Me.CSTxtTimeLowH.Size = New System.Drawing.Size(120, 21)
        Me.CSTxtTimeLowH.TabIndex = 12
        Me.CSTxtTimeLowH.Tag1 = Nothing
        Me.CSTxtTimeLowH.Tag2 = Nothing
        Me.CSTxtTimeLowH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtTimeLowH.Value = CType(0, Long)
        Me.CSTxtTimeLowH.VScrollBarWidth = 20
        '
        'CSTxtTimeLowM
        '
        Me.CSTxtTimeLowM.AllowInput = False
        Me.CSTxtTimeLowM.CaptionL = ":"
        Me.CSTxtTimeLowM.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtTimeLowM.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeLowM.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeLowM.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeLowM.CaptionLWidth = 15
        Me.CSTxtTimeLowM.CaptionR = "LUX"
        Me.CSTxtTimeLowM.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtTimeLowM.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeLowM.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeLowM.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeLowM.CaptionRWidth = 0
        Me.CSTxtTimeLowM.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtTimeLowM.HighlightFocused = False
        Me.CSTxtTimeLowM.IsReadOnly = False
        Me.CSTxtTimeLowM.Location = New System.Drawing.Point(120, 0)
        Me.CSTxtTimeLowM.Maximum = CType(30, Long)
        Me.CSTxtTimeLowM.Minimum = CType(0, Long)
        Me.CSTxtTimeLowM.Name = "CSTxtTimeLowM"
        Me.CSTxtTimeLowM.Size = New System.Drawing.Size(75, 21)
        Me.CSTxtTimeLowM.TabIndex = 13
        Me.CSTxtTimeLowM.Tag1 = Nothing
        Me.CSTxtTimeLowM.Tag2 = Nothing
        Me.CSTxtTimeLowM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtTimeLowM.Value = CType(0, Long)
        Me.CSTxtTimeLowM.VScrollBarWidth = 20
        '
        'CSTxtTimeHighH
        '
        Me.CSTxtTimeHighH.AllowInput = False
        Me.CSTxtTimeHighH.CaptionL = "~"
        Me.CSTxtTimeHighH.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtTimeHighH.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeHighH.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeHighH.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeHighH.CaptionLWidth = 60
        Me.CSTxtTimeHighH.CaptionR = "LUX"
        Me.CSTxtTimeHighH.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtTimeHighH.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeHighH.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeHighH.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeHighH.CaptionRWidth = 0
        Me.CSTxtTimeHighH.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtTimeHighH.HighlightFocused = False
        Me.CSTxtTimeHighH.IsReadOnly = False
        Me.CSTxtTimeHighH.Location = New System.Drawing.Point(0, 27)
        Me.CSTxtTimeHighH.Maximum = CType(23, Long)
        Me.CSTxtTimeHighH.Minimum = CType(0, Long)
        Me.CSTxtTimeHighH.Name = "CSTxtTimeHighH"
        Me.CSTxtTimeHighH.Size = New System.Drawing.Size(120, 21)
        Me.CSTxtTimeHighH.TabIndex = 14
        Me.CSTxtTimeHighH.Tag1 = Nothing
        Me.CSTxtTimeHighH.Tag2 = Nothing
        Me.CSTxtTimeHighH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtTimeHighH.Value = CType(0, Long)
        Me.CSTxtTimeHighH.VScrollBarWidth = 20
        '
        'CSTxtTimeHighM
        '
        Me.CSTxtTimeHighM.AllowInput = False
        Me.CSTxtTimeHighM.CaptionL = ":"
        Me.CSTxtTimeHighM.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtTimeHighM.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeHighM.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeHighM.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeHighM.CaptionLWidth = 15
        Me.CSTxtTimeHighM.CaptionR = "LUX"
        Me.CSTxtTimeHighM.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtTimeHighM.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtTimeHighM.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtTimeHighM.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtTimeHighM.CaptionRWidth = 0
        Me.CSTxtTimeHighM.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtTimeHighM.HighlightFocused = False
        Me.CSTxtTimeHighM.IsReadOnly = False
        Me.CSTxtTimeHighM.Location = New System.Drawing.Point(120, 27)
        Me.CSTxtTimeHighM.Maximum = CType(30, Long)
        Me.CSTxtTimeHighM.Minimum = CType(0, Long)
        Me.CSTxtTimeHighM.Name = "CSTxtTimeHighM"
        Me.CSTxtTimeHighM.Size = New System.Drawing.Size(75, 21)
        Me.CSTxtTimeHighM.TabIndex = 15
        Me.CSTxtTimeHighM.Tag1 = Nothing
        Me.CSTxtTimeHighM.Tag2 = Nothing
        Me.CSTxtTimeHighM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtTimeHighM.Value = CType(0, Long)
        Me.CSTxtTimeHighM.VScrollBarWidth = 20
        '
        'PlLightBrightness
        '
        Me.PlLightBrightness.Controls.Add(Me.CSTxtBrightness)
        Me.PlLightBrightness.Location = New System.Drawing.Point(3, 55)
        Me.PlLightBrightness.Name = "PlLightBrightness"
        Me.PlLightBrightness.Size = New System.Drawing.Size(210, 21)
        Me.PlLightBrightness.TabIndex = 26
        '
        'CSTxtBrightness
        '
        Me.CSTxtBrightness.AllowInput = True
        Me.CSTxtBrightness.CaptionL = "灯光亮度"
        Me.CSTxtBrightness.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtBrightness.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtBrightness.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtBrightness.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtBrightness.CaptionLWidth = 60
        Me.CSTxtBrightness.CaptionR = "% (0~100%)"
        Me.CSTxtBrightness.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtBrightness.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtBrightness.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtBrightness.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtBrightness.CaptionRWidth = 90
        Me.CSTxtBrightness.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtBrightness.HighlightFocused = False
        Me.CSTxtBrightness.IsReadOnly = False
        Me.CSTxtBrightness.Location = New System.Drawing.Point(0, 0)
        Me.CSTxtBrightness.Maximum = CType(100, Long)
        Me.CSTxtBrightness.Minimum = CType(0, Long)
        Me.CSTxtBrightness.Name = "CSTxtBrightness"
        Me.CSTxtBrightness.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtBrightness.TabIndex = 4
        Me.CSTxtBrightness.Tag1 = Nothing
        Me.CSTxtBrightness.Tag2 = Nothing
        Me.CSTxtBrightness.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtBrightness.Value = CType(0, Long)
        Me.CSTxtBrightness.VScrollBarWidth = 20
        '
        'PlLightControl
        '
        Me.PlLightControl.Controls.Add(Me.CSTxtAutoLuxLow)
        Me.PlLightControl.Controls.Add(Me.CSTxtAutoLuxHigh)
        Me.PlLightControl.Location = New System.Drawing.Point(3, 82)
        Me.PlLightControl.Name = "PlLightControl"
        Me.PlLightControl.Size = New System.Drawing.Size(210, 48)
        Me.PlLightControl.TabIndex = 27
        '
        'CSTxtAutoLuxLow
        '
        Me.CSTxtAutoLuxLow.AllowInput = True
        Me.CSTxtAutoLuxLow.CaptionL = "灯光控制"
        Me.CSTxtAutoLuxLow.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtAutoLuxLow.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtAutoLuxLow.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtAutoLuxLow.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtAutoLuxLow.CaptionLWidth = 60
        Me.CSTxtAutoLuxLow.CaptionR = "LUX"
        Me.CSTxtAutoLuxLow.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtAutoLuxLow.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtAutoLuxLow.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtAutoLuxLow.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtAutoLuxLow.CaptionRWidth = 90
        Me.CSTxtAutoLuxLow.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtAutoLuxLow.HighlightFocused = False
        Me.CSTxtAutoLuxLow.IsReadOnly = False
        Me.CSTxtAutoLuxLow.Location = New System.Drawing.Point(0, 0)
        Me.CSTxtAutoLuxLow.Maximum = CType(16, Long)
        Me.CSTxtAutoLuxLow.Minimum = CType(0, Long)
        Me.CSTxtAutoLuxLow.Name = "CSTxtAutoLuxLow"
        Me.CSTxtAutoLuxLow.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtAutoLuxLow.TabIndex = 7
        Me.CSTxtAutoLuxLow.Tag1 = Nothing
        Me.CSTxtAutoLuxLow.Tag2 = Nothing
        Me.CSTxtAutoLuxLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtAutoLuxLow.Value = CType(0, Long)
        Me.CSTxtAutoLuxLow.VScrollBarWidth = 20
        '
        'CSTxtAutoLuxHigh
        '
        Me.CSTxtAutoLuxHigh.AllowInput = True
        Me.CSTxtAutoLuxHigh.CaptionL = "+4"
        Me.CSTxtAutoLuxHigh.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtAutoLuxHigh.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtAutoLuxHigh.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtAutoLuxHigh.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtAutoLuxHigh.CaptionLWidth = 60
        Me.CSTxtAutoLuxHigh.CaptionR = "LUX (0~20LUX)"
        Me.CSTxtAutoLuxHigh.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtAutoLuxHigh.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtAutoLuxHigh.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtAutoLuxHigh.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtAutoLuxHigh.CaptionRWidth = 90
        Me.CSTxtAutoLuxHigh.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtAutoLuxHigh.HighlightFocused = False
        Me.CSTxtAutoLuxHigh.IsReadOnly = False
        Me.CSTxtAutoLuxHigh.Location = New System.Drawing.Point(0, 27)
        Me.CSTxtAutoLuxHigh.Maximum = CType(20, Long)
        Me.CSTxtAutoLuxHigh.Minimum = CType(0, Long)
        Me.CSTxtAutoLuxHigh.Name = "CSTxtAutoLuxHigh"
        Me.CSTxtAutoLuxHigh.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtAutoLuxHigh.TabIndex = 8
        Me.CSTxtAutoLuxHigh.Tag1 = Nothing
        Me.CSTxtAutoLuxHigh.Tag2 = Nothing
        Me.CSTxtAutoLuxHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtAutoLuxHigh.Value = CType(4, Long)
        Me.CSTxtAutoLuxHigh.VScrollBarWidth = 20
        '
        'CCboLightMode
        '
        Me.CCboLightMode.BackColor = System.Drawing.SystemColors.Control
        Me.CCboLightMode.CaptionL = "灯光控制"
        Me.CCboLightMode.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboLightMode.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboLightMode.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboLightMode.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboLightMode.CaptionLWidth = 60
        Me.CCboLightMode.CaptionR = "CaptionR"
        Me.CCboLightMode.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboLightMode.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboLightMode.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboLightMode.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboLightMode.CaptionRWidth = 0
        Me.CCboLightMode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboLightMode.DropDownHeight = 106
        Me.CCboLightMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboLightMode.DropDownWidth = 89
        Me.CCboLightMode.DroppedDown = False
        Me.CCboLightMode.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboLightMode.HighlightFocused = False
        Me.CCboLightMode.IsReadOnly = False
        Me.CCboLightMode.ItemHeight = 12
        Me.CCboLightMode.Location = New System.Drawing.Point(3, 29)
        Me.CCboLightMode.MaxDropDownItems = 8
        Me.CCboLightMode.Name = "CCboLightMode"
        Me.CCboLightMode.SelectedIndex = -1
        Me.CCboLightMode.SelectedItem = Nothing
        Me.CCboLightMode.SelectedText = Nothing
        Me.CCboLightMode.SelectedValue = ""
        Me.CCboLightMode.Size = New System.Drawing.Size(149, 20)
        Me.CCboLightMode.TabIndex = 25
        Me.CCboLightMode.Tag1 = Nothing
        Me.CCboLightMode.Tag2 = Nothing
        '
        'CCboLightType
        '
        Me.CCboLightType.BackColor = System.Drawing.SystemColors.Control
        Me.CCboLightType.CaptionL = "灯光类型"
        Me.CCboLightType.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboLightType.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboLightType.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboLightType.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboLightType.CaptionLWidth = 60
        Me.CCboLightType.CaptionR = "CaptionR"
        Me.CCboLightType.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboLightType.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboLightType.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboLightType.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboLightType.CaptionRWidth = 0
        Me.CCboLightType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboLightType.DropDownHeight = 106
        Me.CCboLightType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboLightType.DropDownWidth = 89
        Me.CCboLightType.DroppedDown = False
        Me.CCboLightType.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboLightType.HighlightFocused = False
        Me.CCboLightType.IsReadOnly = False
        Me.CCboLightType.ItemHeight = 12
        Me.CCboLightType.Location = New System.Drawing.Point(3, 3)
        Me.CCboLightType.MaxDropDownItems = 8
        Me.CCboLightType.Name = "CCboLightType"
        Me.CCboLightType.SelectedIndex = -1
        Me.CCboLightType.SelectedItem = Nothing
        Me.CCboLightType.SelectedText = Nothing
        Me.CCboLightType.SelectedValue = ""
        Me.CCboLightType.Size = New System.Drawing.Size(149, 20)
        Me.CCboLightType.TabIndex = 24
        Me.CCboLightType.Tag1 = Nothing
        Me.CCboLightType.Tag2 = Nothing
        '
        'PlPeriodic
        '
        Me.PlPeriodic.Controls.Add(Me.CSTxtPeriodicOnTime)
        Me.PlPeriodic.Controls.Add(Me.CSTxtPeriodicOffTime)
        Me.PlPeriodic.Controls.Add(Me.CSTxtPeriodicStart)
        Me.PlPeriodic.Controls.Add(Me.CSTxtPeriodicStatus)
        Me.PlPeriodic.Controls.Add(Me.CSTxtPeriodicProgress)
        Me.PlPeriodic.Location = New System.Drawing.Point(3, 187)
        Me.PlPeriodic.Name = "PlPeriodic"
        Me.PlPeriodic.Size = New System.Drawing.Size(240, 129)
        Me.PlPeriodic.TabIndex = 31
        Me.PlPeriodic.Visible = False
        '
        'CSTxtPeriodicOnTime
        '
        Me.CSTxtPeriodicOnTime.AllowInput = True
        Me.CSTxtPeriodicOnTime.CaptionL = "周期性亮灯"
        Me.CSTxtPeriodicOnTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPeriodicOnTime.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicOnTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicOnTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicOnTime.CaptionLWidth = 60
        Me.CSTxtPeriodicOnTime.CaptionR = "min (1~60000)"
        Me.CSTxtPeriodicOnTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPeriodicOnTime.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicOnTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicOnTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicOnTime.CaptionRWidth = 90
        Me.CSTxtPeriodicOnTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPeriodicOnTime.HighlightFocused = False
        Me.CSTxtPeriodicOnTime.IsReadOnly = False
        Me.CSTxtPeriodicOnTime.Location = New System.Drawing.Point(0, 0)
        Me.CSTxtPeriodicOnTime.Maximum = CType(60000, Long)
        Me.CSTxtPeriodicOnTime.Minimum = CType(1, Long)
        Me.CSTxtPeriodicOnTime.Name = "CSTxtPeriodicOnTime"
        Me.CSTxtPeriodicOnTime.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtPeriodicOnTime.TabIndex = 33
        Me.CSTxtPeriodicOnTime.Tag1 = Nothing
        Me.CSTxtPeriodicOnTime.Tag2 = Nothing
        Me.CSTxtPeriodicOnTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtPeriodicOnTime.Value = CType(1, Long)
        Me.CSTxtPeriodicOnTime.VScrollBarWidth = 20
        '
        'CSTxtPeriodicOffTime
        '
        Me.CSTxtPeriodicOffTime.AllowInput = True
        Me.CSTxtPeriodicOffTime.CaptionL = "周期性灭灯"
        Me.CSTxtPeriodicOffTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPeriodicOffTime.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicOffTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicOffTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicOffTime.CaptionLWidth = 60
        Me.CSTxtPeriodicOffTime.CaptionR = "min (1~60000)"
        Me.CSTxtPeriodicOffTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPeriodicOffTime.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicOffTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicOffTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicOffTime.CaptionRWidth = 90
        Me.CSTxtPeriodicOffTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPeriodicOffTime.HighlightFocused = False
        Me.CSTxtPeriodicOffTime.IsReadOnly = False
        Me.CSTxtPeriodicOffTime.Location = New System.Drawing.Point(0, 27)
        Me.CSTxtPeriodicOffTime.Maximum = CType(60000, Long)
        Me.CSTxtPeriodicOffTime.Minimum = CType(1, Long)
        Me.CSTxtPeriodicOffTime.Name = "CSTxtPeriodicOffTime"
        Me.CSTxtPeriodicOffTime.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtPeriodicOffTime.TabIndex = 34
        Me.CSTxtPeriodicOffTime.Tag1 = Nothing
        Me.CSTxtPeriodicOffTime.Tag2 = Nothing
        Me.CSTxtPeriodicOffTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtPeriodicOffTime.Value = CType(1, Long)
        Me.CSTxtPeriodicOffTime.VScrollBarWidth = 20
        '
        'CSTxtPeriodicStart
        '
        Me.CSTxtPeriodicStart.AcceptsReturn = False
        Me.CSTxtPeriodicStart.AcceptsTab = False
        Me.CSTxtPeriodicStart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CSTxtPeriodicStart.CaptionL = "启动状态"
        Me.CSTxtPeriodicStart.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPeriodicStart.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicStart.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicStart.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicStart.CaptionLWidth = 60
        Me.CSTxtPeriodicStart.CaptionR = ""
        Me.CSTxtPeriodicStart.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPeriodicStart.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicStart.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicStart.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicStart.CaptionRWidth = 0
        Me.CSTxtPeriodicStart.Decimals = 2
        Me.CSTxtPeriodicStart.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPeriodicStart.HighlightFocused = False
        Me.CSTxtPeriodicStart.IsReadOnly = True
        Me.CSTxtPeriodicStart.Location = New System.Drawing.Point(0, 54)
        Me.CSTxtPeriodicStart.MaxLength = 32767
        Me.CSTxtPeriodicStart.Multiline = False
        Me.CSTxtPeriodicStart.Name = "CSTxtPeriodicStart"
        Me.CSTxtPeriodicStart.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CSTxtPeriodicStart.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CSTxtPeriodicStart.SelectedText = ""
        Me.CSTxtPeriodicStart.SelectionLength = 0
        Me.CSTxtPeriodicStart.SelectionStart = 0
        Me.CSTxtPeriodicStart.Separator = False
        Me.CSTxtPeriodicStart.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtPeriodicStart.TabIndex = 35
        Me.CSTxtPeriodicStart.Tag1 = Nothing
        Me.CSTxtPeriodicStart.Tag2 = Nothing
        Me.CSTxtPeriodicStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtPeriodicStart.TextBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicStart.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPeriodicStart.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CSTxtPeriodicStart.TextFormat = MireRen.ModAppCtl.TextFormatEnum.String
        Me.CSTxtPeriodicStart.Tooltip = ""
        Me.CSTxtPeriodicStart.UseSystemPasswordChar = False
        '
        'CSTxtPeriodicStatus
        '
        Me.CSTxtPeriodicStatus.AcceptsReturn = False
        Me.CSTxtPeriodicStatus.AcceptsTab = False
        Me.CSTxtPeriodicStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CSTxtPeriodicStatus.CaptionL = "灯光状态"
        Me.CSTxtPeriodicStatus.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPeriodicStatus.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicStatus.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicStatus.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicStatus.CaptionLWidth = 60
        Me.CSTxtPeriodicStatus.CaptionR = ""
        Me.CSTxtPeriodicStatus.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPeriodicStatus.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicStatus.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicStatus.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicStatus.CaptionRWidth = 0
        Me.CSTxtPeriodicStatus.Decimals = 2
        Me.CSTxtPeriodicStatus.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPeriodicStatus.HighlightFocused = False
        Me.CSTxtPeriodicStatus.IsReadOnly = True
        Me.CSTxtPeriodicStatus.Location = New System.Drawing.Point(0, 81)
        Me.CSTxtPeriodicStatus.MaxLength = 32767
        Me.CSTxtPeriodicStatus.Multiline = False
        Me.CSTxtPeriodicStatus.Name = "CSTxtPeriodicStatus"
        Me.CSTxtPeriodicStatus.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CSTxtPeriodicStatus.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CSTxtPeriodicStatus.SelectedText = ""
        Me.CSTxtPeriodicStatus.SelectionLength = 0
        Me.CSTxtPeriodicStatus.SelectionStart = 0
        Me.CSTxtPeriodicStatus.Separator = False
        Me.CSTxtPeriodicStatus.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtPeriodicStatus.TabIndex = 36
        Me.CSTxtPeriodicStatus.Tag1 = Nothing
        Me.CSTxtPeriodicStatus.Tag2 = Nothing
        Me.CSTxtPeriodicStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtPeriodicStatus.TextBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicStatus.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPeriodicStatus.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CSTxtPeriodicStatus.TextFormat = MireRen.ModAppCtl.TextFormatEnum.String
        Me.CSTxtPeriodicStatus.Tooltip = ""
        Me.CSTxtPeriodicStatus.UseSystemPasswordChar = False
        '
        'CSTxtPeriodicProgress
        '
        Me.CSTxtPeriodicProgress.AllowInput = False
        Me.CSTxtPeriodicProgress.CaptionL = "当前进度"
        Me.CSTxtPeriodicProgress.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPeriodicProgress.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicProgress.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicProgress.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicProgress.CaptionLWidth = 60
        Me.CSTxtPeriodicProgress.CaptionR = "min"
        Me.CSTxtPeriodicProgress.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPeriodicProgress.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtPeriodicProgress.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPeriodicProgress.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPeriodicProgress.CaptionRWidth = 30
        Me.CSTxtPeriodicProgress.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPeriodicProgress.HighlightFocused = False
        Me.CSTxtPeriodicProgress.IsReadOnly = True
        Me.CSTxtPeriodicProgress.Location = New System.Drawing.Point(0, 108)
        Me.CSTxtPeriodicProgress.Maximum = CType(60000, Long)
        Me.CSTxtPeriodicProgress.Minimum = CType(0, Long)
        Me.CSTxtPeriodicProgress.Name = "CSTxtPeriodicProgress"
        Me.CSTxtPeriodicProgress.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtPeriodicProgress.TabIndex = 37
        Me.CSTxtPeriodicProgress.Tag1 = Nothing
        Me.CSTxtPeriodicProgress.Tag2 = Nothing
        Me.CSTxtPeriodicProgress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtPeriodicProgress.Value = CType(0, Long)
        Me.CSTxtPeriodicProgress.VScrollBarWidth = 0
        '
        'TmrLight
        '
        Me.TmrLight.Interval = 2000
        '
        'CtlLight
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnSetUp)
        Me.Controls.Add(Me.BtnGetDeviceInfo)
        Me.Controls.Add(Me.PlLightTime)
        Me.Controls.Add(Me.PlLightBrightness)
        Me.Controls.Add(Me.PlLightControl)
        Me.Controls.Add(Me.PlPeriodic)
        Me.Controls.Add(Me.CCboLightMode)
        Me.Controls.Add(Me.CCboLightType)
        Me.Name = "CtlLight"
        Me.Size = New System.Drawing.Size(313, 313)
        Me.PlLightTime.ResumeLayout(False)
        Me.PlLightBrightness.ResumeLayout(False)
        Me.PlLightControl.ResumeLayout(False)
        Me.PlPeriodic.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtnSetUp As Button
    Friend WithEvents BtnGetDeviceInfo As Button
    Friend WithEvents PlLightTime As Panel
    Friend WithEvents CSTxtTimeLowH As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtTimeLowM As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtTimeHighH As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtTimeHighM As MireRen.CtlScrollTextBox
    Friend WithEvents PlLightBrightness As Panel
    Friend WithEvents CSTxtBrightness As MireRen.CtlScrollTextBox
    Friend WithEvents PlLightControl As Panel
    Friend WithEvents CSTxtAutoLuxLow As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtAutoLuxHigh As MireRen.CtlScrollTextBox
    Friend WithEvents CCboLightMode As MireRen.CtlComboBox
    Friend WithEvents CCboLightType As MireRen.CtlComboBox
    Friend WithEvents TmrLight As Timer
    Friend WithEvents PlPeriodic As Panel
    Friend WithEvents CSTxtPeriodicOnTime As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtPeriodicOffTime As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtPeriodicStart As MireRen.CtlTextBox
    Friend WithEvents CSTxtPeriodicStatus As MireRen.CtlTextBox
    Friend WithEvents CSTxtPeriodicProgress As MireRen.CtlScrollTextBox
End Class

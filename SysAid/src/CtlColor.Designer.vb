<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlColor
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
        Me.RdbRed = New System.Windows.Forms.RadioButton()
        Me.RdbOrange = New System.Windows.Forms.RadioButton()
        Me.RdbYellow = New System.Windows.Forms.RadioButton()
        Me.RdbGreen = New System.Windows.Forms.RadioButton()
        Me.RdbBlue = New System.Windows.Forms.RadioButton()
        Me.RdbPurple = New System.Windows.Forms.RadioButton()
        Me.RdbIndigo = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CSTxtEnableTimeH = New MireRen.CtlScrollTextBox()
        Me.CSTxtEnableTimeM = New MireRen.CtlScrollTextBox()
        Me.CSTxtDisableTimeH = New MireRen.CtlScrollTextBox()
        Me.CSTxtDisableTimeM = New MireRen.CtlScrollTextBox()
        Me.PlRGBEffect = New System.Windows.Forms.Panel()
        Me.CCboRGBEffect = New MireRen.CtlComboBox()
        Me.CSTxtColorSpeed = New MireRen.CtlScrollTextBox()
        Me.PlSingleColor = New System.Windows.Forms.Panel()
        Me.PlColorRGBCustom = New System.Windows.Forms.Panel()
        Me.CCboColorRGB = New MireRen.CtlComboBox()
        Me.BtnSetUp = New System.Windows.Forms.Button()
        Me.BtnGetDeviceInfo = New System.Windows.Forms.Button()
        Me.CCboColorMode = New MireRen.CtlComboBox()
        Me.CSTxtRGBBrightness = New MireRen.CtlScrollTextBox()
        Me.CCboColorControl = New MireRen.CtlComboBox()
        Me.TmrColor = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.PlRGBEffect.SuspendLayout()
        Me.PlSingleColor.SuspendLayout()
        Me.PlColorRGBCustom.SuspendLayout()
        Me.SuspendLayout()
        '
        'RdbRed
        '
        Me.RdbRed.AutoSize = True
        Me.RdbRed.BackColor = System.Drawing.Color.Red
        Me.RdbRed.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbRed.Checked = True
        Me.RdbRed.Location = New System.Drawing.Point(0, 2)
        Me.RdbRed.Name = "RdbRed"
        Me.RdbRed.Size = New System.Drawing.Size(33, 16)
        Me.RdbRed.TabIndex = 77
        Me.RdbRed.TabStop = True
        Me.RdbRed.Text = "    "
        Me.RdbRed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbRed.UseVisualStyleBackColor = False
        '
        'RdbOrange
        '
        Me.RdbOrange.AutoSize = True
        Me.RdbOrange.BackColor = System.Drawing.Color.Orange
        Me.RdbOrange.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbOrange.Location = New System.Drawing.Point(33, 2)
        Me.RdbOrange.Name = "RdbOrange"
        Me.RdbOrange.Size = New System.Drawing.Size(33, 16)
        Me.RdbOrange.TabIndex = 78
        Me.RdbOrange.Text = "    "
        Me.RdbOrange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbOrange.UseVisualStyleBackColor = False
        '
        'RdbYellow
        '
        Me.RdbYellow.AutoSize = True
        Me.RdbYellow.BackColor = System.Drawing.Color.Yellow
        Me.RdbYellow.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbYellow.Location = New System.Drawing.Point(66, 2)
        Me.RdbYellow.Name = "RdbYellow"
        Me.RdbYellow.Size = New System.Drawing.Size(33, 16)
        Me.RdbYellow.TabIndex = 79
        Me.RdbYellow.Text = "    "
        Me.RdbYellow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbYellow.UseVisualStyleBackColor = False
        '
        'RdbGreen
        '
        Me.RdbGreen.AutoSize = True
        Me.RdbGreen.BackColor = System.Drawing.Color.Green
        Me.RdbGreen.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbGreen.Location = New System.Drawing.Point(99, 2)
        Me.RdbGreen.Name = "RdbGreen"
        Me.RdbGreen.Size = New System.Drawing.Size(33, 16)
        Me.RdbGreen.TabIndex = 80
        Me.RdbGreen.Text = "    "
        Me.RdbGreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbGreen.UseVisualStyleBackColor = False
        '
        'RdbBlue
        '
        Me.RdbBlue.AutoSize = True
        Me.RdbBlue.BackColor = System.Drawing.Color.Blue
        Me.RdbBlue.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbBlue.Location = New System.Drawing.Point(132, 2)
        Me.RdbBlue.Name = "RdbBlue"
        Me.RdbBlue.Size = New System.Drawing.Size(33, 16)
        Me.RdbBlue.TabIndex = 81
        Me.RdbBlue.Text = "    "
        Me.RdbBlue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbBlue.UseVisualStyleBackColor = False
        '
        'RdbPurple
        '
        Me.RdbPurple.AutoSize = True
        Me.RdbPurple.BackColor = System.Drawing.Color.Purple
        Me.RdbPurple.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbPurple.Location = New System.Drawing.Point(198, 2)
        Me.RdbPurple.Name = "RdbPurple"
        Me.RdbPurple.Size = New System.Drawing.Size(33, 16)
        Me.RdbPurple.TabIndex = 82
        Me.RdbPurple.Text = "    "
        Me.RdbPurple.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbPurple.UseVisualStyleBackColor = False
        '
        'RdbIndigo
        '
        Me.RdbIndigo.AutoSize = True
        Me.RdbIndigo.BackColor = System.Drawing.Color.Indigo
        Me.RdbIndigo.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbIndigo.Location = New System.Drawing.Point(165, 2)
        Me.RdbIndigo.Name = "RdbIndigo"
        Me.RdbIndigo.Size = New System.Drawing.Size(33, 16)
        Me.RdbIndigo.TabIndex = 83
        Me.RdbIndigo.Text = "    "
        Me.RdbIndigo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdbIndigo.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CSTxtEnableTimeH)
        Me.Panel1.Controls.Add(Me.CSTxtEnableTimeM)
        Me.Panel1.Controls.Add(Me.CSTxtDisableTimeH)
        Me.Panel1.Controls.Add(Me.CSTxtDisableTimeM)
        Me.Panel1.Location = New System.Drawing.Point(3, 108)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 48)
        Me.Panel1.TabIndex = 97
        '
        'CSTxtEnableTimeH
        '
        Me.CSTxtEnableTimeH.AllowInput = True
        Me.CSTxtEnableTimeH.CaptionL = "触发时间"
        Me.CSTxtEnableTimeH.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtEnableTimeH.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtEnableTimeH.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtEnableTimeH.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtEnableTimeH.CaptionLWidth = 60
        Me.CSTxtEnableTimeH.CaptionR = "LUX"
        Me.CSTxtEnableTimeH.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtEnableTimeH.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtEnableTimeH.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtEnableTimeH.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtEnableTimeH.CaptionRWidth = 0
        Me.CSTxtEnableTimeH.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtEnableTimeH.HighlightFocused = False
        Me.CSTxtEnableTimeH.IsReadOnly = False
        Me.CSTxtEnableTimeH.Location = New System.Drawing.Point(0, 0)
        Me.CSTxtEnableTimeH.Maximum = CType(23, Long)
        Me.CSTxtEnableTimeH.Minimum = CType(0, Long)
        Me.CSTxtEnableTimeH.Name = "CSTxtEnableTimeH"
        Me.CSTxtEnableTimeH.Size = New System.Drawing.Size(120, 21)
        Me.CSTxtEnableTimeH.TabIndex = 69
        Me.CSTxtEnableTimeH.Tag1 = Nothing
        Me.CSTxtEnableTimeH.Tag2 = Nothing
        Me.CSTxtEnableTimeH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtEnableTimeH.Value = CType(0, Long)
        Me.CSTxtEnableTimeH.VScrollBarWidth = 20
        '
        'CSTxtEnableTimeM
        '
        Me.CSTxtEnableTimeM.AllowInput = True
        Me.CSTxtEnableTimeM.CaptionL = ":"
        Me.CSTxtEnableTimeM.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtEnableTimeM.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtEnableTimeM.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtEnableTimeM.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtEnableTimeM.CaptionLWidth = 10
        Me.CSTxtEnableTimeM.CaptionR = "LUX"
        Me.CSTxtEnableTimeM.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtEnableTimeM.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtEnableTimeM.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtEnableTimeM.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtEnableTimeM.CaptionRWidth = 0
        Me.CSTxtEnableTimeM.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtEnableTimeM.HighlightFocused = False
        Me.CSTxtEnableTimeM.IsReadOnly = False
        Me.CSTxtEnableTimeM.Location = New System.Drawing.Point(127, 0)
        Me.CSTxtEnableTimeM.Maximum = CType(59, Long)
        Me.CSTxtEnableTimeM.Minimum = CType(0, Long)
        Me.CSTxtEnableTimeM.Name = "CSTxtEnableTimeM"
        Me.CSTxtEnableTimeM.Size = New System.Drawing.Size(70, 21)
        Me.CSTxtEnableTimeM.TabIndex = 70
        Me.CSTxtEnableTimeM.Tag1 = Nothing
        Me.CSTxtEnableTimeM.Tag2 = Nothing
        Me.CSTxtEnableTimeM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtEnableTimeM.Value = CType(0, Long)
        Me.CSTxtEnableTimeM.VScrollBarWidth = 20
        '
        'CSTxtDisableTimeH
        '
        Me.CSTxtDisableTimeH.AllowInput = True
        Me.CSTxtDisableTimeH.CaptionL = "关闭时间"
        Me.CSTxtDisableTimeH.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtDisableTimeH.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtDisableTimeH.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtDisableTimeH.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtDisableTimeH.CaptionLWidth = 60
        Me.CSTxtDisableTimeH.CaptionR = "LUX"
        Me.CSTxtDisableTimeH.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtDisableTimeH.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtDisableTimeH.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtDisableTimeH.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtDisableTimeH.CaptionRWidth = 0
        Me.CSTxtDisableTimeH.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtDisableTimeH.HighlightFocused = False
        Me.CSTxtDisableTimeH.IsReadOnly = False
        Me.CSTxtDisableTimeH.Location = New System.Drawing.Point(0, 27)
        Me.CSTxtDisableTimeH.Maximum = CType(23, Long)
        Me.CSTxtDisableTimeH.Minimum = CType(0, Long)
        Me.CSTxtDisableTimeH.Name = "CSTxtDisableTimeH"
        Me.CSTxtDisableTimeH.Size = New System.Drawing.Size(120, 21)
        Me.CSTxtDisableTimeH.TabIndex = 71
        Me.CSTxtDisableTimeH.Tag1 = Nothing
        Me.CSTxtDisableTimeH.Tag2 = Nothing
        Me.CSTxtDisableTimeH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtDisableTimeH.Value = CType(0, Long)
        Me.CSTxtDisableTimeH.VScrollBarWidth = 20
        '
        'CSTxtDisableTimeM
        '
        Me.CSTxtDisableTimeM.AllowInput = True
        Me.CSTxtDisableTimeM.CaptionL = ":"
        Me.CSTxtDisableTimeM.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtDisableTimeM.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtDisableTimeM.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtDisableTimeM.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtDisableTimeM.CaptionLWidth = 10
        Me.CSTxtDisableTimeM.CaptionR = "LUX"
        Me.CSTxtDisableTimeM.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtDisableTimeM.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtDisableTimeM.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtDisableTimeM.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtDisableTimeM.CaptionRWidth = 0
        Me.CSTxtDisableTimeM.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtDisableTimeM.HighlightFocused = False
        Me.CSTxtDisableTimeM.IsReadOnly = False
        Me.CSTxtDisableTimeM.Location = New System.Drawing.Point(127, 27)
        Me.CSTxtDisableTimeM.Maximum = CType(59, Long)
        Me.CSTxtDisableTimeM.Minimum = CType(0, Long)
        Me.CSTxtDisableTimeM.Name = "CSTxtDisableTimeM"
        Me.CSTxtDisableTimeM.Size = New System.Drawing.Size(70, 21)
        Me.CSTxtDisableTimeM.TabIndex = 72
        Me.CSTxtDisableTimeM.Tag1 = Nothing
        Me.CSTxtDisableTimeM.Tag2 = Nothing
        Me.CSTxtDisableTimeM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtDisableTimeM.Value = CType(0, Long)
        Me.CSTxtDisableTimeM.VScrollBarWidth = 20
        '
        'PlRGBEffect
        '
        Me.PlRGBEffect.Controls.Add(Me.CCboRGBEffect)
        Me.PlRGBEffect.Controls.Add(Me.CSTxtColorSpeed)
        Me.PlRGBEffect.Location = New System.Drawing.Point(3, 29)
        Me.PlRGBEffect.Name = "PlRGBEffect"
        Me.PlRGBEffect.Size = New System.Drawing.Size(257, 21)
        Me.PlRGBEffect.TabIndex = 98
        '
        'CCboRGBEffect
        '
        Me.CCboRGBEffect.BackColor = System.Drawing.SystemColors.Control
        Me.CCboRGBEffect.CaptionL = "RGB效果"
        Me.CCboRGBEffect.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboRGBEffect.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboRGBEffect.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRGBEffect.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRGBEffect.CaptionLWidth = 60
        Me.CCboRGBEffect.CaptionR = "CaptionR"
        Me.CCboRGBEffect.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboRGBEffect.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboRGBEffect.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRGBEffect.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRGBEffect.CaptionRWidth = 0
        Me.CCboRGBEffect.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboRGBEffect.DropDownHeight = 106
        Me.CCboRGBEffect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboRGBEffect.DropDownWidth = 89
        Me.CCboRGBEffect.DroppedDown = False
        Me.CCboRGBEffect.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboRGBEffect.HighlightFocused = False
        Me.CCboRGBEffect.IsReadOnly = False
        Me.CCboRGBEffect.ItemHeight = 12
        Me.CCboRGBEffect.Location = New System.Drawing.Point(0, 0)
        Me.CCboRGBEffect.MaxDropDownItems = 8
        Me.CCboRGBEffect.Name = "CCboRGBEffect"
        Me.CCboRGBEffect.SelectedIndex = -1
        Me.CCboRGBEffect.SelectedItem = Nothing
        Me.CCboRGBEffect.SelectedText = ""
        Me.CCboRGBEffect.SelectedValue = ""
        Me.CCboRGBEffect.Size = New System.Drawing.Size(149, 20)
        Me.CCboRGBEffect.TabIndex = 100
        Me.CCboRGBEffect.Tag1 = Nothing
        Me.CCboRGBEffect.Tag2 = Nothing
        '
        'CSTxtColorSpeed
        '
        Me.CSTxtColorSpeed.AllowInput = True
        Me.CSTxtColorSpeed.CaptionL = "速度"
        Me.CSTxtColorSpeed.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtColorSpeed.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtColorSpeed.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtColorSpeed.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtColorSpeed.CaptionLWidth = 30
        Me.CSTxtColorSpeed.CaptionR = ""
        Me.CSTxtColorSpeed.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtColorSpeed.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtColorSpeed.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtColorSpeed.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtColorSpeed.CaptionRWidth = 0
        Me.CSTxtColorSpeed.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtColorSpeed.HighlightFocused = False
        Me.CSTxtColorSpeed.IsReadOnly = False
        Me.CSTxtColorSpeed.Location = New System.Drawing.Point(149, 0)
        Me.CSTxtColorSpeed.Maximum = CType(3, Long)
        Me.CSTxtColorSpeed.Minimum = CType(1, Long)
        Me.CSTxtColorSpeed.Name = "CSTxtColorSpeed"
        Me.CSTxtColorSpeed.Size = New System.Drawing.Size(90, 21)
        Me.CSTxtColorSpeed.TabIndex = 101
        Me.CSTxtColorSpeed.Tag1 = Nothing
        Me.CSTxtColorSpeed.Tag2 = Nothing
        Me.CSTxtColorSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtColorSpeed.Value = CType(1, Long)
        Me.CSTxtColorSpeed.VScrollBarWidth = 20
        '
        'PlSingleColor
        '
        Me.PlSingleColor.Controls.Add(Me.RdbOrange)
        Me.PlSingleColor.Controls.Add(Me.RdbRed)
        Me.PlSingleColor.Controls.Add(Me.RdbYellow)
        Me.PlSingleColor.Controls.Add(Me.RdbIndigo)
        Me.PlSingleColor.Controls.Add(Me.RdbPurple)
        Me.PlSingleColor.Controls.Add(Me.RdbGreen)
        Me.PlSingleColor.Controls.Add(Me.RdbBlue)
        Me.PlSingleColor.Location = New System.Drawing.Point(63, 29)
        Me.PlSingleColor.Name = "PlSingleColor"
        Me.PlSingleColor.Size = New System.Drawing.Size(257, 21)
        Me.PlSingleColor.TabIndex = 99
        '
        'PlColorRGBCustom
        '
        Me.PlColorRGBCustom.Controls.Add(Me.CCboColorRGB)
        Me.PlColorRGBCustom.Location = New System.Drawing.Point(3, 29)
        Me.PlColorRGBCustom.Name = "PlColorRGBCustom"
        Me.PlColorRGBCustom.Size = New System.Drawing.Size(257, 21)
        Me.PlColorRGBCustom.TabIndex = 100
        '
        'CCboColorRGB
        '
        Me.CCboColorRGB.CaptionL = "RGB设置"
        Me.CCboColorRGB.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboColorRGB.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboColorRGB.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboColorRGB.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboColorRGB.CaptionLWidth = 60
        Me.CCboColorRGB.CaptionR = "Label2"
        Me.CCboColorRGB.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboColorRGB.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboColorRGB.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboColorRGB.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboColorRGB.CaptionRWidth = 0
        Me.CCboColorRGB.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboColorRGB.DropDownHeight = 106
        Me.CCboColorRGB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboColorRGB.DropDownWidth = 185
        Me.CCboColorRGB.DroppedDown = False
        Me.CCboColorRGB.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboColorRGB.HighlightFocused = False
        Me.CCboColorRGB.IsReadOnly = False
        Me.CCboColorRGB.ItemHeight = 12
        Me.CCboColorRGB.Location = New System.Drawing.Point(0, 0)
        Me.CCboColorRGB.MaxDropDownItems = 8
        Me.CCboColorRGB.Name = "CCboColorRGB"
        Me.CCboColorRGB.SelectedIndex = -1
        Me.CCboColorRGB.SelectedItem = Nothing
        Me.CCboColorRGB.SelectedText = ""
        Me.CCboColorRGB.SelectedValue = ""
        Me.CCboColorRGB.Size = New System.Drawing.Size(245, 20)
        Me.CCboColorRGB.TabIndex = 75
        Me.CCboColorRGB.Tag1 = Nothing
        Me.CCboColorRGB.Tag2 = Nothing
        '
        'BtnSetUp
        '
        Me.BtnSetUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSetUp.Location = New System.Drawing.Point(341, 133)
        Me.BtnSetUp.Name = "BtnSetUp"
        Me.BtnSetUp.Size = New System.Drawing.Size(75, 23)
        Me.BtnSetUp.TabIndex = 101
        Me.BtnSetUp.Text = "设置"
        Me.BtnSetUp.UseVisualStyleBackColor = True
        '
        'BtnGetDeviceInfo
        '
        Me.BtnGetDeviceInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnGetDeviceInfo.Location = New System.Drawing.Point(341, 160)
        Me.BtnGetDeviceInfo.Name = "BtnGetDeviceInfo"
        Me.BtnGetDeviceInfo.Size = New System.Drawing.Size(75, 23)
        Me.BtnGetDeviceInfo.TabIndex = 102
        Me.BtnGetDeviceInfo.Text = "获取"
        Me.BtnGetDeviceInfo.UseVisualStyleBackColor = True
        '
        'CCboColorMode
        '
        Me.CCboColorMode.BackColor = System.Drawing.SystemColors.Control
        Me.CCboColorMode.CaptionL = "RGB模式"
        Me.CCboColorMode.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboColorMode.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboColorMode.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboColorMode.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboColorMode.CaptionLWidth = 60
        Me.CCboColorMode.CaptionR = "CaptionR"
        Me.CCboColorMode.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboColorMode.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboColorMode.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboColorMode.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboColorMode.CaptionRWidth = 0
        Me.CCboColorMode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboColorMode.DropDownHeight = 106
        Me.CCboColorMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboColorMode.DropDownWidth = 89
        Me.CCboColorMode.DroppedDown = False
        Me.CCboColorMode.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboColorMode.HighlightFocused = False
        Me.CCboColorMode.IsReadOnly = False
        Me.CCboColorMode.ItemHeight = 12
        Me.CCboColorMode.Location = New System.Drawing.Point(3, 3)
        Me.CCboColorMode.MaxDropDownItems = 8
        Me.CCboColorMode.Name = "CCboColorMode"
        Me.CCboColorMode.SelectedIndex = -1
        Me.CCboColorMode.SelectedItem = Nothing
        Me.CCboColorMode.SelectedText = ""
        Me.CCboColorMode.SelectedValue = ""
        Me.CCboColorMode.Size = New System.Drawing.Size(149, 20)
        Me.CCboColorMode.TabIndex = 96
        Me.CCboColorMode.Tag1 = Nothing
        Me.CCboColorMode.Tag2 = Nothing
        '
        'CSTxtRGBBrightness
        '
        Me.CSTxtRGBBrightness.AllowInput = True
        Me.CSTxtRGBBrightness.CaptionL = "RGB亮度"
        Me.CSTxtRGBBrightness.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtRGBBrightness.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtRGBBrightness.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtRGBBrightness.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtRGBBrightness.CaptionLWidth = 60
        Me.CSTxtRGBBrightness.CaptionR = ""
        Me.CSTxtRGBBrightness.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtRGBBrightness.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtRGBBrightness.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtRGBBrightness.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtRGBBrightness.CaptionRWidth = 0
        Me.CSTxtRGBBrightness.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtRGBBrightness.HighlightFocused = False
        Me.CSTxtRGBBrightness.IsReadOnly = False
        Me.CSTxtRGBBrightness.Location = New System.Drawing.Point(3, 81)
        Me.CSTxtRGBBrightness.Maximum = CType(100, Long)
        Me.CSTxtRGBBrightness.Minimum = CType(0, Long)
        Me.CSTxtRGBBrightness.Name = "CSTxtRGBBrightness"
        Me.CSTxtRGBBrightness.Size = New System.Drawing.Size(120, 21)
        Me.CSTxtRGBBrightness.TabIndex = 67
        Me.CSTxtRGBBrightness.Tag1 = Nothing
        Me.CSTxtRGBBrightness.Tag2 = Nothing
        Me.CSTxtRGBBrightness.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtRGBBrightness.Value = CType(0, Long)
        Me.CSTxtRGBBrightness.VScrollBarWidth = 20
        '
        'CCboColorControl
        '
        Me.CCboColorControl.CaptionL = "RGB控制"
        Me.CCboColorControl.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboColorControl.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboColorControl.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboColorControl.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboColorControl.CaptionLWidth = 60
        Me.CCboColorControl.CaptionR = "Label2"
        Me.CCboColorControl.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboColorControl.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboColorControl.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboColorControl.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboColorControl.CaptionRWidth = 0
        Me.CCboColorControl.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboColorControl.DropDownHeight = 106
        Me.CCboColorControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboColorControl.DropDownWidth = 89
        Me.CCboColorControl.DroppedDown = False
        Me.CCboColorControl.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboColorControl.HighlightFocused = False
        Me.CCboColorControl.IsReadOnly = False
        Me.CCboColorControl.ItemHeight = 12
        Me.CCboColorControl.Location = New System.Drawing.Point(3, 55)
        Me.CCboColorControl.MaxDropDownItems = 8
        Me.CCboColorControl.Name = "CCboColorControl"
        Me.CCboColorControl.SelectedIndex = -1
        Me.CCboColorControl.SelectedItem = Nothing
        Me.CCboColorControl.SelectedText = ""
        Me.CCboColorControl.SelectedValue = ""
        Me.CCboColorControl.Size = New System.Drawing.Size(149, 20)
        Me.CCboColorControl.TabIndex = 65
        Me.CCboColorControl.Tag1 = Nothing
        Me.CCboColorControl.Tag2 = Nothing
        '
        'TmrColor
        '
        Me.TmrColor.Interval = 2000
        '
        'CtlColor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PlColorRGBCustom)
        Me.Controls.Add(Me.BtnSetUp)
        Me.Controls.Add(Me.BtnGetDeviceInfo)
        Me.Controls.Add(Me.CCboColorMode)
        Me.Controls.Add(Me.CSTxtRGBBrightness)
        Me.Controls.Add(Me.CCboColorControl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PlRGBEffect)
        Me.Controls.Add(Me.PlSingleColor)
        Me.Name = "CtlColor"
        Me.Size = New System.Drawing.Size(419, 186)
        Me.Panel1.ResumeLayout(False)
        Me.PlRGBEffect.ResumeLayout(False)
        Me.PlSingleColor.ResumeLayout(False)
        Me.PlSingleColor.PerformLayout()
        Me.PlColorRGBCustom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RdbRed As System.Windows.Forms.RadioButton
    Friend WithEvents RdbOrange As System.Windows.Forms.RadioButton
    Friend WithEvents RdbYellow As System.Windows.Forms.RadioButton
    Friend WithEvents RdbGreen As System.Windows.Forms.RadioButton
    Friend WithEvents RdbBlue As System.Windows.Forms.RadioButton
    Friend WithEvents RdbPurple As System.Windows.Forms.RadioButton
    Friend WithEvents CCboColorRGB As MireRen.CtlComboBox
    Friend WithEvents RdbIndigo As System.Windows.Forms.RadioButton
    Friend WithEvents CSTxtDisableTimeM As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtDisableTimeH As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtEnableTimeM As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtEnableTimeH As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtRGBBrightness As MireRen.CtlScrollTextBox
    Friend WithEvents CCboColorControl As MireRen.CtlComboBox
    Friend WithEvents CCboColorMode As MireRen.CtlComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PlRGBEffect As System.Windows.Forms.Panel
    Friend WithEvents CCboRGBEffect As MireRen.CtlComboBox
    Friend WithEvents PlSingleColor As System.Windows.Forms.Panel
    Friend WithEvents CSTxtColorSpeed As MireRen.CtlScrollTextBox
    Friend WithEvents PlColorRGBCustom As System.Windows.Forms.Panel
    Friend WithEvents BtnSetUp As System.Windows.Forms.Button
    Friend WithEvents BtnGetDeviceInfo As System.Windows.Forms.Button
    Friend WithEvents TmrColor As System.Windows.Forms.Timer

End Class

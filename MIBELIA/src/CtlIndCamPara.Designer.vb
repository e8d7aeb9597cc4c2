<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlIndCamPara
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

	'注意: 下列过程是 Windows 窗体设计器所必需的
	'可以使用 Windows 窗体设计器修改它。  
	'不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.CTxtExposure = New MireRen.CtlTextBox()
		Me.CTxtGain = New MireRen.CtlTextBox()
		Me.CTxtFrameRate = New MireRen.CtlTextBox()
		Me.CCboPixelFormat = New MireRen.CtlComboBox()
		Me.BtnSetParam = New System.Windows.Forms.Button()
		Me.PlTriggerMode = New System.Windows.Forms.Panel()
		Me.RdbTrigger = New System.Windows.Forms.RadioButton()
		Me.RdbContinues = New System.Windows.Forms.RadioButton()
		Me.ChkSoftware = New System.Windows.Forms.CheckBox()
		Me.BtnTrigger = New System.Windows.Forms.Button()
		Me.PlTriggerMode.SuspendLayout()
		Me.SuspendLayout()
		'
		'CTxtExposure
		'
		Me.CTxtExposure.AcceptsReturn = False
		Me.CTxtExposure.AcceptsTab = False
		Me.CTxtExposure.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CTxtExposure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.CTxtExposure.CaptionL = "曝光"
		Me.CTxtExposure.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CTxtExposure.CaptionLBackColor = System.Drawing.SystemColors.Control
		Me.CTxtExposure.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtExposure.CaptionLForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtExposure.CaptionLWidth = 60
		Me.CTxtExposure.CaptionR = "CaptionR"
		Me.CTxtExposure.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CTxtExposure.CaptionRBackColor = System.Drawing.SystemColors.Control
		Me.CTxtExposure.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtExposure.CaptionRForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtExposure.CaptionRWidth = 0
		Me.CTxtExposure.Decimals = 2
		Me.CTxtExposure.Font = New System.Drawing.Font("宋体", 9.0!)
		Me.CTxtExposure.HighlightFocused = False
		Me.CTxtExposure.IsReadOnly = False
		Me.CTxtExposure.Location = New System.Drawing.Point(3, 58)
		Me.CTxtExposure.MaxLength = 32767
		Me.CTxtExposure.Multiline = False
		Me.CTxtExposure.Name = "CTxtExposure"
		Me.CTxtExposure.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
		Me.CTxtExposure.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.CTxtExposure.SelectedText = ""
		Me.CTxtExposure.SelectionLength = 0
		Me.CTxtExposure.SelectionStart = 0
		Me.CTxtExposure.Size = New System.Drawing.Size(144, 21)
		Me.CTxtExposure.TabIndex = 0
		Me.CTxtExposure.Tag1 = Nothing
		Me.CTxtExposure.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.CTxtExposure.TextBackColor = System.Drawing.SystemColors.Window
		Me.CTxtExposure.TextFont = New System.Drawing.Font("宋体", 9.0!)
		Me.CTxtExposure.TextForeColor = System.Drawing.SystemColors.WindowText
		Me.CTxtExposure.TextFormat = MireRen.ModAppCtl.TextFormatEnum.String
		Me.CTxtExposure.Tooltip = ""
		Me.CTxtExposure.UseSystemPasswordChar = False
		'
		'CTxtGain
		'
		Me.CTxtGain.AcceptsReturn = False
		Me.CTxtGain.AcceptsTab = False
		Me.CTxtGain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CTxtGain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.CTxtGain.CaptionL = "增益"
		Me.CTxtGain.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CTxtGain.CaptionLBackColor = System.Drawing.SystemColors.Control
		Me.CTxtGain.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtGain.CaptionLForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtGain.CaptionLWidth = 60
		Me.CTxtGain.CaptionR = "CaptionR"
		Me.CTxtGain.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CTxtGain.CaptionRBackColor = System.Drawing.SystemColors.Control
		Me.CTxtGain.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtGain.CaptionRForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtGain.CaptionRWidth = 0
		Me.CTxtGain.Decimals = 2
		Me.CTxtGain.Font = New System.Drawing.Font("宋体", 9.0!)
		Me.CTxtGain.HighlightFocused = False
		Me.CTxtGain.IsReadOnly = False
		Me.CTxtGain.Location = New System.Drawing.Point(3, 85)
		Me.CTxtGain.MaxLength = 32767
		Me.CTxtGain.Multiline = False
		Me.CTxtGain.Name = "CTxtGain"
		Me.CTxtGain.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
		Me.CTxtGain.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.CTxtGain.SelectedText = ""
		Me.CTxtGain.SelectionLength = 0
		Me.CTxtGain.SelectionStart = 0
		Me.CTxtGain.Size = New System.Drawing.Size(144, 21)
		Me.CTxtGain.TabIndex = 1
		Me.CTxtGain.Tag1 = Nothing
		Me.CTxtGain.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.CTxtGain.TextBackColor = System.Drawing.SystemColors.Window
		Me.CTxtGain.TextFont = New System.Drawing.Font("宋体", 9.0!)
		Me.CTxtGain.TextForeColor = System.Drawing.SystemColors.WindowText
		Me.CTxtGain.TextFormat = MireRen.ModAppCtl.TextFormatEnum.String
		Me.CTxtGain.Tooltip = ""
		Me.CTxtGain.UseSystemPasswordChar = False
		'
		'CTxtFrameRate
		'
		Me.CTxtFrameRate.AcceptsReturn = False
		Me.CTxtFrameRate.AcceptsTab = False
		Me.CTxtFrameRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CTxtFrameRate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.CTxtFrameRate.CaptionL = "帧率"
		Me.CTxtFrameRate.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CTxtFrameRate.CaptionLBackColor = System.Drawing.SystemColors.Control
		Me.CTxtFrameRate.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtFrameRate.CaptionLForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtFrameRate.CaptionLWidth = 60
		Me.CTxtFrameRate.CaptionR = "CaptionR"
		Me.CTxtFrameRate.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CTxtFrameRate.CaptionRBackColor = System.Drawing.SystemColors.Control
		Me.CTxtFrameRate.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtFrameRate.CaptionRForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtFrameRate.CaptionRWidth = 0
		Me.CTxtFrameRate.Decimals = 2
		Me.CTxtFrameRate.Font = New System.Drawing.Font("宋体", 9.0!)
		Me.CTxtFrameRate.HighlightFocused = False
		Me.CTxtFrameRate.IsReadOnly = False
		Me.CTxtFrameRate.Location = New System.Drawing.Point(3, 112)
		Me.CTxtFrameRate.MaxLength = 32767
		Me.CTxtFrameRate.Multiline = False
		Me.CTxtFrameRate.Name = "CTxtFrameRate"
		Me.CTxtFrameRate.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
		Me.CTxtFrameRate.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.CTxtFrameRate.SelectedText = ""
		Me.CTxtFrameRate.SelectionLength = 0
		Me.CTxtFrameRate.SelectionStart = 0
		Me.CTxtFrameRate.Size = New System.Drawing.Size(144, 21)
		Me.CTxtFrameRate.TabIndex = 2
		Me.CTxtFrameRate.Tag1 = Nothing
		Me.CTxtFrameRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.CTxtFrameRate.TextBackColor = System.Drawing.SystemColors.Window
		Me.CTxtFrameRate.TextFont = New System.Drawing.Font("宋体", 9.0!)
		Me.CTxtFrameRate.TextForeColor = System.Drawing.SystemColors.WindowText
		Me.CTxtFrameRate.TextFormat = MireRen.ModAppCtl.TextFormatEnum.String
		Me.CTxtFrameRate.Tooltip = ""
		Me.CTxtFrameRate.UseSystemPasswordChar = False
		'
		'CCboPixelFormat
		'
		Me.CCboPixelFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CCboPixelFormat.CaptionL = "像素格式"
		Me.CCboPixelFormat.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CCboPixelFormat.CaptionLBackColor = System.Drawing.SystemColors.Control
		Me.CCboPixelFormat.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CCboPixelFormat.CaptionLForeColor = System.Drawing.SystemColors.ControlText
		Me.CCboPixelFormat.CaptionLWidth = 60
		Me.CCboPixelFormat.CaptionR = "CaptionR"
		Me.CCboPixelFormat.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CCboPixelFormat.CaptionRBackColor = System.Drawing.SystemColors.Control
		Me.CCboPixelFormat.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CCboPixelFormat.CaptionRForeColor = System.Drawing.SystemColors.ControlText
		Me.CCboPixelFormat.CaptionRWidth = 0
		Me.CCboPixelFormat.DrawMode = System.Windows.Forms.DrawMode.Normal
		Me.CCboPixelFormat.DropDownHeight = 106
		Me.CCboPixelFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CCboPixelFormat.DropDownWidth = 84
		Me.CCboPixelFormat.DroppedDown = False
		Me.CCboPixelFormat.Enabled = False
		Me.CCboPixelFormat.Font = New System.Drawing.Font("宋体", 9.0!)
		Me.CCboPixelFormat.HighlightFocused = False
		Me.CCboPixelFormat.IsReadOnly = False
		Me.CCboPixelFormat.ItemHeight = 12
		Me.CCboPixelFormat.Location = New System.Drawing.Point(3, 139)
		Me.CCboPixelFormat.MaxDropDownItems = 8
		Me.CCboPixelFormat.Name = "CCboPixelFormat"
		Me.CCboPixelFormat.SelectedIndex = -1
		Me.CCboPixelFormat.SelectedItem = Nothing
		Me.CCboPixelFormat.SelectedText = ""
		Me.CCboPixelFormat.SelectedValue = ""
		Me.CCboPixelFormat.Size = New System.Drawing.Size(144, 20)
		Me.CCboPixelFormat.TabIndex = 3
		Me.CCboPixelFormat.Tag1 = Nothing
		'
		'BtnSetParam
		'
		Me.BtnSetParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnSetParam.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.BtnSetParam.Location = New System.Drawing.Point(63, 165)
		Me.BtnSetParam.Name = "BtnSetParam"
		Me.BtnSetParam.Size = New System.Drawing.Size(84, 23)
		Me.BtnSetParam.TabIndex = 8
		Me.BtnSetParam.Text = "设置"
		Me.BtnSetParam.UseVisualStyleBackColor = True
		'
		'PlTriggerMode
		'
		Me.PlTriggerMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PlTriggerMode.Controls.Add(Me.RdbTrigger)
		Me.PlTriggerMode.Controls.Add(Me.RdbContinues)
		Me.PlTriggerMode.Location = New System.Drawing.Point(3, 3)
		Me.PlTriggerMode.Name = "PlTriggerMode"
		Me.PlTriggerMode.Size = New System.Drawing.Size(144, 20)
		Me.PlTriggerMode.TabIndex = 9
		'
		'RdbTrigger
		'
		Me.RdbTrigger.AutoSize = True
		Me.RdbTrigger.Location = New System.Drawing.Point(70, 2)
		Me.RdbTrigger.Name = "RdbTrigger"
		Me.RdbTrigger.Size = New System.Drawing.Size(47, 16)
		Me.RdbTrigger.TabIndex = 1
		Me.RdbTrigger.TabStop = True
		Me.RdbTrigger.Text = "触发"
		Me.RdbTrigger.UseVisualStyleBackColor = True
		'
		'RdbContinues
		'
		Me.RdbContinues.AutoSize = True
		Me.RdbContinues.Location = New System.Drawing.Point(3, 2)
		Me.RdbContinues.Name = "RdbContinues"
		Me.RdbContinues.Size = New System.Drawing.Size(47, 16)
		Me.RdbContinues.TabIndex = 0
		Me.RdbContinues.TabStop = True
		Me.RdbContinues.Text = "连续"
		Me.RdbContinues.UseVisualStyleBackColor = True
		'
		'ChkSoftware
		'
		Me.ChkSoftware.AutoSize = True
		Me.ChkSoftware.Location = New System.Drawing.Point(6, 32)
		Me.ChkSoftware.Name = "ChkSoftware"
		Me.ChkSoftware.Size = New System.Drawing.Size(60, 16)
		Me.ChkSoftware.TabIndex = 10
		Me.ChkSoftware.Text = "软触发"
		Me.ChkSoftware.UseVisualStyleBackColor = True
		'
		'BtnTrigger
		'
		Me.BtnTrigger.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnTrigger.Enabled = False
		Me.BtnTrigger.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.BtnTrigger.Location = New System.Drawing.Point(63, 29)
		Me.BtnTrigger.Name = "BtnTrigger"
		Me.BtnTrigger.Size = New System.Drawing.Size(84, 23)
		Me.BtnTrigger.TabIndex = 11
		Me.BtnTrigger.Text = "→"
		Me.BtnTrigger.UseVisualStyleBackColor = True
		'
		'CtlIndCamPara
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Controls.Add(Me.BtnTrigger)
		Me.Controls.Add(Me.ChkSoftware)
		Me.Controls.Add(Me.PlTriggerMode)
		Me.Controls.Add(Me.BtnSetParam)
		Me.Controls.Add(Me.CCboPixelFormat)
		Me.Controls.Add(Me.CTxtFrameRate)
		Me.Controls.Add(Me.CTxtGain)
		Me.Controls.Add(Me.CTxtExposure)
		Me.Name = "CtlIndCamPara"
		Me.Size = New System.Drawing.Size(150, 222)
		Me.PlTriggerMode.ResumeLayout(False)
		Me.PlTriggerMode.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents CTxtExposure As MireRen.CtlTextBox
	Friend WithEvents CTxtGain As MireRen.CtlTextBox
	Friend WithEvents CTxtFrameRate As MireRen.CtlTextBox
	Friend WithEvents CCboPixelFormat As MireRen.CtlComboBox
	Private WithEvents BtnSetParam As System.Windows.Forms.Button
    Friend WithEvents PlTriggerMode As System.Windows.Forms.Panel
    Friend WithEvents RdbContinues As System.Windows.Forms.RadioButton
    Friend WithEvents RdbTrigger As System.Windows.Forms.RadioButton
    Friend WithEvents ChkSoftware As System.Windows.Forms.CheckBox
    Private WithEvents BtnTrigger As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlMonitors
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlMonitors))
        Me.ImglstMonitors = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnHideSplitMonitorsButton = New System.Windows.Forms.Button()
        Me.PlSplitMonitorsButton = New System.Windows.Forms.Panel()
        Me.ChkICamFeatures = New System.Windows.Forms.CheckBox()
        Me.CCboPreViewQuality = New MireRen.CtlComboBox()
        Me.PlSplitMonitors = New System.Windows.Forms.Panel()
        Me.PicMonitor6 = New MireRen.CtlPicButton()
        Me.PicMonitor8 = New MireRen.CtlPicButton()
        Me.PicMonitor1 = New MireRen.CtlPicButton()
        Me.PicMonitor4 = New MireRen.CtlPicButton()
        Me.PicMonitor9 = New MireRen.CtlPicButton()
        Me.PicMonitor13 = New MireRen.CtlPicButton()
        Me.PicMonitor16 = New MireRen.CtlPicButton()
        Me.PicMonitor25 = New MireRen.CtlPicButton()
        Me.PicMonitor36 = New MireRen.CtlPicButton()
        Me.PicMonitor64 = New MireRen.CtlPicButton()
        Me.PlSplitMonitorsButton.SuspendLayout
        Me.PlSplitMonitors.SuspendLayout
        Me.SuspendLayout
        '
        'ImglstMonitors
        '
        Me.ImglstMonitors.ImageStream = CType(resources.GetObject("ImglstMonitors.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImglstMonitors.TransparentColor = System.Drawing.Color.Transparent
        Me.ImglstMonitors.Images.SetKeyName(0, "m1")
        Me.ImglstMonitors.Images.SetKeyName(1, "m4")
        Me.ImglstMonitors.Images.SetKeyName(2, "m6")
        Me.ImglstMonitors.Images.SetKeyName(3, "m8")
        Me.ImglstMonitors.Images.SetKeyName(4, "m9")
        Me.ImglstMonitors.Images.SetKeyName(5, "m13")
        Me.ImglstMonitors.Images.SetKeyName(6, "m16")
        Me.ImglstMonitors.Images.SetKeyName(7, "m25")
        Me.ImglstMonitors.Images.SetKeyName(8, "m36")
        Me.ImglstMonitors.Images.SetKeyName(9, "m64")
        '
        'BtnHideSplitMonitorsButton
        '
        Me.BtnHideSplitMonitorsButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnHideSplitMonitorsButton.Font = New System.Drawing.Font("宋体", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134,Byte))
        Me.BtnHideSplitMonitorsButton.Location = New System.Drawing.Point(0, 346)
        Me.BtnHideSplitMonitorsButton.Name = "BtnHideSplitMonitorsButton"
        Me.BtnHideSplitMonitorsButton.Size = New System.Drawing.Size(625, 12)
        Me.BtnHideSplitMonitorsButton.TabIndex = 24
        Me.BtnHideSplitMonitorsButton.Tag = "1"
        Me.BtnHideSplitMonitorsButton.Text = "▼"
        Me.BtnHideSplitMonitorsButton.UseVisualStyleBackColor = true
        '
        'PlSplitMonitorsButton
        '
        Me.PlSplitMonitorsButton.Controls.Add(Me.ChkICamFeatures)
        Me.PlSplitMonitorsButton.Controls.Add(Me.CCboPreViewQuality)
        Me.PlSplitMonitorsButton.Controls.Add(Me.PlSplitMonitors)
        Me.PlSplitMonitorsButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlSplitMonitorsButton.Location = New System.Drawing.Point(0, 358)
        Me.PlSplitMonitorsButton.Name = "PlSplitMonitorsButton"
        Me.PlSplitMonitorsButton.Size = New System.Drawing.Size(625, 36)
        Me.PlSplitMonitorsButton.TabIndex = 23
        '
        'ChkICamFeatures
        '
        Me.ChkICamFeatures.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ChkICamFeatures.AutoSize = true
        Me.ChkICamFeatures.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkICamFeatures.Enabled = false
        Me.ChkICamFeatures.Location = New System.Drawing.Point(560, 10)
        Me.ChkICamFeatures.Name = "ChkICamFeatures"
        Me.ChkICamFeatures.Size = New System.Drawing.Size(60, 16)
        Me.ChkICamFeatures.TabIndex = 12
        Me.ChkICamFeatures.Text = "属性树"
        Me.ChkICamFeatures.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkICamFeatures.UseVisualStyleBackColor = true
        '
        'CCboPreViewQuality
        '
        Me.CCboPreViewQuality.CaptionL = "预览质量"
        Me.CCboPreViewQuality.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboPreViewQuality.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboPreViewQuality.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPreViewQuality.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPreViewQuality.CaptionLWidth = 60
        Me.CCboPreViewQuality.CaptionR = "Label2"
        Me.CCboPreViewQuality.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboPreViewQuality.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboPreViewQuality.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPreViewQuality.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPreViewQuality.CaptionRWidth = 0
        Me.CCboPreViewQuality.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboPreViewQuality.DropDownHeight = 106
        Me.CCboPreViewQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboPreViewQuality.DropDownWidth = 121
        Me.CCboPreViewQuality.DroppedDown = false
        Me.CCboPreViewQuality.Font = New System.Drawing.Font("宋体", 9!)
        Me.CCboPreViewQuality.HighlightFocused = false
        Me.CCboPreViewQuality.IsReadOnly = false
        Me.CCboPreViewQuality.ItemHeight = 12
        Me.CCboPreViewQuality.Location = New System.Drawing.Point(3, 8)
        Me.CCboPreViewQuality.MaxDropDownItems = 8
        Me.CCboPreViewQuality.Name = "CCboPreViewQuality"
        Me.CCboPreViewQuality.SelectedIndex = -1
        Me.CCboPreViewQuality.SelectedItem = Nothing
        Me.CCboPreViewQuality.SelectedText = Nothing
        Me.CCboPreViewQuality.SelectedValue = ""
        Me.CCboPreViewQuality.Size = New System.Drawing.Size(181, 20)
        Me.CCboPreViewQuality.TabIndex = 11
        Me.CCboPreViewQuality.Tag1 = Nothing
        Me.CCboPreViewQuality.Tag2 = Nothing
        '
        'PlSplitMonitors
        '
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor6)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor8)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor1)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor4)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor9)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor13)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor16)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor25)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor36)
        Me.PlSplitMonitors.Controls.Add(Me.PicMonitor64)
        Me.PlSplitMonitors.Location = New System.Drawing.Point(89, 0)
        Me.PlSplitMonitors.Name = "PlSplitMonitors"
        Me.PlSplitMonitors.Size = New System.Drawing.Size(447, 36)
        Me.PlSplitMonitors.TabIndex = 10
        '
        'PicMonitor6
        '
        Me.PicMonitor6.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor6.Caption = "PicButton"
        Me.PicMonitor6.Checked = false
        Me.PicMonitor6.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor6.CheckMode = false
        Me.PicMonitor6.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor6.HighLightImage = Nothing
        Me.PicMonitor6.Image = CType(resources.GetObject("PicMonitor6.Image"),System.Drawing.Image)
        Me.PicMonitor6.ImageForClicked = Nothing
        Me.PicMonitor6.Index = 0
        Me.PicMonitor6.IsShowCaption = false
        Me.PicMonitor6.IsShowClickedImage = false
        Me.PicMonitor6.Location = New System.Drawing.Point(112, 2)
        Me.PicMonitor6.Name = "PicMonitor6"
        Me.PicMonitor6.NormalImageSize = 28
        Me.PicMonitor6.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor6.TabIndex = 11
        Me.PicMonitor6.TabStop = false
        Me.PicMonitor6.ToolTip = Nothing
        '
        'PicMonitor8
        '
        Me.PicMonitor8.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor8.Caption = "PicButton"
        Me.PicMonitor8.Checked = false
        Me.PicMonitor8.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor8.CheckMode = false
        Me.PicMonitor8.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor8.HighLightImage = Nothing
        Me.PicMonitor8.Image = CType(resources.GetObject("PicMonitor8.Image"),System.Drawing.Image)
        Me.PicMonitor8.ImageForClicked = Nothing
        Me.PicMonitor8.Index = 0
        Me.PicMonitor8.IsShowCaption = false
        Me.PicMonitor8.IsShowClickedImage = false
        Me.PicMonitor8.Location = New System.Drawing.Point(150, 2)
        Me.PicMonitor8.Name = "PicMonitor8"
        Me.PicMonitor8.NormalImageSize = 28
        Me.PicMonitor8.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor8.TabIndex = 12
        Me.PicMonitor8.TabStop = false
        Me.PicMonitor8.ToolTip = Nothing
        '
        'PicMonitor1
        '
        Me.PicMonitor1.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor1.Caption = "PicButton"
        Me.PicMonitor1.Checked = false
        Me.PicMonitor1.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor1.CheckMode = false
        Me.PicMonitor1.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor1.HighLightImage = Nothing
        Me.PicMonitor1.Image = CType(resources.GetObject("PicMonitor1.Image"),System.Drawing.Image)
        Me.PicMonitor1.ImageForClicked = Nothing
        Me.PicMonitor1.Index = 0
        Me.PicMonitor1.IsShowCaption = false
        Me.PicMonitor1.IsShowClickedImage = false
        Me.PicMonitor1.Location = New System.Drawing.Point(36, 2)
        Me.PicMonitor1.Name = "PicMonitor1"
        Me.PicMonitor1.NormalImageSize = 28
        Me.PicMonitor1.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor1.TabIndex = 10
        Me.PicMonitor1.TabStop = false
        Me.PicMonitor1.ToolTip = Nothing
        '
        'PicMonitor4
        '
        Me.PicMonitor4.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor4.Caption = "PicButton"
        Me.PicMonitor4.Checked = false
        Me.PicMonitor4.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor4.CheckMode = false
        Me.PicMonitor4.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor4.HighLightImage = Nothing
        Me.PicMonitor4.Image = CType(resources.GetObject("PicMonitor4.Image"),System.Drawing.Image)
        Me.PicMonitor4.ImageForClicked = Nothing
        Me.PicMonitor4.Index = 0
        Me.PicMonitor4.IsShowCaption = false
        Me.PicMonitor4.IsShowClickedImage = false
        Me.PicMonitor4.Location = New System.Drawing.Point(74, 2)
        Me.PicMonitor4.Name = "PicMonitor4"
        Me.PicMonitor4.NormalImageSize = 28
        Me.PicMonitor4.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor4.TabIndex = 13
        Me.PicMonitor4.TabStop = false
        Me.PicMonitor4.ToolTip = Nothing
        '
        'PicMonitor9
        '
        Me.PicMonitor9.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor9.Caption = "PicButton"
        Me.PicMonitor9.Checked = false
        Me.PicMonitor9.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor9.CheckMode = false
        Me.PicMonitor9.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor9.HighLightImage = Nothing
        Me.PicMonitor9.Image = CType(resources.GetObject("PicMonitor9.Image"),System.Drawing.Image)
        Me.PicMonitor9.ImageForClicked = Nothing
        Me.PicMonitor9.Index = 0
        Me.PicMonitor9.IsShowCaption = false
        Me.PicMonitor9.IsShowClickedImage = false
        Me.PicMonitor9.Location = New System.Drawing.Point(188, 2)
        Me.PicMonitor9.Name = "PicMonitor9"
        Me.PicMonitor9.NormalImageSize = 28
        Me.PicMonitor9.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor9.TabIndex = 14
        Me.PicMonitor9.TabStop = false
        Me.PicMonitor9.ToolTip = Nothing
        '
        'PicMonitor13
        '
        Me.PicMonitor13.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor13.Caption = "PicButton"
        Me.PicMonitor13.Checked = false
        Me.PicMonitor13.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor13.CheckMode = false
        Me.PicMonitor13.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor13.HighLightImage = Nothing
        Me.PicMonitor13.Image = CType(resources.GetObject("PicMonitor13.Image"),System.Drawing.Image)
        Me.PicMonitor13.ImageForClicked = Nothing
        Me.PicMonitor13.Index = 0
        Me.PicMonitor13.IsShowCaption = false
        Me.PicMonitor13.IsShowClickedImage = false
        Me.PicMonitor13.Location = New System.Drawing.Point(226, 2)
        Me.PicMonitor13.Name = "PicMonitor13"
        Me.PicMonitor13.NormalImageSize = 28
        Me.PicMonitor13.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor13.TabIndex = 15
        Me.PicMonitor13.TabStop = false
        Me.PicMonitor13.ToolTip = Nothing
        '
        'PicMonitor16
        '
        Me.PicMonitor16.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor16.Caption = "PicButton"
        Me.PicMonitor16.Checked = false
        Me.PicMonitor16.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor16.CheckMode = false
        Me.PicMonitor16.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor16.HighLightImage = Nothing
        Me.PicMonitor16.Image = CType(resources.GetObject("PicMonitor16.Image"),System.Drawing.Image)
        Me.PicMonitor16.ImageForClicked = Nothing
        Me.PicMonitor16.Index = 0
        Me.PicMonitor16.IsShowCaption = false
        Me.PicMonitor16.IsShowClickedImage = false
        Me.PicMonitor16.Location = New System.Drawing.Point(264, 2)
        Me.PicMonitor16.Name = "PicMonitor16"
        Me.PicMonitor16.NormalImageSize = 28
        Me.PicMonitor16.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor16.TabIndex = 16
        Me.PicMonitor16.TabStop = false
        Me.PicMonitor16.ToolTip = Nothing
        '
        'PicMonitor25
        '
        Me.PicMonitor25.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor25.Caption = "PicButton"
        Me.PicMonitor25.Checked = false
        Me.PicMonitor25.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor25.CheckMode = false
        Me.PicMonitor25.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor25.HighLightImage = Nothing
        Me.PicMonitor25.Image = CType(resources.GetObject("PicMonitor25.Image"),System.Drawing.Image)
        Me.PicMonitor25.ImageForClicked = Nothing
        Me.PicMonitor25.Index = 0
        Me.PicMonitor25.IsShowCaption = false
        Me.PicMonitor25.IsShowClickedImage = false
        Me.PicMonitor25.Location = New System.Drawing.Point(302, 2)
        Me.PicMonitor25.Name = "PicMonitor25"
        Me.PicMonitor25.NormalImageSize = 28
        Me.PicMonitor25.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor25.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor25.TabIndex = 17
        Me.PicMonitor25.TabStop = false
        Me.PicMonitor25.ToolTip = Nothing
        '
        'PicMonitor36
        '
        Me.PicMonitor36.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor36.Caption = "PicButton"
        Me.PicMonitor36.Checked = false
        Me.PicMonitor36.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor36.CheckMode = false
        Me.PicMonitor36.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor36.HighLightImage = Nothing
        Me.PicMonitor36.Image = CType(resources.GetObject("PicMonitor36.Image"),System.Drawing.Image)
        Me.PicMonitor36.ImageForClicked = Nothing
        Me.PicMonitor36.Index = 0
        Me.PicMonitor36.IsShowCaption = false
        Me.PicMonitor36.IsShowClickedImage = false
        Me.PicMonitor36.Location = New System.Drawing.Point(340, 2)
        Me.PicMonitor36.Name = "PicMonitor36"
        Me.PicMonitor36.NormalImageSize = 28
        Me.PicMonitor36.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor36.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor36.TabIndex = 18
        Me.PicMonitor36.TabStop = false
        Me.PicMonitor36.ToolTip = Nothing
        '
        'PicMonitor64
        '
        Me.PicMonitor64.BackColor = System.Drawing.Color.Transparent
        Me.PicMonitor64.Caption = "PicButton"
        Me.PicMonitor64.Checked = false
        Me.PicMonitor64.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicMonitor64.CheckMode = false
        Me.PicMonitor64.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicMonitor64.HighLightImage = Nothing
        Me.PicMonitor64.Image = CType(resources.GetObject("PicMonitor64.Image"),System.Drawing.Image)
        Me.PicMonitor64.ImageForClicked = Nothing
        Me.PicMonitor64.Index = 0
        Me.PicMonitor64.IsShowCaption = false
        Me.PicMonitor64.IsShowClickedImage = false
        Me.PicMonitor64.Location = New System.Drawing.Point(378, 2)
        Me.PicMonitor64.Name = "PicMonitor64"
        Me.PicMonitor64.NormalImageSize = 28
        Me.PicMonitor64.Size = New System.Drawing.Size(32, 32)
        Me.PicMonitor64.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicMonitor64.TabIndex = 19
        Me.PicMonitor64.TabStop = false
        Me.PicMonitor64.ToolTip = Nothing
        '
        'CtlMonitors
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnHideSplitMonitorsButton)
        Me.Controls.Add(Me.PlSplitMonitorsButton)
        Me.Name = "CtlMonitors"
        Me.Size = New System.Drawing.Size(625, 394)
        Me.PlSplitMonitorsButton.ResumeLayout(false)
        Me.PlSplitMonitorsButton.PerformLayout
        Me.PlSplitMonitors.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents ImglstMonitors As ImageList
    Friend WithEvents BtnHideSplitMonitorsButton As Button
    Friend WithEvents PlSplitMonitorsButton As Panel
    Friend WithEvents PlSplitMonitors As Panel
    Friend WithEvents PicMonitor6 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor8 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor1 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor4 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor9 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor13 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor16 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor25 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor36 As MireRen.CtlPicButton
    Friend WithEvents PicMonitor64 As MireRen.CtlPicButton
    Friend WithEvents CCboPreViewQuality As MireRen.CtlComboBox
    Friend WithEvents ChkICamFeatures As CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlPlanActionInfo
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
    Me.GrpOrders = New System.Windows.Forms.GroupBox()
    Me.LvOrders = New System.Windows.Forms.ListView()
    Me.IlstOrders = New System.Windows.Forms.ImageList(Me.components)
    Me.CTxtOrderText = New MireRen.CtlTextBox()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.BtnCancel = New System.Windows.Forms.Button()
    Me.BtnOK = New System.Windows.Forms.Button()
    Me.LblPlanName = New System.Windows.Forms.Label()
    Me.RdbPicture = New System.Windows.Forms.RadioButton()
    Me.RdbVideo = New System.Windows.Forms.RadioButton()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.LblPlanDate = New System.Windows.Forms.Label()
    Me.CDtActInterval = New MireRen.CtlDateTimeBox()
    Me.CDtActEndTime = New MireRen.CtlDateTimeBox()
    Me.CDtActStartTime = New MireRen.CtlDateTimeBox()
    Me.GrpOrders.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'GrpOrders
    '
    Me.GrpOrders.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GrpOrders.Controls.Add(Me.LvOrders)
    Me.GrpOrders.Controls.Add(Me.CTxtOrderText)
    Me.GrpOrders.Location = New System.Drawing.Point(177, 3)
    Me.GrpOrders.Name = "GrpOrders"
    Me.GrpOrders.Size = New System.Drawing.Size(178, 179)
    Me.GrpOrders.TabIndex = 3
    Me.GrpOrders.TabStop = False
    Me.GrpOrders.Text = "指令"
    '
    'LvOrders
    '
    Me.LvOrders.CheckBoxes = True
    Me.LvOrders.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LvOrders.HideSelection = False
    Me.LvOrders.LargeImageList = Me.IlstOrders
    Me.LvOrders.Location = New System.Drawing.Point(3, 17)
    Me.LvOrders.MultiSelect = False
    Me.LvOrders.Name = "LvOrders"
    Me.LvOrders.Size = New System.Drawing.Size(172, 131)
    Me.LvOrders.SmallImageList = Me.IlstOrders
    Me.LvOrders.TabIndex = 0
    Me.LvOrders.UseCompatibleStateImageBehavior = False
    Me.LvOrders.View = System.Windows.Forms.View.SmallIcon
    '
    'IlstOrders
    '
    Me.IlstOrders.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
    Me.IlstOrders.ImageSize = New System.Drawing.Size(32, 32)
    Me.IlstOrders.TransparentColor = System.Drawing.Color.Transparent
    '
    'CTxtOrderText
    '
    Me.CTxtOrderText.AcceptsReturn = False
    Me.CTxtOrderText.AcceptsTab = False
    Me.CTxtOrderText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.CTxtOrderText.CaptionL = "Label1"
    Me.CTxtOrderText.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.CTxtOrderText.CaptionLBackColor = System.Drawing.SystemColors.Control
    Me.CTxtOrderText.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CTxtOrderText.CaptionLForeColor = System.Drawing.SystemColors.ControlText
    Me.CTxtOrderText.CaptionLWidth = 0
    Me.CTxtOrderText.CaptionR = "Label2"
    Me.CTxtOrderText.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.CTxtOrderText.CaptionRBackColor = System.Drawing.SystemColors.Control
    Me.CTxtOrderText.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CTxtOrderText.CaptionRForeColor = System.Drawing.SystemColors.ControlText
    Me.CTxtOrderText.CaptionRWidth = 0
    Me.CTxtOrderText.Decimals = 2
    Me.CTxtOrderText.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.CTxtOrderText.Font = New System.Drawing.Font("宋体", 9.0!)
    Me.CTxtOrderText.HighlightFocused = False
    Me.CTxtOrderText.IsReadOnly = True
    Me.CTxtOrderText.Location = New System.Drawing.Point(3, 148)
    Me.CTxtOrderText.MaxLength = 32767
    Me.CTxtOrderText.Multiline = True
    Me.CTxtOrderText.Name = "CTxtOrderText"
    Me.CTxtOrderText.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
    Me.CTxtOrderText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.CTxtOrderText.SelectedText = ""
    Me.CTxtOrderText.SelectionLength = 0
    Me.CTxtOrderText.SelectionStart = 0
    Me.CTxtOrderText.Separator = False
    Me.CTxtOrderText.Size = New System.Drawing.Size(172, 28)
    Me.CTxtOrderText.TabIndex = 6
    Me.CTxtOrderText.Tag1 = Nothing
    Me.CTxtOrderText.Tag2 = Nothing
    Me.CTxtOrderText.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.CTxtOrderText.TextBackColor = System.Drawing.SystemColors.Control
    Me.CTxtOrderText.TextFont = New System.Drawing.Font("宋体", 9.0!)
    Me.CTxtOrderText.TextForeColor = System.Drawing.SystemColors.WindowText
    Me.CTxtOrderText.TextFormat = MireRen.ModAppCtl.TextFormatEnum.NoCheck
    Me.CTxtOrderText.Tooltip = ""
    Me.CTxtOrderText.UseSystemPasswordChar = False
    '
    'Panel1
    '
    Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Panel1.Controls.Add(Me.BtnCancel)
    Me.Panel1.Controls.Add(Me.BtnOK)
    Me.Panel1.Location = New System.Drawing.Point(192, 185)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(163, 30)
    Me.Panel1.TabIndex = 4
    '
    'BtnCancel
    '
    Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BtnCancel.Location = New System.Drawing.Point(85, 3)
    Me.BtnCancel.Name = "BtnCancel"
    Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
    Me.BtnCancel.TabIndex = 1
    Me.BtnCancel.Text = "取消"
    Me.BtnCancel.UseVisualStyleBackColor = True
    '
    'BtnOK
    '
    Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BtnOK.Location = New System.Drawing.Point(4, 4)
    Me.BtnOK.Name = "BtnOK"
    Me.BtnOK.Size = New System.Drawing.Size(75, 23)
    Me.BtnOK.TabIndex = 0
    Me.BtnOK.Text = "确定"
    Me.BtnOK.UseVisualStyleBackColor = True
    '
    'LblPlanName
    '
    Me.LblPlanName.Location = New System.Drawing.Point(35, 3)
    Me.LblPlanName.Name = "LblPlanName"
    Me.LblPlanName.Size = New System.Drawing.Size(136, 21)
    Me.LblPlanName.TabIndex = 1
    Me.LblPlanName.Text = "存储计划名称 "
    Me.LblPlanName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'RdbPicture
    '
    Me.RdbPicture.AutoSize = True
    Me.RdbPicture.Enabled = False
    Me.RdbPicture.Location = New System.Drawing.Point(3, 2)
    Me.RdbPicture.Name = "RdbPicture"
    Me.RdbPicture.Size = New System.Drawing.Size(47, 16)
    Me.RdbPicture.TabIndex = 1
    Me.RdbPicture.TabStop = True
    Me.RdbPicture.Text = "抓拍"
    Me.RdbPicture.UseVisualStyleBackColor = True
    '
    'RdbVideo
    '
    Me.RdbVideo.AutoSize = True
    Me.RdbVideo.Enabled = False
    Me.RdbVideo.Location = New System.Drawing.Point(84, 2)
    Me.RdbVideo.Name = "RdbVideo"
    Me.RdbVideo.Size = New System.Drawing.Size(47, 16)
    Me.RdbVideo.TabIndex = 5
    Me.RdbVideo.TabStop = True
    Me.RdbVideo.Text = "录像"
    Me.RdbVideo.UseVisualStyleBackColor = True
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.RdbVideo)
    Me.Panel2.Controls.Add(Me.RdbPicture)
    Me.Panel2.Location = New System.Drawing.Point(3, 27)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(168, 21)
    Me.Panel2.TabIndex = 2
    '
    'LblPlanDate
    '
    Me.LblPlanDate.Location = New System.Drawing.Point(35, 51)
    Me.LblPlanDate.Name = "LblPlanDate"
    Me.LblPlanDate.Size = New System.Drawing.Size(136, 21)
    Me.LblPlanDate.TabIndex = 5
    Me.LblPlanDate.Text = "每天"
    Me.LblPlanDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'CDtActInterval
    '
    Me.CDtActInterval.CaptionL = "间隔"
    Me.CDtActInterval.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.CDtActInterval.CaptionLBackColor = System.Drawing.SystemColors.Control
    Me.CDtActInterval.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CDtActInterval.CaptionLForeColor = System.Drawing.SystemColors.ControlText
    Me.CDtActInterval.CaptionLWidth = 60
    Me.CDtActInterval.CaptionR = "Label2"
    Me.CDtActInterval.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.CDtActInterval.CaptionRBackColor = System.Drawing.SystemColors.Control
    Me.CDtActInterval.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CDtActInterval.CaptionRForeColor = System.Drawing.SystemColors.ControlText
    Me.CDtActInterval.CaptionRWidth = 0
    Me.CDtActInterval.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.Time
    Me.CDtActInterval.Font = New System.Drawing.Font("宋体", 9.0!)
    Me.CDtActInterval.HighlightFocused = False
    Me.CDtActInterval.IsReadOnly = False
    Me.CDtActInterval.Location = New System.Drawing.Point(3, 129)
    Me.CDtActInterval.Name = "CDtActInterval"
    Me.CDtActInterval.Size = New System.Drawing.Size(168, 21)
    Me.CDtActInterval.TabIndex = 2
    Me.CDtActInterval.Tag1 = Nothing
    Me.CDtActInterval.Tag2 = Nothing
    Me.CDtActInterval.TimeFormat = System.Windows.Forms.DateTimePickerFormat.[Time]
    Me.CDtActInterval.TimeShowUpDown = True
    Me.CDtActInterval.Value = New Date(2023, 5, 20, 0, 0, 0, 0)
    '
    'CDtActEndTime
    '
    Me.CDtActEndTime.CaptionL = "结束"
    Me.CDtActEndTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.CDtActEndTime.CaptionLBackColor = System.Drawing.SystemColors.Control
    Me.CDtActEndTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CDtActEndTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
    Me.CDtActEndTime.CaptionLWidth = 60
    Me.CDtActEndTime.CaptionR = "Label2"
    Me.CDtActEndTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.CDtActEndTime.CaptionRBackColor = System.Drawing.SystemColors.Control
    Me.CDtActEndTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CDtActEndTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
    Me.CDtActEndTime.CaptionRWidth = 0
    Me.CDtActEndTime.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.Time
    Me.CDtActEndTime.Font = New System.Drawing.Font("宋体", 9.0!)
    Me.CDtActEndTime.HighlightFocused = False
    Me.CDtActEndTime.IsReadOnly = False
    Me.CDtActEndTime.Location = New System.Drawing.Point(3, 102)
    Me.CDtActEndTime.Name = "CDtActEndTime"
    Me.CDtActEndTime.Size = New System.Drawing.Size(168, 21)
    Me.CDtActEndTime.TabIndex = 1
    Me.CDtActEndTime.Tag1 = Nothing
    Me.CDtActEndTime.Tag2 = Nothing
    Me.CDtActEndTime.TimeFormat = System.Windows.Forms.DateTimePickerFormat.[Time]
    Me.CDtActEndTime.TimeShowUpDown = True
    Me.CDtActEndTime.Value = New Date(2023, 5, 20, 0, 0, 0, 0)
    '
    'CDtActStartTime
    '
    Me.CDtActStartTime.CaptionL = "开始"
    Me.CDtActStartTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.CDtActStartTime.CaptionLBackColor = System.Drawing.SystemColors.Control
    Me.CDtActStartTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CDtActStartTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
    Me.CDtActStartTime.CaptionLWidth = 60
    Me.CDtActStartTime.CaptionR = "Label2"
    Me.CDtActStartTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.CDtActStartTime.CaptionRBackColor = System.Drawing.SystemColors.Control
    Me.CDtActStartTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
    Me.CDtActStartTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
    Me.CDtActStartTime.CaptionRWidth = 0
    Me.CDtActStartTime.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.Time
    Me.CDtActStartTime.Font = New System.Drawing.Font("宋体", 9.0!)
    Me.CDtActStartTime.HighlightFocused = False
    Me.CDtActStartTime.IsReadOnly = False
    Me.CDtActStartTime.Location = New System.Drawing.Point(3, 75)
    Me.CDtActStartTime.Name = "CDtActStartTime"
    Me.CDtActStartTime.Size = New System.Drawing.Size(168, 21)
    Me.CDtActStartTime.TabIndex = 0
    Me.CDtActStartTime.Tag1 = Nothing
    Me.CDtActStartTime.Tag2 = Nothing
    Me.CDtActStartTime.TimeFormat = System.Windows.Forms.DateTimePickerFormat.[Time]
    Me.CDtActStartTime.TimeShowUpDown = True
    Me.CDtActStartTime.Value = New Date(2023, 5, 20, 0, 0, 0, 0)
    '
    'CtlPlanActionInfo
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.Controls.Add(Me.LblPlanDate)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.LblPlanName)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.GrpOrders)
    Me.Controls.Add(Me.CDtActInterval)
    Me.Controls.Add(Me.CDtActEndTime)
    Me.Controls.Add(Me.CDtActStartTime)
    Me.Name = "CtlPlanActionInfo"
    Me.Size = New System.Drawing.Size(360, 218)
    Me.GrpOrders.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents CDtActStartTime As MireRen.CtlDateTimeBox
  Friend WithEvents CDtActEndTime As MireRen.CtlDateTimeBox
  Friend WithEvents CDtActInterval As MireRen.CtlDateTimeBox
  Friend WithEvents GrpOrders As System.Windows.Forms.GroupBox
  Friend WithEvents LvOrders As System.Windows.Forms.ListView
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents BtnCancel As System.Windows.Forms.Button
  Friend WithEvents BtnOK As System.Windows.Forms.Button
  Friend WithEvents IlstOrders As System.Windows.Forms.ImageList
  Friend WithEvents LblPlanName As System.Windows.Forms.Label
  Friend WithEvents RdbPicture As System.Windows.Forms.RadioButton
  Friend WithEvents RdbVideo As System.Windows.Forms.RadioButton
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents LblPlanDate As System.Windows.Forms.Label
  Friend WithEvents CTxtOrderText As MireRen.CtlTextBox

End Class

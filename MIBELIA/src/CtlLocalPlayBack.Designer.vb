<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlLocalPlayBack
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlLocalPlayBack))
        Me.PicLocalPlayer = New System.Windows.Forms.PictureBox()
        Me.LblCurrentPlaySpeed = New System.Windows.Forms.Label()
        Me.lblPlayedTime = New System.Windows.Forms.Label()
        Me.lblFileTime = New System.Windows.Forms.Label()
        Me.pbPlayBack = New System.Windows.Forms.ProgressBar()
        Me.TbLocalPlayBack = New System.Windows.Forms.TrackBar()
        Me.TmrLocalPlayer = New System.Windows.Forms.Timer(Me.components)
        Me.PlVLCPlayer = New System.Windows.Forms.Panel()
        Me.TmrBack = New System.Windows.Forms.Timer(Me.components)
        Me.PlLocalPlayerButton = New System.Windows.Forms.Panel()
        Me.PicBack = New MireRen.CtlPicButton()
        Me.PicSlow = New MireRen.CtlPicButton()
        Me.PicRewind = New MireRen.CtlPicButton()
        Me.PicPlay = New MireRen.CtlPicButton()
        Me.PicStop = New MireRen.CtlPicButton()
        Me.PicFast = New MireRen.CtlPicButton()
        Me.PicSonic = New MireRen.CtlPicButton()
        Me.PicForward = New MireRen.CtlPicButton()
        Me.PicOpenFile = New MireRen.CtlPicButton()
        CType(Me.PicLocalPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbLocalPlayBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlVLCPlayer.SuspendLayout()
        Me.PlLocalPlayerButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicLocalPlayer
        '
        Me.PicLocalPlayer.BackColor = System.Drawing.Color.Black
        Me.PicLocalPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicLocalPlayer.Enabled = False
        Me.PicLocalPlayer.Location = New System.Drawing.Point(0, 0)
        Me.PicLocalPlayer.Name = "PicLocalPlayer"
        Me.PicLocalPlayer.Size = New System.Drawing.Size(576, 378)
        Me.PicLocalPlayer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLocalPlayer.TabIndex = 8
        Me.PicLocalPlayer.TabStop = False
        '
        'LblCurrentPlaySpeed
        '
        Me.LblCurrentPlaySpeed.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LblCurrentPlaySpeed.Font = New System.Drawing.Font("宋体", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblCurrentPlaySpeed.Location = New System.Drawing.Point(494, 427)
        Me.LblCurrentPlaySpeed.Name = "LblCurrentPlaySpeed"
        Me.LblCurrentPlaySpeed.Size = New System.Drawing.Size(80, 23)
        Me.LblCurrentPlaySpeed.TabIndex = 21
        Me.LblCurrentPlaySpeed.Text = "X 1"
        Me.LblCurrentPlaySpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlayedTime
        '
        Me.lblPlayedTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPlayedTime.BackColor = System.Drawing.Color.Transparent
        Me.lblPlayedTime.Location = New System.Drawing.Point(7, 389)
        Me.lblPlayedTime.Name = "lblPlayedTime"
        Me.lblPlayedTime.Size = New System.Drawing.Size(58, 12)
        Me.lblPlayedTime.TabIndex = 17
        Me.lblPlayedTime.Text = "00:00"
        Me.lblPlayedTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFileTime
        '
        Me.lblFileTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFileTime.BackColor = System.Drawing.Color.Transparent
        Me.lblFileTime.Location = New System.Drawing.Point(510, 389)
        Me.lblFileTime.Name = "lblFileTime"
        Me.lblFileTime.Size = New System.Drawing.Size(58, 12)
        Me.lblFileTime.TabIndex = 18
        Me.lblFileTime.Text = "00:00"
        Me.lblFileTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pbPlayBack
        '
        Me.pbPlayBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPlayBack.Location = New System.Drawing.Point(48, 392)
        Me.pbPlayBack.Name = "pbPlayBack"
        Me.pbPlayBack.Size = New System.Drawing.Size(479, 12)
        Me.pbPlayBack.TabIndex = 19
        '
        'TbLocalPlayBack
        '
        Me.TbLocalPlayBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbLocalPlayBack.AutoSize = False
        Me.TbLocalPlayBack.Location = New System.Drawing.Point(48, 378)
        Me.TbLocalPlayBack.Maximum = 100
        Me.TbLocalPlayBack.Name = "TbLocalPlayBack"
        Me.TbLocalPlayBack.Size = New System.Drawing.Size(479, 35)
        Me.TbLocalPlayBack.TabIndex = 20
        Me.TbLocalPlayBack.TickFrequency = 100
        Me.TbLocalPlayBack.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TmrLocalPlayer
        '
        Me.TmrLocalPlayer.Interval = 1000
        '
        'PlVLCPlayer
        '
        Me.PlVLCPlayer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlVLCPlayer.Controls.Add(Me.PicLocalPlayer)
        Me.PlVLCPlayer.Location = New System.Drawing.Point(0, 0)
        Me.PlVLCPlayer.Name = "PlVLCPlayer"
        Me.PlVLCPlayer.Size = New System.Drawing.Size(576, 378)
        Me.PlVLCPlayer.TabIndex = 21
        '
        'TmrBack
        '
        '
        'PlLocalPlayerButton
        '
        Me.PlLocalPlayerButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PlLocalPlayerButton.Controls.Add(Me.PicBack)
        Me.PlLocalPlayerButton.Controls.Add(Me.PicSlow)
        Me.PlLocalPlayerButton.Controls.Add(Me.PicRewind)
        Me.PlLocalPlayerButton.Controls.Add(Me.PicPlay)
        Me.PlLocalPlayerButton.Controls.Add(Me.PicStop)
        Me.PlLocalPlayerButton.Controls.Add(Me.PicFast)
        Me.PlLocalPlayerButton.Controls.Add(Me.PicSonic)
        Me.PlLocalPlayerButton.Controls.Add(Me.PicForward)
        Me.PlLocalPlayerButton.Location = New System.Drawing.Point(88, 414)
        Me.PlLocalPlayerButton.Name = "PlLocalPlayerButton"
        Me.PlLocalPlayerButton.Size = New System.Drawing.Size(400, 48)
        Me.PlLocalPlayerButton.TabIndex = 22
        '
        'PicBack
        '
        Me.PicBack.AutoSize = True
        Me.PicBack.BackColor = System.Drawing.Color.Transparent
        Me.PicBack.Caption = "PicButton"
        Me.PicBack.Checked = False
        Me.PicBack.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicBack.CheckMode = True
        Me.PicBack.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicBack.HighLightImage = Nothing
        Me.PicBack.Image = CType(resources.GetObject("PicBack.Image"), System.Drawing.Image)
        Me.PicBack.ImageForClicked = Nothing
        Me.PicBack.Index = 0
        Me.PicBack.IsShowCaption = False
        Me.PicBack.IsShowClickedImage = False
        Me.PicBack.Location = New System.Drawing.Point(8, 0)
        Me.PicBack.Name = "PicBack"
        Me.PicBack.NormalImageSize = 43
        Me.PicBack.Size = New System.Drawing.Size(48, 48)
        Me.PicBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBack.TabIndex = 18
        Me.PicBack.TabStop = False
        Me.PicBack.ToolTip = Nothing
        '
        'PicSlow
        '
        Me.PicSlow.AutoSize = True
        Me.PicSlow.BackColor = System.Drawing.Color.Transparent
        Me.PicSlow.Caption = "PicButton"
        Me.PicSlow.Checked = False
        Me.PicSlow.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicSlow.CheckMode = False
        Me.PicSlow.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicSlow.HighLightImage = Nothing
        Me.PicSlow.Image = CType(resources.GetObject("PicSlow.Image"), System.Drawing.Image)
        Me.PicSlow.ImageForClicked = Nothing
        Me.PicSlow.Index = 0
        Me.PicSlow.IsShowCaption = False
        Me.PicSlow.IsShowClickedImage = False
        Me.PicSlow.Location = New System.Drawing.Point(56, 0)
        Me.PicSlow.Name = "PicSlow"
        Me.PicSlow.NormalImageSize = 43
        Me.PicSlow.Size = New System.Drawing.Size(48, 48)
        Me.PicSlow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicSlow.TabIndex = 19
        Me.PicSlow.TabStop = False
        Me.PicSlow.ToolTip = Nothing
        '
        'PicRewind
        '
        Me.PicRewind.AutoSize = True
        Me.PicRewind.BackColor = System.Drawing.Color.Transparent
        Me.PicRewind.Caption = "PicButton"
        Me.PicRewind.Checked = False
        Me.PicRewind.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicRewind.CheckMode = False
        Me.PicRewind.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicRewind.HighLightImage = Nothing
        Me.PicRewind.Image = CType(resources.GetObject("PicRewind.Image"), System.Drawing.Image)
        Me.PicRewind.ImageForClicked = Nothing
        Me.PicRewind.Index = 0
        Me.PicRewind.IsShowCaption = False
        Me.PicRewind.IsShowClickedImage = False
        Me.PicRewind.Location = New System.Drawing.Point(104, 0)
        Me.PicRewind.Name = "PicRewind"
        Me.PicRewind.NormalImageSize = 43
        Me.PicRewind.Size = New System.Drawing.Size(48, 48)
        Me.PicRewind.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicRewind.TabIndex = 20
        Me.PicRewind.TabStop = False
        Me.PicRewind.ToolTip = Nothing
        '
        'PicPlay
        '
        Me.PicPlay.AutoSize = True
        Me.PicPlay.BackColor = System.Drawing.Color.Transparent
        Me.PicPlay.Caption = "PicButton"
        Me.PicPlay.Checked = False
        Me.PicPlay.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPlay.CheckMode = False
        Me.PicPlay.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPlay.HighLightImage = Nothing
        Me.PicPlay.Image = My.Resources.Resources.play
        Me.PicPlay.ImageForClicked = Nothing
        Me.PicPlay.Index = 0
        Me.PicPlay.IsShowCaption = False
        Me.PicPlay.IsShowClickedImage = False
        Me.PicPlay.Location = New System.Drawing.Point(152, 0)
        Me.PicPlay.Name = "PicPlay"
        Me.PicPlay.NormalImageSize = 43
        Me.PicPlay.Size = New System.Drawing.Size(48, 48)
        Me.PicPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPlay.TabIndex = 21
        Me.PicPlay.TabStop = False
        Me.PicPlay.ToolTip = Nothing
        '
        'PicStop
        '
        Me.PicStop.AutoSize = True
        Me.PicStop.BackColor = System.Drawing.Color.Transparent
        Me.PicStop.Caption = "PicButton"
        Me.PicStop.Checked = False
        Me.PicStop.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicStop.CheckMode = False
        Me.PicStop.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicStop.HighLightImage = Nothing
        Me.PicStop.Image = CType(resources.GetObject("PicStop.Image"), System.Drawing.Image)
        Me.PicStop.ImageForClicked = Nothing
        Me.PicStop.Index = 0
        Me.PicStop.IsShowCaption = False
        Me.PicStop.IsShowClickedImage = False
        Me.PicStop.Location = New System.Drawing.Point(200, 0)
        Me.PicStop.Name = "PicStop"
        Me.PicStop.NormalImageSize = 43
        Me.PicStop.Size = New System.Drawing.Size(48, 48)
        Me.PicStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicStop.TabIndex = 22
        Me.PicStop.TabStop = False
        Me.PicStop.ToolTip = Nothing
        '
        'PicFast
        '
        Me.PicFast.AutoSize = True
        Me.PicFast.BackColor = System.Drawing.Color.Transparent
        Me.PicFast.Caption = "PicButton"
        Me.PicFast.Checked = False
        Me.PicFast.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicFast.CheckMode = False
        Me.PicFast.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicFast.HighLightImage = Nothing
        Me.PicFast.Image = CType(resources.GetObject("PicFast.Image"), System.Drawing.Image)
        Me.PicFast.ImageForClicked = Nothing
        Me.PicFast.Index = 0
        Me.PicFast.IsShowCaption = False
        Me.PicFast.IsShowClickedImage = False
        Me.PicFast.Location = New System.Drawing.Point(296, 0)
        Me.PicFast.Name = "PicFast"
        Me.PicFast.NormalImageSize = 43
        Me.PicFast.Size = New System.Drawing.Size(48, 48)
        Me.PicFast.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicFast.TabIndex = 24
        Me.PicFast.TabStop = False
        Me.PicFast.ToolTip = Nothing
        '
        'PicSonic
        '
        Me.PicSonic.AutoSize = True
        Me.PicSonic.BackColor = System.Drawing.Color.Transparent
        Me.PicSonic.Caption = "PicButton"
        Me.PicSonic.Checked = False
        Me.PicSonic.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicSonic.CheckMode = False
        Me.PicSonic.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicSonic.HighLightImage = Nothing
        Me.PicSonic.Image = My.Resources.Resources.sonic
        Me.PicSonic.ImageForClicked = Nothing
        Me.PicSonic.Index = 0
        Me.PicSonic.IsShowCaption = False
        Me.PicSonic.IsShowClickedImage = False
        Me.PicSonic.Location = New System.Drawing.Point(344, 0)
        Me.PicSonic.Name = "PicSonic"
        Me.PicSonic.NormalImageSize = 43
        Me.PicSonic.Size = New System.Drawing.Size(48, 48)
        Me.PicSonic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicSonic.TabIndex = 25
        Me.PicSonic.TabStop = False
        Me.PicSonic.ToolTip = Nothing
        '
        'PicForward
        '
        Me.PicForward.AutoSize = True
        Me.PicForward.BackColor = System.Drawing.Color.Transparent
        Me.PicForward.Caption = "PicButton"
        Me.PicForward.Checked = False
        Me.PicForward.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicForward.CheckMode = False
        Me.PicForward.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicForward.HighLightImage = Nothing
        Me.PicForward.Image = CType(resources.GetObject("PicForward.Image"), System.Drawing.Image)
        Me.PicForward.ImageForClicked = Nothing
        Me.PicForward.Index = 0
        Me.PicForward.IsShowCaption = False
        Me.PicForward.IsShowClickedImage = False
        Me.PicForward.Location = New System.Drawing.Point(248, 0)
        Me.PicForward.Name = "PicForward"
        Me.PicForward.NormalImageSize = 43
        Me.PicForward.Size = New System.Drawing.Size(48, 48)
        Me.PicForward.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicForward.TabIndex = 23
        Me.PicForward.TabStop = False
        Me.PicForward.ToolTip = Nothing
        '
        'PicOpenFile
        '
        Me.PicOpenFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicOpenFile.BackColor = System.Drawing.Color.Transparent
        Me.PicOpenFile.Caption = "PicButton"
        Me.PicOpenFile.Checked = False
        Me.PicOpenFile.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicOpenFile.CheckMode = False
        Me.PicOpenFile.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicOpenFile.HighLightImage = Nothing
        Me.PicOpenFile.Image = CType(resources.GetObject("PicOpenFile.Image"), System.Drawing.Image)
        Me.PicOpenFile.ImageForClicked = Nothing
        Me.PicOpenFile.Index = 0
        Me.PicOpenFile.IsShowCaption = False
        Me.PicOpenFile.IsShowClickedImage = False
        Me.PicOpenFile.Location = New System.Drawing.Point(32, 414)
        Me.PicOpenFile.Name = "PicOpenFile"
        Me.PicOpenFile.NormalImageSize = 43
        Me.PicOpenFile.Size = New System.Drawing.Size(48, 48)
        Me.PicOpenFile.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicOpenFile.TabIndex = 17
        Me.PicOpenFile.TabStop = False
        Me.PicOpenFile.ToolTip = Nothing
        '
        'CtlLocalPlayBack
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PicOpenFile)
        Me.Controls.Add(Me.LblCurrentPlaySpeed)
        Me.Controls.Add(Me.PlVLCPlayer)
        Me.Controls.Add(Me.TbLocalPlayBack)
        Me.Controls.Add(Me.lblFileTime)
        Me.Controls.Add(Me.lblPlayedTime)
        Me.Controls.Add(Me.pbPlayBack)
        Me.Controls.Add(Me.PlLocalPlayerButton)
        Me.Name = "CtlLocalPlayBack"
        Me.Size = New System.Drawing.Size(576, 478)
        CType(Me.PicLocalPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbLocalPlayBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlVLCPlayer.ResumeLayout(False)
        Me.PlLocalPlayerButton.ResumeLayout(False)
        Me.PlLocalPlayerButton.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents PicLocalPlayer As PictureBox
    Friend WithEvents lblPlayedTime As Label
    Friend WithEvents lblFileTime As Label
    Friend WithEvents pbPlayBack As ProgressBar
    Friend WithEvents TbLocalPlayBack As TrackBar
    Friend WithEvents TmrLocalPlayer As Timer
    Friend WithEvents LblCurrentPlaySpeed As Label
    Friend WithEvents PlVLCPlayer As Panel
    Friend WithEvents TmrBack As Timer
    Friend WithEvents PlLocalPlayerButton As Panel
    Friend WithEvents PicSonic As MireRen.CtlPicButton
    Friend WithEvents PicFast As MireRen.CtlPicButton
    Friend WithEvents PicForward As MireRen.CtlPicButton
    Friend WithEvents PicStop As MireRen.CtlPicButton
    Friend WithEvents PicPlay As MireRen.CtlPicButton
    Friend WithEvents PicRewind As MireRen.CtlPicButton
    Friend WithEvents PicSlow As MireRen.CtlPicButton
    Friend WithEvents PicBack As MireRen.CtlPicButton
    Friend WithEvents PicOpenFile As MireRen.CtlPicButton
End Class

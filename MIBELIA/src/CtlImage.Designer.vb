<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlImage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlImage))
        Me.PicImage = New System.Windows.Forms.PictureBox()
        Me.CmsImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiStitch = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblLeft = New System.Windows.Forms.Label()
        Me.LblBottom = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.LblTop = New System.Windows.Forms.Label()
        Me.PlButton = New System.Windows.Forms.Panel()
        Me.PlCrop = New System.Windows.Forms.Panel()
        Me.LblCrop = New System.Windows.Forms.Label()
        Me.ILstImage = New System.Windows.Forms.ImageList(Me.components)
        Me.TmrIsShowButton = New System.Windows.Forms.Timer(Me.components)
        Me.TmrCrop = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PicImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CmsImage.SuspendLayout()
        Me.PlButton.SuspendLayout()
        Me.PlCrop.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicImage
        '
        Me.PicImage.BackColor = System.Drawing.Color.Black
        Me.PicImage.ContextMenuStrip = Me.CmsImage
        Me.PicImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicImage.Location = New System.Drawing.Point(0, 0)
        Me.PicImage.Name = "PicImage"
        Me.PicImage.Size = New System.Drawing.Size(256, 256)
        Me.PicImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImage.TabIndex = 0
        Me.PicImage.TabStop = False
        '
        'CmsImage
        '
        Me.CmsImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiOpen, Me.TsmiClose, Me.TsmiStitch})
        Me.CmsImage.Name = "CmsImage"
        Me.CmsImage.Size = New System.Drawing.Size(101, 70)
        '
        'TsmiOpen
        '
        Me.TsmiOpen.Name = "TsmiOpen"
        Me.TsmiOpen.Size = New System.Drawing.Size(100, 22)
        Me.TsmiOpen.Text = "打开"
        '
        'TsmiClose
        '
        Me.TsmiClose.Name = "TsmiClose"
        Me.TsmiClose.Size = New System.Drawing.Size(100, 22)
        Me.TsmiClose.Text = "关闭"
        '
        'TsmiStitch
        '
        Me.TsmiStitch.Name = "TsmiStitch"
        Me.TsmiStitch.Size = New System.Drawing.Size(100, 22)
        Me.TsmiStitch.Text = "拼接"
        '
        'LblLeft
        '
        Me.LblLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblLeft.BackColor = System.Drawing.Color.Red
        Me.LblLeft.Location = New System.Drawing.Point(0, 0)
        Me.LblLeft.Name = "LblLeft"
        Me.LblLeft.Size = New System.Drawing.Size(2, 256)
        Me.LblLeft.TabIndex = 9
        Me.LblLeft.Visible = False
        '
        'LblBottom
        '
        Me.LblBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblBottom.BackColor = System.Drawing.Color.Red
        Me.LblBottom.Location = New System.Drawing.Point(0, 254)
        Me.LblBottom.Name = "LblBottom"
        Me.LblBottom.Size = New System.Drawing.Size(256, 2)
        Me.LblBottom.TabIndex = 12
        Me.LblBottom.Visible = False
        '
        'LblRight
        '
        Me.LblRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblRight.BackColor = System.Drawing.Color.Red
        Me.LblRight.Location = New System.Drawing.Point(254, 0)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(2, 256)
        Me.LblRight.TabIndex = 10
        Me.LblRight.Visible = False
        '
        'LblTop
        '
        Me.LblTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTop.BackColor = System.Drawing.Color.Red
        Me.LblTop.Location = New System.Drawing.Point(0, 0)
        Me.LblTop.Name = "LblTop"
        Me.LblTop.Size = New System.Drawing.Size(256, 2)
        Me.LblTop.TabIndex = 11
        Me.LblTop.Visible = False
        '
        'PlButton
        '
        Me.PlButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlButton.BackColor = System.Drawing.Color.Black
        Me.PlButton.Controls.Add(Me.PlCrop)
        Me.PlButton.Location = New System.Drawing.Point(3, 234)
        Me.PlButton.Name = "PlButton"
        Me.PlButton.Size = New System.Drawing.Size(250, 22)
        Me.PlButton.TabIndex = 13
        '
        'PlCrop
        '
        Me.PlCrop.Controls.Add(Me.LblCrop)
        Me.PlCrop.Dock = System.Windows.Forms.DockStyle.Right
        Me.PlCrop.Location = New System.Drawing.Point(225, 0)
        Me.PlCrop.Name = "PlCrop"
        Me.PlCrop.Size = New System.Drawing.Size(25, 22)
        Me.PlCrop.TabIndex = 7
        '
        'LblCrop
        '
        Me.LblCrop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCrop.ImageIndex = 0
        Me.LblCrop.ImageList = Me.ILstImage
        Me.LblCrop.Location = New System.Drawing.Point(0, 0)
        Me.LblCrop.Name = "LblCrop"
        Me.LblCrop.Size = New System.Drawing.Size(20, 20)
        Me.LblCrop.TabIndex = 1
        '
        'ILstImage
        '
        Me.ILstImage.ImageStream = CType(resources.GetObject("ILstImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILstImage.TransparentColor = System.Drawing.Color.Transparent
        Me.ILstImage.Images.SetKeyName(0, "crop")
        '
        'TmrIsShowButton
        '
        Me.TmrIsShowButton.Interval = 200
        '
        'TmrCrop
        '
        Me.TmrCrop.Interval = 33
        '
        'CtlImage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LblLeft)
        Me.Controls.Add(Me.LblBottom)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.LblTop)
        Me.Controls.Add(Me.PlButton)
        Me.Controls.Add(Me.PicImage)
        Me.Name = "CtlImage"
        Me.Size = New System.Drawing.Size(256, 256)
        CType(Me.PicImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CmsImage.ResumeLayout(False)
        Me.PlButton.ResumeLayout(False)
        Me.PlCrop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PicImage As PictureBox
    Friend WithEvents LblLeft As Label
    Friend WithEvents LblBottom As Label
    Friend WithEvents LblRight As Label
    Friend WithEvents LblTop As Label
    Friend WithEvents CmsImage As ContextMenuStrip
    Friend WithEvents TsmiOpen As ToolStripMenuItem
    Friend WithEvents TsmiStitch As ToolStripMenuItem
    Friend WithEvents TsmiClose As ToolStripMenuItem
    Friend WithEvents PlButton As Panel
    Friend WithEvents PlCrop As Panel
    Friend WithEvents LblCrop As Label
    Friend WithEvents ILstImage As ImageList
    Friend WithEvents TmrIsShowButton As Timer
    Friend WithEvents TmrCrop As Timer
End Class

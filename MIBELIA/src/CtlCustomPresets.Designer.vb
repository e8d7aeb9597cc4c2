<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlCustomPresets
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlCustomPresets))
        Me.PicBaseImage = New System.Windows.Forms.PictureBox()
        Me.PicImg0 = New System.Windows.Forms.PictureBox()
        Me.PicImg2 = New System.Windows.Forms.PictureBox()
        Me.PicImg4 = New System.Windows.Forms.PictureBox()
        Me.PicImg6 = New System.Windows.Forms.PictureBox()
        Me.PicImg8 = New System.Windows.Forms.PictureBox()
        Me.PicImg10 = New System.Windows.Forms.PictureBox()
        Me.PicImg12 = New System.Windows.Forms.PictureBox()
        Me.PicImg14 = New System.Windows.Forms.PictureBox()
        Me.PicImg1 = New System.Windows.Forms.PictureBox()
        Me.PicImg3 = New System.Windows.Forms.PictureBox()
        Me.PicImg5 = New System.Windows.Forms.PictureBox()
        Me.PicImg7 = New System.Windows.Forms.PictureBox()
        Me.PicImg9 = New System.Windows.Forms.PictureBox()
        Me.PicImg11 = New System.Windows.Forms.PictureBox()
        Me.PicImg13 = New System.Windows.Forms.PictureBox()
        Me.PicImg15 = New System.Windows.Forms.PictureBox()
        Me.PlImgs = New System.Windows.Forms.Panel()
        CType(Me.PicBaseImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicImg15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlImgs.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicBaseImage
        '
        Me.PicBaseImage.Image = CType(resources.GetObject("PicBaseImage.Image"), System.Drawing.Image)
        Me.PicBaseImage.Location = New System.Drawing.Point(3, 3)
        Me.PicBaseImage.Name = "PicBaseImage"
        Me.PicBaseImage.Size = New System.Drawing.Size(64, 64)
        Me.PicBaseImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBaseImage.TabIndex = 0
        Me.PicBaseImage.TabStop = False
        Me.PicBaseImage.Visible = False
        '
        'PicImg0
        '
        Me.PicImg0.Image = CType(resources.GetObject("PicImg0.Image"), System.Drawing.Image)
        Me.PicImg0.Location = New System.Drawing.Point(3, 3)
        Me.PicImg0.Name = "PicImg0"
        Me.PicImg0.Size = New System.Drawing.Size(64, 64)
        Me.PicImg0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg0.TabIndex = 1
        Me.PicImg0.TabStop = False
        Me.PicImg0.Visible = False
        '
        'PicImg2
        '
        Me.PicImg2.Image = CType(resources.GetObject("PicImg2.Image"), System.Drawing.Image)
        Me.PicImg2.Location = New System.Drawing.Point(3, 73)
        Me.PicImg2.Name = "PicImg2"
        Me.PicImg2.Size = New System.Drawing.Size(64, 64)
        Me.PicImg2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg2.TabIndex = 2
        Me.PicImg2.TabStop = False
        Me.PicImg2.Visible = False
        '
        'PicImg4
        '
        Me.PicImg4.Image = CType(resources.GetObject("PicImg4.Image"), System.Drawing.Image)
        Me.PicImg4.Location = New System.Drawing.Point(3, 143)
        Me.PicImg4.Name = "PicImg4"
        Me.PicImg4.Size = New System.Drawing.Size(64, 64)
        Me.PicImg4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg4.TabIndex = 3
        Me.PicImg4.TabStop = False
        Me.PicImg4.Visible = False
        '
        'PicImg6
        '
        Me.PicImg6.Image = CType(resources.GetObject("PicImg6.Image"), System.Drawing.Image)
        Me.PicImg6.Location = New System.Drawing.Point(3, 213)
        Me.PicImg6.Name = "PicImg6"
        Me.PicImg6.Size = New System.Drawing.Size(64, 64)
        Me.PicImg6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg6.TabIndex = 4
        Me.PicImg6.TabStop = False
        Me.PicImg6.Visible = False
        '
        'PicImg8
        '
        Me.PicImg8.Image = CType(resources.GetObject("PicImg8.Image"), System.Drawing.Image)
        Me.PicImg8.Location = New System.Drawing.Point(3, 283)
        Me.PicImg8.Name = "PicImg8"
        Me.PicImg8.Size = New System.Drawing.Size(64, 64)
        Me.PicImg8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg8.TabIndex = 5
        Me.PicImg8.TabStop = False
        Me.PicImg8.Visible = False
        '
        'PicImg10
        '
        Me.PicImg10.Image = CType(resources.GetObject("PicImg10.Image"), System.Drawing.Image)
        Me.PicImg10.Location = New System.Drawing.Point(3, 353)
        Me.PicImg10.Name = "PicImg10"
        Me.PicImg10.Size = New System.Drawing.Size(64, 64)
        Me.PicImg10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg10.TabIndex = 6
        Me.PicImg10.TabStop = False
        Me.PicImg10.Visible = False
        '
        'PicImg12
        '
        Me.PicImg12.Image = CType(resources.GetObject("PicImg12.Image"), System.Drawing.Image)
        Me.PicImg12.Location = New System.Drawing.Point(3, 423)
        Me.PicImg12.Name = "PicImg12"
        Me.PicImg12.Size = New System.Drawing.Size(64, 64)
        Me.PicImg12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg12.TabIndex = 7
        Me.PicImg12.TabStop = False
        Me.PicImg12.Visible = False
        '
        'PicImg14
        '
        Me.PicImg14.Image = CType(resources.GetObject("PicImg14.Image"), System.Drawing.Image)
        Me.PicImg14.Location = New System.Drawing.Point(3, 491)
        Me.PicImg14.Name = "PicImg14"
        Me.PicImg14.Size = New System.Drawing.Size(64, 64)
        Me.PicImg14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg14.TabIndex = 8
        Me.PicImg14.TabStop = False
        Me.PicImg14.Visible = False
        '
        'PicImg1
        '
        Me.PicImg1.Image = CType(resources.GetObject("PicImg1.Image"), System.Drawing.Image)
        Me.PicImg1.Location = New System.Drawing.Point(73, 3)
        Me.PicImg1.Name = "PicImg1"
        Me.PicImg1.Size = New System.Drawing.Size(64, 64)
        Me.PicImg1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg1.TabIndex = 9
        Me.PicImg1.TabStop = False
        Me.PicImg1.Visible = False
        '
        'PicImg3
        '
        Me.PicImg3.Image = CType(resources.GetObject("PicImg3.Image"), System.Drawing.Image)
        Me.PicImg3.Location = New System.Drawing.Point(73, 73)
        Me.PicImg3.Name = "PicImg3"
        Me.PicImg3.Size = New System.Drawing.Size(64, 64)
        Me.PicImg3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg3.TabIndex = 10
        Me.PicImg3.TabStop = False
        Me.PicImg3.Visible = False
        '
        'PicImg5
        '
        Me.PicImg5.Image = CType(resources.GetObject("PicImg5.Image"), System.Drawing.Image)
        Me.PicImg5.Location = New System.Drawing.Point(73, 143)
        Me.PicImg5.Name = "PicImg5"
        Me.PicImg5.Size = New System.Drawing.Size(64, 64)
        Me.PicImg5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg5.TabIndex = 11
        Me.PicImg5.TabStop = False
        Me.PicImg5.Visible = False
        '
        'PicImg7
        '
        Me.PicImg7.Image = CType(resources.GetObject("PicImg7.Image"), System.Drawing.Image)
        Me.PicImg7.Location = New System.Drawing.Point(73, 213)
        Me.PicImg7.Name = "PicImg7"
        Me.PicImg7.Size = New System.Drawing.Size(64, 64)
        Me.PicImg7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg7.TabIndex = 12
        Me.PicImg7.TabStop = False
        Me.PicImg7.Visible = False
        '
        'PicImg9
        '
        Me.PicImg9.Image = CType(resources.GetObject("PicImg9.Image"), System.Drawing.Image)
        Me.PicImg9.Location = New System.Drawing.Point(73, 283)
        Me.PicImg9.Name = "PicImg9"
        Me.PicImg9.Size = New System.Drawing.Size(64, 64)
        Me.PicImg9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg9.TabIndex = 13
        Me.PicImg9.TabStop = False
        Me.PicImg9.Visible = False
        '
        'PicImg11
        '
        Me.PicImg11.Image = CType(resources.GetObject("PicImg11.Image"), System.Drawing.Image)
        Me.PicImg11.Location = New System.Drawing.Point(73, 353)
        Me.PicImg11.Name = "PicImg11"
        Me.PicImg11.Size = New System.Drawing.Size(64, 64)
        Me.PicImg11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg11.TabIndex = 14
        Me.PicImg11.TabStop = False
        Me.PicImg11.Visible = False
        '
        'PicImg13
        '
        Me.PicImg13.Image = CType(resources.GetObject("PicImg13.Image"), System.Drawing.Image)
        Me.PicImg13.Location = New System.Drawing.Point(73, 423)
        Me.PicImg13.Name = "PicImg13"
        Me.PicImg13.Size = New System.Drawing.Size(64, 64)
        Me.PicImg13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg13.TabIndex = 15
        Me.PicImg13.TabStop = False
        Me.PicImg13.Visible = False
        '
        'PicImg15
        '
        Me.PicImg15.Image = CType(resources.GetObject("PicImg15.Image"), System.Drawing.Image)
        Me.PicImg15.Location = New System.Drawing.Point(73, 491)
        Me.PicImg15.Name = "PicImg15"
        Me.PicImg15.Size = New System.Drawing.Size(64, 64)
        Me.PicImg15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicImg15.TabIndex = 16
        Me.PicImg15.TabStop = False
        Me.PicImg15.Visible = False
        '
        'PlImgs
        '
        Me.PlImgs.Controls.Add(Me.PicImg15)
        Me.PlImgs.Controls.Add(Me.PicImg0)
        Me.PlImgs.Controls.Add(Me.PicImg13)
        Me.PlImgs.Controls.Add(Me.PicImg2)
        Me.PlImgs.Controls.Add(Me.PicImg11)
        Me.PlImgs.Controls.Add(Me.PicImg4)
        Me.PlImgs.Controls.Add(Me.PicImg9)
        Me.PlImgs.Controls.Add(Me.PicImg6)
        Me.PlImgs.Controls.Add(Me.PicImg7)
        Me.PlImgs.Controls.Add(Me.PicImg8)
        Me.PlImgs.Controls.Add(Me.PicImg5)
        Me.PlImgs.Controls.Add(Me.PicImg10)
        Me.PlImgs.Controls.Add(Me.PicImg3)
        Me.PlImgs.Controls.Add(Me.PicImg12)
        Me.PlImgs.Controls.Add(Me.PicImg1)
        Me.PlImgs.Controls.Add(Me.PicImg14)
        Me.PlImgs.Location = New System.Drawing.Point(0, 73)
        Me.PlImgs.Name = "PlImgs"
        Me.PlImgs.Size = New System.Drawing.Size(150, 564)
        Me.PlImgs.TabIndex = 17
        Me.PlImgs.Visible = False
        '
        'CtlCustomPresets
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PicBaseImage)
        Me.Controls.Add(Me.PlImgs)
        Me.MinimumSize = New System.Drawing.Size(150, 0)
        Me.Name = "CtlCustomPresets"
        Me.Size = New System.Drawing.Size(150, 651)
        CType(Me.PicBaseImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicImg15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlImgs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PicBaseImage As PictureBox
    Friend WithEvents PicImg0 As PictureBox
    Friend WithEvents PicImg2 As PictureBox
    Friend WithEvents PicImg4 As PictureBox
    Friend WithEvents PicImg6 As PictureBox
    Friend WithEvents PicImg8 As PictureBox
    Friend WithEvents PicImg10 As PictureBox
    Friend WithEvents PicImg12 As PictureBox
    Friend WithEvents PicImg14 As PictureBox
    Friend WithEvents PicImg1 As PictureBox
    Friend WithEvents PicImg3 As PictureBox
    Friend WithEvents PicImg5 As PictureBox
    Friend WithEvents PicImg7 As PictureBox
    Friend WithEvents PicImg9 As PictureBox
    Friend WithEvents PicImg11 As PictureBox
    Friend WithEvents PicImg13 As PictureBox
    Friend WithEvents PicImg15 As PictureBox
    Friend WithEvents PlImgs As Panel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlSystemMenus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlSystemMenus))
        Me.CtlPicButton4 = New MireRen.CtlPicButton()
        Me.CtlPicButton2 = New MireRen.CtlPicButton()
        Me.CtlPicButton3 = New MireRen.CtlPicButton()
        Me.CtlPicButton1 = New MireRen.CtlPicButton()
        Me.CtlPicButton5 = New MireRen.CtlPicButton()
        Me.PlSystemMenus = New System.Windows.Forms.Panel()
        Me.PlSystemMenus.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtlPicButton4
        '
        Me.CtlPicButton4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton4.BackColor = System.Drawing.SystemColors.Control
        Me.CtlPicButton4.Caption = "设备搜索"
        Me.CtlPicButton4.Checked = False
        Me.CtlPicButton4.CheckedBackColor = System.Drawing.Color.Empty
        Me.CtlPicButton4.CheckMode = False
        Me.CtlPicButton4.HighLightBackColor = System.Drawing.Color.Blue
        Me.CtlPicButton4.HighLightImage = Nothing
        Me.CtlPicButton4.Image = CType(resources.GetObject("CtlPicButton4.Image"), System.Drawing.Image)
        Me.CtlPicButton4.ImageForClicked = Nothing
        Me.CtlPicButton4.Index = 0
        Me.CtlPicButton4.IsShowCaption = True
        Me.CtlPicButton4.IsShowClickedImage = False
        Me.CtlPicButton4.Location = New System.Drawing.Point(0, 276)
        Me.CtlPicButton4.Name = "CtlPicButton4"
        Me.CtlPicButton4.NormalImageSize = 63
        Me.CtlPicButton4.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton4.TabIndex = 3
        Me.CtlPicButton4.ToolTip = Nothing
        Me.CtlPicButton4.Visible = False
        '
        'CtlPicButton2
        '
        Me.CtlPicButton2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton2.BackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton2.Caption = "客户端配置"
        Me.CtlPicButton2.Checked = False
        Me.CtlPicButton2.CheckedBackColor = System.Drawing.Color.Empty
        Me.CtlPicButton2.CheckMode = False
        Me.CtlPicButton2.HighLightBackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton2.HighLightImage = Nothing
        Me.CtlPicButton2.Image = CType(resources.GetObject("CtlPicButton2.Image"), System.Drawing.Image)
        Me.CtlPicButton2.ImageForClicked = Nothing
        Me.CtlPicButton2.Index = 0
        Me.CtlPicButton2.IsShowCaption = True
        Me.CtlPicButton2.IsShowClickedImage = False
        Me.CtlPicButton2.Location = New System.Drawing.Point(0, 0)
        Me.CtlPicButton2.Name = "CtlPicButton2"
        Me.CtlPicButton2.NormalImageSize = 63
        Me.CtlPicButton2.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton2.TabIndex = 3
        Me.CtlPicButton2.ToolTip = Nothing
        '
        'CtlPicButton3
        '
        Me.CtlPicButton3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton3.BackColor = System.Drawing.SystemColors.Control
        Me.CtlPicButton3.Caption = "设备配置"
        Me.CtlPicButton3.Checked = False
        Me.CtlPicButton3.CheckedBackColor = System.Drawing.Color.Empty
        Me.CtlPicButton3.CheckMode = False
        Me.CtlPicButton3.HighLightBackColor = System.Drawing.Color.Blue
        Me.CtlPicButton3.HighLightImage = Nothing
        Me.CtlPicButton3.Image = CType(resources.GetObject("CtlPicButton3.Image"), System.Drawing.Image)
        Me.CtlPicButton3.ImageForClicked = Nothing
        Me.CtlPicButton3.Index = 0
        Me.CtlPicButton3.IsShowCaption = True
        Me.CtlPicButton3.IsShowClickedImage = False
        Me.CtlPicButton3.Location = New System.Drawing.Point(0, 368)
        Me.CtlPicButton3.Name = "CtlPicButton3"
        Me.CtlPicButton3.NormalImageSize = 63
        Me.CtlPicButton3.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton3.TabIndex = 3
        Me.CtlPicButton3.ToolTip = Nothing
        Me.CtlPicButton3.Visible = False
        '
        'CtlPicButton1
        '
        Me.CtlPicButton1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton1.BackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton1.Caption = "设备管理"
        Me.CtlPicButton1.Checked = False
        Me.CtlPicButton1.CheckedBackColor = System.Drawing.Color.Empty
        Me.CtlPicButton1.CheckMode = False
        Me.CtlPicButton1.HighLightBackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton1.HighLightImage = Nothing
        Me.CtlPicButton1.Image = CType(resources.GetObject("CtlPicButton1.Image"), System.Drawing.Image)
        Me.CtlPicButton1.ImageForClicked = Nothing
        Me.CtlPicButton1.Index = 0
        Me.CtlPicButton1.IsShowCaption = True
        Me.CtlPicButton1.IsShowClickedImage = False
        Me.CtlPicButton1.Location = New System.Drawing.Point(0, 92)
        Me.CtlPicButton1.Name = "CtlPicButton1"
        Me.CtlPicButton1.NormalImageSize = 63
        Me.CtlPicButton1.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton1.TabIndex = 2
        Me.CtlPicButton1.ToolTip = Nothing
        '
        'CtlPicButton5
        '
        Me.CtlPicButton5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton5.BackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton5.Caption = "存储计划"
        Me.CtlPicButton5.Checked = False
        Me.CtlPicButton5.CheckedBackColor = System.Drawing.Color.Empty
        Me.CtlPicButton5.CheckMode = False
        Me.CtlPicButton5.HighLightBackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton5.HighLightImage = Nothing
        Me.CtlPicButton5.Image = CType(resources.GetObject("CtlPicButton5.Image"), System.Drawing.Image)
        Me.CtlPicButton5.ImageForClicked = Nothing
        Me.CtlPicButton5.Index = 0
        Me.CtlPicButton5.IsShowCaption = True
        Me.CtlPicButton5.IsShowClickedImage = False
        Me.CtlPicButton5.Location = New System.Drawing.Point(0, 184)
        Me.CtlPicButton5.Name = "CtlPicButton5"
        Me.CtlPicButton5.NormalImageSize = 63
        Me.CtlPicButton5.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton5.TabIndex = 4
        Me.CtlPicButton5.ToolTip = Nothing
        '
        'PlSystemMenus
        '
        Me.PlSystemMenus.AutoSize = True
        Me.PlSystemMenus.Controls.Add(Me.CtlPicButton5)
        Me.PlSystemMenus.Controls.Add(Me.CtlPicButton2)
        Me.PlSystemMenus.Controls.Add(Me.CtlPicButton3)
        Me.PlSystemMenus.Controls.Add(Me.CtlPicButton4)
        Me.PlSystemMenus.Controls.Add(Me.CtlPicButton1)
        Me.PlSystemMenus.Location = New System.Drawing.Point(3, 3)
        Me.PlSystemMenus.Name = "PlSystemMenus"
        Me.PlSystemMenus.Size = New System.Drawing.Size(72, 457)
        Me.PlSystemMenus.TabIndex = 5
        '
        'CtlSystemMenus
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.Controls.Add(Me.PlSystemMenus)
        Me.Name = "CtlSystemMenus"
        Me.Size = New System.Drawing.Size(109, 445)
        Me.PlSystemMenus.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CtlPicButton1 As MireRen.CtlPicButton
    Friend WithEvents CtlPicButton2 As MireRen.CtlPicButton
    Friend WithEvents CtlPicButton3 As MireRen.CtlPicButton
    Friend WithEvents CtlPicButton4 As MireRen.CtlPicButton
    Friend WithEvents CtlPicButton5 As MireRen.CtlPicButton
    Friend WithEvents PlSystemMenus As Panel
End Class

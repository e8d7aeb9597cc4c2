<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlUserMenus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlUserMenus))
        Me.CtlPicButton1 = New MireRen.CtlPicButton()
        Me.CtlPicButton2 = New MireRen.CtlPicButton()
        Me.CtlPicButton3 = New MireRen.CtlPicButton()
        Me.CtlPicButton4 = New MireRen.CtlPicButton()
        Me.SuspendLayout()
        '
        'CtlPicButton1
        '
        Me.CtlPicButton1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton1.BackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton1.Caption = "用户列表"
        Me.CtlPicButton1.Checked = False
        Me.CtlPicButton1.CheckMode = False
        Me.CtlPicButton1.HighLightBackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton1.HighLightImage = Nothing
        Me.CtlPicButton1.Image = CType(resources.GetObject("CtlPicButton1.Image"), System.Drawing.Image)
        Me.CtlPicButton1.ImageForClicked = Nothing
        Me.CtlPicButton1.Index = 0
        Me.CtlPicButton1.IsShowCaption = True
        Me.CtlPicButton1.IsShowClickedImage = False
        Me.CtlPicButton1.Location = New System.Drawing.Point(6, 3)
        Me.CtlPicButton1.Name = "CtlPicButton1"
        Me.CtlPicButton1.NormalImageSize = 63
        Me.CtlPicButton1.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton1.TabIndex = 0
        Me.CtlPicButton1.ToolTip = Nothing
        '
        'CtlPicButton2
        '
        Me.CtlPicButton2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton2.BackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton2.Caption = "添加用户"
        Me.CtlPicButton2.Checked = False
        Me.CtlPicButton2.CheckMode = False
        Me.CtlPicButton2.HighLightBackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton2.HighLightImage = Nothing
        Me.CtlPicButton2.Image = My.Resources.Resources.add_user
        Me.CtlPicButton2.ImageForClicked = Nothing
        Me.CtlPicButton2.Index = 0
        Me.CtlPicButton2.IsShowCaption = True
        Me.CtlPicButton2.IsShowClickedImage = False
        Me.CtlPicButton2.Location = New System.Drawing.Point(6, 89)
        Me.CtlPicButton2.Name = "CtlPicButton2"
        Me.CtlPicButton2.NormalImageSize = 63
        Me.CtlPicButton2.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton2.TabIndex = 1
        Me.CtlPicButton2.ToolTip = Nothing
        Me.CtlPicButton2.Visible = False
        '
        'CtlPicButton3
        '
        Me.CtlPicButton3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton3.BackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton3.Caption = "修改用户"
        Me.CtlPicButton3.Checked = False
        Me.CtlPicButton3.CheckMode = False
        Me.CtlPicButton3.HighLightBackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton3.HighLightImage = Nothing
        Me.CtlPicButton3.Image = My.Resources.Resources.edit_user
        Me.CtlPicButton3.ImageForClicked = Nothing
        Me.CtlPicButton3.Index = 0
        Me.CtlPicButton3.IsShowCaption = True
        Me.CtlPicButton3.IsShowClickedImage = False
        Me.CtlPicButton3.Location = New System.Drawing.Point(6, 175)
        Me.CtlPicButton3.Name = "CtlPicButton3"
        Me.CtlPicButton3.NormalImageSize = 63
        Me.CtlPicButton3.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton3.TabIndex = 2
        Me.CtlPicButton3.ToolTip = Nothing
        Me.CtlPicButton3.Visible = False
        '
        'CtlPicButton4
        '
        Me.CtlPicButton4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CtlPicButton4.BackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton4.Caption = "删除用户"
        Me.CtlPicButton4.Checked = False
        Me.CtlPicButton4.CheckMode = False
        Me.CtlPicButton4.HighLightBackColor = System.Drawing.Color.Transparent
        Me.CtlPicButton4.HighLightImage = Nothing
        Me.CtlPicButton4.Image = My.Resources.Resources.remove_user
        Me.CtlPicButton4.ImageForClicked = Nothing
        Me.CtlPicButton4.Index = 0
        Me.CtlPicButton4.IsShowCaption = True
        Me.CtlPicButton4.IsShowClickedImage = False
        Me.CtlPicButton4.Location = New System.Drawing.Point(6, 261)
        Me.CtlPicButton4.Name = "CtlPicButton4"
        Me.CtlPicButton4.NormalImageSize = 63
        Me.CtlPicButton4.Size = New System.Drawing.Size(70, 86)
        Me.CtlPicButton4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CtlPicButton4.TabIndex = 3
        Me.CtlPicButton4.ToolTip = Nothing
        Me.CtlPicButton4.Visible = False
        '
        'CtlUserMenus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CtlPicButton4)
        Me.Controls.Add(Me.CtlPicButton3)
        Me.Controls.Add(Me.CtlPicButton2)
        Me.Controls.Add(Me.CtlPicButton1)
        Me.Name = "CtlUserMenus"
        Me.Size = New System.Drawing.Size(77, 361)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlPicButton1 As MireRen.CtlPicButton
    Friend WithEvents CtlPicButton2 As MireRen.CtlPicButton
    Friend WithEvents CtlPicButton3 As MireRen.CtlPicButton
    Friend WithEvents CtlPicButton4 As MireRen.CtlPicButton

End Class

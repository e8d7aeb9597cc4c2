<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlAbout
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.LblProductNameText = New System.Windows.Forms.Label()
        Me.LblProductName = New System.Windows.Forms.Label()
        Me.LblVersionText = New System.Windows.Forms.Label()
        Me.LblVersion = New System.Windows.Forms.Label()
        Me.LblPhoneText = New System.Windows.Forms.Label()
        Me.LblPhone = New System.Windows.Forms.Label()
        Me.LblEmailText = New System.Windows.Forms.Label()
        Me.LblEmail = New System.Windows.Forms.Label()
        Me.LblHomePageText = New System.Windows.Forms.Label()
        Me.LblHomePage = New System.Windows.Forms.Label()
        Me.LblCopyright = New System.Windows.Forms.Label()
        Me.BtnConfirm = New System.Windows.Forms.Button()
        Me.LblUserManual = New System.Windows.Forms.Label()
        Me.PlInfo = New System.Windows.Forms.Panel()
        Me.PlUserManual = New System.Windows.Forms.Panel()
        Me.PlCopyright = New System.Windows.Forms.Panel()
        Me.PlHomePage = New System.Windows.Forms.Panel()
        Me.PlEmail = New System.Windows.Forms.Panel()
        Me.PlPhone = New System.Windows.Forms.Panel()
        Me.PlVersion = New System.Windows.Forms.Panel()
        Me.PlProductName = New System.Windows.Forms.Panel()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlInfo.SuspendLayout()
        Me.PlUserManual.SuspendLayout()
        Me.PlCopyright.SuspendLayout()
        Me.PlHomePage.SuspendLayout()
        Me.PlEmail.SuspendLayout()
        Me.PlPhone.SuspendLayout()
        Me.PlVersion.SuspendLayout()
        Me.PlProductName.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicLogo
        '
        Me.PicLogo.Image = Global.MIBELIA.My.Resources.Resources.Dortelin
        Me.PicLogo.Location = New System.Drawing.Point(30, 40)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(120, 120)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 2
        Me.PicLogo.TabStop = False
        '
        'LblProductNameText
        '
        Me.LblProductNameText.AutoSize = True
        Me.LblProductNameText.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblProductNameText.Location = New System.Drawing.Point(0, 0)
        Me.LblProductNameText.Name = "LblProductNameText"
        Me.LblProductNameText.Size = New System.Drawing.Size(49, 14)
        Me.LblProductNameText.TabIndex = 3
        Me.LblProductNameText.Text = "名称："
        '
        'LblProductName
        '
        Me.LblProductName.AutoSize = True
        Me.LblProductName.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblProductName.Location = New System.Drawing.Point(49, 0)
        Me.LblProductName.Name = "LblProductName"
        Me.LblProductName.Size = New System.Drawing.Size(49, 14)
        Me.LblProductName.TabIndex = 4
        Me.LblProductName.Text = "DORTELIN"
        '
        'LblVersionText
        '
        Me.LblVersionText.AutoSize = True
        Me.LblVersionText.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblVersionText.Location = New System.Drawing.Point(0, 0)
        Me.LblVersionText.Name = "LblVersionText"
        Me.LblVersionText.Size = New System.Drawing.Size(49, 14)
        Me.LblVersionText.TabIndex = 5
        Me.LblVersionText.Text = "版本："
        '
        'LblVersion
        '
        Me.LblVersion.AutoSize = True
        Me.LblVersion.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblVersion.Location = New System.Drawing.Point(49, 0)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(56, 14)
        Me.LblVersion.TabIndex = 6
        Me.LblVersion.Text = "1.0.0.0"
        '
        'LblPhoneText
        '
        Me.LblPhoneText.AutoSize = True
        Me.LblPhoneText.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblPhoneText.Location = New System.Drawing.Point(0, 0)
        Me.LblPhoneText.Name = "LblPhoneText"
        Me.LblPhoneText.Size = New System.Drawing.Size(49, 14)
        Me.LblPhoneText.TabIndex = 7
        Me.LblPhoneText.Text = "电话："
        '
        'LblPhone
        '
        Me.LblPhone.AutoSize = True
        Me.LblPhone.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblPhone.Location = New System.Drawing.Point(49, 0)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.Size = New System.Drawing.Size(126, 14)
        Me.LblPhone.TabIndex = 8
        Me.LblPhone.Text = "+00 000 0000 0000"
        '
        'LblEmailText
        '
        Me.LblEmailText.AutoSize = True
        Me.LblEmailText.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblEmailText.Location = New System.Drawing.Point(0, 0)
        Me.LblEmailText.Name = "LblEmailText"
        Me.LblEmailText.Size = New System.Drawing.Size(49, 14)
        Me.LblEmailText.TabIndex = 9
        Me.LblEmailText.Text = "邮箱："
        '
        'LblEmail
        '
        Me.LblEmail.AutoSize = True
        Me.LblEmail.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblEmail.Location = New System.Drawing.Point(49, 0)
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.Size = New System.Drawing.Size(105, 14)
        Me.LblEmail.TabIndex = 10
        Me.LblEmail.Text = "support@vendor.example"
        '
        'LblHomePageText
        '
        Me.LblHomePageText.AutoSize = True
        Me.LblHomePageText.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblHomePageText.Location = New System.Drawing.Point(0, 0)
        Me.LblHomePageText.Name = "LblHomePageText"
        Me.LblHomePageText.Size = New System.Drawing.Size(49, 14)
        Me.LblHomePageText.TabIndex = 11
        Me.LblHomePageText.Text = "主页："
        '
        'LblHomePage
        '
        Me.LblHomePage.AutoSize = True
        Me.LblHomePage.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblHomePage.Location = New System.Drawing.Point(49, 0)
        Me.LblHomePage.Name = "LblHomePage"
        Me.LblHomePage.Size = New System.Drawing.Size(126, 14)
        Me.LblHomePage.TabIndex = 12
        Me.LblHomePage.Text = "www.vendor.example"
        '
        'LblCopyright
        '
        Me.LblCopyright.AutoSize = True
        Me.LblCopyright.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblCopyright.Location = New System.Drawing.Point(0, 0)
        Me.LblCopyright.Name = "LblCopyright"
        Me.LblCopyright.Size = New System.Drawing.Size(308, 14)
        Me.LblCopyright.TabIndex = 13
        Me.LblCopyright.Text = "2002-2023 @ 示例科技有限公司 版权所有"
        '
        'BtnConfirm
        '
        Me.BtnConfirm.Location = New System.Drawing.Point(413, 194)
        Me.BtnConfirm.Name = "BtnConfirm"
        Me.BtnConfirm.Size = New System.Drawing.Size(75, 23)
        Me.BtnConfirm.TabIndex = 14
        Me.BtnConfirm.Text = "确定"
        Me.BtnConfirm.UseVisualStyleBackColor = True
        Me.BtnConfirm.Visible = False
        '
        'LblUserManual
        '
        Me.LblUserManual.AutoSize = True
        Me.LblUserManual.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblUserManual.Location = New System.Drawing.Point(0, 0)
        Me.LblUserManual.Name = "LblUserManual"
        Me.LblUserManual.Size = New System.Drawing.Size(91, 14)
        Me.LblUserManual.TabIndex = 15
        Me.LblUserManual.Text = "用户使用手册"
        '
        'PlInfo
        '
        Me.PlInfo.Controls.Add(Me.PlUserManual)
        Me.PlInfo.Controls.Add(Me.PlCopyright)
        Me.PlInfo.Controls.Add(Me.PlHomePage)
        Me.PlInfo.Controls.Add(Me.PlEmail)
        Me.PlInfo.Controls.Add(Me.PlPhone)
        Me.PlInfo.Controls.Add(Me.PlVersion)
        Me.PlInfo.Controls.Add(Me.PlProductName)
        Me.PlInfo.Location = New System.Drawing.Point(180, 15)
        Me.PlInfo.Name = "PlInfo"
        Me.PlInfo.Size = New System.Drawing.Size(513, 173)
        Me.PlInfo.TabIndex = 16
        '
        'PlUserManual
        '
        Me.PlUserManual.Controls.Add(Me.LblUserManual)
        Me.PlUserManual.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlUserManual.Location = New System.Drawing.Point(0, 150)
        Me.PlUserManual.Name = "PlUserManual"
        Me.PlUserManual.Size = New System.Drawing.Size(513, 25)
        Me.PlUserManual.TabIndex = 22
        '
        'PlCopyright
        '
        Me.PlCopyright.Controls.Add(Me.LblCopyright)
        Me.PlCopyright.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlCopyright.Location = New System.Drawing.Point(0, 125)
        Me.PlCopyright.Name = "PlCopyright"
        Me.PlCopyright.Size = New System.Drawing.Size(513, 25)
        Me.PlCopyright.TabIndex = 21
        '
        'PlHomePage
        '
        Me.PlHomePage.Controls.Add(Me.LblHomePageText)
        Me.PlHomePage.Controls.Add(Me.LblHomePage)
        Me.PlHomePage.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlHomePage.Location = New System.Drawing.Point(0, 100)
        Me.PlHomePage.Name = "PlHomePage"
        Me.PlHomePage.Size = New System.Drawing.Size(513, 25)
        Me.PlHomePage.TabIndex = 20
        '
        'PlEmail
        '
        Me.PlEmail.Controls.Add(Me.LblEmailText)
        Me.PlEmail.Controls.Add(Me.LblEmail)
        Me.PlEmail.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlEmail.Location = New System.Drawing.Point(0, 75)
        Me.PlEmail.Name = "PlEmail"
        Me.PlEmail.Size = New System.Drawing.Size(513, 25)
        Me.PlEmail.TabIndex = 19
        Me.PlEmail.Visible = False
        '
        'PlPhone
        '
        Me.PlPhone.Controls.Add(Me.LblPhoneText)
        Me.PlPhone.Controls.Add(Me.LblPhone)
        Me.PlPhone.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPhone.Location = New System.Drawing.Point(0, 50)
        Me.PlPhone.Name = "PlPhone"
        Me.PlPhone.Size = New System.Drawing.Size(513, 25)
        Me.PlPhone.TabIndex = 18
        Me.PlPhone.Visible = False
        '
        'PlVersion
        '
        Me.PlVersion.Controls.Add(Me.LblVersionText)
        Me.PlVersion.Controls.Add(Me.LblVersion)
        Me.PlVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlVersion.Location = New System.Drawing.Point(0, 25)
        Me.PlVersion.Name = "PlVersion"
        Me.PlVersion.Size = New System.Drawing.Size(513, 25)
        Me.PlVersion.TabIndex = 17
        '
        'PlProductName
        '
        Me.PlProductName.Controls.Add(Me.LblProductNameText)
        Me.PlProductName.Controls.Add(Me.LblProductName)
        Me.PlProductName.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlProductName.Location = New System.Drawing.Point(0, 0)
        Me.PlProductName.Name = "PlProductName"
        Me.PlProductName.Size = New System.Drawing.Size(513, 25)
        Me.PlProductName.TabIndex = 16
        '
        'CtlAbout
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnConfirm)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.PlInfo)
        Me.Name = "CtlAbout"
        Me.Size = New System.Drawing.Size(696, 417)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlInfo.ResumeLayout(False)
        Me.PlUserManual.ResumeLayout(False)
        Me.PlUserManual.PerformLayout()
        Me.PlCopyright.ResumeLayout(False)
        Me.PlCopyright.PerformLayout()
        Me.PlHomePage.ResumeLayout(False)
        Me.PlHomePage.PerformLayout()
        Me.PlEmail.ResumeLayout(False)
        Me.PlEmail.PerformLayout()
        Me.PlPhone.ResumeLayout(False)
        Me.PlPhone.PerformLayout()
        Me.PlVersion.ResumeLayout(False)
        Me.PlVersion.PerformLayout()
        Me.PlProductName.ResumeLayout(False)
        Me.PlProductName.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PicLogo As PictureBox
    Friend WithEvents LblProductNameText As Label
    Friend WithEvents LblProductName As Label
    Friend WithEvents LblVersionText As Label
    Friend WithEvents LblVersion As Label
    Friend WithEvents LblPhoneText As Label
    Friend WithEvents LblPhone As Label
    Friend WithEvents LblEmailText As Label
    Friend WithEvents LblEmail As Label
    Friend WithEvents LblHomePageText As Label
    Friend WithEvents LblHomePage As Label
    Friend WithEvents LblCopyright As Label
    Friend WithEvents BtnConfirm As Button
    Friend WithEvents LblUserManual As Label
    Friend WithEvents PlInfo As Panel
    Friend WithEvents PlCopyright As Panel
    Friend WithEvents PlHomePage As Panel
    Friend WithEvents PlEmail As Panel
    Friend WithEvents PlPhone As Panel
    Friend WithEvents PlVersion As Panel
    Friend WithEvents PlProductName As Panel
    Friend WithEvents PlUserManual As Panel
End Class

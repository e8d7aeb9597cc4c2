<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmLogin
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CtlUserInfo1 = New MIBELIA.CtlUserInfo()
        Me.PlOptions = New System.Windows.Forms.Panel()
        Me.LnkForgot = New System.Windows.Forms.LinkLabel()
        Me.LnkRegister = New System.Windows.Forms.LinkLabel()
        Me.ChkAutoLogin = New System.Windows.Forms.CheckBox()
        Me.ChkRememberPwd = New System.Windows.Forms.CheckBox()
        Me.PlButton = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnLogin = New System.Windows.Forms.Button()
        Me.PlOptions.SuspendLayout()
        Me.PlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtlUserInfo1
        '
        Me.CtlUserInfo1.AutoLogin = False
        Me.CtlUserInfo1.AutoSize = True
        Me.CtlUserInfo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlUserInfo1.Location = New System.Drawing.Point(0, 0)
        Me.CtlUserInfo1.Name = "CtlUserInfo1"
        Me.CtlUserInfo1.Password = ""
        Me.CtlUserInfo1.Password1 = ""
        Me.CtlUserInfo1.RememberPwd = False
        Me.CtlUserInfo1.Size = New System.Drawing.Size(331, 52)
        Me.CtlUserInfo1.TabIndex = 0
        Me.CtlUserInfo1.UserInfo = Nothing
        Me.CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Login
        Me.CtlUserInfo1.Username = ""
        '
        'PlOptions
        '
        Me.PlOptions.Controls.Add(Me.LnkForgot)
        Me.PlOptions.Controls.Add(Me.LnkRegister)
        Me.PlOptions.Controls.Add(Me.ChkAutoLogin)
        Me.PlOptions.Controls.Add(Me.ChkRememberPwd)
        Me.PlOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlOptions.Location = New System.Drawing.Point(0, 52)
        Me.PlOptions.Name = "PlOptions"
        Me.PlOptions.Size = New System.Drawing.Size(331, 48)
        Me.PlOptions.TabIndex = 1
        '
        'ChkRememberPwd
        '
        Me.ChkRememberPwd.AutoSize = True
        Me.ChkRememberPwd.Location = New System.Drawing.Point(6, 4)
        Me.ChkRememberPwd.Name = "ChkRememberPwd"
        Me.ChkRememberPwd.Size = New System.Drawing.Size(72, 16)
        Me.ChkRememberPwd.TabIndex = 0
        Me.ChkRememberPwd.Text = "记住密码"
        Me.ChkRememberPwd.UseVisualStyleBackColor = True
        '
        'ChkAutoLogin
        '
        Me.ChkAutoLogin.AutoSize = True
        Me.ChkAutoLogin.Location = New System.Drawing.Point(6, 26)
        Me.ChkAutoLogin.Name = "ChkAutoLogin"
        Me.ChkAutoLogin.Size = New System.Drawing.Size(72, 16)
        Me.ChkAutoLogin.TabIndex = 1
        Me.ChkAutoLogin.Text = "自动登录"
        Me.ChkAutoLogin.UseVisualStyleBackColor = True
        '
        'LnkRegister
        '
        Me.LnkRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LnkRegister.Location = New System.Drawing.Point(180, 5)
        Me.LnkRegister.Name = "LnkRegister"
        Me.LnkRegister.Size = New System.Drawing.Size(145, 16)
        Me.LnkRegister.TabIndex = 2
        Me.LnkRegister.TabStop = True
        Me.LnkRegister.Text = "注册"
        '
        'LnkForgot
        '
        Me.LnkForgot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LnkForgot.Location = New System.Drawing.Point(180, 27)
        Me.LnkForgot.Name = "LnkForgot"
        Me.LnkForgot.Size = New System.Drawing.Size(145, 16)
        Me.LnkForgot.TabIndex = 3
        Me.LnkForgot.TabStop = True
        Me.LnkForgot.Text = "忘记密码"
        '
        'PlButton
        '
        Me.PlButton.Controls.Add(Me.BtnCancel)
        Me.PlButton.Controls.Add(Me.BtnLogin)
        Me.PlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlButton.Location = New System.Drawing.Point(0, 100)
        Me.PlButton.Name = "PlButton"
        Me.PlButton.Size = New System.Drawing.Size(331, 27)
        Me.PlButton.TabIndex = 2
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(253, 1)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "取消"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnLogin
        '
        Me.BtnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLogin.Location = New System.Drawing.Point(172, 1)
        Me.BtnLogin.Name = "BtnLogin"
        Me.BtnLogin.Size = New System.Drawing.Size(75, 23)
        Me.BtnLogin.TabIndex = 0
        Me.BtnLogin.Text = "登录"
        Me.BtnLogin.UseVisualStyleBackColor = True
        '
        'FrmLogin
        '
        Me.AcceptButton = Me.BtnLogin
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(331, 127)
        Me.Controls.Add(Me.CtlUserInfo1)
        Me.Controls.Add(Me.PlOptions)
        Me.Controls.Add(Me.PlButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DORTELIN-登录"
        Me.PlOptions.ResumeLayout(False)
        Me.PlOptions.PerformLayout()
        Me.PlButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CtlUserInfo1 As CtlUserInfo
    Friend WithEvents PlOptions As Panel
    Friend WithEvents ChkRememberPwd As CheckBox
    Friend WithEvents ChkAutoLogin As CheckBox
    Friend WithEvents LnkRegister As LinkLabel
    Friend WithEvents LnkForgot As LinkLabel
    Friend WithEvents PlButton As Panel
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnLogin As Button
End Class

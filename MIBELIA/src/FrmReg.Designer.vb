<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmReg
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
        Me.PlButton = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnConfirm = New System.Windows.Forms.Button()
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
        Me.CtlUserInfo1.Size = New System.Drawing.Size(277, 136)
        Me.CtlUserInfo1.TabIndex = 1
        Me.CtlUserInfo1.UserInfo = Nothing
        Me.CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Add
        Me.CtlUserInfo1.Username = ""
        '
        'PlButton
        '
        Me.PlButton.Controls.Add(Me.BtnCancel)
        Me.PlButton.Controls.Add(Me.BtnConfirm)
        Me.PlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlButton.Location = New System.Drawing.Point(0, 136)
        Me.PlButton.Name = "PlButton"
        Me.PlButton.Size = New System.Drawing.Size(277, 25)
        Me.PlButton.TabIndex = 10
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(199, 1)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "取消"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnConfirm
        '
        Me.BtnConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnConfirm.Location = New System.Drawing.Point(118, 1)
        Me.BtnConfirm.Name = "BtnConfirm"
        Me.BtnConfirm.Size = New System.Drawing.Size(75, 23)
        Me.BtnConfirm.TabIndex = 0
        Me.BtnConfirm.Text = "确定"
        Me.BtnConfirm.UseVisualStyleBackColor = True
        '
        'FrmReg
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(277, 161)
        Me.Controls.Add(Me.CtlUserInfo1)
        Me.Controls.Add(Me.PlButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmReg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DORTELIN-注册"
        Me.PlButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CtlUserInfo1 As CtlUserInfo
    Friend WithEvents PlButton As Panel
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnConfirm As Button
End Class

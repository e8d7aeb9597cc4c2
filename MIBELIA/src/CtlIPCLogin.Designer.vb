<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtlIPCLogin
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写释放以清理组件列表。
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CTxtUsername = New MireRen.CtlTextBox()
        Me.CTxtPassword = New MireRen.CtlTextBox()
        Me.SuspendLayout()
        '
        'CTxtUsername
        '
        Me.CTxtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtUsername.CaptionL = "用户名"
        Me.CTxtUsername.CaptionLWidth = 60
        Me.CTxtUsername.Location = New System.Drawing.Point(3, 20)
        Me.CTxtUsername.Name = "CTxtUsername"
        Me.CTxtUsername.Size = New System.Drawing.Size(194, 21)
        Me.CTxtUsername.TabIndex = 0
        '
        'CTxtPassword
        '
        Me.CTxtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPassword.CaptionL = "密码"
        Me.CTxtPassword.CaptionLWidth = 60
        Me.CTxtPassword.Location = New System.Drawing.Point(3, 50)
        Me.CTxtPassword.Name = "CTxtPassword"
        Me.CTxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.CTxtPassword.Size = New System.Drawing.Size(194, 21)
        Me.CTxtPassword.TabIndex = 1
        '
        'CtlIPCLogin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.CTxtUsername)
        Me.Controls.Add(Me.CTxtPassword)
        Me.Name = "CtlIPCLogin"
        Me.Size = New System.Drawing.Size(200, 90)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CTxtUsername As MireRen.CtlTextBox
    Friend WithEvents CTxtPassword As MireRen.CtlTextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlUserInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CTxtUsername = New MireRen.CtlTextBox()
        Me.CTxtPassword = New MireRen.CtlTextBox()
        Me.CTxtPassword1 = New MireRen.CtlTextBox()
        Me.PlUsername = New System.Windows.Forms.Panel()
        Me.PlPassword = New System.Windows.Forms.Panel()
        Me.PlPassword1 = New System.Windows.Forms.Panel()
        Me.PlQuestion = New System.Windows.Forms.Panel()
        Me.CTxtQuestion = New MireRen.CtlTextBox()
        Me.PlAnswer = New System.Windows.Forms.Panel()
        Me.CTxtAnswer = New MireRen.CtlTextBox()
        Me.PlUsername.SuspendLayout()
        Me.PlPassword.SuspendLayout()
        Me.PlPassword1.SuspendLayout()
        Me.PlQuestion.SuspendLayout()
        Me.PlAnswer.SuspendLayout()
        Me.SuspendLayout()
        '
        'CTxtUsername
        '
        Me.CTxtUsername.AcceptsReturn = False
        Me.CTxtUsername.AcceptsTab = False
        Me.CTxtUsername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtUsername.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtUsername.CaptionL = "用户名"
        Me.CTxtUsername.CaptionR = "Label2"
        Me.CTxtUsername.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtUsername.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtUsername.CaptionRWidth = 0
        Me.CTxtUsername.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtUsername.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtUsername.CaptionLWidth = 60
        Me.CTxtUsername.Decimals = 2
        Me.CTxtUsername.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtUsername.HighlightFocused = False
        Me.CTxtUsername.IsReadOnly = False
        Me.CTxtUsername.Location = New System.Drawing.Point(3, 3)
        Me.CTxtUsername.MaxLength = 32767
        Me.CTxtUsername.Multiline = False
        Me.CTxtUsername.Name = "CTxtUsername"
        Me.CTxtUsername.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtUsername.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtUsername.SelectionLength = 0
        Me.CTxtUsername.SelectionStart = 0
        Me.CTxtUsername.Size = New System.Drawing.Size(325, 21)
        Me.CTxtUsername.TabIndex = 0
        Me.CTxtUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtUsername.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtUsername.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtUsername.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtUsername.TextFormat = MireRen.ModAppCtl.TextFormatEnum.[Default]
        Me.CTxtUsername.Tooltip = ""
        Me.CTxtUsername.UseSystemPasswordChar = False
        '
        'CTxtPassword
        '
        Me.CTxtPassword.AcceptsReturn = False
        Me.CTxtPassword.AcceptsTab = False
        Me.CTxtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPassword.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPassword.CaptionL = "密码"
        Me.CTxtPassword.CaptionR = "Label2"
        Me.CTxtPassword.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPassword.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPassword.CaptionRWidth = 0
        Me.CTxtPassword.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPassword.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPassword.CaptionLWidth = 60
        Me.CTxtPassword.Decimals = 2
        Me.CTxtPassword.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPassword.HighlightFocused = False
        Me.CTxtPassword.IsReadOnly = False
        Me.CTxtPassword.Location = New System.Drawing.Point(3, 3)
        Me.CTxtPassword.MaxLength = 32767
        Me.CTxtPassword.Multiline = False
        Me.CTxtPassword.Name = "CTxtPassword"
        Me.CTxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.CTxtPassword.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPassword.SelectionLength = 0
        Me.CTxtPassword.SelectionStart = 0
        Me.CTxtPassword.Size = New System.Drawing.Size(325, 21)
        Me.CTxtPassword.TabIndex = 1
        Me.CTxtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPassword.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtPassword.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPassword.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPassword.TextFormat = MireRen.ModAppCtl.TextFormatEnum.[Default]
        Me.CTxtPassword.Tooltip = ""
        Me.CTxtPassword.UseSystemPasswordChar = False
        '
        'CTxtPassword1
        '
        Me.CTxtPassword1.AcceptsReturn = False
        Me.CTxtPassword1.AcceptsTab = False
        Me.CTxtPassword1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPassword1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPassword1.CaptionL = "确认密码"
        Me.CTxtPassword1.CaptionR = "Label2"
        Me.CTxtPassword1.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPassword1.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPassword1.CaptionRWidth = 0
        Me.CTxtPassword1.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPassword1.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPassword1.CaptionLWidth = 60
        Me.CTxtPassword1.Decimals = 2
        Me.CTxtPassword1.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPassword1.HighlightFocused = False
        Me.CTxtPassword1.IsReadOnly = False
        Me.CTxtPassword1.Location = New System.Drawing.Point(3, 3)
        Me.CTxtPassword1.MaxLength = 32767
        Me.CTxtPassword1.Multiline = False
        Me.CTxtPassword1.Name = "CTxtPassword1"
        Me.CTxtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.CTxtPassword1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPassword1.SelectionLength = 0
        Me.CTxtPassword1.SelectionStart = 0
        Me.CTxtPassword1.Size = New System.Drawing.Size(325, 21)
        Me.CTxtPassword1.TabIndex = 2
        Me.CTxtPassword1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPassword1.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtPassword1.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPassword1.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPassword1.TextFormat = MireRen.ModAppCtl.TextFormatEnum.[Default]
        Me.CTxtPassword1.Tooltip = ""
        Me.CTxtPassword1.UseSystemPasswordChar = False
        '
        'PlUsername
        '
        Me.PlUsername.Controls.Add(Me.CTxtUsername)
        Me.PlUsername.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlUsername.Location = New System.Drawing.Point(0, 0)
        Me.PlUsername.Name = "PlUsername"
        Me.PlUsername.Size = New System.Drawing.Size(331, 26)
        Me.PlUsername.TabIndex = 3
        '
        'PlPassword
        '
        Me.PlPassword.Controls.Add(Me.CTxtPassword)
        Me.PlPassword.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPassword.Location = New System.Drawing.Point(0, 26)
        Me.PlPassword.Name = "PlPassword"
        Me.PlPassword.Size = New System.Drawing.Size(331, 26)
        Me.PlPassword.TabIndex = 4
        '
        'PlPassword1
        '
        Me.PlPassword1.Controls.Add(Me.CTxtPassword1)
        Me.PlPassword1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPassword1.Location = New System.Drawing.Point(0, 52)
        Me.PlPassword1.Name = "PlPassword1"
        Me.PlPassword1.Size = New System.Drawing.Size(331, 26)
        Me.PlPassword1.TabIndex = 5
        '
        'PlQuestion
        '
        Me.PlQuestion.Controls.Add(Me.CTxtQuestion)
        Me.PlQuestion.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlQuestion.Location = New System.Drawing.Point(0, 78)
        Me.PlQuestion.Name = "PlQuestion"
        Me.PlQuestion.Size = New System.Drawing.Size(331, 26)
        Me.PlQuestion.TabIndex = 6
        '
        'CTxtQuestion
        '
        Me.CTxtQuestion.AcceptsReturn = False
        Me.CTxtQuestion.AcceptsTab = False
        Me.CTxtQuestion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtQuestion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtQuestion.CaptionL = "密保问题"
        Me.CTxtQuestion.CaptionR = "Label2"
        Me.CTxtQuestion.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtQuestion.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtQuestion.CaptionRWidth = 0
        Me.CTxtQuestion.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtQuestion.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtQuestion.CaptionLWidth = 60
        Me.CTxtQuestion.Decimals = 2
        Me.CTxtQuestion.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtQuestion.HighlightFocused = False
        Me.CTxtQuestion.IsReadOnly = False
        Me.CTxtQuestion.Location = New System.Drawing.Point(3, 3)
        Me.CTxtQuestion.MaxLength = 32767
        Me.CTxtQuestion.Multiline = False
        Me.CTxtQuestion.Name = "CTxtQuestion"
        Me.CTxtQuestion.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtQuestion.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtQuestion.SelectionLength = 0
        Me.CTxtQuestion.SelectionStart = 0
        Me.CTxtQuestion.Size = New System.Drawing.Size(325, 21)
        Me.CTxtQuestion.TabIndex = 2
        Me.CTxtQuestion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtQuestion.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtQuestion.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtQuestion.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtQuestion.TextFormat = MireRen.ModAppCtl.TextFormatEnum.[Default]
        Me.CTxtQuestion.Tooltip = ""
        Me.CTxtQuestion.UseSystemPasswordChar = False
        '
        'PlAnswer
        '
        Me.PlAnswer.Controls.Add(Me.CTxtAnswer)
        Me.PlAnswer.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlAnswer.Location = New System.Drawing.Point(0, 104)
        Me.PlAnswer.Name = "PlAnswer"
        Me.PlAnswer.Size = New System.Drawing.Size(331, 26)
        Me.PlAnswer.TabIndex = 7
        '
        'CTxtAnswer
        '
        Me.CTxtAnswer.AcceptsReturn = False
        Me.CTxtAnswer.AcceptsTab = False
        Me.CTxtAnswer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtAnswer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtAnswer.CaptionL = "密保答案"
        Me.CTxtAnswer.CaptionR = "Label2"
        Me.CTxtAnswer.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAnswer.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAnswer.CaptionRWidth = 0
        Me.CTxtAnswer.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtAnswer.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtAnswer.CaptionLWidth = 60
        Me.CTxtAnswer.Decimals = 2
        Me.CTxtAnswer.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAnswer.HighlightFocused = False
        Me.CTxtAnswer.IsReadOnly = False
        Me.CTxtAnswer.Location = New System.Drawing.Point(3, 3)
        Me.CTxtAnswer.MaxLength = 32767
        Me.CTxtAnswer.Multiline = False
        Me.CTxtAnswer.Name = "CTxtAnswer"
        Me.CTxtAnswer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtAnswer.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtAnswer.SelectionLength = 0
        Me.CTxtAnswer.SelectionStart = 0
        Me.CTxtAnswer.Size = New System.Drawing.Size(325, 21)
        Me.CTxtAnswer.TabIndex = 2
        Me.CTxtAnswer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtAnswer.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtAnswer.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtAnswer.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtAnswer.TextFormat = MireRen.ModAppCtl.TextFormatEnum.[Default]
        Me.CTxtAnswer.Tooltip = ""
        Me.CTxtAnswer.UseSystemPasswordChar = False
        '
        'CtlUserInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.Controls.Add(Me.PlAnswer)
        Me.Controls.Add(Me.PlQuestion)
        Me.Controls.Add(Me.PlPassword1)
        Me.Controls.Add(Me.PlPassword)
        Me.Controls.Add(Me.PlUsername)
        Me.Name = "CtlUserInfo"
        Me.Size = New System.Drawing.Size(331, 154)
        Me.PlUsername.ResumeLayout(False)
        Me.PlPassword.ResumeLayout(False)
        Me.PlPassword1.ResumeLayout(False)
        Me.PlQuestion.ResumeLayout(False)
        Me.PlAnswer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CTxtUsername As MireRen.CtlTextBox
    Friend WithEvents CTxtPassword As MireRen.CtlTextBox
    Friend WithEvents CTxtPassword1 As MireRen.CtlTextBox
    Friend WithEvents PlUsername As System.Windows.Forms.Panel
    Friend WithEvents PlPassword As System.Windows.Forms.Panel
    Friend WithEvents PlPassword1 As System.Windows.Forms.Panel
    Friend WithEvents PlQuestion As System.Windows.Forms.Panel
    Friend WithEvents CTxtQuestion As MireRen.CtlTextBox
    Friend WithEvents PlAnswer As System.Windows.Forms.Panel
    Friend WithEvents CTxtAnswer As MireRen.CtlTextBox
End Class

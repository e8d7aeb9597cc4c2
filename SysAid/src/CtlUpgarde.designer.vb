<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlUpgarde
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
        Me.BtnUpgrade = New System.Windows.Forms.Button()
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.CPbUpgrade = New MireRen.CtlProgressBar()
        Me.CTxtFileName = New MireRen.CtlTextBox()
        Me.LblUpgrade = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtnUpgrade
        '
        Me.BtnUpgrade.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnUpgrade.Location = New System.Drawing.Point(345, 32)
        Me.BtnUpgrade.Name = "BtnUpgrade"
        Me.BtnUpgrade.Size = New System.Drawing.Size(75, 23)
        Me.BtnUpgrade.TabIndex = 5
        Me.BtnUpgrade.Text = "升级"
        Me.BtnUpgrade.UseVisualStyleBackColor = True
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBrowse.Location = New System.Drawing.Point(345, 2)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.BtnBrowse.TabIndex = 6
        Me.BtnBrowse.Text = "浏览"
        Me.BtnBrowse.UseVisualStyleBackColor = True
        '
        'CPbUpgrade
        '
        Me.CPbUpgrade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CPbUpgrade.CaptionL = "升级进度"
        Me.CPbUpgrade.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CPbUpgrade.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CPbUpgrade.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CPbUpgrade.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CPbUpgrade.CaptionLWidth = 60
        Me.CPbUpgrade.CaptionR = "CaptionR"
        Me.CPbUpgrade.CaptionRAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CPbUpgrade.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CPbUpgrade.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CPbUpgrade.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CPbUpgrade.CaptionRWidth = 0
        Me.CPbUpgrade.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CPbUpgrade.HighlightFocused = False
        Me.CPbUpgrade.Location = New System.Drawing.Point(3, 33)
        Me.CPbUpgrade.Maximum = 100
        Me.CPbUpgrade.Minimum = 0
        Me.CPbUpgrade.Name = "CPbUpgrade"
        Me.CPbUpgrade.Size = New System.Drawing.Size(336, 21)
        Me.CPbUpgrade.Step = 10
        Me.CPbUpgrade.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.CPbUpgrade.TabIndex = 8
        Me.CPbUpgrade.Tag1 = Nothing
        Me.CPbUpgrade.Tag2 = Nothing
        Me.CPbUpgrade.Value = 50
        '
        'CTxtFileName
        '
        Me.CTxtFileName.AcceptsReturn = False
        Me.CTxtFileName.AcceptsTab = False
        Me.CTxtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtFileName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtFileName.CaptionL = "文件名"
        Me.CTxtFileName.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtFileName.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtFileName.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFileName.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFileName.CaptionLWidth = 60
        Me.CTxtFileName.CaptionR = "Label2"
        Me.CTxtFileName.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtFileName.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtFileName.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFileName.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFileName.CaptionRWidth = 0
        Me.CTxtFileName.Decimals = CType(2, Short)
        Me.CTxtFileName.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtFileName.HighlightFocused = False
        Me.CTxtFileName.IsReadOnly = True
        Me.CTxtFileName.Location = New System.Drawing.Point(3, 3)
        Me.CTxtFileName.MaxLength = 32767
        Me.CTxtFileName.Multiline = False
        Me.CTxtFileName.Name = "CTxtFileName"
        Me.CTxtFileName.PasswordChar = ChrW(0)
        Me.CTxtFileName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtFileName.SelectedText = ""
        Me.CTxtFileName.SelectionLength = 0
        Me.CTxtFileName.SelectionStart = 0
        Me.CTxtFileName.Separator = False
        Me.CTxtFileName.Size = New System.Drawing.Size(336, 21)
        Me.CTxtFileName.TabIndex = 4
        Me.CTxtFileName.Tag1 = Nothing
        Me.CTxtFileName.Tag2 = Nothing
        Me.CTxtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtFileName.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtFileName.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtFileName.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtFileName.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Null
        Me.CTxtFileName.Tooltip = ""
        Me.CTxtFileName.UseSystemPasswordChar = False
        '
        'LblUpgrade
        '
        Me.LblUpgrade.Location = New System.Drawing.Point(64, 57)
        Me.LblUpgrade.Name = "LblUpgrade"
        Me.LblUpgrade.Size = New System.Drawing.Size(275, 23)
        Me.LblUpgrade.TabIndex = 9
        Me.LblUpgrade.Text = "准备升级"
        '
        'CtlUpgarde
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LblUpgrade)
        Me.Controls.Add(Me.CPbUpgrade)
        Me.Controls.Add(Me.BtnUpgrade)
        Me.Controls.Add(Me.BtnBrowse)
        Me.Controls.Add(Me.CTxtFileName)
        Me.Name = "CtlUpgarde"
        Me.Size = New System.Drawing.Size(423, 150)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnUpgrade As System.Windows.Forms.Button
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents CTxtFileName As MireRen.CtlTextBox
    Friend WithEvents CPbUpgrade As MireRen.CtlProgressBar
    Friend WithEvents LblUpgrade As System.Windows.Forms.Label

End Class

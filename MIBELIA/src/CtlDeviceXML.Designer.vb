<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDeviceXML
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
        Me.GrpDeviceXML = New System.Windows.Forms.GroupBox()
        Me.BtnXML = New System.Windows.Forms.Button()
        Me.CTxtCmd = New MireRen.CtlTextBox()
        Me.CTxtStatusXML = New MireRen.CtlTextBox()
        Me.CTxtOutputXML = New MireRen.CtlTextBox()
        Me.CTxtInputXML = New MireRen.CtlTextBox()
        Me.GrpDeviceXML.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpDeviceXML
        '
        Me.GrpDeviceXML.Controls.Add(Me.BtnXML)
        Me.GrpDeviceXML.Controls.Add(Me.CTxtCmd)
        Me.GrpDeviceXML.Controls.Add(Me.CTxtStatusXML)
        Me.GrpDeviceXML.Controls.Add(Me.CTxtOutputXML)
        Me.GrpDeviceXML.Controls.Add(Me.CTxtInputXML)
        Me.GrpDeviceXML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GrpDeviceXML.Location = New System.Drawing.Point(0, 0)
        Me.GrpDeviceXML.Name = "GrpDeviceXML"
        Me.GrpDeviceXML.Size = New System.Drawing.Size(522, 250)
        Me.GrpDeviceXML.TabIndex = 5
        Me.GrpDeviceXML.TabStop = False
        Me.GrpDeviceXML.Text = "XML透传"
        '
        'BtnXML
        '
        Me.BtnXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnXML.Location = New System.Drawing.Point(431, 216)
        Me.BtnXML.Name = "BtnXML"
        Me.BtnXML.Size = New System.Drawing.Size(75, 23)
        Me.BtnXML.TabIndex = 52
        Me.BtnXML.Text = "XML透传"
        Me.BtnXML.UseVisualStyleBackColor = True
        '
        'CTxtCmd
        '
        Me.CTxtCmd.AcceptsReturn = False
        Me.CTxtCmd.AcceptsTab = False
        Me.CTxtCmd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtCmd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtCmd.CaptionL = "命令"
        Me.CTxtCmd.CaptionR = "Label2"
        Me.CTxtCmd.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtCmd.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtCmd.CaptionRWidth = 0
        Me.CTxtCmd.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtCmd.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtCmd.CaptionLWidth = 60
        Me.CTxtCmd.Decimals = 2
        Me.CTxtCmd.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtCmd.HighlightFocused = False
        Me.CTxtCmd.IsReadOnly = False
        Me.CTxtCmd.Location = New System.Drawing.Point(7, 21)
        Me.CTxtCmd.MaxLength = 32767
        Me.CTxtCmd.Multiline = False
        Me.CTxtCmd.Name = "CTxtCmd"
        Me.CTxtCmd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtCmd.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtCmd.SelectionLength = 0
        Me.CTxtCmd.SelectionStart = 0
        Me.CTxtCmd.Size = New System.Drawing.Size(498, 21)
        Me.CTxtCmd.TabIndex = 1
        Me.CTxtCmd.Text = "GET /ISAPI/System/time"
        Me.CTxtCmd.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtCmd.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtCmd.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtCmd.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtCmd.TextFormat = MireRen.ModAppCtl.TextFormatEnum.General
        Me.CTxtCmd.Tooltip = ""
        Me.CTxtCmd.UseSystemPasswordChar = False
        '
        'CTxtStatusXML
        '
        Me.CTxtStatusXML.AcceptsReturn = False
        Me.CTxtStatusXML.AcceptsTab = False
        Me.CTxtStatusXML.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtStatusXML.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtStatusXML.CaptionL = "状态XML"
        Me.CTxtStatusXML.CaptionR = "Label2"
        Me.CTxtStatusXML.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtStatusXML.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtStatusXML.CaptionRWidth = 0
        Me.CTxtStatusXML.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtStatusXML.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtStatusXML.CaptionLWidth = 60
        Me.CTxtStatusXML.Decimals = 2
        Me.CTxtStatusXML.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtStatusXML.HighlightFocused = False
        Me.CTxtStatusXML.IsReadOnly = False
        Me.CTxtStatusXML.Location = New System.Drawing.Point(6, 160)
        Me.CTxtStatusXML.MaxLength = 32767
        Me.CTxtStatusXML.Multiline = True
        Me.CTxtStatusXML.Name = "CTxtStatusXML"
        Me.CTxtStatusXML.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtStatusXML.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CTxtStatusXML.SelectionLength = 0
        Me.CTxtStatusXML.SelectionStart = 0
        Me.CTxtStatusXML.Size = New System.Drawing.Size(499, 50)
        Me.CTxtStatusXML.TabIndex = 0
        Me.CTxtStatusXML.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtStatusXML.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtStatusXML.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtStatusXML.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtStatusXML.TextFormat = MireRen.ModAppCtl.TextFormatEnum.General
        Me.CTxtStatusXML.Tooltip = ""
        Me.CTxtStatusXML.UseSystemPasswordChar = False
        '
        'CTxtOutputXML
        '
        Me.CTxtOutputXML.AcceptsReturn = False
        Me.CTxtOutputXML.AcceptsTab = False
        Me.CTxtOutputXML.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtOutputXML.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtOutputXML.CaptionL = "输出XML"
        Me.CTxtOutputXML.CaptionR = "Label2"
        Me.CTxtOutputXML.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtOutputXML.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtOutputXML.CaptionRWidth = 0
        Me.CTxtOutputXML.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtOutputXML.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtOutputXML.CaptionLWidth = 60
        Me.CTxtOutputXML.Decimals = 2
        Me.CTxtOutputXML.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtOutputXML.HighlightFocused = False
        Me.CTxtOutputXML.IsReadOnly = False
        Me.CTxtOutputXML.Location = New System.Drawing.Point(7, 104)
        Me.CTxtOutputXML.MaxLength = 32767
        Me.CTxtOutputXML.Multiline = True
        Me.CTxtOutputXML.Name = "CTxtOutputXML"
        Me.CTxtOutputXML.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtOutputXML.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CTxtOutputXML.SelectionLength = 0
        Me.CTxtOutputXML.SelectionStart = 0
        Me.CTxtOutputXML.Size = New System.Drawing.Size(499, 50)
        Me.CTxtOutputXML.TabIndex = 0
        Me.CTxtOutputXML.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtOutputXML.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtOutputXML.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtOutputXML.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtOutputXML.TextFormat = MireRen.ModAppCtl.TextFormatEnum.General
        Me.CTxtOutputXML.Tooltip = ""
        Me.CTxtOutputXML.UseSystemPasswordChar = False
        '
        'CTxtInputXML
        '
        Me.CTxtInputXML.AcceptsReturn = False
        Me.CTxtInputXML.AcceptsTab = False
        Me.CTxtInputXML.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtInputXML.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtInputXML.CaptionL = "输入XML"
        Me.CTxtInputXML.CaptionR = "Label2"
        Me.CTxtInputXML.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtInputXML.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtInputXML.CaptionRWidth = 0
        Me.CTxtInputXML.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtInputXML.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtInputXML.CaptionLWidth = 60
        Me.CTxtInputXML.Decimals = 2
        Me.CTxtInputXML.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtInputXML.HighlightFocused = False
        Me.CTxtInputXML.IsReadOnly = False
        Me.CTxtInputXML.Location = New System.Drawing.Point(7, 48)
        Me.CTxtInputXML.MaxLength = 32767
        Me.CTxtInputXML.Multiline = True
        Me.CTxtInputXML.Name = "CTxtInputXML"
        Me.CTxtInputXML.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtInputXML.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CTxtInputXML.SelectionLength = 0
        Me.CTxtInputXML.SelectionStart = 0
        Me.CTxtInputXML.Size = New System.Drawing.Size(499, 50)
        Me.CTxtInputXML.TabIndex = 0
        Me.CTxtInputXML.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtInputXML.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtInputXML.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtInputXML.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtInputXML.TextFormat = MireRen.ModAppCtl.TextFormatEnum.General
        Me.CTxtInputXML.Tooltip = ""
        Me.CTxtInputXML.UseSystemPasswordChar = False
        '
        'CtlDeviceXML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GrpDeviceXML)
        Me.Name = "CtlDeviceXML"
        Me.Size = New System.Drawing.Size(522, 250)
        Me.GrpDeviceXML.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpDeviceXML As System.Windows.Forms.GroupBox
    Friend WithEvents CTxtStatusXML As MireRen.CtlTextBox
    Friend WithEvents CTxtOutputXML As MireRen.CtlTextBox
    Friend WithEvents CTxtInputXML As MireRen.CtlTextBox
    Friend WithEvents CTxtCmd As MireRen.CtlTextBox
    Private WithEvents BtnXML As Button
End Class

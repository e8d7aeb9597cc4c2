<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDateTimeCPU
    Inherits System.Windows.Forms.UserControl

    'イベントをオーバーライドしてコントロールの一覧をクリーンアップします。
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
        Me.components = New System.ComponentModel.Container()
        Me.LblTime = New System.Windows.Forms.Label()
        Me.LblDate = New System.Windows.Forms.Label()
        Me.LblCPUUsage = New System.Windows.Forms.Label()
        Me.LblCPU = New System.Windows.Forms.Label()
        Me.TmrDateTimeCPU = New System.Windows.Forms.Timer(Me.components)
        Me.LblRAM = New System.Windows.Forms.Label()
        Me.LblRAMUsage = New System.Windows.Forms.Label()
        Me.TtDateTimeCPU = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblSTO = New System.Windows.Forms.Label()
        Me.LblSTOTotal = New System.Windows.Forms.Label()
        Me.LblSTOUsage = New System.Windows.Forms.Label()
        Me.LblRAMTotal = New System.Windows.Forms.Label()
        Me.LblCPUTotal = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LblTime
        '
        Me.LblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTime.Location = New System.Drawing.Point(81, 0)
        Me.LblTime.Name = "lblTime"
        Me.LblTime.Size = New System.Drawing.Size(60, 20)
        Me.LblTime.TabIndex = 0
        Me.LblTime.Text = "23:59:59"
        Me.LblTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblDate
        '
        Me.LblDate.Location = New System.Drawing.Point(11, 0)
        Me.LblDate.Name = "lblDate"
        Me.LblDate.Size = New System.Drawing.Size(70, 20)
        Me.LblDate.TabIndex = 1
        Me.LblDate.Text = "2016-08-06"
        Me.LblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCPUUsage
        '
        Me.LblCPUUsage.BackColor = System.Drawing.SystemColors.Highlight
        Me.LblCPUUsage.Location = New System.Drawing.Point(42, 26)
        Me.LblCPUUsage.Name = "lblCPUUsage"
        Me.LblCPUUsage.Size = New System.Drawing.Size(10, 8)
        Me.LblCPUUsage.TabIndex = 2
        Me.LblCPUUsage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCPU
        '
        Me.LblCPU.Location = New System.Drawing.Point(11, 20)
        Me.LblCPU.Name = "lblCPU"
        Me.LblCPU.Size = New System.Drawing.Size(30, 20)
        Me.LblCPU.TabIndex = 3
        Me.LblCPU.Text = "CPU:"
        Me.LblCPU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TmrDateTimeCPU
        '
        Me.TmrDateTimeCPU.Interval = 1000
        '
        'LblRAM
        '
        Me.LblRAM.Location = New System.Drawing.Point(11, 40)
        Me.LblRAM.Name = "lblRAM"
        Me.LblRAM.Size = New System.Drawing.Size(30, 20)
        Me.LblRAM.TabIndex = 5
        Me.LblRAM.Text = "RAM:"
        Me.LblRAM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblRAMUsage
        '
        Me.LblRAMUsage.BackColor = System.Drawing.SystemColors.Highlight
        Me.LblRAMUsage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblRAMUsage.Location = New System.Drawing.Point(42, 46)
        Me.LblRAMUsage.Name = "lblRAMUsage"
        Me.LblRAMUsage.Size = New System.Drawing.Size(10, 8)
        Me.LblRAMUsage.TabIndex = 4
        Me.LblRAMUsage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblSTO
        '
        Me.LblSTO.Location = New System.Drawing.Point(11, 60)
        Me.LblSTO.Name = "LblSTO"
        Me.LblSTO.Size = New System.Drawing.Size(30, 20)
        Me.LblSTO.TabIndex = 6
        Me.LblSTO.Text = "STO:"
        Me.LblSTO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblSTOTotal
        '
        Me.LblSTOTotal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSTOTotal.BackColor = System.Drawing.Color.Silver
        Me.LblSTOTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSTOTotal.Location = New System.Drawing.Point(41, 65)
        Me.LblSTOTotal.Name = "LblSTOTotal"
        Me.LblSTOTotal.Size = New System.Drawing.Size(98, 10)
        Me.LblSTOTotal.TabIndex = 7
        '
        'LblSTOUsage
        '
        Me.LblSTOUsage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSTOUsage.BackColor = System.Drawing.SystemColors.Highlight
        Me.LblSTOUsage.Location = New System.Drawing.Point(42, 66)
        Me.LblSTOUsage.Name = "LblSTOUsage"
        Me.LblSTOUsage.Size = New System.Drawing.Size(10, 8)
        Me.LblSTOUsage.TabIndex = 8
        '
        'LblRAMTotal
        '
        Me.LblRAMTotal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblRAMTotal.BackColor = System.Drawing.Color.Silver
        Me.LblRAMTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRAMTotal.Location = New System.Drawing.Point(41, 45)
        Me.LblRAMTotal.Name = "LblRAMTotal"
        Me.LblRAMTotal.Size = New System.Drawing.Size(98, 10)
        Me.LblRAMTotal.TabIndex = 9
        '
        'LblCPUTotal
        '
        Me.LblCPUTotal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCPUTotal.BackColor = System.Drawing.Color.Silver
        Me.LblCPUTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCPUTotal.Location = New System.Drawing.Point(41, 25)
        Me.LblCPUTotal.Name = "LblCPUTotal"
        Me.LblCPUTotal.Size = New System.Drawing.Size(98, 10)
        Me.LblCPUTotal.TabIndex = 10
        '
        'CtlDateTimeCPU
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.LblSTOUsage)
        Me.Controls.Add(Me.LblSTOTotal)
        Me.Controls.Add(Me.LblSTO)
        Me.Controls.Add(Me.LblRAM)
        Me.Controls.Add(Me.LblRAMUsage)
        Me.Controls.Add(Me.LblCPU)
        Me.Controls.Add(Me.LblCPUUsage)
        Me.Controls.Add(Me.LblDate)
        Me.Controls.Add(Me.LblTime)
        Me.Controls.Add(Me.LblCPUTotal)
        Me.Controls.Add(Me.LblRAMTotal)
        Me.Name = "CtlDateTimeCPU"
        Me.Size = New System.Drawing.Size(149, 80)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LblTime As System.Windows.Forms.Label
    Friend WithEvents LblDate As System.Windows.Forms.Label
    Friend WithEvents LblCPUUsage As System.Windows.Forms.Label
    Friend WithEvents LblCPU As System.Windows.Forms.Label
    Friend WithEvents TmrDateTimeCPU As System.Windows.Forms.Timer
    Friend WithEvents LblRAM As System.Windows.Forms.Label
    Friend WithEvents LblRAMUsage As System.Windows.Forms.Label
    Friend WithEvents TtDateTimeCPU As System.Windows.Forms.ToolTip
    Friend WithEvents LblSTO As System.Windows.Forms.Label
    Friend WithEvents LblSTOTotal As System.Windows.Forms.Label
    Friend WithEvents LblSTOUsage As System.Windows.Forms.Label
    Friend WithEvents LblRAMTotal As System.Windows.Forms.Label
    Friend WithEvents LblCPUTotal As System.Windows.Forms.Label

End Class

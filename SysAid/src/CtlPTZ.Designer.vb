<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlPTZ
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
        Me.BtnPTZReset = New System.Windows.Forms.Button()
        Me.LblPTZSpeed = New System.Windows.Forms.Label()
        Me.TbPTZSpeed = New System.Windows.Forms.TrackBar()
        Me.BtnPTZDown = New System.Windows.Forms.Button()
        Me.BtnPTZRight = New System.Windows.Forms.Button()
        Me.BtnPTZLeft = New System.Windows.Forms.Button()
        Me.BtnPTZUp = New System.Windows.Forms.Button()
        Me.BtnStepDown = New System.Windows.Forms.Button()
        CType(Me.TbPTZSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnPTZReset
        '
        Me.BtnPTZReset.Location = New System.Drawing.Point(86, 31)
        Me.BtnPTZReset.Name = "BtnPTZReset"
        Me.BtnPTZReset.Size = New System.Drawing.Size(75, 23)
        Me.BtnPTZReset.TabIndex = 13
        Me.BtnPTZReset.Text = "云台复位"
        Me.BtnPTZReset.UseVisualStyleBackColor = True
        '
        'LblPTZSpeed
        '
        Me.LblPTZSpeed.AutoSize = True
        Me.LblPTZSpeed.Location = New System.Drawing.Point(115, 115)
        Me.LblPTZSpeed.Name = "LblPTZSpeed"
        Me.LblPTZSpeed.Size = New System.Drawing.Size(17, 12)
        Me.LblPTZSpeed.TabIndex = 12
        Me.LblPTZSpeed.Text = "50"
        '
        'TbPTZSpeed
        '
        Me.TbPTZSpeed.AutoSize = False
        Me.TbPTZSpeed.Location = New System.Drawing.Point(54, 89)
        Me.TbPTZSpeed.Maximum = 100
        Me.TbPTZSpeed.Name = "TbPTZSpeed"
        Me.TbPTZSpeed.Size = New System.Drawing.Size(139, 23)
        Me.TbPTZSpeed.TabIndex = 11
        Me.TbPTZSpeed.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TbPTZSpeed.Value = 50
        '
        'BtnPTZDown
        '
        Me.BtnPTZDown.Location = New System.Drawing.Point(86, 60)
        Me.BtnPTZDown.Name = "BtnPTZDown"
        Me.BtnPTZDown.Size = New System.Drawing.Size(75, 23)
        Me.BtnPTZDown.TabIndex = 10
        Me.BtnPTZDown.Text = "下"
        Me.BtnPTZDown.UseVisualStyleBackColor = True
        '
        'BtnPTZRight
        '
        Me.BtnPTZRight.Location = New System.Drawing.Point(167, 32)
        Me.BtnPTZRight.Name = "BtnPTZRight"
        Me.BtnPTZRight.Size = New System.Drawing.Size(75, 23)
        Me.BtnPTZRight.TabIndex = 9
        Me.BtnPTZRight.Text = "右"
        Me.BtnPTZRight.UseVisualStyleBackColor = True
        '
        'BtnPTZLeft
        '
        Me.BtnPTZLeft.Location = New System.Drawing.Point(5, 32)
        Me.BtnPTZLeft.Name = "BtnPTZLeft"
        Me.BtnPTZLeft.Size = New System.Drawing.Size(75, 23)
        Me.BtnPTZLeft.TabIndex = 8
        Me.BtnPTZLeft.Text = "左"
        Me.BtnPTZLeft.UseVisualStyleBackColor = True
        '
        'BtnPTZUp
        '
        Me.BtnPTZUp.Location = New System.Drawing.Point(86, 3)
        Me.BtnPTZUp.Name = "BtnPTZUp"
        Me.BtnPTZUp.Size = New System.Drawing.Size(75, 23)
        Me.BtnPTZUp.TabIndex = 7
        Me.BtnPTZUp.Text = "上"
        Me.BtnPTZUp.UseVisualStyleBackColor = True
        '
        'BtnStepDown
        '
        Me.BtnStepDown.Location = New System.Drawing.Point(10, 156)
        Me.BtnStepDown.Name = "BtnStepDown"
        Me.BtnStepDown.Size = New System.Drawing.Size(70, 23)
        Me.BtnStepDown.TabIndex = 107
        Me.BtnStepDown.Text = "降压"
        Me.BtnStepDown.UseVisualStyleBackColor = True
        '
        'CtlPTZ
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnStepDown)
        Me.Controls.Add(Me.BtnPTZReset)
        Me.Controls.Add(Me.LblPTZSpeed)
        Me.Controls.Add(Me.TbPTZSpeed)
        Me.Controls.Add(Me.BtnPTZDown)
        Me.Controls.Add(Me.BtnPTZRight)
        Me.Controls.Add(Me.BtnPTZLeft)
        Me.Controls.Add(Me.BtnPTZUp)
        Me.Name = "CtlPTZ"
        Me.Size = New System.Drawing.Size(400, 261)
        CType(Me.TbPTZSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtnPTZReset As Button
    Friend WithEvents LblPTZSpeed As Label
    Friend WithEvents TbPTZSpeed As TrackBar
    Friend WithEvents BtnPTZDown As Button
    Friend WithEvents BtnPTZRight As Button
    Friend WithEvents BtnPTZLeft As Button
    Friend WithEvents BtnPTZUp As Button
    Friend WithEvents BtnStepDown As Button
End Class

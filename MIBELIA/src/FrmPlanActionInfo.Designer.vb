<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPlanActionInfo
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
        Me.CtlPlanActionInfo1 = New MIBELIA.CtlPlanActionInfo()
        Me.SuspendLayout()
        '
        'CtlPlanActionInfo1
        '
        Me.CtlPlanActionInfo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlPlanActionInfo1.Location = New System.Drawing.Point(0, 0)
        Me.CtlPlanActionInfo1.Name = "CtlPlanActionInfo1"
        Me.CtlPlanActionInfo1.Size = New System.Drawing.Size(400, 190)
        Me.CtlPlanActionInfo1.TabIndex = 0
        '
        'FrmPlanActionInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 190)
        Me.Controls.Add(Me.CtlPlanActionInfo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPlanActionInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "存储计划-设置"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlPlanActionInfo1 As CtlPlanActionInfo
End Class

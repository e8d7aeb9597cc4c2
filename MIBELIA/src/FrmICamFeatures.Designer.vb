<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmICamFeatures
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Me.CtlICamFeatures1 = New MIBELIA.CtlICamFeatures()
        Me.SuspendLayout()
        '
        'CtlICamFeatures1
        '
        Me.CtlICamFeatures1.AutoScroll = True
        Me.CtlICamFeatures1.DeviceInfo = Nothing
        Me.CtlICamFeatures1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlICamFeatures1.IsConnected = False
        Me.CtlICamFeatures1.Location = New System.Drawing.Point(0, 0)
        Me.CtlICamFeatures1.MinimumSize = New System.Drawing.Size(350, 0)
        Me.CtlICamFeatures1.Name = "CtlICamFeatures1"
        Me.CtlICamFeatures1.Size = New System.Drawing.Size(434, 729)
        Me.CtlICamFeatures1.TabIndex = 24
        '
        'FrmICamFeatures
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(434, 729)
        Me.Controls.Add(Me.CtlICamFeatures1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 768)
        Me.Name = "FrmICamFeatures"
        Me.Text = "FrmICamFeatures"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlICamFeatures1 As MIBELIA.CtlICamFeatures
End Class

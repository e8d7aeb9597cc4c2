<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSADPDeviceInfo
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CtlSADPDeviceInfo1 = New MIBELIA.CtlSADPDeviceInfo()
        Me.SuspendLayout()
        '
        'CtlSADPDeviceInfo1
        '
        Me.CtlSADPDeviceInfo1.Location = New System.Drawing.Point(0, 0)
        Me.CtlSADPDeviceInfo1.Name = "CtlSADPDeviceInfo1"
        Me.CtlSADPDeviceInfo1.Size = New System.Drawing.Size(630, 220)
        Me.CtlSADPDeviceInfo1.TabIndex = 0
        '
        'FrmSADPDeviceInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 221)
        Me.Controls.Add(Me.CtlSADPDeviceInfo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSADPDeviceInfo"
        Me.Text = "修改网络参数"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlSADPDeviceInfo1 As CtlSADPDeviceInfo
End Class

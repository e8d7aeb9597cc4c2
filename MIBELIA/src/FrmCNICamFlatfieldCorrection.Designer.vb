<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmCNICamFlatfieldCorrection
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CtlCNICamFlatfieldCorrection1 = New MIBELIA.CtlCNICamFlatfieldCorrection()
        Me.SuspendLayout()
        '
        'CtlCNICamFlatfieldCorrection1
        '
        Me.CtlCNICamFlatfieldCorrection1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CtlCNICamFlatfieldCorrection1.Location = New System.Drawing.Point(2, 0)
        Me.CtlCNICamFlatfieldCorrection1.Name = "CtlCNICamFlatfieldCorrection1"
        Me.CtlCNICamFlatfieldCorrection1.Size = New System.Drawing.Size(800, 400)
        Me.CtlCNICamFlatfieldCorrection1.TabIndex = 0
        '
        'FrmCNICamFlatfieldCorrection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(804, 401)
        Me.Controls.Add(Me.CtlCNICamFlatfieldCorrection1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNICamFlatfieldCorrection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "平场校正"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlCNICamFlatfieldCorrection1 As MIBELIA.CtlCNICamFlatfieldCorrection
End Class

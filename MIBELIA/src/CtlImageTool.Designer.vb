<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlImageTool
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
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PlImageTool = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnRanging = New System.Windows.Forms.Button()
        Me.BtnStitch = New System.Windows.Forms.Button()
        Me.BtnStitchNormal = New System.Windows.Forms.Button()
        Me.CtlImages1 = New MIBELIA.CtlImages()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PlImageTool.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'PlImageTool
        '
        Me.PlImageTool.Controls.Add(Me.Button2)
        Me.PlImageTool.Controls.Add(Me.Button1)
        Me.PlImageTool.Controls.Add(Me.BtnRanging)
        Me.PlImageTool.Controls.Add(Me.BtnStitch)
        Me.PlImageTool.Controls.Add(Me.BtnStitchNormal)
        Me.PlImageTool.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlImageTool.Location = New System.Drawing.Point(0, 335)
        Me.PlImageTool.Name = "PlImageTool"
        Me.PlImageTool.Size = New System.Drawing.Size(622, 35)
        Me.PlImageTool.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(246, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "全景转平面"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtnRanging
        '
        Me.BtnRanging.Location = New System.Drawing.Point(165, 6)
        Me.BtnRanging.Name = "BtnRanging"
        Me.BtnRanging.Size = New System.Drawing.Size(75, 23)
        Me.BtnRanging.TabIndex = 1
        Me.BtnRanging.Text = "测距"
        Me.BtnRanging.UseVisualStyleBackColor = True
        '
        'BtnStitch
        '
        Me.BtnStitch.Location = New System.Drawing.Point(84, 6)
        Me.BtnStitch.Name = "BtnStitch"
        Me.BtnStitch.Size = New System.Drawing.Size(75, 23)
        Me.BtnStitch.TabIndex = 0
        Me.BtnStitch.Text = "全景拼接"
        Me.BtnStitch.UseVisualStyleBackColor = True
        '
        'BtnStitchNormal
        '
        Me.BtnStitchNormal.Location = New System.Drawing.Point(3, 6)
        Me.BtnStitchNormal.Name = "BtnStitchNormal"
        Me.BtnStitchNormal.Size = New System.Drawing.Size(75, 23)
        Me.BtnStitchNormal.TabIndex = 2
        Me.BtnStitchNormal.Text = "普通拼接"
        Me.BtnStitchNormal.UseVisualStyleBackColor = True
        '
        'CtlImages1
        '
        Me.CtlImages1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlImages1.ImageCount = 4
        Me.CtlImages1.Location = New System.Drawing.Point(0, 0)
        Me.CtlImages1.MaxinumImageMode = False
        Me.CtlImages1.Name = "CtlImages1"
        Me.CtlImages1.SelectedImageIndex = 0
        Me.CtlImages1.Size = New System.Drawing.Size(622, 335)
        Me.CtlImages1.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(327, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "识别鱼卵"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CtlImageTool
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.CtlImages1)
        Me.Controls.Add(Me.PlImageTool)
        Me.Name = "CtlImageTool"
        Me.Size = New System.Drawing.Size(622, 370)
        Me.PlImageTool.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CtlImages1 As CtlImages
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents PlImageTool As Panel
    Friend WithEvents BtnStitch As Button
    Friend WithEvents BtnRanging As Button
    Friend WithEvents BtnStitchNormal As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class

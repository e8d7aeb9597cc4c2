<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlAid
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
        Me.TabAid = New System.Windows.Forms.TabControl()
        Me.TpLight = New System.Windows.Forms.TabPage()
        Me.TpColor = New System.Windows.Forms.TabPage()
        Me.TpCapture = New System.Windows.Forms.TabPage()
        Me.TpWiper = New System.Windows.Forms.TabPage()
        Me.TpShot = New System.Windows.Forms.TabPage()
        Me.TpPTZ = New System.Windows.Forms.TabPage()
        Me.TpUpgrade = New System.Windows.Forms.TabPage()
        Me.CtlLight1 = New SysAid.CtlLight()
        Me.CtlColor1 = New SysAid.CtlColor()
        Me.CtlCapture1 = New SysAid.CtlCapture()
        Me.CtlWiper1 = New SysAid.CtlWiper()
        Me.CtlShot1 = New SysAid.CtlShot()
        Me.CtlPTZ1 = New SysAid.CtlPTZ()
        Me.CtlUpgarde1 = New SysAid.CtlUpgarde()
        Me.CtlStatus1 = New SysAid.CtlStatus()
        Me.TabAid.SuspendLayout()
        Me.TpLight.SuspendLayout()
        Me.TpColor.SuspendLayout()
        Me.TpCapture.SuspendLayout()
        Me.TpWiper.SuspendLayout()
        Me.TpShot.SuspendLayout()
        Me.TpPTZ.SuspendLayout()
        Me.TpUpgrade.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabAid
        '
        Me.TabAid.Controls.Add(Me.TpLight)
        Me.TabAid.Controls.Add(Me.TpColor)
        Me.TabAid.Controls.Add(Me.TpCapture)
        Me.TabAid.Controls.Add(Me.TpWiper)
        Me.TabAid.Controls.Add(Me.TpShot)
        Me.TabAid.Controls.Add(Me.TpPTZ)
        Me.TabAid.Controls.Add(Me.TpUpgrade)
        Me.TabAid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabAid.Location = New System.Drawing.Point(0, 0)
        Me.TabAid.Multiline = True
        Me.TabAid.Name = "TabAid"
        Me.TabAid.SelectedIndex = 0
        Me.TabAid.Size = New System.Drawing.Size(424, 219)
        Me.TabAid.TabIndex = 0
        '
        'TpLight
        '
        Me.TpLight.Controls.Add(Me.CtlLight1)
        Me.TpLight.Location = New System.Drawing.Point(4, 22)
        Me.TpLight.Name = "TpLight"
        Me.TpLight.Padding = New System.Windows.Forms.Padding(3)
        Me.TpLight.Size = New System.Drawing.Size(416, 193)
        Me.TpLight.TabIndex = 0
        Me.TpLight.Text = "普通LED"
        Me.TpLight.UseVisualStyleBackColor = True
        '
        'TpColor
        '
        Me.TpColor.Controls.Add(Me.CtlColor1)
        Me.TpColor.Location = New System.Drawing.Point(4, 22)
        Me.TpColor.Name = "TpColor"
        Me.TpColor.Padding = New System.Windows.Forms.Padding(3)
        Me.TpColor.Size = New System.Drawing.Size(416, 227)
        Me.TpColor.TabIndex = 1
        Me.TpColor.Text = "幻彩灯"
        Me.TpColor.UseVisualStyleBackColor = True
        '
        'TpCapture
        '
        Me.TpCapture.Controls.Add(Me.CtlCapture1)
        Me.TpCapture.Location = New System.Drawing.Point(4, 22)
        Me.TpCapture.Name = "TpCapture"
        Me.TpCapture.Size = New System.Drawing.Size(416, 227)
        Me.TpCapture.TabIndex = 2
        Me.TpCapture.Text = "同步抓图"
        Me.TpCapture.UseVisualStyleBackColor = True
        '
        'TpWiper
        '
        Me.TpWiper.Controls.Add(Me.CtlWiper1)
        Me.TpWiper.Location = New System.Drawing.Point(4, 22)
        Me.TpWiper.Name = "TpWiper"
        Me.TpWiper.Size = New System.Drawing.Size(416, 227)
        Me.TpWiper.TabIndex = 3
        Me.TpWiper.Text = "雨刷"
        Me.TpWiper.UseVisualStyleBackColor = True
        '
        'TpShot
        '
        Me.TpShot.Controls.Add(Me.CtlShot1)
        Me.TpShot.Location = New System.Drawing.Point(4, 22)
        Me.TpShot.Name = "TpShot"
        Me.TpShot.Size = New System.Drawing.Size(416, 227)
        Me.TpShot.TabIndex = 4
        Me.TpShot.Text = "镜头"
        Me.TpShot.UseVisualStyleBackColor = True
        '
        'TpPTZ
        '
        Me.TpPTZ.Controls.Add(Me.CtlPTZ1)
        Me.TpPTZ.Location = New System.Drawing.Point(4, 22)
        Me.TpPTZ.Name = "TpPTZ"
        Me.TpPTZ.Size = New System.Drawing.Size(416, 227)
        Me.TpPTZ.TabIndex = 5
        Me.TpPTZ.Text = "云台"
        Me.TpPTZ.UseVisualStyleBackColor = True
        '
        'TpUpgrade
        '
        Me.TpUpgrade.Controls.Add(Me.CtlUpgarde1)
        Me.TpUpgrade.Location = New System.Drawing.Point(4, 22)
        Me.TpUpgrade.Name = "TpUpgrade"
        Me.TpUpgrade.Size = New System.Drawing.Size(416, 227)
        Me.TpUpgrade.TabIndex = 6
        Me.TpUpgrade.Text = "升级"
        Me.TpUpgrade.UseVisualStyleBackColor = True
        '
        'CtlLight1
        '
        Me.CtlLight1.AutoScroll = True
        Me.CtlLight1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlLight1.Location = New System.Drawing.Point(3, 3)
        Me.CtlLight1.Name = "CtlLight1"
        Me.CtlLight1.Size = New System.Drawing.Size(410, 187)
        Me.CtlLight1.TabIndex = 0
        '
        'CtlColor1
        '
        Me.CtlColor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlColor1.Location = New System.Drawing.Point(3, 3)
        Me.CtlColor1.Name = "CtlColor1"
        Me.CtlColor1.Size = New System.Drawing.Size(410, 221)
        Me.CtlColor1.TabIndex = 0
        '
        'CtlCapture1
        '
        Me.CtlCapture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlCapture1.Location = New System.Drawing.Point(0, 0)
        Me.CtlCapture1.Name = "CtlCapture1"
        Me.CtlCapture1.Size = New System.Drawing.Size(416, 227)
        Me.CtlCapture1.TabIndex = 0
        '
        'CtlWiper1
        '
        Me.CtlWiper1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlWiper1.Location = New System.Drawing.Point(0, 0)
        Me.CtlWiper1.Name = "CtlWiper1"
        Me.CtlWiper1.Size = New System.Drawing.Size(416, 227)
        Me.CtlWiper1.TabIndex = 0
        '
        'CtlShot1
        '
        Me.CtlShot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlShot1.Location = New System.Drawing.Point(0, 0)
        Me.CtlShot1.Name = "CtlShot1"
        Me.CtlShot1.Size = New System.Drawing.Size(416, 227)
        Me.CtlShot1.TabIndex = 0
        '
        'CtlPTZ1
        '
        Me.CtlPTZ1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlPTZ1.Location = New System.Drawing.Point(0, 0)
        Me.CtlPTZ1.Name = "CtlPTZ1"
        Me.CtlPTZ1.Size = New System.Drawing.Size(416, 227)
        Me.CtlPTZ1.TabIndex = 0
        '
        'CtlUpgarde1
        '
        Me.CtlUpgarde1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlUpgarde1.Location = New System.Drawing.Point(0, 0)
        Me.CtlUpgarde1.Name = "CtlUpgarde1"
        Me.CtlUpgarde1.Size = New System.Drawing.Size(416, 227)
        Me.CtlUpgarde1.TabIndex = 0
        '
        'CtlStatus1
        '
        Me.CtlStatus1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CtlStatus1.Location = New System.Drawing.Point(0, 219)
        Me.CtlStatus1.Name = "CtlStatus1"
        Me.CtlStatus1.Size = New System.Drawing.Size(424, 249)
        Me.CtlStatus1.TabIndex = 1
        '
        'CtlAid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TabAid)
        Me.Controls.Add(Me.CtlStatus1)
        Me.Name = "CtlAid"
        Me.Size = New System.Drawing.Size(424, 468)
        Me.TabAid.ResumeLayout(False)
        Me.TpLight.ResumeLayout(False)
        Me.TpColor.ResumeLayout(False)
        Me.TpCapture.ResumeLayout(False)
        Me.TpWiper.ResumeLayout(False)
        Me.TpShot.ResumeLayout(False)
        Me.TpPTZ.ResumeLayout(False)
        Me.TpUpgrade.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabAid As TabControl
    Friend WithEvents TpLight As TabPage
    Friend WithEvents CtlLight1 As CtlLight
    Friend WithEvents TpColor As TabPage
    Friend WithEvents CtlColor1 As CtlColor
    Friend WithEvents TpCapture As TabPage
    Friend WithEvents CtlCapture1 As CtlCapture
    Friend WithEvents TpWiper As TabPage
    Friend WithEvents CtlWiper1 As CtlWiper
    Friend WithEvents TpShot As TabPage
    Friend WithEvents CtlShot1 As CtlShot
    Friend WithEvents CtlStatus1 As CtlStatus
    Friend WithEvents TpPTZ As TabPage
    Friend WithEvents CtlPTZ1 As CtlPTZ
    Friend WithEvents TpUpgrade As TabPage
    Friend WithEvents CtlUpgarde1 As CtlUpgarde
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlImageColor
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
        Me.LblBrightness = New System.Windows.Forms.Label()
        Me.TbBrightness = New System.Windows.Forms.TrackBar()
        Me.LblContrast = New System.Windows.Forms.Label()
        Me.TbContrast = New System.Windows.Forms.TrackBar()
        Me.LblSaturation = New System.Windows.Forms.Label()
        Me.TbSaturation = New System.Windows.Forms.TrackBar()
        Me.LblTone = New System.Windows.Forms.Label()
        Me.TbTone = New System.Windows.Forms.TrackBar()
        Me.PlImageColor = New System.Windows.Forms.Panel()
        Me.LblToneDown = New System.Windows.Forms.Label()
        Me.LblToneUp = New System.Windows.Forms.Label()
        Me.LblSaturationDown = New System.Windows.Forms.Label()
        Me.LblSaturationUp = New System.Windows.Forms.Label()
        Me.LblContrastDown = New System.Windows.Forms.Label()
        Me.LblContrastUp = New System.Windows.Forms.Label()
        Me.LblBrightnessDown = New System.Windows.Forms.Label()
        Me.LblBrightnessUp = New System.Windows.Forms.Label()
        Me.LblToneValue = New System.Windows.Forms.Label()
        Me.LblSaturationValue = New System.Windows.Forms.Label()
        Me.LblContrastValue = New System.Windows.Forms.Label()
        Me.LblBrightnessValue = New System.Windows.Forms.Label()
        Me.BtnDefault = New System.Windows.Forms.Button()
        CType(Me.TbBrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbSaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbTone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlImageColor.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblBrightness
        '
        Me.LblBrightness.Location = New System.Drawing.Point(7, 19)
        Me.LblBrightness.Name = "LblBrightness"
        Me.LblBrightness.Size = New System.Drawing.Size(45, 23)
        Me.LblBrightness.TabIndex = 0
        Me.LblBrightness.Text = "亮度"
        Me.LblBrightness.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TbBrightness
        '
        Me.TbBrightness.Location = New System.Drawing.Point(18, 42)
        Me.TbBrightness.Minimum = 1
        Me.TbBrightness.Name = "TbBrightness"
        Me.TbBrightness.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TbBrightness.Size = New System.Drawing.Size(45, 120)
        Me.TbBrightness.TabIndex = 1
        Me.TbBrightness.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TbBrightness.Value = 5
        '
        'LblContrast
        '
        Me.LblContrast.Location = New System.Drawing.Point(68, 19)
        Me.LblContrast.Name = "LblContrast"
        Me.LblContrast.Size = New System.Drawing.Size(45, 23)
        Me.LblContrast.TabIndex = 2
        Me.LblContrast.Text = "对比度"
        Me.LblContrast.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TbContrast
        '
        Me.TbContrast.Location = New System.Drawing.Point(79, 42)
        Me.TbContrast.Minimum = 1
        Me.TbContrast.Name = "TbContrast"
        Me.TbContrast.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TbContrast.Size = New System.Drawing.Size(45, 120)
        Me.TbContrast.TabIndex = 1
        Me.TbContrast.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TbContrast.Value = 5
        '
        'LblSaturation
        '
        Me.LblSaturation.Location = New System.Drawing.Point(7, 162)
        Me.LblSaturation.Name = "LblSaturation"
        Me.LblSaturation.Size = New System.Drawing.Size(45, 23)
        Me.LblSaturation.TabIndex = 0
        Me.LblSaturation.Text = "饱和度"
        Me.LblSaturation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TbSaturation
        '
        Me.TbSaturation.Location = New System.Drawing.Point(18, 185)
        Me.TbSaturation.Minimum = 1
        Me.TbSaturation.Name = "TbSaturation"
        Me.TbSaturation.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TbSaturation.Size = New System.Drawing.Size(45, 120)
        Me.TbSaturation.TabIndex = 1
        Me.TbSaturation.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TbSaturation.Value = 5
        '
        'LblTone
        '
        Me.LblTone.Location = New System.Drawing.Point(68, 162)
        Me.LblTone.Name = "LblTone"
        Me.LblTone.Size = New System.Drawing.Size(45, 23)
        Me.LblTone.TabIndex = 0
        Me.LblTone.Text = "色调"
        Me.LblTone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TbTone
        '
        Me.TbTone.Location = New System.Drawing.Point(79, 185)
        Me.TbTone.Minimum = 1
        Me.TbTone.Name = "TbTone"
        Me.TbTone.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TbTone.Size = New System.Drawing.Size(45, 120)
        Me.TbTone.TabIndex = 1
        Me.TbTone.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TbTone.Value = 5
        '
        'PlImageColor
        '
        Me.PlImageColor.Controls.Add(Me.LblToneDown)
        Me.PlImageColor.Controls.Add(Me.LblToneUp)
        Me.PlImageColor.Controls.Add(Me.LblSaturationDown)
        Me.PlImageColor.Controls.Add(Me.LblSaturationUp)
        Me.PlImageColor.Controls.Add(Me.LblContrastDown)
        Me.PlImageColor.Controls.Add(Me.LblContrastUp)
        Me.PlImageColor.Controls.Add(Me.LblBrightnessDown)
        Me.PlImageColor.Controls.Add(Me.LblBrightnessUp)
        Me.PlImageColor.Controls.Add(Me.LblToneValue)
        Me.PlImageColor.Controls.Add(Me.LblSaturationValue)
        Me.PlImageColor.Controls.Add(Me.LblContrastValue)
        Me.PlImageColor.Controls.Add(Me.LblBrightnessValue)
        Me.PlImageColor.Controls.Add(Me.LblContrast)
        Me.PlImageColor.Controls.Add(Me.LblBrightness)
        Me.PlImageColor.Controls.Add(Me.TbContrast)
        Me.PlImageColor.Controls.Add(Me.LblSaturation)
        Me.PlImageColor.Controls.Add(Me.TbTone)
        Me.PlImageColor.Controls.Add(Me.TbBrightness)
        Me.PlImageColor.Controls.Add(Me.TbSaturation)
        Me.PlImageColor.Controls.Add(Me.LblTone)
        Me.PlImageColor.Location = New System.Drawing.Point(15, 15)
        Me.PlImageColor.Name = "PlImageColor"
        Me.PlImageColor.Size = New System.Drawing.Size(120, 324)
        Me.PlImageColor.TabIndex = 3
        '
        'LblToneDown
        '
        Me.LblToneDown.AutoSize = True
        Me.LblToneDown.Location = New System.Drawing.Point(102, 288)
        Me.LblToneDown.Name = "LblToneDown"
        Me.LblToneDown.Size = New System.Drawing.Size(11, 12)
        Me.LblToneDown.TabIndex = 14
        Me.LblToneDown.Text = "-"
        '
        'LblToneUp
        '
        Me.LblToneUp.AutoSize = True
        Me.LblToneUp.Location = New System.Drawing.Point(102, 194)
        Me.LblToneUp.Name = "LblToneUp"
        Me.LblToneUp.Size = New System.Drawing.Size(11, 12)
        Me.LblToneUp.TabIndex = 13
        Me.LblToneUp.Text = "+"
        '
        'LblSaturationDown
        '
        Me.LblSaturationDown.AutoSize = True
        Me.LblSaturationDown.Location = New System.Drawing.Point(41, 288)
        Me.LblSaturationDown.Name = "LblSaturationDown"
        Me.LblSaturationDown.Size = New System.Drawing.Size(11, 12)
        Me.LblSaturationDown.TabIndex = 12
        Me.LblSaturationDown.Text = "-"
        '
        'LblSaturationUp
        '
        Me.LblSaturationUp.AutoSize = True
        Me.LblSaturationUp.Location = New System.Drawing.Point(41, 194)
        Me.LblSaturationUp.Name = "LblSaturationUp"
        Me.LblSaturationUp.Size = New System.Drawing.Size(11, 12)
        Me.LblSaturationUp.TabIndex = 11
        Me.LblSaturationUp.Text = "+"
        '
        'LblContrastDown
        '
        Me.LblContrastDown.AutoSize = True
        Me.LblContrastDown.Location = New System.Drawing.Point(102, 143)
        Me.LblContrastDown.Name = "LblContrastDown"
        Me.LblContrastDown.Size = New System.Drawing.Size(11, 12)
        Me.LblContrastDown.TabIndex = 10
        Me.LblContrastDown.Text = "-"
        '
        'LblContrastUp
        '
        Me.LblContrastUp.AutoSize = True
        Me.LblContrastUp.Location = New System.Drawing.Point(102, 49)
        Me.LblContrastUp.Name = "LblContrastUp"
        Me.LblContrastUp.Size = New System.Drawing.Size(11, 12)
        Me.LblContrastUp.TabIndex = 9
        Me.LblContrastUp.Text = "+"
        '
        'LblBrightnessDown
        '
        Me.LblBrightnessDown.AutoSize = True
        Me.LblBrightnessDown.Location = New System.Drawing.Point(41, 143)
        Me.LblBrightnessDown.Name = "LblBrightnessDown"
        Me.LblBrightnessDown.Size = New System.Drawing.Size(11, 12)
        Me.LblBrightnessDown.TabIndex = 8
        Me.LblBrightnessDown.Text = "-"
        '
        'LblBrightnessUp
        '
        Me.LblBrightnessUp.AutoSize = True
        Me.LblBrightnessUp.Location = New System.Drawing.Point(41, 49)
        Me.LblBrightnessUp.Name = "LblBrightnessUp"
        Me.LblBrightnessUp.Size = New System.Drawing.Size(11, 12)
        Me.LblBrightnessUp.TabIndex = 7
        Me.LblBrightnessUp.Text = "+"
        '
        'LblToneValue
        '
        Me.LblToneValue.AutoSize = True
        Me.LblToneValue.Location = New System.Drawing.Point(102, 245)
        Me.LblToneValue.Name = "LblToneValue"
        Me.LblToneValue.Size = New System.Drawing.Size(11, 12)
        Me.LblToneValue.TabIndex = 6
        Me.LblToneValue.Text = "5"
        '
        'LblSaturationValue
        '
        Me.LblSaturationValue.AutoSize = True
        Me.LblSaturationValue.Location = New System.Drawing.Point(41, 245)
        Me.LblSaturationValue.Name = "LblSaturationValue"
        Me.LblSaturationValue.Size = New System.Drawing.Size(11, 12)
        Me.LblSaturationValue.TabIndex = 5
        Me.LblSaturationValue.Text = "5"
        '
        'LblContrastValue
        '
        Me.LblContrastValue.AutoSize = True
        Me.LblContrastValue.Location = New System.Drawing.Point(102, 101)
        Me.LblContrastValue.Name = "LblContrastValue"
        Me.LblContrastValue.Size = New System.Drawing.Size(11, 12)
        Me.LblContrastValue.TabIndex = 4
        Me.LblContrastValue.Text = "5"
        '
        'LblBrightnessValue
        '
        Me.LblBrightnessValue.AutoSize = True
        Me.LblBrightnessValue.Location = New System.Drawing.Point(41, 101)
        Me.LblBrightnessValue.Name = "LblBrightnessValue"
        Me.LblBrightnessValue.Size = New System.Drawing.Size(11, 12)
        Me.LblBrightnessValue.TabIndex = 3
        Me.LblBrightnessValue.Text = "5"
        '
        'BtnDefault
        '
        Me.BtnDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDefault.Location = New System.Drawing.Point(38, 345)
        Me.BtnDefault.Name = "BtnDefault"
        Me.BtnDefault.Size = New System.Drawing.Size(75, 23)
        Me.BtnDefault.TabIndex = 4
        Me.BtnDefault.Text = "恢复默认"
        Me.BtnDefault.UseVisualStyleBackColor = True
        '
        'CtlImageColor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnDefault)
        Me.Controls.Add(Me.PlImageColor)
        Me.Name = "CtlImageColor"
        Me.Size = New System.Drawing.Size(150, 380)
        CType(Me.TbBrightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbSaturation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbTone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlImageColor.ResumeLayout(False)
        Me.PlImageColor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblBrightness As System.Windows.Forms.Label
    Friend WithEvents TbBrightness As System.Windows.Forms.TrackBar
    Friend WithEvents LblContrast As System.Windows.Forms.Label
    Friend WithEvents TbContrast As System.Windows.Forms.TrackBar
    Friend WithEvents LblSaturation As System.Windows.Forms.Label
    Friend WithEvents TbSaturation As System.Windows.Forms.TrackBar
    Friend WithEvents LblTone As System.Windows.Forms.Label
    Friend WithEvents TbTone As System.Windows.Forms.TrackBar
    Friend WithEvents PlImageColor As System.Windows.Forms.Panel
    Friend WithEvents LblToneValue As System.Windows.Forms.Label
    Friend WithEvents LblSaturationValue As System.Windows.Forms.Label
    Friend WithEvents LblContrastValue As System.Windows.Forms.Label
    Friend WithEvents LblBrightnessValue As System.Windows.Forms.Label
    Friend WithEvents BtnDefault As System.Windows.Forms.Button
    Friend WithEvents LblContrastDown As System.Windows.Forms.Label
    Friend WithEvents LblContrastUp As System.Windows.Forms.Label
    Friend WithEvents LblBrightnessDown As System.Windows.Forms.Label
    Friend WithEvents LblBrightnessUp As System.Windows.Forms.Label
    Friend WithEvents LblToneDown As System.Windows.Forms.Label
    Friend WithEvents LblToneUp As System.Windows.Forms.Label
    Friend WithEvents LblSaturationDown As System.Windows.Forms.Label
    Friend WithEvents LblSaturationUp As System.Windows.Forms.Label

End Class

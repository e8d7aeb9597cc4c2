<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtlCNICamFlatfieldCorrection
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写释放以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                FreeFields()
                If components IsNot Nothing Then
                    components.Dispose()
                End If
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
        Me.GrpDark = New System.Windows.Forms.GroupBox()
        Me.PicDark = New System.Windows.Forms.PictureBox()
        Me.BtnDark = New System.Windows.Forms.Button()
        Me.GrpLight = New System.Windows.Forms.GroupBox()
        Me.PicLight = New System.Windows.Forms.PictureBox()
        Me.BtnLight = New System.Windows.Forms.Button()
        Me.GrpRefRegion = New System.Windows.Forms.GroupBox()
        Me.GrpActRegion = New System.Windows.Forms.GroupBox()
        Me.LblRefLeft = New System.Windows.Forms.Label()
        Me.NudRefLeft = New System.Windows.Forms.NumericUpDown()
        Me.LblRefTop = New System.Windows.Forms.Label()
        Me.NudRefTop = New System.Windows.Forms.NumericUpDown()
        Me.LblRefWidth = New System.Windows.Forms.Label()
        Me.NudRefWidth = New System.Windows.Forms.NumericUpDown()
        Me.LblRefHeight = New System.Windows.Forms.Label()
        Me.NudRefHeight = New System.Windows.Forms.NumericUpDown()
        Me.LblActLeft = New System.Windows.Forms.Label()
        Me.NudActLeft = New System.Windows.Forms.NumericUpDown()
        Me.LblActTop = New System.Windows.Forms.Label()
        Me.NudActTop = New System.Windows.Forms.NumericUpDown()
        Me.LblActWidth = New System.Windows.Forms.Label()
        Me.NudActWidth = New System.Windows.Forms.NumericUpDown()
        Me.LblActHeight = New System.Windows.Forms.Label()
        Me.NudActHeight = New System.Windows.Forms.NumericUpDown()
        Me.BtnApply = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnLoad = New System.Windows.Forms.Button()
        Me.LblResult = New System.Windows.Forms.Label()
        CType(Me.PicDark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudRefLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudRefTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudRefWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudRefHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudActLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudActTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudActWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudActHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpDark
        '
        Me.GrpDark.Controls.Add(Me.PicDark)
        Me.GrpDark.Controls.Add(Me.BtnDark)
        Me.GrpDark.Location = New System.Drawing.Point(4, 4)
        Me.GrpDark.Name = "GrpDark"
        Me.GrpDark.Size = New System.Drawing.Size(392, 270)
        Me.GrpDark.TabIndex = 0
        Me.GrpDark.TabStop = False
        Me.GrpDark.Text = "暗场"
        '
        'PicDark
        '
        Me.PicDark.BackColor = System.Drawing.Color.Black
        Me.PicDark.Location = New System.Drawing.Point(6, 18)
        Me.PicDark.Name = "PicDark"
        Me.PicDark.Size = New System.Drawing.Size(380, 214)
        Me.PicDark.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicDark.TabIndex = 0
        Me.PicDark.TabStop = False
        '
        'BtnDark
        '
        Me.BtnDark.Location = New System.Drawing.Point(6, 238)
        Me.BtnDark.Name = "BtnDark"
        Me.BtnDark.Size = New System.Drawing.Size(380, 25)
        Me.BtnDark.TabIndex = 1
        Me.BtnDark.Text = "采集暗场"
        Me.BtnDark.UseVisualStyleBackColor = True
        '
        'GrpLight
        '
        Me.GrpLight.Controls.Add(Me.PicLight)
        Me.GrpLight.Controls.Add(Me.BtnLight)
        Me.GrpLight.Location = New System.Drawing.Point(404, 4)
        Me.GrpLight.Name = "GrpLight"
        Me.GrpLight.Size = New System.Drawing.Size(392, 270)
        Me.GrpLight.TabIndex = 1
        Me.GrpLight.TabStop = False
        Me.GrpLight.Text = "明场"
        '
        'PicLight
        '
        Me.PicLight.BackColor = System.Drawing.Color.Black
        Me.PicLight.Location = New System.Drawing.Point(6, 18)
        Me.PicLight.Name = "PicLight"
        Me.PicLight.Size = New System.Drawing.Size(380, 214)
        Me.PicLight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicLight.TabIndex = 0
        Me.PicLight.TabStop = False
        '
        'BtnLight
        '
        Me.BtnLight.Location = New System.Drawing.Point(6, 238)
        Me.BtnLight.Name = "BtnLight"
        Me.BtnLight.Size = New System.Drawing.Size(380, 25)
        Me.BtnLight.TabIndex = 1
        Me.BtnLight.Text = "采集明场"
        Me.BtnLight.UseVisualStyleBackColor = True
        '
        'GrpRefRegion
        '
        Me.GrpRefRegion.Controls.Add(Me.LblRefLeft)
        Me.GrpRefRegion.Controls.Add(Me.NudRefLeft)
        Me.GrpRefRegion.Controls.Add(Me.LblRefTop)
        Me.GrpRefRegion.Controls.Add(Me.NudRefTop)
        Me.GrpRefRegion.Controls.Add(Me.LblRefWidth)
        Me.GrpRefRegion.Controls.Add(Me.NudRefWidth)
        Me.GrpRefRegion.Controls.Add(Me.LblRefHeight)
        Me.GrpRefRegion.Controls.Add(Me.NudRefHeight)
        Me.GrpRefRegion.Location = New System.Drawing.Point(4, 278)
        Me.GrpRefRegion.Name = "GrpRefRegion"
        Me.GrpRefRegion.Size = New System.Drawing.Size(196, 118)
        Me.GrpRefRegion.TabIndex = 2
        Me.GrpRefRegion.TabStop = False
        Me.GrpRefRegion.Text = "参考区域"
        '
        'LblRefLeft
        '
        Me.LblRefLeft.Location = New System.Drawing.Point(6, 20)
        Me.LblRefLeft.Name = "LblRefLeft"
        Me.LblRefLeft.Size = New System.Drawing.Size(80, 18)
        Me.LblRefLeft.TabIndex = 0
        Me.LblRefLeft.Text = "左"
        Me.LblRefLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudRefLeft
        '
        Me.NudRefLeft.Location = New System.Drawing.Point(90, 18)
        Me.NudRefLeft.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudRefLeft.Name = "NudRefLeft"
        Me.NudRefLeft.Size = New System.Drawing.Size(96, 21)
        Me.NudRefLeft.TabIndex = 1
        '
        'LblRefTop
        '
        Me.LblRefTop.Location = New System.Drawing.Point(6, 44)
        Me.LblRefTop.Name = "LblRefTop"
        Me.LblRefTop.Size = New System.Drawing.Size(80, 18)
        Me.LblRefTop.TabIndex = 2
        Me.LblRefTop.Text = "上"
        Me.LblRefTop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudRefTop
        '
        Me.NudRefTop.Location = New System.Drawing.Point(90, 42)
        Me.NudRefTop.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudRefTop.Name = "NudRefTop"
        Me.NudRefTop.Size = New System.Drawing.Size(96, 21)
        Me.NudRefTop.TabIndex = 3
        '
        'LblRefWidth
        '
        Me.LblRefWidth.Location = New System.Drawing.Point(6, 68)
        Me.LblRefWidth.Name = "LblRefWidth"
        Me.LblRefWidth.Size = New System.Drawing.Size(80, 18)
        Me.LblRefWidth.TabIndex = 4
        Me.LblRefWidth.Text = "宽"
        Me.LblRefWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudRefWidth
        '
        Me.NudRefWidth.Location = New System.Drawing.Point(90, 66)
        Me.NudRefWidth.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudRefWidth.Name = "NudRefWidth"
        Me.NudRefWidth.Size = New System.Drawing.Size(96, 21)
        Me.NudRefWidth.TabIndex = 5
        '
        'LblRefHeight
        '
        Me.LblRefHeight.Location = New System.Drawing.Point(6, 92)
        Me.LblRefHeight.Name = "LblRefHeight"
        Me.LblRefHeight.Size = New System.Drawing.Size(80, 18)
        Me.LblRefHeight.TabIndex = 6
        Me.LblRefHeight.Text = "高"
        Me.LblRefHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudRefHeight
        '
        Me.NudRefHeight.Location = New System.Drawing.Point(90, 90)
        Me.NudRefHeight.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudRefHeight.Name = "NudRefHeight"
        Me.NudRefHeight.Size = New System.Drawing.Size(96, 21)
        Me.NudRefHeight.TabIndex = 7
        '
        'GrpActRegion
        '
        Me.GrpActRegion.Controls.Add(Me.LblActLeft)
        Me.GrpActRegion.Controls.Add(Me.NudActLeft)
        Me.GrpActRegion.Controls.Add(Me.LblActTop)
        Me.GrpActRegion.Controls.Add(Me.NudActTop)
        Me.GrpActRegion.Controls.Add(Me.LblActWidth)
        Me.GrpActRegion.Controls.Add(Me.NudActWidth)
        Me.GrpActRegion.Controls.Add(Me.LblActHeight)
        Me.GrpActRegion.Controls.Add(Me.NudActHeight)
        Me.GrpActRegion.Location = New System.Drawing.Point(204, 278)
        Me.GrpActRegion.Name = "GrpActRegion"
        Me.GrpActRegion.Size = New System.Drawing.Size(196, 118)
        Me.GrpActRegion.TabIndex = 3
        Me.GrpActRegion.TabStop = False
        Me.GrpActRegion.Text = "校正区域"
        '
        'LblActLeft
        '
        Me.LblActLeft.Location = New System.Drawing.Point(6, 20)
        Me.LblActLeft.Name = "LblActLeft"
        Me.LblActLeft.Size = New System.Drawing.Size(80, 18)
        Me.LblActLeft.TabIndex = 0
        Me.LblActLeft.Text = "左"
        Me.LblActLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudActLeft
        '
        Me.NudActLeft.Location = New System.Drawing.Point(90, 18)
        Me.NudActLeft.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudActLeft.Name = "NudActLeft"
        Me.NudActLeft.Size = New System.Drawing.Size(96, 21)
        Me.NudActLeft.TabIndex = 1
        '
        'LblActTop
        '
        Me.LblActTop.Location = New System.Drawing.Point(6, 44)
        Me.LblActTop.Name = "LblActTop"
        Me.LblActTop.Size = New System.Drawing.Size(80, 18)
        Me.LblActTop.TabIndex = 2
        Me.LblActTop.Text = "上"
        Me.LblActTop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudActTop
        '
        Me.NudActTop.Location = New System.Drawing.Point(90, 42)
        Me.NudActTop.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudActTop.Name = "NudActTop"
        Me.NudActTop.Size = New System.Drawing.Size(96, 21)
        Me.NudActTop.TabIndex = 3
        '
        'LblActWidth
        '
        Me.LblActWidth.Location = New System.Drawing.Point(6, 68)
        Me.LblActWidth.Name = "LblActWidth"
        Me.LblActWidth.Size = New System.Drawing.Size(80, 18)
        Me.LblActWidth.TabIndex = 4
        Me.LblActWidth.Text = "宽"
        Me.LblActWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudActWidth
        '
        Me.NudActWidth.Location = New System.Drawing.Point(90, 66)
        Me.NudActWidth.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudActWidth.Name = "NudActWidth"
        Me.NudActWidth.Size = New System.Drawing.Size(96, 21)
        Me.NudActWidth.TabIndex = 5
        '
        'LblActHeight
        '
        Me.LblActHeight.Location = New System.Drawing.Point(6, 92)
        Me.LblActHeight.Name = "LblActHeight"
        Me.LblActHeight.Size = New System.Drawing.Size(80, 18)
        Me.LblActHeight.TabIndex = 6
        Me.LblActHeight.Text = "高"
        Me.LblActHeight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudActHeight
        '
        Me.NudActHeight.Location = New System.Drawing.Point(90, 90)
        Me.NudActHeight.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudActHeight.Name = "NudActHeight"
        Me.NudActHeight.Size = New System.Drawing.Size(96, 21)
        Me.NudActHeight.TabIndex = 7
        '
        'BtnApply
        '
        Me.BtnApply.Location = New System.Drawing.Point(410, 284)
        Me.BtnApply.Name = "BtnApply"
        Me.BtnApply.Size = New System.Drawing.Size(120, 25)
        Me.BtnApply.TabIndex = 4
        Me.BtnApply.Text = "应用"
        Me.BtnApply.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(410, 315)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(120, 25)
        Me.BtnSave.TabIndex = 5
        Me.BtnSave.Text = "保存到文件"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnLoad
        '
        Me.BtnLoad.Location = New System.Drawing.Point(410, 346)
        Me.BtnLoad.Name = "BtnLoad"
        Me.BtnLoad.Size = New System.Drawing.Size(120, 25)
        Me.BtnLoad.TabIndex = 6
        Me.BtnLoad.Text = "从文件加载"
        Me.BtnLoad.UseVisualStyleBackColor = True
        '
        'LblResult
        '
        Me.LblResult.Location = New System.Drawing.Point(540, 284)
        Me.LblResult.Name = "LblResult"
        Me.LblResult.Size = New System.Drawing.Size(254, 108)
        Me.LblResult.TabIndex = 7
        '
        'CtlCNICamFlatfieldCorrection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.GrpDark)
        Me.Controls.Add(Me.GrpLight)
        Me.Controls.Add(Me.GrpRefRegion)
        Me.Controls.Add(Me.GrpActRegion)
        Me.Controls.Add(Me.BtnApply)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnLoad)
        Me.Controls.Add(Me.LblResult)
        Me.Name = "CtlCNICamFlatfieldCorrection"
        Me.Size = New System.Drawing.Size(800, 400)
        CType(Me.PicDark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudRefLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudRefTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudRefWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudRefHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudActLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudActTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudActWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudActHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GrpDark As System.Windows.Forms.GroupBox
    Friend WithEvents PicDark As System.Windows.Forms.PictureBox
    Friend WithEvents BtnDark As System.Windows.Forms.Button
    Friend WithEvents GrpLight As System.Windows.Forms.GroupBox
    Friend WithEvents PicLight As System.Windows.Forms.PictureBox
    Friend WithEvents BtnLight As System.Windows.Forms.Button
    Friend WithEvents GrpRefRegion As System.Windows.Forms.GroupBox
    Friend WithEvents GrpActRegion As System.Windows.Forms.GroupBox
    Friend WithEvents LblRefLeft As System.Windows.Forms.Label
    Friend WithEvents NudRefLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblRefTop As System.Windows.Forms.Label
    Friend WithEvents NudRefTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblRefWidth As System.Windows.Forms.Label
    Friend WithEvents NudRefWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblRefHeight As System.Windows.Forms.Label
    Friend WithEvents NudRefHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblActLeft As System.Windows.Forms.Label
    Friend WithEvents NudActLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblActTop As System.Windows.Forms.Label
    Friend WithEvents NudActTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblActWidth As System.Windows.Forms.Label
    Friend WithEvents NudActWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblActHeight As System.Windows.Forms.Label
    Friend WithEvents NudActHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtnApply As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnLoad As System.Windows.Forms.Button
    Friend WithEvents LblResult As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlWiper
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
        Me.BtnSetUp = New System.Windows.Forms.Button()
        Me.BtnGetDeviceInfo = New System.Windows.Forms.Button()
        Me.PlTimeControl = New System.Windows.Forms.Panel()
        Me.CSTxtWiperTimeH = New MireRen.CtlScrollTextBox()
        Me.CSTxtWiperTimeM = New MireRen.CtlScrollTextBox()
        Me.CCboWiperTimes = New MireRen.CtlComboBox()
        Me.BtnWiperStop = New System.Windows.Forms.Button()
        Me.CCboWiperMode = New MireRen.CtlComboBox()
        Me.TmrWiper = New System.Windows.Forms.Timer(Me.components)
        Me.PlTimeControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSetUp
        '
        Me.BtnSetUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSetUp.Location = New System.Drawing.Point(424, 157)
        Me.BtnSetUp.Name = "BtnSetUp"
        Me.BtnSetUp.Size = New System.Drawing.Size(75, 23)
        Me.BtnSetUp.TabIndex = 103
        Me.BtnSetUp.Text = "设置"
        Me.BtnSetUp.UseVisualStyleBackColor = True
        '
        'BtnGetDeviceInfo
        '
        Me.BtnGetDeviceInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnGetDeviceInfo.Location = New System.Drawing.Point(424, 184)
        Me.BtnGetDeviceInfo.Name = "BtnGetDeviceInfo"
        Me.BtnGetDeviceInfo.Size = New System.Drawing.Size(75, 23)
        Me.BtnGetDeviceInfo.TabIndex = 104
        Me.BtnGetDeviceInfo.Text = "获取"
        Me.BtnGetDeviceInfo.UseVisualStyleBackColor = True
        '
        'PlTimeControl
        '
        Me.PlTimeControl.Controls.Add(Me.CSTxtWiperTimeH)
        Me.PlTimeControl.Controls.Add(Me.CSTxtWiperTimeM)
        Me.PlTimeControl.Controls.Add(Me.CCboWiperTimes)
        Me.PlTimeControl.Location = New System.Drawing.Point(3, 29)
        Me.PlTimeControl.Name = "PlTimeControl"
        Me.PlTimeControl.Size = New System.Drawing.Size(225, 48)
        Me.PlTimeControl.TabIndex = 105
        '
        'CSTxtWiperTimeH
        '
        Me.CSTxtWiperTimeH.AllowInput = True
        Me.CSTxtWiperTimeH.CaptionL = "参数设置"
        Me.CSTxtWiperTimeH.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtWiperTimeH.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtWiperTimeH.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtWiperTimeH.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtWiperTimeH.CaptionLWidth = 60
        Me.CSTxtWiperTimeH.CaptionR = "LUX"
        Me.CSTxtWiperTimeH.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtWiperTimeH.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtWiperTimeH.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtWiperTimeH.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtWiperTimeH.CaptionRWidth = 0
        Me.CSTxtWiperTimeH.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtWiperTimeH.HighlightFocused = False
        Me.CSTxtWiperTimeH.IsReadOnly = False
        Me.CSTxtWiperTimeH.Location = New System.Drawing.Point(0, 0)
        Me.CSTxtWiperTimeH.Maximum = CType(999, Long)
        Me.CSTxtWiperTimeH.Minimum = CType(0, Long)
        Me.CSTxtWiperTimeH.Name = "CSTxtWiperTimeH"
        Me.CSTxtWiperTimeH.Size = New System.Drawing.Size(120, 21)
        Me.CSTxtWiperTimeH.TabIndex = 64
        Me.CSTxtWiperTimeH.Tag1 = Nothing
        Me.CSTxtWiperTimeH.Tag2 = Nothing
        Me.CSTxtWiperTimeH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtWiperTimeH.Value = CType(0, Long)
        Me.CSTxtWiperTimeH.VScrollBarWidth = 20
        '
        'CSTxtWiperTimeM
        '
        Me.CSTxtWiperTimeM.AllowInput = True
        Me.CSTxtWiperTimeM.CaptionL = ":"
        Me.CSTxtWiperTimeM.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtWiperTimeM.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtWiperTimeM.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtWiperTimeM.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtWiperTimeM.CaptionLWidth = 15
        Me.CSTxtWiperTimeM.CaptionR = "LUX"
        Me.CSTxtWiperTimeM.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtWiperTimeM.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtWiperTimeM.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtWiperTimeM.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtWiperTimeM.CaptionRWidth = 0
        Me.CSTxtWiperTimeM.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtWiperTimeM.HighlightFocused = False
        Me.CSTxtWiperTimeM.IsReadOnly = False
        Me.CSTxtWiperTimeM.Location = New System.Drawing.Point(127, 0)
        Me.CSTxtWiperTimeM.Maximum = CType(59, Long)
        Me.CSTxtWiperTimeM.Minimum = CType(0, Long)
        Me.CSTxtWiperTimeM.Name = "CSTxtWiperTimeM"
        Me.CSTxtWiperTimeM.Size = New System.Drawing.Size(75, 21)
        Me.CSTxtWiperTimeM.TabIndex = 65
        Me.CSTxtWiperTimeM.Tag1 = Nothing
        Me.CSTxtWiperTimeM.Tag2 = Nothing
        Me.CSTxtWiperTimeM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtWiperTimeM.Value = CType(0, Long)
        Me.CSTxtWiperTimeM.VScrollBarWidth = 20
        '
        'CCboWiperTimes
        '
        Me.CCboWiperTimes.CaptionL = "次数"
        Me.CCboWiperTimes.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboWiperTimes.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboWiperTimes.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboWiperTimes.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboWiperTimes.CaptionLWidth = 60
        Me.CCboWiperTimes.CaptionR = "Label2"
        Me.CCboWiperTimes.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboWiperTimes.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboWiperTimes.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboWiperTimes.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboWiperTimes.CaptionRWidth = 0
        Me.CCboWiperTimes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboWiperTimes.DropDownHeight = 106
        Me.CCboWiperTimes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboWiperTimes.DropDownWidth = 60
        Me.CCboWiperTimes.DroppedDown = False
        Me.CCboWiperTimes.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboWiperTimes.HighlightFocused = False
        Me.CCboWiperTimes.IsReadOnly = False
        Me.CCboWiperTimes.ItemHeight = 12
        Me.CCboWiperTimes.Location = New System.Drawing.Point(0, 28)
        Me.CCboWiperTimes.MaxDropDownItems = 8
        Me.CCboWiperTimes.Name = "CCboWiperTimes"
        Me.CCboWiperTimes.SelectedIndex = -1
        Me.CCboWiperTimes.SelectedItem = Nothing
        Me.CCboWiperTimes.SelectedText = Nothing
        Me.CCboWiperTimes.SelectedValue = ""
        Me.CCboWiperTimes.Size = New System.Drawing.Size(120, 20)
        Me.CCboWiperTimes.TabIndex = 61
        Me.CCboWiperTimes.Tag1 = Nothing
        Me.CCboWiperTimes.Tag2 = Nothing
        '
        'BtnWiperStop
        '
        Me.BtnWiperStop.Location = New System.Drawing.Point(158, 2)
        Me.BtnWiperStop.Name = "BtnWiperStop"
        Me.BtnWiperStop.Size = New System.Drawing.Size(70, 23)
        Me.BtnWiperStop.TabIndex = 106
        Me.BtnWiperStop.Text = "停止"
        Me.BtnWiperStop.UseVisualStyleBackColor = True
        '
        'CCboWiperMode
        '
        Me.CCboWiperMode.BackColor = System.Drawing.SystemColors.Control
        Me.CCboWiperMode.CaptionL = "控制方式"
        Me.CCboWiperMode.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboWiperMode.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboWiperMode.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboWiperMode.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboWiperMode.CaptionLWidth = 60
        Me.CCboWiperMode.CaptionR = "CaptionR"
        Me.CCboWiperMode.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboWiperMode.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboWiperMode.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboWiperMode.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboWiperMode.CaptionRWidth = 0
        Me.CCboWiperMode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboWiperMode.DropDownHeight = 106
        Me.CCboWiperMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboWiperMode.DropDownWidth = 89
        Me.CCboWiperMode.DroppedDown = False
        Me.CCboWiperMode.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboWiperMode.HighlightFocused = False
        Me.CCboWiperMode.IsReadOnly = False
        Me.CCboWiperMode.ItemHeight = 12
        Me.CCboWiperMode.Location = New System.Drawing.Point(3, 3)
        Me.CCboWiperMode.MaxDropDownItems = 8
        Me.CCboWiperMode.Name = "CCboWiperMode"
        Me.CCboWiperMode.SelectedIndex = -1
        Me.CCboWiperMode.SelectedItem = Nothing
        Me.CCboWiperMode.SelectedText = Nothing
        Me.CCboWiperMode.SelectedValue = ""
        Me.CCboWiperMode.Size = New System.Drawing.Size(149, 20)
        Me.CCboWiperMode.TabIndex = 67
        Me.CCboWiperMode.Tag1 = Nothing
        Me.CCboWiperMode.Tag2 = Nothing
        '
        'TmrWiper
        '
        Me.TmrWiper.Interval = 2000
        '
        'CtlWiper
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnWiperStop)
        Me.Controls.Add(Me.PlTimeControl)
        Me.Controls.Add(Me.BtnSetUp)
        Me.Controls.Add(Me.BtnGetDeviceInfo)
        Me.Controls.Add(Me.CCboWiperMode)
        Me.Name = "CtlWiper"
        Me.Size = New System.Drawing.Size(502, 210)
        Me.PlTimeControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CCboWiperTimes As MireRen.CtlComboBox

    Friend WithEvents CSTxtWiperTimeM As MireRen.CtlScrollTextBox
    Friend WithEvents CSTxtWiperTimeH As MireRen.CtlScrollTextBox
    Friend WithEvents CCboWiperMode As MireRen.CtlComboBox
    Friend WithEvents BtnSetUp As Button
    Friend WithEvents BtnGetDeviceInfo As Button
    Friend WithEvents PlTimeControl As Panel
    Friend WithEvents BtnWiperStop As Button
    Friend WithEvents TmrWiper As Timer
End Class

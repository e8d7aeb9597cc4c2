<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlShot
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
        Me.BtnShotReset = New System.Windows.Forms.Button()
        Me.BtnZoomSub = New System.Windows.Forms.Button()
        Me.BtnFocusSub = New System.Windows.Forms.Button()
        Me.BtnApertureSub = New System.Windows.Forms.Button()
        Me.BtnZoomAdd = New System.Windows.Forms.Button()
        Me.BtnFocusAdd = New System.Windows.Forms.Button()
        Me.BtnApertureAdd = New System.Windows.Forms.Button()
        Me.CCboShotGrade = New MireRen.CtlComboBox()
        Me.CCboShotGroup = New MireRen.CtlComboBox()
        Me.CCboShotRoad = New MireRen.CtlComboBox()
        Me.BtnSetUp = New System.Windows.Forms.Button()
        Me.BtnGetDeviceInfo = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnShotReset
        '
        Me.BtnShotReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnShotReset.Location = New System.Drawing.Point(460, 84)
        Me.BtnShotReset.Name = "BtnShotReset"
        Me.BtnShotReset.Size = New System.Drawing.Size(75, 23)
        Me.BtnShotReset.TabIndex = 5
        Me.BtnShotReset.Text = "复位"
        Me.BtnShotReset.UseVisualStyleBackColor = True
        '
        'BtnZoomSub
        '
        Me.BtnZoomSub.Location = New System.Drawing.Point(69, 87)
        Me.BtnZoomSub.Name = "BtnZoomSub"
        Me.BtnZoomSub.Size = New System.Drawing.Size(60, 23)
        Me.BtnZoomSub.TabIndex = 6
        Me.BtnZoomSub.Text = "变倍-"
        Me.BtnZoomSub.UseVisualStyleBackColor = True
        '
        'BtnFocusSub
        '
        Me.BtnFocusSub.Location = New System.Drawing.Point(69, 58)
        Me.BtnFocusSub.Name = "BtnFocusSub"
        Me.BtnFocusSub.Size = New System.Drawing.Size(60, 23)
        Me.BtnFocusSub.TabIndex = 7
        Me.BtnFocusSub.Text = "聚焦-"
        Me.BtnFocusSub.UseVisualStyleBackColor = True
        '
        'BtnApertureSub
        '
        Me.BtnApertureSub.Location = New System.Drawing.Point(69, 29)
        Me.BtnApertureSub.Name = "BtnApertureSub"
        Me.BtnApertureSub.Size = New System.Drawing.Size(60, 23)
        Me.BtnApertureSub.TabIndex = 8
        Me.BtnApertureSub.Text = "光圈-"
        Me.BtnApertureSub.UseVisualStyleBackColor = True
        '
        'BtnZoomAdd
        '
        Me.BtnZoomAdd.Location = New System.Drawing.Point(3, 87)
        Me.BtnZoomAdd.Name = "BtnZoomAdd"
        Me.BtnZoomAdd.Size = New System.Drawing.Size(60, 23)
        Me.BtnZoomAdd.TabIndex = 2
        Me.BtnZoomAdd.Text = "变倍+"
        Me.BtnZoomAdd.UseVisualStyleBackColor = True
        '
        'BtnFocusAdd
        '
        Me.BtnFocusAdd.Location = New System.Drawing.Point(3, 58)
        Me.BtnFocusAdd.Name = "BtnFocusAdd"
        Me.BtnFocusAdd.Size = New System.Drawing.Size(60, 23)
        Me.BtnFocusAdd.TabIndex = 3
        Me.BtnFocusAdd.Text = "聚焦+"
        Me.BtnFocusAdd.UseVisualStyleBackColor = True
        '
        'BtnApertureAdd
        '
        Me.BtnApertureAdd.Location = New System.Drawing.Point(3, 29)
        Me.BtnApertureAdd.Name = "BtnApertureAdd"
        Me.BtnApertureAdd.Size = New System.Drawing.Size(60, 23)
        Me.BtnApertureAdd.TabIndex = 4
        Me.BtnApertureAdd.Text = "光圈+"
        Me.BtnApertureAdd.UseVisualStyleBackColor = True
        '
        'CCboShotGrade
        '
        Me.CCboShotGrade.CaptionL = "步进等级"
        Me.CCboShotGrade.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboShotGrade.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboShotGrade.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboShotGrade.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboShotGrade.CaptionLWidth = 60
        Me.CCboShotGrade.CaptionR = "Label2"
        Me.CCboShotGrade.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboShotGrade.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboShotGrade.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboShotGrade.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboShotGrade.CaptionRWidth = 0
        Me.CCboShotGrade.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboShotGrade.DropDownHeight = 106
        Me.CCboShotGrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboShotGrade.DropDownWidth = 65
        Me.CCboShotGrade.DroppedDown = False
        Me.CCboShotGrade.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboShotGrade.HighlightFocused = False
        Me.CCboShotGrade.IsReadOnly = False
        Me.CCboShotGrade.ItemHeight = 12
        Me.CCboShotGrade.Location = New System.Drawing.Point(4, 116)
        Me.CCboShotGrade.MaxDropDownItems = 8
        Me.CCboShotGrade.Name = "CCboShotGrade"
        Me.CCboShotGrade.SelectedIndex = -1
        Me.CCboShotGrade.SelectedItem = Nothing
        Me.CCboShotGrade.SelectedText = Nothing
        Me.CCboShotGrade.SelectedValue = ""
        Me.CCboShotGrade.Size = New System.Drawing.Size(125, 20)
        Me.CCboShotGrade.TabIndex = 10
        Me.CCboShotGrade.Tag1 = Nothing
        Me.CCboShotGrade.Tag2 = Nothing
        '
        'CCboShotGroup
        '
        Me.CCboShotGroup.BackColor = System.Drawing.SystemColors.Control
        Me.CCboShotGroup.CaptionL = "镜头选择"
        Me.CCboShotGroup.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboShotGroup.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboShotGroup.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboShotGroup.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboShotGroup.CaptionLWidth = 60
        Me.CCboShotGroup.CaptionR = "组"
        Me.CCboShotGroup.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboShotGroup.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboShotGroup.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboShotGroup.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboShotGroup.CaptionRWidth = 30
        Me.CCboShotGroup.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboShotGroup.DropDownHeight = 106
        Me.CCboShotGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboShotGroup.DropDownWidth = 59
        Me.CCboShotGroup.DroppedDown = False
        Me.CCboShotGroup.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboShotGroup.HighlightFocused = False
        Me.CCboShotGroup.IsReadOnly = False
        Me.CCboShotGroup.ItemHeight = 12
        Me.CCboShotGroup.Location = New System.Drawing.Point(3, 3)
        Me.CCboShotGroup.MaxDropDownItems = 8
        Me.CCboShotGroup.Name = "CCboShotGroup"
        Me.CCboShotGroup.SelectedIndex = -1
        Me.CCboShotGroup.SelectedItem = Nothing
        Me.CCboShotGroup.SelectedText = Nothing
        Me.CCboShotGroup.SelectedValue = ""
        Me.CCboShotGroup.Size = New System.Drawing.Size(149, 20)
        Me.CCboShotGroup.TabIndex = 68
        Me.CCboShotGroup.Tag1 = Nothing
        Me.CCboShotGroup.Tag2 = Nothing
        '
        'CCboShotRoad
        '
        Me.CCboShotRoad.BackColor = System.Drawing.SystemColors.Control
        Me.CCboShotRoad.CaptionL = ""
        Me.CCboShotRoad.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboShotRoad.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboShotRoad.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboShotRoad.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboShotRoad.CaptionLWidth = 0
        Me.CCboShotRoad.CaptionR = "路"
        Me.CCboShotRoad.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboShotRoad.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboShotRoad.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboShotRoad.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboShotRoad.CaptionRWidth = 30
        Me.CCboShotRoad.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboShotRoad.DropDownHeight = 106
        Me.CCboShotRoad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboShotRoad.DropDownWidth = 59
        Me.CCboShotRoad.DroppedDown = False
        Me.CCboShotRoad.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboShotRoad.HighlightFocused = False
        Me.CCboShotRoad.IsReadOnly = False
        Me.CCboShotRoad.ItemHeight = 12
        Me.CCboShotRoad.Location = New System.Drawing.Point(158, 3)
        Me.CCboShotRoad.MaxDropDownItems = 8
        Me.CCboShotRoad.Name = "CCboShotRoad"
        Me.CCboShotRoad.SelectedIndex = -1
        Me.CCboShotRoad.SelectedItem = Nothing
        Me.CCboShotRoad.SelectedText = Nothing
        Me.CCboShotRoad.SelectedValue = ""
        Me.CCboShotRoad.Size = New System.Drawing.Size(89, 20)
        Me.CCboShotRoad.TabIndex = 69
        Me.CCboShotRoad.Tag1 = Nothing
        Me.CCboShotRoad.Tag2 = Nothing
        '
        'BtnSetUp
        '
        Me.BtnSetUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSetUp.Location = New System.Drawing.Point(460, 113)
        Me.BtnSetUp.Name = "BtnSetUp"
        Me.BtnSetUp.Size = New System.Drawing.Size(75, 23)
        Me.BtnSetUp.TabIndex = 103
        Me.BtnSetUp.Text = "设置"
        Me.BtnSetUp.UseVisualStyleBackColor = True
        '
        'BtnGetDeviceInfo
        '
        Me.BtnGetDeviceInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnGetDeviceInfo.Location = New System.Drawing.Point(460, 140)
        Me.BtnGetDeviceInfo.Name = "BtnGetDeviceInfo"
        Me.BtnGetDeviceInfo.Size = New System.Drawing.Size(75, 23)
        Me.BtnGetDeviceInfo.TabIndex = 104
        Me.BtnGetDeviceInfo.Text = "获取"
        Me.BtnGetDeviceInfo.UseVisualStyleBackColor = True
        '
        'CtlShot
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.BtnSetUp)
        Me.Controls.Add(Me.BtnGetDeviceInfo)
        Me.Controls.Add(Me.CCboShotRoad)
        Me.Controls.Add(Me.CCboShotGroup)
        Me.Controls.Add(Me.CCboShotGrade)
        Me.Controls.Add(Me.BtnShotReset)
        Me.Controls.Add(Me.BtnZoomSub)
        Me.Controls.Add(Me.BtnFocusSub)
        Me.Controls.Add(Me.BtnApertureSub)
        Me.Controls.Add(Me.BtnZoomAdd)
        Me.Controls.Add(Me.BtnFocusAdd)
        Me.Controls.Add(Me.BtnApertureAdd)
        Me.Name = "CtlShot"
        Me.Size = New System.Drawing.Size(538, 166)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnShotReset As System.Windows.Forms.Button
    Friend WithEvents BtnZoomSub As System.Windows.Forms.Button
    Friend WithEvents BtnFocusSub As System.Windows.Forms.Button
    Friend WithEvents BtnApertureSub As System.Windows.Forms.Button
    Friend WithEvents BtnZoomAdd As System.Windows.Forms.Button
    Friend WithEvents BtnFocusAdd As System.Windows.Forms.Button
    Friend WithEvents BtnApertureAdd As System.Windows.Forms.Button
    Friend WithEvents CCboShotGrade As MireRen.CtlComboBox
    Friend WithEvents CCboShotGroup As MireRen.CtlComboBox
    Friend WithEvents CCboShotRoad As MireRen.CtlComboBox
    Friend WithEvents BtnSetUp As System.Windows.Forms.Button
    Friend WithEvents BtnGetDeviceInfo As System.Windows.Forms.Button

End Class

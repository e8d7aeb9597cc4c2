<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlAids
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写释放以清理组件列表。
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PlSelect = New System.Windows.Forms.Panel()
        Me.BtnAidSearchCancel = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnAidSearch = New System.Windows.Forms.Button()
        Me.BtnDefaultSetting = New System.Windows.Forms.Button()
        Me.BtnVerify = New System.Windows.Forms.Button()
        Me.BtnAidRestart = New System.Windows.Forms.Button()
        Me.BtnNetworkModify = New System.Windows.Forms.Button()
        Me.BtnAidSelectCancel = New System.Windows.Forms.Button()
        Me.BtnAidSelectConfirm = New System.Windows.Forms.Button()
        Me.PlNetwork = New System.Windows.Forms.Panel()
        Me.PlGateway = New System.Windows.Forms.Panel()
        Me.CTxtGateway = New MireRen.CtlIPv4Box()
        Me.PlMask = New System.Windows.Forms.Panel()
        Me.CTxtMask = New MireRen.CtlIPv4Box()
        Me.PlIP = New System.Windows.Forms.Panel()
        Me.CTxtIP = New MireRen.CtlIPv4Box()
        Me.BtnNetworkOk = New System.Windows.Forms.Button()
        Me.BtnNetworkCancel = New System.Windows.Forms.Button()
        Me.PlSearch = New System.Windows.Forms.Panel()
        Me.CDgvAids = New MireRen.CtlDataGridViewEx()
        Me.TmrAids = New System.Windows.Forms.Timer(Me.components)
        Me.PlSelect.SuspendLayout()
        Me.PlNetwork.SuspendLayout()
        Me.PlGateway.SuspendLayout()
        Me.PlMask.SuspendLayout()
        Me.PlIP.SuspendLayout()
        Me.PlSearch.SuspendLayout()
        CType(Me.CDgvAids, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PlSelect
        '
        Me.PlSelect.Controls.Add(Me.BtnAidSearchCancel)
        Me.PlSelect.Controls.Add(Me.BtnSave)
        Me.PlSelect.Controls.Add(Me.BtnAidSearch)
        Me.PlSelect.Controls.Add(Me.BtnDefaultSetting)
        Me.PlSelect.Controls.Add(Me.BtnVerify)
        Me.PlSelect.Controls.Add(Me.BtnAidRestart)
        Me.PlSelect.Controls.Add(Me.BtnNetworkModify)
        Me.PlSelect.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlSelect.Location = New System.Drawing.Point(0, 253)
        Me.PlSelect.Name = "PlSelect"
        Me.PlSelect.Size = New System.Drawing.Size(339, 58)
        Me.PlSelect.TabIndex = 7
        '
        'BtnAidSearchCancel
        '
        Me.BtnAidSearchCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAidSearchCancel.Location = New System.Drawing.Point(260, 32)
        Me.BtnAidSearchCancel.Name = "BtnAidSearchCancel"
        Me.BtnAidSearchCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnAidSearchCancel.TabIndex = 8
        Me.BtnAidSearchCancel.Text = "取消"
        Me.BtnAidSearchCancel.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.Location = New System.Drawing.Point(260, 3)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnSave.TabIndex = 11
        Me.BtnSave.Text = "保存"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnAidSearch
        '
        Me.BtnAidSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAidSearch.Location = New System.Drawing.Point(179, 32)
        Me.BtnAidSearch.Name = "BtnAidSearch"
        Me.BtnAidSearch.Size = New System.Drawing.Size(75, 23)
        Me.BtnAidSearch.TabIndex = 7
        Me.BtnAidSearch.Text = "搜索"
        Me.BtnAidSearch.UseVisualStyleBackColor = True
        '
        'BtnDefaultSetting
        '
        Me.BtnDefaultSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDefaultSetting.Location = New System.Drawing.Point(17, 3)
        Me.BtnDefaultSetting.Name = "BtnDefaultSetting"
        Me.BtnDefaultSetting.Size = New System.Drawing.Size(75, 23)
        Me.BtnDefaultSetting.TabIndex = 10
        Me.BtnDefaultSetting.Text = "默认设置"
        Me.BtnDefaultSetting.UseVisualStyleBackColor = True
        '
        'BtnVerify
        '
        Me.BtnVerify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnVerify.Location = New System.Drawing.Point(98, 3)
        Me.BtnVerify.Name = "BtnVerify"
        Me.BtnVerify.Size = New System.Drawing.Size(75, 23)
        Me.BtnVerify.TabIndex = 9
        Me.BtnVerify.Text = "验证"
        Me.BtnVerify.UseVisualStyleBackColor = True
        Me.BtnVerify.Visible = False
        '
        'BtnAidRestart
        '
        Me.BtnAidRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAidRestart.Location = New System.Drawing.Point(17, 32)
        Me.BtnAidRestart.Name = "BtnAidRestart"
        Me.BtnAidRestart.Size = New System.Drawing.Size(75, 23)
        Me.BtnAidRestart.TabIndex = 8
        Me.BtnAidRestart.Text = "重启"
        Me.BtnAidRestart.UseVisualStyleBackColor = True
        '
        'BtnNetworkModify
        '
        Me.BtnNetworkModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNetworkModify.Location = New System.Drawing.Point(98, 32)
        Me.BtnNetworkModify.Name = "BtnNetworkModify"
        Me.BtnNetworkModify.Size = New System.Drawing.Size(75, 23)
        Me.BtnNetworkModify.TabIndex = 7
        Me.BtnNetworkModify.Text = "修改"
        Me.BtnNetworkModify.UseVisualStyleBackColor = True
        '
        'BtnAidSelectCancel
        '
        Me.BtnAidSelectCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAidSelectCancel.Location = New System.Drawing.Point(260, 3)
        Me.BtnAidSelectCancel.Name = "BtnAidSelectCancel"
        Me.BtnAidSelectCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnAidSelectCancel.TabIndex = 6
        Me.BtnAidSelectCancel.Text = "取消"
        Me.BtnAidSelectCancel.UseVisualStyleBackColor = True
        '
        'BtnAidSelectConfirm
        '
        Me.BtnAidSelectConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAidSelectConfirm.Location = New System.Drawing.Point(179, 3)
        Me.BtnAidSelectConfirm.Name = "BtnAidSelectConfirm"
        Me.BtnAidSelectConfirm.Size = New System.Drawing.Size(75, 23)
        Me.BtnAidSelectConfirm.TabIndex = 5
        Me.BtnAidSelectConfirm.Text = "选择"
        Me.BtnAidSelectConfirm.UseVisualStyleBackColor = True
        '
        'PlNetwork
        '
        Me.PlNetwork.Controls.Add(Me.PlGateway)
        Me.PlNetwork.Controls.Add(Me.PlMask)
        Me.PlNetwork.Controls.Add(Me.PlIP)
        Me.PlNetwork.Controls.Add(Me.BtnNetworkOk)
        Me.PlNetwork.Controls.Add(Me.BtnNetworkCancel)
        Me.PlNetwork.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlNetwork.Location = New System.Drawing.Point(0, 123)
        Me.PlNetwork.Name = "PlNetwork"
        Me.PlNetwork.Size = New System.Drawing.Size(339, 130)
        Me.PlNetwork.TabIndex = 8
        '
        'PlGateway
        '
        Me.PlGateway.Controls.Add(Me.CTxtGateway)
        Me.PlGateway.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlGateway.Location = New System.Drawing.Point(0, 64)
        Me.PlGateway.Name = "PlGateway"
        Me.PlGateway.Size = New System.Drawing.Size(339, 32)
        Me.PlGateway.TabIndex = 12
        '
        'CTxtGateway
        '
        Me.CTxtGateway.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtGateway.CaptionL = "默认网关"
        Me.CTxtGateway.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtGateway.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGateway.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGateway.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGateway.CaptionLWidth = 60
        Me.CTxtGateway.CaptionR = "CaptionR"
        Me.CTxtGateway.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtGateway.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtGateway.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtGateway.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtGateway.CaptionRWidth = 0
        Me.CTxtGateway.Font = New System.Drawing.Font("宋体", CType(9.0!, Single))
        Me.CTxtGateway.HighlightFocused = False
        Me.CTxtGateway.Ipv4Type = MireRen.CtlIPv4Box.Ipv4TypeEnum.All
        Me.CTxtGateway.IsReadOnly = False
        Me.CTxtGateway.Location = New System.Drawing.Point(3, 6)
        Me.CTxtGateway.Name = "CTxtGateway"
        Me.CTxtGateway.Size = New System.Drawing.Size(333, 21)
        Me.CTxtGateway.TabIndex = 2
        Me.CTxtGateway.Tag1 = Nothing
        Me.CTxtGateway.Tag2 = Nothing
        Me.CTxtGateway.Text = "223.255.255.255"
        '
        'PlMask
        '
        Me.PlMask.Controls.Add(Me.CTxtMask)
        Me.PlMask.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlMask.Location = New System.Drawing.Point(0, 32)
        Me.PlMask.Name = "PlMask"
        Me.PlMask.Size = New System.Drawing.Size(339, 32)
        Me.PlMask.TabIndex = 11
        '
        'CTxtMask
        '
        Me.CTxtMask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtMask.CaptionL = "子网掩码"
        Me.CTxtMask.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtMask.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtMask.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMask.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMask.CaptionLWidth = 60
        Me.CTxtMask.CaptionR = "CaptionR"
        Me.CTxtMask.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtMask.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtMask.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtMask.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtMask.CaptionRWidth = 0
        Me.CTxtMask.Font = New System.Drawing.Font("宋体", CType(9.0!, Single))
        Me.CTxtMask.HighlightFocused = False
        Me.CTxtMask.Ipv4Type = MireRen.CtlIPv4Box.Ipv4TypeEnum.Mask
        Me.CTxtMask.IsReadOnly = False
        Me.CTxtMask.Location = New System.Drawing.Point(3, 6)
        Me.CTxtMask.Name = "CTxtMask"
        Me.CTxtMask.Size = New System.Drawing.Size(333, 21)
        Me.CTxtMask.TabIndex = 1
        Me.CTxtMask.Tag1 = Nothing
        Me.CTxtMask.Tag2 = Nothing
        Me.CTxtMask.Text = "255.255.255.255"
        '
        'PlIP
        '
        Me.PlIP.Controls.Add(Me.CTxtIP)
        Me.PlIP.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlIP.Location = New System.Drawing.Point(0, 0)
        Me.PlIP.Name = "PlIP"
        Me.PlIP.Size = New System.Drawing.Size(339, 32)
        Me.PlIP.TabIndex = 10
        '
        'CTxtIP
        '
        Me.CTxtIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtIP.CaptionL = "IP地址"
        Me.CTxtIP.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtIP.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIP.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIP.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIP.CaptionLWidth = 60
        Me.CTxtIP.CaptionR = "CaptionR"
        Me.CTxtIP.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtIP.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtIP.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtIP.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtIP.CaptionRWidth = 0
        Me.CTxtIP.Font = New System.Drawing.Font("宋体", CType(9.0!, Single))
        Me.CTxtIP.HighlightFocused = False
        Me.CTxtIP.Ipv4Type = MireRen.CtlIPv4Box.Ipv4TypeEnum.All
        Me.CTxtIP.IsReadOnly = False
        Me.CTxtIP.Location = New System.Drawing.Point(3, 6)
        Me.CTxtIP.Name = "CTxtIP"
        Me.CTxtIP.Size = New System.Drawing.Size(333, 21)
        Me.CTxtIP.TabIndex = 0
        Me.CTxtIP.Tag1 = Nothing
        Me.CTxtIP.Tag2 = Nothing
        Me.CTxtIP.Text = "223.255.255.255"
        '
        'BtnNetworkOk
        '
        Me.BtnNetworkOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNetworkOk.Location = New System.Drawing.Point(179, 101)
        Me.BtnNetworkOk.Name = "BtnNetworkOk"
        Me.BtnNetworkOk.Size = New System.Drawing.Size(75, 23)
        Me.BtnNetworkOk.TabIndex = 9
        Me.BtnNetworkOk.Text = "确定"
        Me.BtnNetworkOk.UseVisualStyleBackColor = True
        '
        'BtnNetworkCancel
        '
        Me.BtnNetworkCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNetworkCancel.Location = New System.Drawing.Point(260, 101)
        Me.BtnNetworkCancel.Name = "BtnNetworkCancel"
        Me.BtnNetworkCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnNetworkCancel.TabIndex = 8
        Me.BtnNetworkCancel.Text = "取消"
        Me.BtnNetworkCancel.UseVisualStyleBackColor = True
        '
        'PlSearch
        '
        Me.PlSearch.Controls.Add(Me.BtnAidSelectConfirm)
        Me.PlSearch.Controls.Add(Me.BtnAidSelectCancel)
        Me.PlSearch.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlSearch.Location = New System.Drawing.Point(0, 311)
        Me.PlSearch.Name = "PlSearch"
        Me.PlSearch.Size = New System.Drawing.Size(339, 29)
        Me.PlSearch.TabIndex = 9
        Me.PlSearch.Visible = False
        '
        'CDgvAids
        '
        Me.CDgvAids.AllowContinueInput = False
        Me.CDgvAids.AllowDisplayInput = False
        Me.CDgvAids.AllowEdit = False
        Me.CDgvAids.AllowUserToAddRows = False
        Me.CDgvAids.AllowUserToDeleteRows = False
        Me.CDgvAids.AllowUserToEditRows = False
        Me.CDgvAids.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvAids.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CDgvAids.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvAids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvAids.Location = New System.Drawing.Point(0, 0)
        Me.CDgvAids.Name = "CDgvAids"
        Me.CDgvAids.ReadOnly = True
        Me.CDgvAids.RowHeadersVisible = False
        Me.CDgvAids.RowTemplate.Height = 23
        Me.CDgvAids.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvAids.Size = New System.Drawing.Size(339, 123)
        Me.CDgvAids.TabIndex = 6
        '
        'TmrAids
        '
        Me.TmrAids.Interval = 10000
        '
        'CtlAids
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.CDgvAids)
        Me.Controls.Add(Me.PlNetwork)
        Me.Controls.Add(Me.PlSelect)
        Me.Controls.Add(Me.PlSearch)
        Me.Name = "CtlAids"
        Me.Size = New System.Drawing.Size(339, 340)
        Me.PlSelect.ResumeLayout(False)
        Me.PlNetwork.ResumeLayout(False)
        Me.PlGateway.ResumeLayout(False)
        Me.PlMask.ResumeLayout(False)
        Me.PlIP.ResumeLayout(False)
        Me.PlSearch.ResumeLayout(False)
        CType(Me.CDgvAids, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CDgvAids As MireRen.CtlDataGridViewEx
    Friend WithEvents PlSelect As System.Windows.Forms.Panel
    Friend WithEvents BtnAidSelectCancel As System.Windows.Forms.Button
    Friend WithEvents BtnAidSelectConfirm As System.Windows.Forms.Button
    Friend WithEvents PlNetwork As System.Windows.Forms.Panel
    Friend WithEvents CTxtIP As MireRen.CtlIPv4Box
    Friend WithEvents CTxtGateway As MireRen.CtlIPv4Box
    Friend WithEvents CTxtMask As MireRen.CtlIPv4Box
    Friend WithEvents BtnNetworkCancel As System.Windows.Forms.Button
    Friend WithEvents BtnNetworkModify As System.Windows.Forms.Button
    Friend WithEvents BtnAidSearch As System.Windows.Forms.Button
    Friend WithEvents BtnAidRestart As System.Windows.Forms.Button
    Friend WithEvents PlSearch As System.Windows.Forms.Panel
    Friend WithEvents BtnNetworkOk As System.Windows.Forms.Button
    Friend WithEvents BtnAidSearchCancel As System.Windows.Forms.Button
    Friend WithEvents PlIP As System.Windows.Forms.Panel
    Friend WithEvents PlGateway As System.Windows.Forms.Panel
    Friend WithEvents PlMask As System.Windows.Forms.Panel
    Friend WithEvents BtnVerify As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnDefaultSetting As System.Windows.Forms.Button
    Friend WithEvents TmrAids As System.Windows.Forms.Timer
End Class

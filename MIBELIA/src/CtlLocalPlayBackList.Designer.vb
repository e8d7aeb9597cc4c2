<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlLocalPlayBackList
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnSearch = New System.Windows.Forms.Button()
        Me.CDtEndDate = New MireRen.CtlDateTimeBox()
        Me.CDtStartDate = New MireRen.CtlDateTimeBox()
        Me.TabLocalPlayBack = New System.Windows.Forms.TabControl()
        Me.TpVideo = New System.Windows.Forms.TabPage()
        Me.CDgvVideos = New MireRen.CtlDataGridViewEx()
        Me.colVideoDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVideoStartTime = New MireRen.DataGridViewColumnEx()
        Me.colVideoEndTime = New MireRen.DataGridViewColumnEx()
        Me.colVideoDuration = New MireRen.DataGridViewColumnEx()
        Me.colVideoSize = New MireRen.DataGridViewColumnEx()
        Me.colVideoPath = New MireRen.DataGridViewColumnEx()
        Me.TpPicture = New System.Windows.Forms.TabPage()
        Me.CDgvPictures = New MireRen.CtlDataGridViewEx()
        Me.colPicDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPicTime = New MireRen.DataGridViewColumnEx()
        Me.colPicSN = New MireRen.DataGridViewColumnEx()
        Me.colPicType = New MireRen.DataGridViewColumnEx()
        Me.colPicSize = New MireRen.DataGridViewColumnEx()
        Me.colPicPath = New MireRen.DataGridViewColumnEx()
        Me.colPicFrameInfo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmsConvert = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiConvertToBMP = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiConvertToJPG = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiConvertToPNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblDevName = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.TabLocalPlayBack.SuspendLayout()
        Me.TpVideo.SuspendLayout()
        CType(Me.CDgvVideos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TpPicture.SuspendLayout()
        CType(Me.CDgvPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CmsConvert.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LblDevName)
        Me.Panel1.Controls.Add(Me.BtnSearch)
        Me.Panel1.Controls.Add(Me.CDtEndDate)
        Me.Panel1.Controls.Add(Me.CDtStartDate)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(913, 23)
        Me.Panel1.TabIndex = 1
        '
        'BtnSearch
        '
        Me.BtnSearch.Location = New System.Drawing.Point(442, 0)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(75, 23)
        Me.BtnSearch.TabIndex = 5
        Me.BtnSearch.Text = "搜索"
        Me.BtnSearch.UseVisualStyleBackColor = True
        '
        'CDtEndDate
        '
        Me.CDtEndDate.CaptionL = "结束日期 "
        Me.CDtEndDate.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtEndDate.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDtEndDate.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtEndDate.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtEndDate.CaptionLWidth = 60
        Me.CDtEndDate.CaptionR = "Label2"
        Me.CDtEndDate.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CDtEndDate.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDtEndDate.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtEndDate.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtEndDate.CaptionRWidth = 0
        Me.CDtEndDate.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.YYYYMMDDHHMMSS
        Me.CDtEndDate.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDtEndDate.HighlightFocused = False
        Me.CDtEndDate.IsReadOnly = False
        Me.CDtEndDate.Location = New System.Drawing.Point(221, 1)
        Me.CDtEndDate.Name = "CDtEndDate"
        Me.CDtEndDate.Size = New System.Drawing.Size(215, 21)
        Me.CDtEndDate.TabIndex = 2
        Me.CDtEndDate.Tag1 = Nothing
        Me.CDtEndDate.Tag2 = Nothing
        Me.CDtEndDate.TimeFormat = System.Windows.Forms.DateTimePickerFormat.Time
        Me.CDtEndDate.TimeShowUpDown = True
        Me.CDtEndDate.Value = New Date(2099, 12, 31, 0, 0, 0, 0)
        '
        'CDtStartDate
        '
        Me.CDtStartDate.CaptionL = "开始日期 "
        Me.CDtStartDate.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtStartDate.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDtStartDate.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtStartDate.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtStartDate.CaptionLWidth = 60
        Me.CDtStartDate.CaptionR = "Label2"
        Me.CDtStartDate.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CDtStartDate.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDtStartDate.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtStartDate.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtStartDate.CaptionRWidth = 0
        Me.CDtStartDate.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.YYYYMMDDHHMMSS
        Me.CDtStartDate.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDtStartDate.HighlightFocused = False
        Me.CDtStartDate.IsReadOnly = False
        Me.CDtStartDate.Location = New System.Drawing.Point(0, 1)
        Me.CDtStartDate.Name = "CDtStartDate"
        Me.CDtStartDate.Size = New System.Drawing.Size(215, 21)
        Me.CDtStartDate.TabIndex = 1
        Me.CDtStartDate.Tag1 = Nothing
        Me.CDtStartDate.Tag2 = Nothing
        Me.CDtStartDate.TimeFormat = System.Windows.Forms.DateTimePickerFormat.Time
        Me.CDtStartDate.TimeShowUpDown = True
        Me.CDtStartDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'TabLocalPlayBack
        '
        Me.TabLocalPlayBack.Controls.Add(Me.TpVideo)
        Me.TabLocalPlayBack.Controls.Add(Me.TpPicture)
        Me.TabLocalPlayBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabLocalPlayBack.Location = New System.Drawing.Point(0, 23)
        Me.TabLocalPlayBack.Name = "TabLocalPlayBack"
        Me.TabLocalPlayBack.SelectedIndex = 0
        Me.TabLocalPlayBack.Size = New System.Drawing.Size(913, 127)
        Me.TabLocalPlayBack.TabIndex = 2
        '
        'TpVideo
        '
        Me.TpVideo.Controls.Add(Me.CDgvVideos)
        Me.TpVideo.Location = New System.Drawing.Point(4, 22)
        Me.TpVideo.Name = "TpVideo"
        Me.TpVideo.Padding = New System.Windows.Forms.Padding(3)
        Me.TpVideo.Size = New System.Drawing.Size(905, 101)
        Me.TpVideo.TabIndex = 0
        Me.TpVideo.Text = "录像"
        Me.TpVideo.UseVisualStyleBackColor = True
        '
        'CDgvVideos
        '
        Me.CDgvVideos.AllowContinueInput = False
        Me.CDgvVideos.AllowDisplayInput = False
        Me.CDgvVideos.AllowEdit = False
        Me.CDgvVideos.AllowUserToAddRows = False
        Me.CDgvVideos.AllowUserToDeleteRows = False
        Me.CDgvVideos.AllowUserToEditRows = False
        Me.CDgvVideos.AllowUserToResizeRows = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvVideos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.CDgvVideos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvVideos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colVideoDate, Me.colVideoStartTime, Me.colVideoEndTime, Me.colVideoDuration, Me.colVideoSize, Me.colVideoPath})
        Me.CDgvVideos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvVideos.Location = New System.Drawing.Point(3, 3)
        Me.CDgvVideos.MultiSelect = False
        Me.CDgvVideos.Name = "CDgvVideos"
        Me.CDgvVideos.ReadOnly = True
        Me.CDgvVideos.RowHeadersVisible = False
        Me.CDgvVideos.RowTemplate.Height = 23
        Me.CDgvVideos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CDgvVideos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvVideos.Size = New System.Drawing.Size(899, 95)
        Me.CDgvVideos.TabIndex = 0
        '
        'colVideoDate
        '
        Me.colVideoDate.HeaderText = "日期"
        Me.colVideoDate.Name = "colVideoDate"
        Me.colVideoDate.ReadOnly = True
        Me.colVideoDate.Width = 90
        '
        'colVideoStartTime
        '
        Me.colVideoStartTime.AllowDisplayInput = False
        Me.colVideoStartTime.AllowEdit = False
        Me.colVideoStartTime.DataTable = Nothing
        Me.colVideoStartTime.Decimals = 0
        Me.colVideoStartTime.HeaderText = "开始时间"
        Me.colVideoStartTime.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colVideoStartTime.IsSerialNumber = False
        Me.colVideoStartTime.Name = "colVideoStartTime"
        Me.colVideoStartTime.ReadOnly = True
        Me.colVideoStartTime.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colVideoStartTime.TextField = "TEXT"
        Me.colVideoStartTime.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colVideoStartTime.ValueField = "VALUE"
        Me.colVideoStartTime.Width = 65
        '
        'colVideoEndTime
        '
        Me.colVideoEndTime.AllowDisplayInput = False
        Me.colVideoEndTime.AllowEdit = False
        Me.colVideoEndTime.DataTable = Nothing
        Me.colVideoEndTime.Decimals = 0
        Me.colVideoEndTime.HeaderText = "结束时间"
        Me.colVideoEndTime.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colVideoEndTime.IsSerialNumber = False
        Me.colVideoEndTime.Name = "colVideoEndTime"
        Me.colVideoEndTime.ReadOnly = True
        Me.colVideoEndTime.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colVideoEndTime.TextField = "TEXT"
        Me.colVideoEndTime.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colVideoEndTime.ValueField = "VALUE"
        Me.colVideoEndTime.Width = 65
        '
        'colVideoDuration
        '
        Me.colVideoDuration.AllowDisplayInput = False
        Me.colVideoDuration.AllowEdit = False
        Me.colVideoDuration.DataTable = Nothing
        Me.colVideoDuration.Decimals = 0
        Me.colVideoDuration.HeaderText = "录像时长(秒)"
        Me.colVideoDuration.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colVideoDuration.IsSerialNumber = False
        Me.colVideoDuration.Name = "colVideoDuration"
        Me.colVideoDuration.ReadOnly = True
        Me.colVideoDuration.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colVideoDuration.TextField = "TEXT"
        Me.colVideoDuration.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colVideoDuration.ValueField = "VALUE"
        '
        'colVideoSize
        '
        Me.colVideoSize.AllowDisplayInput = False
        Me.colVideoSize.AllowEdit = False
        Me.colVideoSize.DataTable = Nothing
        Me.colVideoSize.Decimals = 0
        Me.colVideoSize.HeaderText = "录像大小"
        Me.colVideoSize.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colVideoSize.IsSerialNumber = False
        Me.colVideoSize.Name = "colVideoSize"
        Me.colVideoSize.ReadOnly = True
        Me.colVideoSize.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colVideoSize.TextField = "TEXT"
        Me.colVideoSize.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colVideoSize.ValueField = "VALUE"
        Me.colVideoSize.Width = 65
        '
        'colVideoPath
        '
        Me.colVideoPath.AllowDisplayInput = False
        Me.colVideoPath.AllowEdit = False
        Me.colVideoPath.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colVideoPath.DataTable = Nothing
        Me.colVideoPath.Decimals = 0
        Me.colVideoPath.HeaderText = "路径"
        Me.colVideoPath.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colVideoPath.IsSerialNumber = False
        Me.colVideoPath.Name = "colVideoPath"
        Me.colVideoPath.ReadOnly = True
        Me.colVideoPath.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colVideoPath.TextField = "TEXT"
        Me.colVideoPath.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colVideoPath.ValueField = "VALUE"
        '
        'TpPicture
        '
        Me.TpPicture.Controls.Add(Me.CDgvPictures)
        Me.TpPicture.Location = New System.Drawing.Point(4, 22)
        Me.TpPicture.Name = "TpPicture"
        Me.TpPicture.Padding = New System.Windows.Forms.Padding(3)
        Me.TpPicture.Size = New System.Drawing.Size(905, 101)
        Me.TpPicture.TabIndex = 1
        Me.TpPicture.Text = "图片"
        Me.TpPicture.UseVisualStyleBackColor = True
        '
        'CDgvPictures
        '
        Me.CDgvPictures.AllowContinueInput = False
        Me.CDgvPictures.AllowDisplayInput = False
        Me.CDgvPictures.AllowEdit = False
        Me.CDgvPictures.AllowUserToAddRows = False
        Me.CDgvPictures.AllowUserToDeleteRows = False
        Me.CDgvPictures.AllowUserToEditRows = False
        Me.CDgvPictures.AllowUserToResizeRows = False
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvPictures.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.CDgvPictures.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvPictures.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPicDate, Me.colPicTime, Me.colPicSN, Me.colPicType, Me.colPicSize, Me.colPicPath, Me.colPicFrameInfo})
        Me.CDgvPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvPictures.Location = New System.Drawing.Point(3, 3)
        Me.CDgvPictures.Name = "CDgvPictures"
        Me.CDgvPictures.ReadOnly = True
        Me.CDgvPictures.RowHeadersVisible = False
        Me.CDgvPictures.RowTemplate.Height = 23
        Me.CDgvPictures.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CDgvPictures.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvPictures.Size = New System.Drawing.Size(899, 95)
        Me.CDgvPictures.TabIndex = 1
        '
        'colPicDate
        '
        Me.colPicDate.HeaderText = "日期"
        Me.colPicDate.Name = "colPicDate"
        Me.colPicDate.ReadOnly = True
        Me.colPicDate.Width = 90
        '
        'colPicTime
        '
        Me.colPicTime.AllowDisplayInput = False
        Me.colPicTime.AllowEdit = False
        Me.colPicTime.DataTable = Nothing
        Me.colPicTime.Decimals = 0
        Me.colPicTime.HeaderText = "抓图时间"
        Me.colPicTime.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colPicTime.IsSerialNumber = False
        Me.colPicTime.Name = "colPicTime"
        Me.colPicTime.ReadOnly = True
        Me.colPicTime.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colPicTime.TextField = "TEXT"
        Me.colPicTime.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colPicTime.ValueField = "VALUE"
        Me.colPicTime.Width = 90
        '
        'colPicSN
        '
        Me.colPicSN.AllowDisplayInput = False
        Me.colPicSN.AllowEdit = False
        Me.colPicSN.DataTable = Nothing
        Me.colPicSN.Decimals = 0
        Me.colPicSN.HeaderText = "抓图序列"
        Me.colPicSN.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colPicSN.IsSerialNumber = False
        Me.colPicSN.Name = "colPicSN"
        Me.colPicSN.ReadOnly = True
        Me.colPicSN.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colPicSN.TextField = "TEXT"
        Me.colPicSN.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colPicSN.ValueField = "VALUE"
        Me.colPicSN.Width = 65
        '
        'colPicType
        '
        Me.colPicType.AllowDisplayInput = False
        Me.colPicType.AllowEdit = False
        Me.colPicType.DataTable = Nothing
        Me.colPicType.Decimals = 0
        Me.colPicType.HeaderText = "图片格式"
        Me.colPicType.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colPicType.IsSerialNumber = False
        Me.colPicType.Name = "colPicType"
        Me.colPicType.ReadOnly = True
        Me.colPicType.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colPicType.TextField = "TEXT"
        Me.colPicType.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colPicType.ValueField = "VALUE"
        '
        'colPicSize
        '
        Me.colPicSize.AllowDisplayInput = False
        Me.colPicSize.AllowEdit = False
        Me.colPicSize.DataTable = Nothing
        Me.colPicSize.Decimals = 0
        Me.colPicSize.HeaderText = "图片大小"
        Me.colPicSize.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colPicSize.IsSerialNumber = False
        Me.colPicSize.Name = "colPicSize"
        Me.colPicSize.ReadOnly = True
        Me.colPicSize.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colPicSize.TextField = "TEXT"
        Me.colPicSize.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colPicSize.ValueField = "VALUE"
        Me.colPicSize.Width = 65
        '
        'colPicPath
        '
        Me.colPicPath.AllowDisplayInput = False
        Me.colPicPath.AllowEdit = False
        Me.colPicPath.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPicPath.DataTable = Nothing
        Me.colPicPath.Decimals = 0
        Me.colPicPath.HeaderText = "路径"
        Me.colPicPath.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Text
        Me.colPicPath.IsSerialNumber = False
        Me.colPicPath.Name = "colPicPath"
        Me.colPicPath.ReadOnly = True
        Me.colPicPath.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colPicPath.TextField = "TEXT"
        Me.colPicPath.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Gt
        Me.colPicPath.ValueField = "VALUE"
        '
        'colPicFrameInfo
        '
        Me.colPicFrameInfo.HeaderText = "colPicFrameInfo"
        Me.colPicFrameInfo.Name = "colPicFrameInfo"
        Me.colPicFrameInfo.ReadOnly = True
        Me.colPicFrameInfo.Visible = False
        '
        'CmsConvert
        '
        Me.CmsConvert.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiConvertToBMP, Me.TsmiConvertToJPG, Me.TsmiConvertToPNG})
        Me.CmsConvert.Name = "CmsConvert"
        Me.CmsConvert.Size = New System.Drawing.Size(140, 70)
        '
        'TsmiConvertToBMP
        '
        Me.TsmiConvertToBMP.Name = "TsmiConvertToBMP"
        Me.TsmiConvertToBMP.Size = New System.Drawing.Size(139, 22)
        Me.TsmiConvertToBMP.Text = "转换为BMP"
        '
        'TsmiConvertToJPG
        '
        Me.TsmiConvertToJPG.Name = "TsmiConvertToJPG"
        Me.TsmiConvertToJPG.Size = New System.Drawing.Size(139, 22)
        Me.TsmiConvertToJPG.Text = "转换为JPG"
        '
        'TsmiConvertToPNG
        '
        Me.TsmiConvertToPNG.Name = "TsmiConvertToPNG"
        Me.TsmiConvertToPNG.Size = New System.Drawing.Size(139, 22)
        Me.TsmiConvertToPNG.Text = "转换为PNG"
        '
        'LblDevName
        '
        Me.LblDevName.Location = New System.Drawing.Point(523, 0)
        Me.LblDevName.Name = "LblDevName"
        Me.LblDevName.Size = New System.Drawing.Size(387, 23)
        Me.LblDevName.TabIndex = 6
        Me.LblDevName.Text = "DevName"
        Me.LblDevName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CtlLocalPlayBackList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabLocalPlayBack)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CtlLocalPlayBackList"
        Me.Size = New System.Drawing.Size(913, 150)
        Me.Panel1.ResumeLayout(False)
        Me.TabLocalPlayBack.ResumeLayout(False)
        Me.TpVideo.ResumeLayout(False)
        CType(Me.CDgvVideos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TpPicture.ResumeLayout(False)
        CType(Me.CDgvPictures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CmsConvert.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CDgvVideos As MireRen.CtlDataGridViewEx
    Friend WithEvents CDtEndDate As MireRen.CtlDateTimeBox
    Friend WithEvents CDtStartDate As MireRen.CtlDateTimeBox
    Friend WithEvents BtnSearch As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabLocalPlayBack As System.Windows.Forms.TabControl
    Friend WithEvents TpVideo As System.Windows.Forms.TabPage
    Friend WithEvents TpPicture As System.Windows.Forms.TabPage
    Friend WithEvents CDgvPictures As MireRen.CtlDataGridViewEx
    Friend WithEvents colVideoDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVideoStartTime As MireRen.DataGridViewColumnEx
    Friend WithEvents colVideoEndTime As MireRen.DataGridViewColumnEx
    Friend WithEvents colVideoDuration As MireRen.DataGridViewColumnEx
    Friend WithEvents colVideoSize As MireRen.DataGridViewColumnEx
    Friend WithEvents colVideoPath As MireRen.DataGridViewColumnEx
    Friend WithEvents colPicDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPicTime As MireRen.DataGridViewColumnEx
    Friend WithEvents colPicSN As MireRen.DataGridViewColumnEx
    Friend WithEvents colPicType As MireRen.DataGridViewColumnEx
    Friend WithEvents colPicSize As MireRen.DataGridViewColumnEx
    Friend WithEvents colPicPath As MireRen.DataGridViewColumnEx
    Friend WithEvents colPicFrameInfo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmsConvert As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TsmiConvertToBMP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiConvertToJPG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiConvertToPNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblDevName As System.Windows.Forms.Label

End Class

Partial Class CtlConfig
    Inherits System.Windows.Forms.UserControl

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TabClientConfig = New MireRen.ClsTabControlEx
        Me.TpBaseConfig = New System.Windows.Forms.TabPage
        Me.GrpLang = New System.Windows.Forms.GroupBox
        Me.CCboLang = New MireRen.CtlComboBox
        Me.GrpLogin = New System.Windows.Forms.GroupBox
        Me.ChkPreload = New System.Windows.Forms.CheckBox
        Me.ChkAutoPreview = New System.Windows.Forms.CheckBox
        Me.ChkAutoLogin = New System.Windows.Forms.CheckBox
        Me.ChkRememberPwd = New System.Windows.Forms.CheckBox
        Me.GrpImport = New System.Windows.Forms.GroupBox
        Me.BtnImportFileBrowse = New System.Windows.Forms.Button
        Me.BtnConfigExport = New System.Windows.Forms.Button
        Me.BtnConfigImport = New System.Windows.Forms.Button
        Me.CTxtImportFile = New MireRen.CtlTextBox
        Me.GrpLog = New System.Windows.Forms.GroupBox
        Me.ChkOSDLog = New System.Windows.Forms.CheckBox
        Me.CSTxtLogTimeInterval = New MireRen.CtlScrollTextBox
        Me.ChkGPSLog = New System.Windows.Forms.CheckBox
        Me.BtnLogBrowse = New System.Windows.Forms.Button
        Me.CTxtLogFolder = New MireRen.CtlTextBox
        Me.GrpSavePath = New System.Windows.Forms.GroupBox
        Me.LblRecordNameRule = New System.Windows.Forms.Label
        Me.CCboRecordNameRule = New MireRen.CtlComboBox
        Me.CTxtRecordNameRule = New MireRen.CtlTextBox
        Me.LblPictureNameRule = New System.Windows.Forms.Label
        Me.CCboPictureNameRule = New MireRen.CtlComboBox
        Me.CTxtPictureNameRule = New MireRen.CtlTextBox
        Me.BtnRecordBrowse = New System.Windows.Forms.Button
        Me.CTxtRecordFolder = New MireRen.CtlTextBox
        Me.BtnRecordSaveAsBrowse = New System.Windows.Forms.Button
        Me.CTxtRecordSaveAs = New MireRen.CtlTextBox
        Me.CTxtPictureFolder = New MireRen.CtlTextBox
        Me.BtnPictureBrowse = New System.Windows.Forms.Button
        Me.TpDisk = New System.Windows.Forms.TabPage
        Me.TpIPC = New System.Windows.Forms.TabPage
        Me.GrpPreView = New System.Windows.Forms.GroupBox
        Me.CCboPreViewQuality = New MireRen.CtlComboBox
        Me.GrpPicture = New System.Windows.Forms.GroupBox
        Me.CCboPictureQuality = New MireRen.CtlComboBox
        Me.CCboPictureFormat = New MireRen.CtlComboBox
        Me.GrpRecord = New System.Windows.Forms.GroupBox
        Me.CSTxtRecordWarningSpace = New MireRen.CtlScrollTextBox
        Me.CCboRecordMode = New MireRen.CtlComboBox
        Me.CCboRecordOverwrite = New MireRen.CtlComboBox
        Me.CCboRecordDuration = New MireRen.CtlComboBox
        Me.CCboRecordFormat = New MireRen.CtlComboBox
        Me.TpICam = New System.Windows.Forms.TabPage
        Me.GrpDisk = New System.Windows.Forms.GroupBox
        Me.ChkDiskEnable = New System.Windows.Forms.CheckBox
        Me.LblDiskRemarks = New System.Windows.Forms.Label
        Me.CDgvDisk = New MireRen.CtlDataGridViewEx
        Me.colDiskChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colDiskName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDiskSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDiskUsed = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDiskRemaining = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDiskRemainingRatio = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GrpICamPreview = New System.Windows.Forms.GroupBox
        Me.CSTxtICamPreview = New MireRen.CtlScrollTextBox
        Me.GrpICamPicNMode = New System.Windows.Forms.GroupBox
        Me.PlICamPicNByTime = New System.Windows.Forms.Panel
        Me.CCboICamPicNByTimeStop = New MireRen.CtlComboBox
        Me.CCboICamPicNByTime = New MireRen.CtlComboBox
        Me.CSTxtICamPicNByTimeStop = New MireRen.CtlScrollTextBox
        Me.CSTxtICamPicNByTime = New MireRen.CtlScrollTextBox
        Me.ChkICamPicNByTimeStop = New System.Windows.Forms.CheckBox
        Me.RdbICamPicNByFrame = New System.Windows.Forms.RadioButton
        Me.RdbICamPicNByTime = New System.Windows.Forms.RadioButton
        Me.PlICamPicNByFrame = New System.Windows.Forms.Panel
        Me.LblICamPicNByFrameStop = New System.Windows.Forms.Label
        Me.LblICamPicNByFrame = New System.Windows.Forms.Label
        Me.CSTxtICamPicNByFrameStop = New MireRen.CtlScrollTextBox
        Me.CSTxtICamPicNByFrame = New MireRen.CtlScrollTextBox
        Me.ChkICamPicNByFrameStop = New System.Windows.Forms.CheckBox
        Me.GrpICamResendPacket = New System.Windows.Forms.GroupBox
        Me.LblICamResendPacketPercent = New System.Windows.Forms.Label
        Me.CSTxtICamResendPacketTimeout = New MireRen.CtlScrollTextBox
        Me.CTbICamResendPacket = New MireRen.CtlTrackBar
        Me.CSwICamResendPacket = New MireRen.CtlSwitch
        Me.GrpICamBuffer = New System.Windows.Forms.GroupBox
        Me.CSTxtICamSaveBuffer = New MireRen.CtlScrollTextBox
        Me.CSTxtICamGetBuffer = New MireRen.CtlScrollTextBox
        Me.GrpICamPic = New System.Windows.Forms.GroupBox
        Me.LblICamPicQuality = New System.Windows.Forms.Label
        Me.CCboICamPicQuality = New MireRen.CtlComboBox
        Me.CCboICamPicFormat = New MireRen.CtlComboBox
        Me.TpAid = New System.Windows.Forms.TabPage
        Me.CCboAidIPSelect = New MireRen.CtlComboBox
        Me.TpGPS = New System.Windows.Forms.TabPage
        Me.GrpGPSOSD = New System.Windows.Forms.GroupBox
        Me.CCboGPSAlt = New MireRen.CtlComboBox
        Me.CCboGPSLng = New MireRen.CtlComboBox
        Me.CCboGPSLat = New MireRen.CtlComboBox
        Me.GrpGPS = New System.Windows.Forms.GroupBox
        Me.LblGPSStatus = New System.Windows.Forms.Label
        Me.BtnGPSPortsRefresh = New System.Windows.Forms.Button
        Me.ChkGPSEnabled = New System.Windows.Forms.CheckBox
        Me.CtlGPSInfo1 = New MireRen.CtlGPSInfo
        Me.CCboGPSPorts = New MireRen.CtlComboBox
        Me.BtnGPSStop = New System.Windows.Forms.Button
        Me.CSwGPSEnabled = New MireRen.CtlSwitch
        Me.BtnGPSStart = New System.Windows.Forms.Button
        Me.TpCustomPresets = New System.Windows.Forms.TabPage
        Me.BtnPresetRemove = New System.Windows.Forms.Button
        Me.BtnPresetAdd = New System.Windows.Forms.Button
        Me.CTxtPresetValue = New MireRen.CtlTextBox
        Me.GrpPresetImages = New System.Windows.Forms.GroupBox
        Me.FlpPresetImages = New System.Windows.Forms.FlowLayoutPanel
        Me.CTxtPresetToolTip = New MireRen.CtlTextBox
        Me.TpSDKLocalCfg = New System.Windows.Forms.TabPage
        Me.TabSDKLocalCfg = New System.Windows.Forms.TabControl
        Me.TpLocalGeneralCfg = New System.Windows.Forms.TabPage
        Me.CTxtResumeUpgradeTimeout = New MireRen.CtlTextBox
        Me.CTxtFileSize = New MireRen.CtlTextBox
        Me.CCboExceptionCbDirectly = New MireRen.CtlComboBox
        Me.CCboAlarmJsonPictureSeparate = New MireRen.CtlComboBox
        Me.CCboResumeUpgradeEnable = New MireRen.CtlComboBox
        Me.CCboNotSplitRecordFile = New MireRen.CtlComboBox
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnOK = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TtConfig = New System.Windows.Forms.ToolTip(Me.components)
        Me.TmrSystem = New System.Windows.Forms.Timer(Me.components)
        Me.CtlCustomPresets1 = New MIBELIA.CtlCustomPresets
        Me.TabClientConfig.SuspendLayout()
        Me.TpBaseConfig.SuspendLayout()
        Me.GrpLang.SuspendLayout()
        Me.GrpLogin.SuspendLayout()
        Me.GrpImport.SuspendLayout()
        Me.GrpLog.SuspendLayout()
        Me.GrpSavePath.SuspendLayout()
        Me.TpIPC.SuspendLayout()
        Me.GrpPreView.SuspendLayout()
        Me.GrpPicture.SuspendLayout()
        Me.GrpRecord.SuspendLayout()
        Me.TpICam.SuspendLayout()
        Me.GrpDisk.SuspendLayout()
        CType(Me.CDgvDisk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpICamPreview.SuspendLayout()
        Me.GrpICamPicNMode.SuspendLayout()
        Me.PlICamPicNByTime.SuspendLayout()
        Me.PlICamPicNByFrame.SuspendLayout()
        Me.GrpICamResendPacket.SuspendLayout()
        Me.GrpICamBuffer.SuspendLayout()
        Me.GrpICamPic.SuspendLayout()
        Me.TpAid.SuspendLayout()
        Me.TpGPS.SuspendLayout()
        Me.GrpGPSOSD.SuspendLayout()
        Me.GrpGPS.SuspendLayout()
        Me.TpCustomPresets.SuspendLayout()
        Me.GrpPresetImages.SuspendLayout()
        Me.TpSDKLocalCfg.SuspendLayout()
        Me.TabSDKLocalCfg.SuspendLayout()
        Me.TpLocalGeneralCfg.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabClientConfig
        '
        Me.TabClientConfig.Controls.Add(Me.TpBaseConfig)
        Me.TabClientConfig.Controls.Add(Me.TpDisk)
        Me.TabClientConfig.Controls.Add(Me.TpIPC)
        Me.TabClientConfig.Controls.Add(Me.TpICam)
        Me.TabClientConfig.Controls.Add(Me.TpAid)
        Me.TabClientConfig.Controls.Add(Me.TpGPS)
        Me.TabClientConfig.Controls.Add(Me.TpCustomPresets)
        Me.TabClientConfig.Controls.Add(Me.TpSDKLocalCfg)
        Me.TabClientConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabClientConfig.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.TabClientConfig.Location = New System.Drawing.Point(0, 0)
        Me.TabClientConfig.Name = "TabClientConfig"
        Me.TabClientConfig.SelectedIndex = 0
        Me.TabClientConfig.Size = New System.Drawing.Size(676, 436)
        Me.TabClientConfig.TabIndex = 1
        '
        'TpBaseConfig
        '
        Me.TpBaseConfig.BackColor = System.Drawing.SystemColors.Control
        Me.TpBaseConfig.Controls.Add(Me.GrpLang)
        Me.TpBaseConfig.Controls.Add(Me.GrpLogin)
        Me.TpBaseConfig.Controls.Add(Me.GrpImport)
        Me.TpBaseConfig.Controls.Add(Me.GrpLog)
        Me.TpBaseConfig.Controls.Add(Me.GrpSavePath)
        Me.TpBaseConfig.Location = New System.Drawing.Point(4, 22)
        Me.TpBaseConfig.Name = "TpBaseConfig"
        Me.TpBaseConfig.Padding = New System.Windows.Forms.Padding(3)
        Me.TpBaseConfig.Size = New System.Drawing.Size(668, 410)
        Me.TpBaseConfig.TabIndex = 0
        Me.TpBaseConfig.Text = "基本配置"
        '
        'GrpLang
        '
        Me.GrpLang.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpLang.Controls.Add(Me.CCboLang)
        Me.GrpLang.Location = New System.Drawing.Point(3, 363)
        Me.GrpLang.Name = "GrpLang"
        Me.GrpLang.Size = New System.Drawing.Size(662, 45)
        Me.GrpLang.TabIndex = 5
        Me.GrpLang.TabStop = False
        Me.GrpLang.Text = "语言"
        '
        'CCboLang
        '
        Me.CCboLang.CaptionL = "语言"
        Me.CCboLang.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboLang.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboLang.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboLang.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboLang.CaptionLWidth = 0
        Me.CCboLang.CaptionR = "Label2"
        Me.CCboLang.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboLang.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboLang.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboLang.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboLang.CaptionRWidth = 0
        Me.CCboLang.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboLang.DropDownHeight = 106
        Me.CCboLang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboLang.DropDownWidth = 120
        Me.CCboLang.DroppedDown = False
        Me.CCboLang.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboLang.HighlightFocused = False
        Me.CCboLang.IsReadOnly = False
        Me.CCboLang.ItemHeight = 12
        Me.CCboLang.Location = New System.Drawing.Point(6, 19)
        Me.CCboLang.MaxDropDownItems = 8
        Me.CCboLang.Name = "CCboLang"
        Me.CCboLang.SelectedIndex = -1
        Me.CCboLang.SelectedItem = Nothing
        Me.CCboLang.SelectedText = Nothing
        Me.CCboLang.SelectedValue = ""
        Me.CCboLang.Size = New System.Drawing.Size(120, 20)
        Me.CCboLang.TabIndex = 6
        Me.CCboLang.Tag1 = Nothing
        Me.CCboLang.Tag2 = Nothing
        '
        'GrpLogin
        '
        Me.GrpLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpLogin.Controls.Add(Me.ChkPreload)
        Me.GrpLogin.Controls.Add(Me.ChkAutoPreview)
        Me.GrpLogin.Controls.Add(Me.ChkAutoLogin)
        Me.GrpLogin.Controls.Add(Me.ChkRememberPwd)
        Me.GrpLogin.Location = New System.Drawing.Point(3, 313)
        Me.GrpLogin.Name = "GrpLogin"
        Me.GrpLogin.Size = New System.Drawing.Size(662, 44)
        Me.GrpLogin.TabIndex = 4
        Me.GrpLogin.TabStop = False
        Me.GrpLogin.Text = "登录设置"
        '
        'ChkPreload
        '
        Me.ChkPreload.AutoSize = True
        Me.ChkPreload.Location = New System.Drawing.Point(567, 20)
        Me.ChkPreload.Name = "ChkPreload"
        Me.ChkPreload.Size = New System.Drawing.Size(60, 16)
        Me.ChkPreload.TabIndex = 20
        Me.ChkPreload.Text = "预加载"
        Me.ChkPreload.UseVisualStyleBackColor = True
        '
        'ChkAutoPreview
        '
        Me.ChkAutoPreview.AutoSize = True
        Me.ChkAutoPreview.Location = New System.Drawing.Point(380, 20)
        Me.ChkAutoPreview.Name = "ChkAutoPreview"
        Me.ChkAutoPreview.Size = New System.Drawing.Size(72, 16)
        Me.ChkAutoPreview.TabIndex = 4
        Me.ChkAutoPreview.Text = "自动预览"
        Me.ChkAutoPreview.UseVisualStyleBackColor = True
        '
        'ChkAutoLogin
        '
        Me.ChkAutoLogin.AutoSize = True
        Me.ChkAutoLogin.Location = New System.Drawing.Point(193, 20)
        Me.ChkAutoLogin.Name = "ChkAutoLogin"
        Me.ChkAutoLogin.Size = New System.Drawing.Size(72, 16)
        Me.ChkAutoLogin.TabIndex = 3
        Me.ChkAutoLogin.Text = "自动登录"
        Me.ChkAutoLogin.UseVisualStyleBackColor = True
        '
        'ChkRememberPwd
        '
        Me.ChkRememberPwd.AutoSize = True
        Me.ChkRememberPwd.Location = New System.Drawing.Point(6, 20)
        Me.ChkRememberPwd.Name = "ChkRememberPwd"
        Me.ChkRememberPwd.Size = New System.Drawing.Size(72, 16)
        Me.ChkRememberPwd.TabIndex = 2
        Me.ChkRememberPwd.Text = "记住密码"
        Me.ChkRememberPwd.UseVisualStyleBackColor = True
        '
        'GrpImport
        '
        Me.GrpImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpImport.Controls.Add(Me.BtnImportFileBrowse)
        Me.GrpImport.Controls.Add(Me.BtnConfigExport)
        Me.GrpImport.Controls.Add(Me.BtnConfigImport)
        Me.GrpImport.Controls.Add(Me.CTxtImportFile)
        Me.GrpImport.Location = New System.Drawing.Point(3, 256)
        Me.GrpImport.Name = "GrpImport"
        Me.GrpImport.Size = New System.Drawing.Size(662, 51)
        Me.GrpImport.TabIndex = 3
        Me.GrpImport.TabStop = False
        Me.GrpImport.Text = "导入导出"
        '
        'BtnImportFileBrowse
        '
        Me.BtnImportFileBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImportFileBrowse.Location = New System.Drawing.Point(419, 19)
        Me.BtnImportFileBrowse.Name = "BtnImportFileBrowse"
        Me.BtnImportFileBrowse.Size = New System.Drawing.Size(75, 23)
        Me.BtnImportFileBrowse.TabIndex = 7
        Me.BtnImportFileBrowse.Text = "浏览"
        Me.BtnImportFileBrowse.UseVisualStyleBackColor = True
        '
        'BtnConfigExport
        '
        Me.BtnConfigExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnConfigExport.Location = New System.Drawing.Point(581, 19)
        Me.BtnConfigExport.Name = "BtnConfigExport"
        Me.BtnConfigExport.Size = New System.Drawing.Size(75, 23)
        Me.BtnConfigExport.TabIndex = 6
        Me.BtnConfigExport.Text = "导出"
        Me.BtnConfigExport.UseVisualStyleBackColor = True
        '
        'BtnConfigImport
        '
        Me.BtnConfigImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnConfigImport.Location = New System.Drawing.Point(500, 19)
        Me.BtnConfigImport.Name = "BtnConfigImport"
        Me.BtnConfigImport.Size = New System.Drawing.Size(75, 23)
        Me.BtnConfigImport.TabIndex = 5
        Me.BtnConfigImport.Text = "导入"
        Me.BtnConfigImport.UseVisualStyleBackColor = True
        '
        'CTxtImportFile
        '
        Me.CTxtImportFile.AcceptsReturn = False
        Me.CTxtImportFile.AcceptsTab = False
        Me.CTxtImportFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtImportFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtImportFile.CaptionL = "导入配置"
        Me.CTxtImportFile.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtImportFile.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtImportFile.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtImportFile.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtImportFile.CaptionLWidth = 60
        Me.CTxtImportFile.CaptionR = "Label2"
        Me.CTxtImportFile.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtImportFile.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtImportFile.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtImportFile.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtImportFile.CaptionRWidth = 0
        Me.CTxtImportFile.Decimals = 2
        Me.CTxtImportFile.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtImportFile.HighlightFocused = False
        Me.CTxtImportFile.IsReadOnly = True
        Me.CTxtImportFile.Location = New System.Drawing.Point(6, 20)
        Me.CTxtImportFile.MaxLength = 32767
        Me.CTxtImportFile.Multiline = False
        Me.CTxtImportFile.Name = "CTxtImportFile"
        Me.CTxtImportFile.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtImportFile.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtImportFile.SelectedText = ""
        Me.CTxtImportFile.SelectionLength = 0
        Me.CTxtImportFile.SelectionStart = 0
        Me.CTxtImportFile.Separator = False
        Me.CTxtImportFile.Size = New System.Drawing.Size(407, 21)
        Me.CTxtImportFile.TabIndex = 4
        Me.CTxtImportFile.Tag1 = Nothing
        Me.CTxtImportFile.Tag2 = Nothing
        Me.CTxtImportFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtImportFile.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtImportFile.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtImportFile.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtImportFile.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtImportFile.Tooltip = ""
        Me.CTxtImportFile.UseSystemPasswordChar = False
        '
        'GrpLog
        '
        Me.GrpLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpLog.Controls.Add(Me.ChkOSDLog)
        Me.GrpLog.Controls.Add(Me.CSTxtLogTimeInterval)
        Me.GrpLog.Controls.Add(Me.ChkGPSLog)
        Me.GrpLog.Controls.Add(Me.BtnLogBrowse)
        Me.GrpLog.Controls.Add(Me.CTxtLogFolder)
        Me.GrpLog.Location = New System.Drawing.Point(3, 3)
        Me.GrpLog.Name = "GrpLog"
        Me.GrpLog.Size = New System.Drawing.Size(662, 80)
        Me.GrpLog.TabIndex = 0
        Me.GrpLog.TabStop = False
        Me.GrpLog.Text = "日志维护"
        '
        'ChkOSDLog
        '
        Me.ChkOSDLog.AutoSize = True
        Me.ChkOSDLog.Location = New System.Drawing.Point(70, 50)
        Me.ChkOSDLog.Name = "ChkOSDLog"
        Me.ChkOSDLog.Size = New System.Drawing.Size(42, 16)
        Me.ChkOSDLog.TabIndex = 24
        Me.ChkOSDLog.Text = "OSD"
        Me.ChkOSDLog.UseVisualStyleBackColor = True
        '
        'CSTxtLogTimeInterval
        '
        Me.CSTxtLogTimeInterval.AllowInput = False
        Me.CSTxtLogTimeInterval.CaptionL = "每"
        Me.CSTxtLogTimeInterval.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtLogTimeInterval.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtLogTimeInterval.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtLogTimeInterval.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtLogTimeInterval.CaptionLWidth = 60
        Me.CSTxtLogTimeInterval.CaptionR = "秒记录一次(1至600)"
        Me.CSTxtLogTimeInterval.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtLogTimeInterval.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtLogTimeInterval.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtLogTimeInterval.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtLogTimeInterval.CaptionRWidth = 120
        Me.CSTxtLogTimeInterval.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtLogTimeInterval.HighlightFocused = False
        Me.CSTxtLogTimeInterval.IsReadOnly = False
        Me.CSTxtLogTimeInterval.Location = New System.Drawing.Point(416, 48)
        Me.CSTxtLogTimeInterval.Maximum = 600
        Me.CSTxtLogTimeInterval.Minimum = 1
        Me.CSTxtLogTimeInterval.Name = "CSTxtLogTimeInterval"
        Me.CSTxtLogTimeInterval.Size = New System.Drawing.Size(240, 21)
        Me.CSTxtLogTimeInterval.TabIndex = 23
        Me.CSTxtLogTimeInterval.Tag1 = Nothing
        Me.CSTxtLogTimeInterval.Tag2 = Nothing
        Me.CSTxtLogTimeInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtLogTimeInterval.Value = 60
        Me.CSTxtLogTimeInterval.VScrollBarWidth = 20
        '
        'ChkGPSLog
        '
        Me.ChkGPSLog.AutoSize = True
        Me.ChkGPSLog.Location = New System.Drawing.Point(118, 50)
        Me.ChkGPSLog.Name = "ChkGPSLog"
        Me.ChkGPSLog.Size = New System.Drawing.Size(42, 16)
        Me.ChkGPSLog.TabIndex = 22
        Me.ChkGPSLog.Text = "GPS"
        Me.ChkGPSLog.UseVisualStyleBackColor = True
        '
        'BtnLogBrowse
        '
        Me.BtnLogBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLogBrowse.Location = New System.Drawing.Point(581, 19)
        Me.BtnLogBrowse.Name = "BtnLogBrowse"
        Me.BtnLogBrowse.Size = New System.Drawing.Size(75, 23)
        Me.BtnLogBrowse.TabIndex = 3
        Me.BtnLogBrowse.Text = "浏览"
        Me.BtnLogBrowse.UseVisualStyleBackColor = True
        '
        'CTxtLogFolder
        '
        Me.CTxtLogFolder.AcceptsReturn = False
        Me.CTxtLogFolder.AcceptsTab = False
        Me.CTxtLogFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtLogFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtLogFolder.CaptionL = "日志目录"
        Me.CTxtLogFolder.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtLogFolder.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtLogFolder.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtLogFolder.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtLogFolder.CaptionLWidth = 60
        Me.CTxtLogFolder.CaptionR = "Label2"
        Me.CTxtLogFolder.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtLogFolder.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtLogFolder.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtLogFolder.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtLogFolder.CaptionRWidth = 0
        Me.CTxtLogFolder.Decimals = 2
        Me.CTxtLogFolder.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtLogFolder.HighlightFocused = False
        Me.CTxtLogFolder.IsReadOnly = True
        Me.CTxtLogFolder.Location = New System.Drawing.Point(6, 20)
        Me.CTxtLogFolder.MaxLength = 32767
        Me.CTxtLogFolder.Multiline = False
        Me.CTxtLogFolder.Name = "CTxtLogFolder"
        Me.CTxtLogFolder.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtLogFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtLogFolder.SelectedText = ""
        Me.CTxtLogFolder.SelectionLength = 0
        Me.CTxtLogFolder.SelectionStart = 0
        Me.CTxtLogFolder.Separator = False
        Me.CTxtLogFolder.Size = New System.Drawing.Size(569, 21)
        Me.CTxtLogFolder.TabIndex = 1
        Me.CTxtLogFolder.Tag1 = Nothing
        Me.CTxtLogFolder.Tag2 = Nothing
        Me.CTxtLogFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtLogFolder.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtLogFolder.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtLogFolder.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtLogFolder.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtLogFolder.Tooltip = ""
        Me.CTxtLogFolder.UseSystemPasswordChar = False
        '
        'GrpSavePath
        '
        Me.GrpSavePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpSavePath.Controls.Add(Me.LblRecordNameRule)
        Me.GrpSavePath.Controls.Add(Me.CCboRecordNameRule)
        Me.GrpSavePath.Controls.Add(Me.CTxtRecordNameRule)
        Me.GrpSavePath.Controls.Add(Me.LblPictureNameRule)
        Me.GrpSavePath.Controls.Add(Me.CCboPictureNameRule)
        Me.GrpSavePath.Controls.Add(Me.CTxtPictureNameRule)
        Me.GrpSavePath.Controls.Add(Me.BtnRecordBrowse)
        Me.GrpSavePath.Controls.Add(Me.CTxtRecordFolder)
        Me.GrpSavePath.Controls.Add(Me.BtnRecordSaveAsBrowse)
        Me.GrpSavePath.Controls.Add(Me.CTxtRecordSaveAs)
        Me.GrpSavePath.Controls.Add(Me.CTxtPictureFolder)
        Me.GrpSavePath.Controls.Add(Me.BtnPictureBrowse)
        Me.GrpSavePath.Location = New System.Drawing.Point(3, 89)
        Me.GrpSavePath.Name = "GrpSavePath"
        Me.GrpSavePath.Size = New System.Drawing.Size(662, 161)
        Me.GrpSavePath.TabIndex = 6
        Me.GrpSavePath.TabStop = False
        Me.GrpSavePath.Text = "保存路径"
        '
        'LblRecordNameRule
        '
        Me.LblRecordNameRule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblRecordNameRule.Location = New System.Drawing.Point(327, 101)
        Me.LblRecordNameRule.Name = "LblRecordNameRule"
        Me.LblRecordNameRule.Size = New System.Drawing.Size(329, 20)
        Me.LblRecordNameRule.TabIndex = 16
        Me.LblRecordNameRule.Text = "例子:Video_201510180424374"
        Me.LblRecordNameRule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CCboRecordNameRule
        '
        Me.CCboRecordNameRule.CaptionL = "+"
        Me.CCboRecordNameRule.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboRecordNameRule.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordNameRule.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordNameRule.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordNameRule.CaptionLWidth = 15
        Me.CCboRecordNameRule.CaptionR = "Label2"
        Me.CCboRecordNameRule.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboRecordNameRule.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordNameRule.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordNameRule.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordNameRule.CaptionRWidth = 0
        Me.CCboRecordNameRule.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboRecordNameRule.DropDownHeight = 106
        Me.CCboRecordNameRule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboRecordNameRule.DropDownWidth = 120
        Me.CCboRecordNameRule.DroppedDown = False
        Me.CCboRecordNameRule.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboRecordNameRule.HighlightFocused = False
        Me.CCboRecordNameRule.IsReadOnly = False
        Me.CCboRecordNameRule.ItemHeight = 12
        Me.CCboRecordNameRule.Location = New System.Drawing.Point(186, 101)
        Me.CCboRecordNameRule.MaxDropDownItems = 8
        Me.CCboRecordNameRule.Name = "CCboRecordNameRule"
        Me.CCboRecordNameRule.SelectedIndex = -1
        Me.CCboRecordNameRule.SelectedItem = Nothing
        Me.CCboRecordNameRule.SelectedText = Nothing
        Me.CCboRecordNameRule.SelectedValue = ""
        Me.CCboRecordNameRule.Size = New System.Drawing.Size(135, 20)
        Me.CCboRecordNameRule.TabIndex = 15
        Me.CCboRecordNameRule.Tag1 = Nothing
        Me.CCboRecordNameRule.Tag2 = Nothing
        '
        'CTxtRecordNameRule
        '
        Me.CTxtRecordNameRule.AcceptsReturn = False
        Me.CTxtRecordNameRule.AcceptsTab = False
        Me.CTxtRecordNameRule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtRecordNameRule.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtRecordNameRule.CaptionL = "命名规则"
        Me.CTxtRecordNameRule.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtRecordNameRule.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordNameRule.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecordNameRule.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecordNameRule.CaptionLWidth = 60
        Me.CTxtRecordNameRule.CaptionR = "Label2"
        Me.CTxtRecordNameRule.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtRecordNameRule.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordNameRule.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecordNameRule.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecordNameRule.CaptionRWidth = 0
        Me.CTxtRecordNameRule.Decimals = 2
        Me.CTxtRecordNameRule.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecordNameRule.HighlightFocused = False
        Me.CTxtRecordNameRule.IsReadOnly = False
        Me.CTxtRecordNameRule.Location = New System.Drawing.Point(6, 101)
        Me.CTxtRecordNameRule.MaxLength = 10
        Me.CTxtRecordNameRule.Multiline = False
        Me.CTxtRecordNameRule.Name = "CTxtRecordNameRule"
        Me.CTxtRecordNameRule.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtRecordNameRule.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtRecordNameRule.SelectedText = ""
        Me.CTxtRecordNameRule.SelectionLength = 0
        Me.CTxtRecordNameRule.SelectionStart = 0
        Me.CTxtRecordNameRule.Separator = False
        Me.CTxtRecordNameRule.Size = New System.Drawing.Size(180, 21)
        Me.CTxtRecordNameRule.TabIndex = 14
        Me.CTxtRecordNameRule.Tag1 = Nothing
        Me.CTxtRecordNameRule.Tag2 = Nothing
        Me.CTxtRecordNameRule.Text = "Video_"
        Me.CTxtRecordNameRule.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtRecordNameRule.TextBackColor = System.Drawing.Color.White
        Me.CTxtRecordNameRule.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecordNameRule.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtRecordNameRule.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtRecordNameRule.Tooltip = ""
        Me.CTxtRecordNameRule.UseSystemPasswordChar = False
        '
        'LblPictureNameRule
        '
        Me.LblPictureNameRule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPictureNameRule.Location = New System.Drawing.Point(327, 47)
        Me.LblPictureNameRule.Name = "LblPictureNameRule"
        Me.LblPictureNameRule.Size = New System.Drawing.Size(329, 20)
        Me.LblPictureNameRule.TabIndex = 13
        Me.LblPictureNameRule.Text = "例子:Image_201510180424374"
        Me.LblPictureNameRule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CCboPictureNameRule
        '
        Me.CCboPictureNameRule.CaptionL = "+"
        Me.CCboPictureNameRule.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboPictureNameRule.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboPictureNameRule.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPictureNameRule.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPictureNameRule.CaptionLWidth = 15
        Me.CCboPictureNameRule.CaptionR = "Label2"
        Me.CCboPictureNameRule.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboPictureNameRule.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboPictureNameRule.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPictureNameRule.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPictureNameRule.CaptionRWidth = 0
        Me.CCboPictureNameRule.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboPictureNameRule.DropDownHeight = 106
        Me.CCboPictureNameRule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboPictureNameRule.DropDownWidth = 120
        Me.CCboPictureNameRule.DroppedDown = False
        Me.CCboPictureNameRule.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboPictureNameRule.HighlightFocused = False
        Me.CCboPictureNameRule.IsReadOnly = False
        Me.CCboPictureNameRule.ItemHeight = 12
        Me.CCboPictureNameRule.Location = New System.Drawing.Point(186, 47)
        Me.CCboPictureNameRule.MaxDropDownItems = 8
        Me.CCboPictureNameRule.Name = "CCboPictureNameRule"
        Me.CCboPictureNameRule.SelectedIndex = -1
        Me.CCboPictureNameRule.SelectedItem = Nothing
        Me.CCboPictureNameRule.SelectedText = Nothing
        Me.CCboPictureNameRule.SelectedValue = ""
        Me.CCboPictureNameRule.Size = New System.Drawing.Size(135, 20)
        Me.CCboPictureNameRule.TabIndex = 12
        Me.CCboPictureNameRule.Tag1 = Nothing
        Me.CCboPictureNameRule.Tag2 = Nothing
        '
        'CTxtPictureNameRule
        '
        Me.CTxtPictureNameRule.AcceptsReturn = False
        Me.CTxtPictureNameRule.AcceptsTab = False
        Me.CTxtPictureNameRule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPictureNameRule.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPictureNameRule.CaptionL = "命名规则"
        Me.CTxtPictureNameRule.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPictureNameRule.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPictureNameRule.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPictureNameRule.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPictureNameRule.CaptionLWidth = 60
        Me.CTxtPictureNameRule.CaptionR = "Label2"
        Me.CTxtPictureNameRule.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPictureNameRule.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPictureNameRule.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPictureNameRule.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPictureNameRule.CaptionRWidth = 0
        Me.CTxtPictureNameRule.Decimals = 2
        Me.CTxtPictureNameRule.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPictureNameRule.HighlightFocused = False
        Me.CTxtPictureNameRule.IsReadOnly = False
        Me.CTxtPictureNameRule.Location = New System.Drawing.Point(6, 47)
        Me.CTxtPictureNameRule.MaxLength = 10
        Me.CTxtPictureNameRule.Multiline = False
        Me.CTxtPictureNameRule.Name = "CTxtPictureNameRule"
        Me.CTxtPictureNameRule.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPictureNameRule.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPictureNameRule.SelectedText = ""
        Me.CTxtPictureNameRule.SelectionLength = 0
        Me.CTxtPictureNameRule.SelectionStart = 0
        Me.CTxtPictureNameRule.Separator = False
        Me.CTxtPictureNameRule.Size = New System.Drawing.Size(180, 21)
        Me.CTxtPictureNameRule.TabIndex = 11
        Me.CTxtPictureNameRule.Tag1 = Nothing
        Me.CTxtPictureNameRule.Tag2 = Nothing
        Me.CTxtPictureNameRule.Text = "Image_"
        Me.CTxtPictureNameRule.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPictureNameRule.TextBackColor = System.Drawing.Color.White
        Me.CTxtPictureNameRule.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPictureNameRule.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPictureNameRule.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtPictureNameRule.Tooltip = ""
        Me.CTxtPictureNameRule.UseSystemPasswordChar = False
        '
        'BtnRecordBrowse
        '
        Me.BtnRecordBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRecordBrowse.Location = New System.Drawing.Point(581, 73)
        Me.BtnRecordBrowse.Name = "BtnRecordBrowse"
        Me.BtnRecordBrowse.Size = New System.Drawing.Size(75, 23)
        Me.BtnRecordBrowse.TabIndex = 4
        Me.BtnRecordBrowse.Text = "浏览"
        Me.BtnRecordBrowse.UseVisualStyleBackColor = True
        '
        'CTxtRecordFolder
        '
        Me.CTxtRecordFolder.AcceptsReturn = False
        Me.CTxtRecordFolder.AcceptsTab = False
        Me.CTxtRecordFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtRecordFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtRecordFolder.CaptionL = "录像目录"
        Me.CTxtRecordFolder.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtRecordFolder.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordFolder.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecordFolder.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecordFolder.CaptionLWidth = 60
        Me.CTxtRecordFolder.CaptionR = "Label2"
        Me.CTxtRecordFolder.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtRecordFolder.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordFolder.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecordFolder.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecordFolder.CaptionRWidth = 0
        Me.CTxtRecordFolder.Decimals = 2
        Me.CTxtRecordFolder.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecordFolder.HighlightFocused = False
        Me.CTxtRecordFolder.IsReadOnly = True
        Me.CTxtRecordFolder.Location = New System.Drawing.Point(6, 74)
        Me.CTxtRecordFolder.MaxLength = 32767
        Me.CTxtRecordFolder.Multiline = False
        Me.CTxtRecordFolder.Name = "CTxtRecordFolder"
        Me.CTxtRecordFolder.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtRecordFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtRecordFolder.SelectedText = ""
        Me.CTxtRecordFolder.SelectionLength = 0
        Me.CTxtRecordFolder.SelectionStart = 0
        Me.CTxtRecordFolder.Separator = False
        Me.CTxtRecordFolder.Size = New System.Drawing.Size(569, 21)
        Me.CTxtRecordFolder.TabIndex = 3
        Me.CTxtRecordFolder.Tag1 = Nothing
        Me.CTxtRecordFolder.Tag2 = Nothing
        Me.CTxtRecordFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtRecordFolder.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordFolder.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecordFolder.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtRecordFolder.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtRecordFolder.Tooltip = ""
        Me.CTxtRecordFolder.UseSystemPasswordChar = False
        '
        'BtnRecordSaveAsBrowse
        '
        Me.BtnRecordSaveAsBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRecordSaveAsBrowse.Location = New System.Drawing.Point(581, 126)
        Me.BtnRecordSaveAsBrowse.Name = "BtnRecordSaveAsBrowse"
        Me.BtnRecordSaveAsBrowse.Size = New System.Drawing.Size(75, 23)
        Me.BtnRecordSaveAsBrowse.TabIndex = 10
        Me.BtnRecordSaveAsBrowse.Text = "浏览"
        Me.BtnRecordSaveAsBrowse.UseVisualStyleBackColor = True
        '
        'CTxtRecordSaveAs
        '
        Me.CTxtRecordSaveAs.AcceptsReturn = False
        Me.CTxtRecordSaveAs.AcceptsTab = False
        Me.CTxtRecordSaveAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtRecordSaveAs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtRecordSaveAs.CaptionL = "快捷目录"
        Me.CTxtRecordSaveAs.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtRecordSaveAs.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordSaveAs.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecordSaveAs.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecordSaveAs.CaptionLWidth = 60
        Me.CTxtRecordSaveAs.CaptionR = "Label2"
        Me.CTxtRecordSaveAs.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtRecordSaveAs.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordSaveAs.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecordSaveAs.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecordSaveAs.CaptionRWidth = 0
        Me.CTxtRecordSaveAs.Decimals = 2
        Me.CTxtRecordSaveAs.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecordSaveAs.HighlightFocused = False
        Me.CTxtRecordSaveAs.IsReadOnly = True
        Me.CTxtRecordSaveAs.Location = New System.Drawing.Point(6, 127)
        Me.CTxtRecordSaveAs.MaxLength = 32767
        Me.CTxtRecordSaveAs.Multiline = False
        Me.CTxtRecordSaveAs.Name = "CTxtRecordSaveAs"
        Me.CTxtRecordSaveAs.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtRecordSaveAs.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtRecordSaveAs.SelectedText = ""
        Me.CTxtRecordSaveAs.SelectionLength = 0
        Me.CTxtRecordSaveAs.SelectionStart = 0
        Me.CTxtRecordSaveAs.Separator = False
        Me.CTxtRecordSaveAs.Size = New System.Drawing.Size(569, 21)
        Me.CTxtRecordSaveAs.TabIndex = 9
        Me.CTxtRecordSaveAs.Tag1 = Nothing
        Me.CTxtRecordSaveAs.Tag2 = Nothing
        Me.CTxtRecordSaveAs.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtRecordSaveAs.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtRecordSaveAs.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecordSaveAs.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtRecordSaveAs.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtRecordSaveAs.Tooltip = ""
        Me.CTxtRecordSaveAs.UseSystemPasswordChar = False
        '
        'CTxtPictureFolder
        '
        Me.CTxtPictureFolder.AcceptsReturn = False
        Me.CTxtPictureFolder.AcceptsTab = False
        Me.CTxtPictureFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtPictureFolder.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPictureFolder.CaptionL = "图片目录"
        Me.CTxtPictureFolder.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPictureFolder.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPictureFolder.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPictureFolder.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPictureFolder.CaptionLWidth = 60
        Me.CTxtPictureFolder.CaptionR = "Label2"
        Me.CTxtPictureFolder.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPictureFolder.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPictureFolder.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPictureFolder.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPictureFolder.CaptionRWidth = 0
        Me.CTxtPictureFolder.Decimals = 2
        Me.CTxtPictureFolder.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPictureFolder.HighlightFocused = False
        Me.CTxtPictureFolder.IsReadOnly = True
        Me.CTxtPictureFolder.Location = New System.Drawing.Point(6, 20)
        Me.CTxtPictureFolder.MaxLength = 32767
        Me.CTxtPictureFolder.Multiline = False
        Me.CTxtPictureFolder.Name = "CTxtPictureFolder"
        Me.CTxtPictureFolder.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPictureFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPictureFolder.SelectedText = ""
        Me.CTxtPictureFolder.SelectionLength = 0
        Me.CTxtPictureFolder.SelectionStart = 0
        Me.CTxtPictureFolder.Separator = False
        Me.CTxtPictureFolder.Size = New System.Drawing.Size(569, 21)
        Me.CTxtPictureFolder.TabIndex = 0
        Me.CTxtPictureFolder.Tag1 = Nothing
        Me.CTxtPictureFolder.Tag2 = Nothing
        Me.CTxtPictureFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPictureFolder.TextBackColor = System.Drawing.SystemColors.Control
        Me.CTxtPictureFolder.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPictureFolder.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPictureFolder.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtPictureFolder.Tooltip = ""
        Me.CTxtPictureFolder.UseSystemPasswordChar = False
        '
        'BtnPictureBrowse
        '
        Me.BtnPictureBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPictureBrowse.Location = New System.Drawing.Point(581, 19)
        Me.BtnPictureBrowse.Name = "BtnPictureBrowse"
        Me.BtnPictureBrowse.Size = New System.Drawing.Size(75, 23)
        Me.BtnPictureBrowse.TabIndex = 2
        Me.BtnPictureBrowse.Text = "浏览"
        Me.BtnPictureBrowse.UseVisualStyleBackColor = True
        '
        'TpDisk
        '
        Me.TpDisk.Location = New System.Drawing.Point(4, 22)
        Me.TpDisk.Name = "TpDisk"
        Me.TpDisk.Size = New System.Drawing.Size(668, 410)
        Me.TpDisk.TabIndex = 8
        Me.TpDisk.Text = "磁盘配置"
        Me.TpDisk.UseVisualStyleBackColor = True
        '
        'TpIPC
        '
        Me.TpIPC.Controls.Add(Me.GrpPreView)
        Me.TpIPC.Controls.Add(Me.GrpPicture)
        Me.TpIPC.Controls.Add(Me.GrpRecord)
        Me.TpIPC.Location = New System.Drawing.Point(4, 22)
        Me.TpIPC.Name = "TpIPC"
        Me.TpIPC.Size = New System.Drawing.Size(668, 410)
        Me.TpIPC.TabIndex = 5
        Me.TpIPC.Text = "网络摄像机配置"
        Me.TpIPC.UseVisualStyleBackColor = True
        '
        'GrpPreView
        '
        Me.GrpPreView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpPreView.Controls.Add(Me.CCboPreViewQuality)
        Me.GrpPreView.Location = New System.Drawing.Point(3, 142)
        Me.GrpPreView.Name = "GrpPreView"
        Me.GrpPreView.Size = New System.Drawing.Size(662, 52)
        Me.GrpPreView.TabIndex = 3
        Me.GrpPreView.TabStop = False
        Me.GrpPreView.Text = "预览"
        '
        'CCboPreViewQuality
        '
        Me.CCboPreViewQuality.CaptionL = "预览质量"
        Me.CCboPreViewQuality.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboPreViewQuality.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboPreViewQuality.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPreViewQuality.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPreViewQuality.CaptionLWidth = 60
        Me.CCboPreViewQuality.CaptionR = "Label2"
        Me.CCboPreViewQuality.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboPreViewQuality.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboPreViewQuality.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPreViewQuality.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPreViewQuality.CaptionRWidth = 0
        Me.CCboPreViewQuality.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboPreViewQuality.DropDownHeight = 106
        Me.CCboPreViewQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboPreViewQuality.DropDownWidth = 121
        Me.CCboPreViewQuality.DroppedDown = False
        Me.CCboPreViewQuality.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboPreViewQuality.HighlightFocused = False
        Me.CCboPreViewQuality.IsReadOnly = False
        Me.CCboPreViewQuality.ItemHeight = 12
        Me.CCboPreViewQuality.Location = New System.Drawing.Point(6, 20)
        Me.CCboPreViewQuality.MaxDropDownItems = 8
        Me.CCboPreViewQuality.Name = "CCboPreViewQuality"
        Me.CCboPreViewQuality.SelectedIndex = -1
        Me.CCboPreViewQuality.SelectedItem = Nothing
        Me.CCboPreViewQuality.SelectedText = Nothing
        Me.CCboPreViewQuality.SelectedValue = ""
        Me.CCboPreViewQuality.Size = New System.Drawing.Size(181, 20)
        Me.CCboPreViewQuality.TabIndex = 4
        Me.CCboPreViewQuality.Tag1 = Nothing
        Me.CCboPreViewQuality.Tag2 = Nothing
        Me.CCboPreViewQuality.Visible = False
        '
        'GrpPicture
        '
        Me.GrpPicture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpPicture.Controls.Add(Me.CCboPictureQuality)
        Me.GrpPicture.Controls.Add(Me.CCboPictureFormat)
        Me.GrpPicture.Location = New System.Drawing.Point(3, 3)
        Me.GrpPicture.Name = "GrpPicture"
        Me.GrpPicture.Size = New System.Drawing.Size(662, 52)
        Me.GrpPicture.TabIndex = 1
        Me.GrpPicture.TabStop = False
        Me.GrpPicture.Text = "抓图"
        '
        'CCboPictureQuality
        '
        Me.CCboPictureQuality.CaptionL = "图片质量"
        Me.CCboPictureQuality.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboPictureQuality.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboPictureQuality.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPictureQuality.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPictureQuality.CaptionLWidth = 60
        Me.CCboPictureQuality.CaptionR = "Label2"
        Me.CCboPictureQuality.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboPictureQuality.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboPictureQuality.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPictureQuality.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPictureQuality.CaptionRWidth = 0
        Me.CCboPictureQuality.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboPictureQuality.DropDownHeight = 106
        Me.CCboPictureQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboPictureQuality.DropDownWidth = 121
        Me.CCboPictureQuality.DroppedDown = False
        Me.CCboPictureQuality.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboPictureQuality.HighlightFocused = False
        Me.CCboPictureQuality.IsReadOnly = False
        Me.CCboPictureQuality.ItemHeight = 12
        Me.CCboPictureQuality.Location = New System.Drawing.Point(193, 20)
        Me.CCboPictureQuality.MaxDropDownItems = 8
        Me.CCboPictureQuality.Name = "CCboPictureQuality"
        Me.CCboPictureQuality.SelectedIndex = -1
        Me.CCboPictureQuality.SelectedItem = Nothing
        Me.CCboPictureQuality.SelectedText = Nothing
        Me.CCboPictureQuality.SelectedValue = ""
        Me.CCboPictureQuality.Size = New System.Drawing.Size(181, 20)
        Me.CCboPictureQuality.TabIndex = 3
        Me.CCboPictureQuality.Tag1 = Nothing
        Me.CCboPictureQuality.Tag2 = Nothing
        '
        'CCboPictureFormat
        '
        Me.CCboPictureFormat.CaptionL = "图片格式"
        Me.CCboPictureFormat.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboPictureFormat.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboPictureFormat.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPictureFormat.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPictureFormat.CaptionLWidth = 60
        Me.CCboPictureFormat.CaptionR = "Label2"
        Me.CCboPictureFormat.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboPictureFormat.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboPictureFormat.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboPictureFormat.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboPictureFormat.CaptionRWidth = 0
        Me.CCboPictureFormat.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboPictureFormat.DropDownHeight = 106
        Me.CCboPictureFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboPictureFormat.DropDownWidth = 121
        Me.CCboPictureFormat.DroppedDown = False
        Me.CCboPictureFormat.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboPictureFormat.HighlightFocused = False
        Me.CCboPictureFormat.IsReadOnly = False
        Me.CCboPictureFormat.ItemHeight = 12
        Me.CCboPictureFormat.Location = New System.Drawing.Point(6, 20)
        Me.CCboPictureFormat.MaxDropDownItems = 8
        Me.CCboPictureFormat.Name = "CCboPictureFormat"
        Me.CCboPictureFormat.SelectedIndex = -1
        Me.CCboPictureFormat.SelectedItem = Nothing
        Me.CCboPictureFormat.SelectedText = Nothing
        Me.CCboPictureFormat.SelectedValue = ""
        Me.CCboPictureFormat.Size = New System.Drawing.Size(181, 20)
        Me.CCboPictureFormat.TabIndex = 1
        Me.CCboPictureFormat.Tag1 = Nothing
        Me.CCboPictureFormat.Tag2 = Nothing
        '
        'GrpRecord
        '
        Me.GrpRecord.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpRecord.Controls.Add(Me.CSTxtRecordWarningSpace)
        Me.GrpRecord.Controls.Add(Me.CCboRecordMode)
        Me.GrpRecord.Controls.Add(Me.CCboRecordOverwrite)
        Me.GrpRecord.Controls.Add(Me.CCboRecordDuration)
        Me.GrpRecord.Controls.Add(Me.CCboRecordFormat)
        Me.GrpRecord.Location = New System.Drawing.Point(3, 61)
        Me.GrpRecord.Name = "GrpRecord"
        Me.GrpRecord.Size = New System.Drawing.Size(662, 75)
        Me.GrpRecord.TabIndex = 2
        Me.GrpRecord.TabStop = False
        Me.GrpRecord.Text = "客户端录像"
        '
        'CSTxtRecordWarningSpace
        '
        Me.CSTxtRecordWarningSpace.AllowInput = False
        Me.CSTxtRecordWarningSpace.CaptionL = "警戒空间"
        Me.CSTxtRecordWarningSpace.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtRecordWarningSpace.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtRecordWarningSpace.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtRecordWarningSpace.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtRecordWarningSpace.CaptionLWidth = 75
        Me.CSTxtRecordWarningSpace.CaptionR = "%"
        Me.CSTxtRecordWarningSpace.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtRecordWarningSpace.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtRecordWarningSpace.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtRecordWarningSpace.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtRecordWarningSpace.CaptionRWidth = 30
        Me.CSTxtRecordWarningSpace.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtRecordWarningSpace.HighlightFocused = False
        Me.CSTxtRecordWarningSpace.IsReadOnly = False
        Me.CSTxtRecordWarningSpace.Location = New System.Drawing.Point(380, 20)
        Me.CSTxtRecordWarningSpace.Maximum = 100
        Me.CSTxtRecordWarningSpace.Minimum = 0
        Me.CSTxtRecordWarningSpace.Name = "CSTxtRecordWarningSpace"
        Me.CSTxtRecordWarningSpace.Size = New System.Drawing.Size(180, 21)
        Me.CSTxtRecordWarningSpace.TabIndex = 9
        Me.CSTxtRecordWarningSpace.Tag1 = Nothing
        Me.CSTxtRecordWarningSpace.Tag2 = Nothing
        Me.CSTxtRecordWarningSpace.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtRecordWarningSpace.Value = 80
        Me.CSTxtRecordWarningSpace.VScrollBarWidth = 20
        '
        'CCboRecordMode
        '
        Me.CCboRecordMode.CaptionL = "录像模式"
        Me.CCboRecordMode.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboRecordMode.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordMode.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordMode.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordMode.CaptionLWidth = 60
        Me.CCboRecordMode.CaptionR = "Label2"
        Me.CCboRecordMode.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboRecordMode.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordMode.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordMode.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordMode.CaptionRWidth = 0
        Me.CCboRecordMode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboRecordMode.DropDownHeight = 106
        Me.CCboRecordMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboRecordMode.DropDownWidth = 121
        Me.CCboRecordMode.DroppedDown = False
        Me.CCboRecordMode.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboRecordMode.HighlightFocused = False
        Me.CCboRecordMode.IsReadOnly = False
        Me.CCboRecordMode.ItemHeight = 12
        Me.CCboRecordMode.Location = New System.Drawing.Point(6, 46)
        Me.CCboRecordMode.MaxDropDownItems = 8
        Me.CCboRecordMode.Name = "CCboRecordMode"
        Me.CCboRecordMode.SelectedIndex = -1
        Me.CCboRecordMode.SelectedItem = Nothing
        Me.CCboRecordMode.SelectedText = Nothing
        Me.CCboRecordMode.SelectedValue = ""
        Me.CCboRecordMode.Size = New System.Drawing.Size(181, 20)
        Me.CCboRecordMode.TabIndex = 8
        Me.CCboRecordMode.Tag1 = Nothing
        Me.CCboRecordMode.Tag2 = Nothing
        '
        'CCboRecordOverwrite
        '
        Me.CCboRecordOverwrite.CaptionL = "是否覆盖"
        Me.CCboRecordOverwrite.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboRecordOverwrite.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordOverwrite.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordOverwrite.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordOverwrite.CaptionLWidth = 60
        Me.CCboRecordOverwrite.CaptionR = "Label2"
        Me.CCboRecordOverwrite.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboRecordOverwrite.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordOverwrite.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordOverwrite.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordOverwrite.CaptionRWidth = 0
        Me.CCboRecordOverwrite.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboRecordOverwrite.DropDownHeight = 106
        Me.CCboRecordOverwrite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboRecordOverwrite.DropDownWidth = 121
        Me.CCboRecordOverwrite.DroppedDown = False
        Me.CCboRecordOverwrite.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboRecordOverwrite.HighlightFocused = False
        Me.CCboRecordOverwrite.IsReadOnly = False
        Me.CCboRecordOverwrite.ItemHeight = 12
        Me.CCboRecordOverwrite.Location = New System.Drawing.Point(193, 20)
        Me.CCboRecordOverwrite.MaxDropDownItems = 8
        Me.CCboRecordOverwrite.Name = "CCboRecordOverwrite"
        Me.CCboRecordOverwrite.SelectedIndex = -1
        Me.CCboRecordOverwrite.SelectedItem = Nothing
        Me.CCboRecordOverwrite.SelectedText = Nothing
        Me.CCboRecordOverwrite.SelectedValue = ""
        Me.CCboRecordOverwrite.Size = New System.Drawing.Size(181, 20)
        Me.CCboRecordOverwrite.TabIndex = 7
        Me.CCboRecordOverwrite.Tag1 = Nothing
        Me.CCboRecordOverwrite.Tag2 = Nothing
        Me.TtConfig.SetToolTip(Me.CCboRecordOverwrite, "选择的录像目录所在的磁盘空间不足时,选择" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "是(删除历史最长的旧记录用于录制新记录)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "否(自动停止录像)")
        '
        'CCboRecordDuration
        '
        Me.CCboRecordDuration.CaptionL = "录像时长"
        Me.CCboRecordDuration.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboRecordDuration.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordDuration.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordDuration.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordDuration.CaptionLWidth = 60
        Me.CCboRecordDuration.CaptionR = "Label2"
        Me.CCboRecordDuration.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboRecordDuration.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordDuration.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordDuration.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordDuration.CaptionRWidth = 0
        Me.CCboRecordDuration.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboRecordDuration.DropDownHeight = 106
        Me.CCboRecordDuration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboRecordDuration.DropDownWidth = 121
        Me.CCboRecordDuration.DroppedDown = False
        Me.CCboRecordDuration.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboRecordDuration.HighlightFocused = False
        Me.CCboRecordDuration.IsReadOnly = False
        Me.CCboRecordDuration.ItemHeight = 12
        Me.CCboRecordDuration.Location = New System.Drawing.Point(193, 46)
        Me.CCboRecordDuration.MaxDropDownItems = 8
        Me.CCboRecordDuration.Name = "CCboRecordDuration"
        Me.CCboRecordDuration.SelectedIndex = -1
        Me.CCboRecordDuration.SelectedItem = Nothing
        Me.CCboRecordDuration.SelectedText = Nothing
        Me.CCboRecordDuration.SelectedValue = ""
        Me.CCboRecordDuration.Size = New System.Drawing.Size(181, 20)
        Me.CCboRecordDuration.TabIndex = 6
        Me.CCboRecordDuration.Tag1 = Nothing
        Me.CCboRecordDuration.Tag2 = Nothing
        '
        'CCboRecordFormat
        '
        Me.CCboRecordFormat.CaptionL = "录像格式"
        Me.CCboRecordFormat.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboRecordFormat.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordFormat.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordFormat.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordFormat.CaptionLWidth = 60
        Me.CCboRecordFormat.CaptionR = "Label2"
        Me.CCboRecordFormat.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboRecordFormat.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboRecordFormat.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboRecordFormat.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboRecordFormat.CaptionRWidth = 0
        Me.CCboRecordFormat.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboRecordFormat.DropDownHeight = 106
        Me.CCboRecordFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboRecordFormat.DropDownWidth = 121
        Me.CCboRecordFormat.DroppedDown = False
        Me.CCboRecordFormat.Enabled = False
        Me.CCboRecordFormat.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboRecordFormat.HighlightFocused = False
        Me.CCboRecordFormat.IsReadOnly = False
        Me.CCboRecordFormat.ItemHeight = 12
        Me.CCboRecordFormat.Location = New System.Drawing.Point(6, 20)
        Me.CCboRecordFormat.MaxDropDownItems = 8
        Me.CCboRecordFormat.Name = "CCboRecordFormat"
        Me.CCboRecordFormat.SelectedIndex = -1
        Me.CCboRecordFormat.SelectedItem = Nothing
        Me.CCboRecordFormat.SelectedText = Nothing
        Me.CCboRecordFormat.SelectedValue = ""
        Me.CCboRecordFormat.Size = New System.Drawing.Size(181, 20)
        Me.CCboRecordFormat.TabIndex = 5
        Me.CCboRecordFormat.Tag1 = Nothing
        Me.CCboRecordFormat.Tag2 = Nothing
        '
        'TpICam
        '
        Me.TpICam.Controls.Add(Me.GrpICamResendPacket)
        Me.TpICam.Controls.Add(Me.GrpDisk)
        Me.TpICam.Controls.Add(Me.GrpICamPreview)
        Me.TpICam.Controls.Add(Me.GrpICamPicNMode)
        Me.TpICam.Controls.Add(Me.GrpICamBuffer)
        Me.TpICam.Controls.Add(Me.GrpICamPic)
        Me.TpICam.Location = New System.Drawing.Point(4, 22)
        Me.TpICam.Name = "TpICam"
        Me.TpICam.Size = New System.Drawing.Size(668, 410)
        Me.TpICam.TabIndex = 6
        Me.TpICam.Text = "工业相机配置"
        Me.TpICam.UseVisualStyleBackColor = True
        '
        'GrpDisk
        '
        Me.GrpDisk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpDisk.Controls.Add(Me.ChkDiskEnable)
        Me.GrpDisk.Controls.Add(Me.LblDiskRemarks)
        Me.GrpDisk.Controls.Add(Me.CDgvDisk)
        Me.GrpDisk.Location = New System.Drawing.Point(3, 207)
        Me.GrpDisk.Name = "GrpDisk"
        Me.GrpDisk.Size = New System.Drawing.Size(662, 200)
        Me.GrpDisk.TabIndex = 9
        Me.GrpDisk.TabStop = False
        Me.GrpDisk.Text = "磁盘分配"
        '
        'ChkDiskEnable
        '
        Me.ChkDiskEnable.AutoSize = True
        Me.ChkDiskEnable.Location = New System.Drawing.Point(3, 21)
        Me.ChkDiskEnable.Name = "ChkDiskEnable"
        Me.ChkDiskEnable.Size = New System.Drawing.Size(48, 16)
        Me.ChkDiskEnable.TabIndex = 7
        Me.ChkDiskEnable.Text = "启用"
        Me.ChkDiskEnable.UseVisualStyleBackColor = True
        '
        'LblDiskRemarks
        '
        Me.LblDiskRemarks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblDiskRemarks.Location = New System.Drawing.Point(6, 169)
        Me.LblDiskRemarks.Name = "LblDiskRemarks"
        Me.LblDiskRemarks.Size = New System.Drawing.Size(653, 28)
        Me.LblDiskRemarks.TabIndex = 6
        Me.LblDiskRemarks.Text = "请注意：使用磁盘分配时，ELSARIA VMS将在所选磁盘根目录中自动创建一个UWVMSDATA文件夹，并根据存储规则进行保存。"
        '
        'CDgvDisk
        '
        Me.CDgvDisk.AllowContinueInput = False
        Me.CDgvDisk.AllowDisplayInput = False
        Me.CDgvDisk.AllowEdit = False
        Me.CDgvDisk.AllowUserToAddRows = False
        Me.CDgvDisk.AllowUserToDeleteRows = False
        Me.CDgvDisk.AllowUserToEditRows = False
        Me.CDgvDisk.AllowUserToResizeRows = False
        Me.CDgvDisk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvDisk.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CDgvDisk.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvDisk.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDiskChecked, Me.colDiskName, Me.colDiskSize, Me.colDiskUsed, Me.colDiskRemaining, Me.colDiskRemainingRatio})
        Me.CDgvDisk.Location = New System.Drawing.Point(3, 43)
        Me.CDgvDisk.Name = "CDgvDisk"
        Me.CDgvDisk.ReadOnly = True
        Me.CDgvDisk.RowHeadersVisible = False
        Me.CDgvDisk.RowTemplate.Height = 23
        Me.CDgvDisk.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvDisk.Size = New System.Drawing.Size(656, 123)
        Me.CDgvDisk.TabIndex = 5
        '
        'colDiskChecked
        '
        Me.colDiskChecked.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colDiskChecked.HeaderText = ""
        Me.colDiskChecked.MinimumWidth = 20
        Me.colDiskChecked.Name = "colDiskChecked"
        Me.colDiskChecked.ReadOnly = True
        Me.colDiskChecked.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDiskChecked.Width = 20
        '
        'colDiskName
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colDiskName.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDiskName.HeaderText = "序号"
        Me.colDiskName.Name = "colDiskName"
        Me.colDiskName.ReadOnly = True
        '
        'colDiskSize
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colDiskSize.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDiskSize.HeaderText = "总容量"
        Me.colDiskSize.Name = "colDiskSize"
        Me.colDiskSize.ReadOnly = True
        '
        'colDiskUsed
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colDiskUsed.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDiskUsed.HeaderText = "已使用"
        Me.colDiskUsed.Name = "colDiskUsed"
        Me.colDiskUsed.ReadOnly = True
        '
        'colDiskRemaining
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colDiskRemaining.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDiskRemaining.HeaderText = "剩余"
        Me.colDiskRemaining.Name = "colDiskRemaining"
        Me.colDiskRemaining.ReadOnly = True
        '
        'colDiskRemainingRatio
        '
        Me.colDiskRemainingRatio.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDiskRemainingRatio.DefaultCellStyle = DataGridViewCellStyle6
        Me.colDiskRemainingRatio.HeaderText = "剩余百分比"
        Me.colDiskRemainingRatio.Name = "colDiskRemainingRatio"
        Me.colDiskRemainingRatio.ReadOnly = True
        '
        'GrpICamPreview
        '
        Me.GrpICamPreview.Controls.Add(Me.CSTxtICamPreview)
        Me.GrpICamPreview.Location = New System.Drawing.Point(3, 3)
        Me.GrpICamPreview.Name = "GrpICamPreview"
        Me.GrpICamPreview.Size = New System.Drawing.Size(247, 49)
        Me.GrpICamPreview.TabIndex = 6
        Me.GrpICamPreview.TabStop = False
        Me.GrpICamPreview.Text = "预览"
        '
        'CSTxtICamPreview
        '
        Me.CSTxtICamPreview.AllowInput = False
        Me.CSTxtICamPreview.CaptionL = "预览"
        Me.CSTxtICamPreview.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamPreview.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPreview.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPreview.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPreview.CaptionLWidth = 60
        Me.CSTxtICamPreview.CaptionR = "帧/秒"
        Me.CSTxtICamPreview.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamPreview.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPreview.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPreview.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPreview.CaptionRWidth = 90
        Me.CSTxtICamPreview.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamPreview.HighlightFocused = False
        Me.CSTxtICamPreview.IsReadOnly = False
        Me.CSTxtICamPreview.Location = New System.Drawing.Point(6, 20)
        Me.CSTxtICamPreview.Maximum = 60
        Me.CSTxtICamPreview.Minimum = 1
        Me.CSTxtICamPreview.Name = "CSTxtICamPreview"
        Me.CSTxtICamPreview.Size = New System.Drawing.Size(235, 21)
        Me.CSTxtICamPreview.TabIndex = 1
        Me.CSTxtICamPreview.Tag1 = Nothing
        Me.CSTxtICamPreview.Tag2 = Nothing
        Me.CSTxtICamPreview.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamPreview.Value = 2
        Me.CSTxtICamPreview.VScrollBarWidth = 20
        '
        'GrpICamPicNMode
        '
        Me.GrpICamPicNMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpICamPicNMode.Controls.Add(Me.PlICamPicNByTime)
        Me.GrpICamPicNMode.Controls.Add(Me.RdbICamPicNByFrame)
        Me.GrpICamPicNMode.Controls.Add(Me.RdbICamPicNByTime)
        Me.GrpICamPicNMode.Controls.Add(Me.PlICamPicNByFrame)
        Me.GrpICamPicNMode.Location = New System.Drawing.Point(3, 113)
        Me.GrpICamPicNMode.Name = "GrpICamPicNMode"
        Me.GrpICamPicNMode.Size = New System.Drawing.Size(662, 88)
        Me.GrpICamPicNMode.TabIndex = 5
        Me.GrpICamPicNMode.TabStop = False
        Me.GrpICamPicNMode.Text = "连续抓图模式"
        '
        'PlICamPicNByTime
        '
        Me.PlICamPicNByTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlICamPicNByTime.Controls.Add(Me.CCboICamPicNByTimeStop)
        Me.PlICamPicNByTime.Controls.Add(Me.CCboICamPicNByTime)
        Me.PlICamPicNByTime.Controls.Add(Me.CSTxtICamPicNByTimeStop)
        Me.PlICamPicNByTime.Controls.Add(Me.CSTxtICamPicNByTime)
        Me.PlICamPicNByTime.Controls.Add(Me.ChkICamPicNByTimeStop)
        Me.PlICamPicNByTime.Enabled = False
        Me.PlICamPicNByTime.Location = New System.Drawing.Point(71, 51)
        Me.PlICamPicNByTime.Name = "PlICamPicNByTime"
        Me.PlICamPicNByTime.Size = New System.Drawing.Size(585, 21)
        Me.PlICamPicNByTime.TabIndex = 10
        '
        'CCboICamPicNByTimeStop
        '
        Me.CCboICamPicNByTimeStop.CaptionL = ""
        Me.CCboICamPicNByTimeStop.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboICamPicNByTimeStop.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboICamPicNByTimeStop.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicNByTimeStop.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicNByTimeStop.CaptionLWidth = 0
        Me.CCboICamPicNByTimeStop.CaptionR = "停止抓图"
        Me.CCboICamPicNByTimeStop.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboICamPicNByTimeStop.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboICamPicNByTimeStop.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicNByTimeStop.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicNByTimeStop.CaptionRWidth = 90
        Me.CCboICamPicNByTimeStop.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboICamPicNByTimeStop.DropDownHeight = 106
        Me.CCboICamPicNByTimeStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboICamPicNByTimeStop.DropDownWidth = 50
        Me.CCboICamPicNByTimeStop.DroppedDown = False
        Me.CCboICamPicNByTimeStop.Enabled = False
        Me.CCboICamPicNByTimeStop.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboICamPicNByTimeStop.HighlightFocused = False
        Me.CCboICamPicNByTimeStop.IsReadOnly = False
        Me.CCboICamPicNByTimeStop.ItemHeight = 12
        Me.CCboICamPicNByTimeStop.Location = New System.Drawing.Point(339, 0)
        Me.CCboICamPicNByTimeStop.MaxDropDownItems = 8
        Me.CCboICamPicNByTimeStop.Name = "CCboICamPicNByTimeStop"
        Me.CCboICamPicNByTimeStop.SelectedIndex = -1
        Me.CCboICamPicNByTimeStop.SelectedItem = Nothing
        Me.CCboICamPicNByTimeStop.SelectedText = Nothing
        Me.CCboICamPicNByTimeStop.SelectedValue = ""
        Me.CCboICamPicNByTimeStop.Size = New System.Drawing.Size(140, 20)
        Me.CCboICamPicNByTimeStop.TabIndex = 14
        Me.CCboICamPicNByTimeStop.Tag1 = Nothing
        Me.CCboICamPicNByTimeStop.Tag2 = Nothing
        '
        'CCboICamPicNByTime
        '
        Me.CCboICamPicNByTime.CaptionL = ""
        Me.CCboICamPicNByTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboICamPicNByTime.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboICamPicNByTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicNByTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicNByTime.CaptionLWidth = 0
        Me.CCboICamPicNByTime.CaptionR = "抓取一张"
        Me.CCboICamPicNByTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboICamPicNByTime.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboICamPicNByTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicNByTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicNByTime.CaptionRWidth = 75
        Me.CCboICamPicNByTime.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboICamPicNByTime.DropDownHeight = 106
        Me.CCboICamPicNByTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboICamPicNByTime.DropDownWidth = 50
        Me.CCboICamPicNByTime.DroppedDown = False
        Me.CCboICamPicNByTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboICamPicNByTime.HighlightFocused = False
        Me.CCboICamPicNByTime.IsReadOnly = False
        Me.CCboICamPicNByTime.ItemHeight = 12
        Me.CCboICamPicNByTime.Location = New System.Drawing.Point(99, 0)
        Me.CCboICamPicNByTime.MaxDropDownItems = 8
        Me.CCboICamPicNByTime.Name = "CCboICamPicNByTime"
        Me.CCboICamPicNByTime.SelectedIndex = -1
        Me.CCboICamPicNByTime.SelectedItem = Nothing
        Me.CCboICamPicNByTime.SelectedText = Nothing
        Me.CCboICamPicNByTime.SelectedValue = ""
        Me.CCboICamPicNByTime.Size = New System.Drawing.Size(125, 20)
        Me.CCboICamPicNByTime.TabIndex = 13
        Me.CCboICamPicNByTime.Tag1 = Nothing
        Me.CCboICamPicNByTime.Tag2 = Nothing
        '
        'CSTxtICamPicNByTimeStop
        '
        Me.CSTxtICamPicNByTimeStop.AllowInput = False
        Me.CSTxtICamPicNByTimeStop.CaptionL = "抓取"
        Me.CSTxtICamPicNByTimeStop.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamPicNByTimeStop.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByTimeStop.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByTimeStop.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByTimeStop.CaptionLWidth = 45
        Me.CSTxtICamPicNByTimeStop.CaptionR = "停止抓图"
        Me.CSTxtICamPicNByTimeStop.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamPicNByTimeStop.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByTimeStop.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByTimeStop.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByTimeStop.CaptionRWidth = 0
        Me.CSTxtICamPicNByTimeStop.Enabled = False
        Me.CSTxtICamPicNByTimeStop.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamPicNByTimeStop.HighlightFocused = False
        Me.CSTxtICamPicNByTimeStop.IsReadOnly = False
        Me.CSTxtICamPicNByTimeStop.Location = New System.Drawing.Point(239, 0)
        Me.CSTxtICamPicNByTimeStop.Maximum = 59
        Me.CSTxtICamPicNByTimeStop.Minimum = 1
        Me.CSTxtICamPicNByTimeStop.Name = "CSTxtICamPicNByTimeStop"
        Me.CSTxtICamPicNByTimeStop.Size = New System.Drawing.Size(100, 21)
        Me.CSTxtICamPicNByTimeStop.TabIndex = 12
        Me.CSTxtICamPicNByTimeStop.Tag1 = Nothing
        Me.CSTxtICamPicNByTimeStop.Tag2 = Nothing
        Me.CSTxtICamPicNByTimeStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamPicNByTimeStop.Value = 5
        Me.CSTxtICamPicNByTimeStop.VScrollBarWidth = 20
        '
        'CSTxtICamPicNByTime
        '
        Me.CSTxtICamPicNByTime.AllowInput = False
        Me.CSTxtICamPicNByTime.CaptionL = "每"
        Me.CSTxtICamPicNByTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamPicNByTime.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByTime.CaptionLWidth = 45
        Me.CSTxtICamPicNByTime.CaptionR = "抓取一张"
        Me.CSTxtICamPicNByTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamPicNByTime.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByTime.CaptionRWidth = 0
        Me.CSTxtICamPicNByTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamPicNByTime.HighlightFocused = False
        Me.CSTxtICamPicNByTime.IsReadOnly = False
        Me.CSTxtICamPicNByTime.Location = New System.Drawing.Point(-1, 0)
        Me.CSTxtICamPicNByTime.Maximum = 59
        Me.CSTxtICamPicNByTime.Minimum = 1
        Me.CSTxtICamPicNByTime.Name = "CSTxtICamPicNByTime"
        Me.CSTxtICamPicNByTime.Size = New System.Drawing.Size(100, 21)
        Me.CSTxtICamPicNByTime.TabIndex = 10
        Me.CSTxtICamPicNByTime.Tag1 = Nothing
        Me.CSTxtICamPicNByTime.Tag2 = Nothing
        Me.CSTxtICamPicNByTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamPicNByTime.Value = 1
        Me.CSTxtICamPicNByTime.VScrollBarWidth = 20
        '
        'ChkICamPicNByTimeStop
        '
        Me.ChkICamPicNByTimeStop.AutoSize = True
        Me.ChkICamPicNByTimeStop.Location = New System.Drawing.Point(224, 3)
        Me.ChkICamPicNByTimeStop.Name = "ChkICamPicNByTimeStop"
        Me.ChkICamPicNByTimeStop.Size = New System.Drawing.Size(15, 14)
        Me.ChkICamPicNByTimeStop.TabIndex = 11
        Me.ChkICamPicNByTimeStop.UseVisualStyleBackColor = True
        '
        'RdbICamPicNByFrame
        '
        Me.RdbICamPicNByFrame.AutoSize = True
        Me.RdbICamPicNByFrame.Location = New System.Drawing.Point(6, 22)
        Me.RdbICamPicNByFrame.Name = "RdbICamPicNByFrame"
        Me.RdbICamPicNByFrame.Size = New System.Drawing.Size(59, 16)
        Me.RdbICamPicNByFrame.TabIndex = 4
        Me.RdbICamPicNByFrame.TabStop = True
        Me.RdbICamPicNByFrame.Text = "按数目"
        Me.RdbICamPicNByFrame.UseVisualStyleBackColor = True
        '
        'RdbICamPicNByTime
        '
        Me.RdbICamPicNByTime.AutoSize = True
        Me.RdbICamPicNByTime.Location = New System.Drawing.Point(6, 53)
        Me.RdbICamPicNByTime.Name = "RdbICamPicNByTime"
        Me.RdbICamPicNByTime.Size = New System.Drawing.Size(59, 16)
        Me.RdbICamPicNByTime.TabIndex = 6
        Me.RdbICamPicNByTime.TabStop = True
        Me.RdbICamPicNByTime.Text = "按时间"
        Me.RdbICamPicNByTime.UseVisualStyleBackColor = True
        '
        'PlICamPicNByFrame
        '
        Me.PlICamPicNByFrame.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlICamPicNByFrame.Controls.Add(Me.LblICamPicNByFrameStop)
        Me.PlICamPicNByFrame.Controls.Add(Me.LblICamPicNByFrame)
        Me.PlICamPicNByFrame.Controls.Add(Me.CSTxtICamPicNByFrameStop)
        Me.PlICamPicNByFrame.Controls.Add(Me.CSTxtICamPicNByFrame)
        Me.PlICamPicNByFrame.Controls.Add(Me.ChkICamPicNByFrameStop)
        Me.PlICamPicNByFrame.Enabled = False
        Me.PlICamPicNByFrame.Location = New System.Drawing.Point(71, 20)
        Me.PlICamPicNByFrame.Name = "PlICamPicNByFrame"
        Me.PlICamPicNByFrame.Size = New System.Drawing.Size(585, 21)
        Me.PlICamPicNByFrame.TabIndex = 10
        '
        'LblICamPicNByFrameStop
        '
        Me.LblICamPicNByFrameStop.Location = New System.Drawing.Point(389, 0)
        Me.LblICamPicNByFrameStop.Name = "LblICamPicNByFrameStop"
        Me.LblICamPicNByFrameStop.Size = New System.Drawing.Size(90, 21)
        Me.LblICamPicNByFrameStop.TabIndex = 13
        Me.LblICamPicNByFrameStop.Text = "停止抓图"
        Me.LblICamPicNByFrameStop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblICamPicNByFrame
        '
        Me.LblICamPicNByFrame.Location = New System.Drawing.Point(149, 0)
        Me.LblICamPicNByFrame.Name = "LblICamPicNByFrame"
        Me.LblICamPicNByFrame.Size = New System.Drawing.Size(75, 21)
        Me.LblICamPicNByFrame.TabIndex = 11
        Me.LblICamPicNByFrame.Text = "抓取一张"
        Me.LblICamPicNByFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CSTxtICamPicNByFrameStop
        '
        Me.CSTxtICamPicNByFrameStop.AllowInput = False
        Me.CSTxtICamPicNByFrameStop.CaptionL = "抓取"
        Me.CSTxtICamPicNByFrameStop.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamPicNByFrameStop.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByFrameStop.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByFrameStop.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByFrameStop.CaptionLWidth = 45
        Me.CSTxtICamPicNByFrameStop.CaptionR = "张"
        Me.CSTxtICamPicNByFrameStop.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamPicNByFrameStop.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByFrameStop.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByFrameStop.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByFrameStop.CaptionRWidth = 50
        Me.CSTxtICamPicNByFrameStop.Enabled = False
        Me.CSTxtICamPicNByFrameStop.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamPicNByFrameStop.HighlightFocused = False
        Me.CSTxtICamPicNByFrameStop.IsReadOnly = False
        Me.CSTxtICamPicNByFrameStop.Location = New System.Drawing.Point(239, 0)
        Me.CSTxtICamPicNByFrameStop.Maximum = 100000
        Me.CSTxtICamPicNByFrameStop.Minimum = 1
        Me.CSTxtICamPicNByFrameStop.Name = "CSTxtICamPicNByFrameStop"
        Me.CSTxtICamPicNByFrameStop.Size = New System.Drawing.Size(150, 21)
        Me.CSTxtICamPicNByFrameStop.TabIndex = 9
        Me.CSTxtICamPicNByFrameStop.Tag1 = Nothing
        Me.CSTxtICamPicNByFrameStop.Tag2 = Nothing
        Me.CSTxtICamPicNByFrameStop.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamPicNByFrameStop.Value = 1000
        Me.CSTxtICamPicNByFrameStop.VScrollBarWidth = 20
        '
        'CSTxtICamPicNByFrame
        '
        Me.CSTxtICamPicNByFrame.AllowInput = False
        Me.CSTxtICamPicNByFrame.CaptionL = "每"
        Me.CSTxtICamPicNByFrame.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamPicNByFrame.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByFrame.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByFrame.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByFrame.CaptionLWidth = 45
        Me.CSTxtICamPicNByFrame.CaptionR = "张"
        Me.CSTxtICamPicNByFrame.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamPicNByFrame.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamPicNByFrame.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamPicNByFrame.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamPicNByFrame.CaptionRWidth = 50
        Me.CSTxtICamPicNByFrame.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamPicNByFrame.HighlightFocused = False
        Me.CSTxtICamPicNByFrame.IsReadOnly = False
        Me.CSTxtICamPicNByFrame.Location = New System.Drawing.Point(-1, 0)
        Me.CSTxtICamPicNByFrame.Maximum = 10000
        Me.CSTxtICamPicNByFrame.Minimum = 1
        Me.CSTxtICamPicNByFrame.Name = "CSTxtICamPicNByFrame"
        Me.CSTxtICamPicNByFrame.Size = New System.Drawing.Size(150, 21)
        Me.CSTxtICamPicNByFrame.TabIndex = 7
        Me.CSTxtICamPicNByFrame.Tag1 = Nothing
        Me.CSTxtICamPicNByFrame.Tag2 = Nothing
        Me.CSTxtICamPicNByFrame.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamPicNByFrame.Value = 1
        Me.CSTxtICamPicNByFrame.VScrollBarWidth = 20
        '
        'ChkICamPicNByFrameStop
        '
        Me.ChkICamPicNByFrameStop.AutoSize = True
        Me.ChkICamPicNByFrameStop.Location = New System.Drawing.Point(224, 3)
        Me.ChkICamPicNByFrameStop.Name = "ChkICamPicNByFrameStop"
        Me.ChkICamPicNByFrameStop.Size = New System.Drawing.Size(15, 14)
        Me.ChkICamPicNByFrameStop.TabIndex = 8
        Me.ChkICamPicNByFrameStop.UseVisualStyleBackColor = True
        '
        'GrpICamResendPacket
        '
        Me.GrpICamResendPacket.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpICamResendPacket.Controls.Add(Me.LblICamResendPacketPercent)
        Me.GrpICamResendPacket.Controls.Add(Me.CSTxtICamResendPacketTimeout)
        Me.GrpICamResendPacket.Controls.Add(Me.CTbICamResendPacket)
        Me.GrpICamResendPacket.Controls.Add(Me.CSwICamResendPacket)
        Me.GrpICamResendPacket.Location = New System.Drawing.Point(6, 284)
        Me.GrpICamResendPacket.Name = "GrpICamResendPacket"
        Me.GrpICamResendPacket.Size = New System.Drawing.Size(662, 59)
        Me.GrpICamResendPacket.TabIndex = 4
        Me.GrpICamResendPacket.TabStop = False
        Me.GrpICamResendPacket.Text = "重发包(暂时没用)"
        Me.GrpICamResendPacket.Visible = False
        '
        'LblICamResendPacketPercent
        '
        Me.LblICamResendPacketPercent.Location = New System.Drawing.Point(330, 21)
        Me.LblICamResendPacketPercent.Name = "LblICamResendPacketPercent"
        Me.LblICamResendPacketPercent.Size = New System.Drawing.Size(15, 23)
        Me.LblICamResendPacketPercent.TabIndex = 4
        Me.LblICamResendPacketPercent.Text = "%"
        Me.LblICamResendPacketPercent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CSTxtICamResendPacketTimeout
        '
        Me.CSTxtICamResendPacketTimeout.AllowInput = False
        Me.CSTxtICamResendPacketTimeout.CaptionL = "超时时间"
        Me.CSTxtICamResendPacketTimeout.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamResendPacketTimeout.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamResendPacketTimeout.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamResendPacketTimeout.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamResendPacketTimeout.CaptionLWidth = 75
        Me.CSTxtICamResendPacketTimeout.CaptionR = "ms"
        Me.CSTxtICamResendPacketTimeout.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamResendPacketTimeout.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamResendPacketTimeout.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamResendPacketTimeout.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamResendPacketTimeout.CaptionRWidth = 30
        Me.CSTxtICamResendPacketTimeout.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamResendPacketTimeout.HighlightFocused = False
        Me.CSTxtICamResendPacketTimeout.IsReadOnly = False
        Me.CSTxtICamResendPacketTimeout.Location = New System.Drawing.Point(336, 21)
        Me.CSTxtICamResendPacketTimeout.Maximum = 1000
        Me.CSTxtICamResendPacketTimeout.Minimum = 0
        Me.CSTxtICamResendPacketTimeout.Name = "CSTxtICamResendPacketTimeout"
        Me.CSTxtICamResendPacketTimeout.Size = New System.Drawing.Size(180, 21)
        Me.CSTxtICamResendPacketTimeout.TabIndex = 3
        Me.CSTxtICamResendPacketTimeout.Tag1 = Nothing
        Me.CSTxtICamResendPacketTimeout.Tag2 = Nothing
        Me.CSTxtICamResendPacketTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamResendPacketTimeout.Value = 0
        Me.CSTxtICamResendPacketTimeout.VScrollBarWidth = 20
        '
        'CTbICamResendPacket
        '
        Me.CTbICamResendPacket.CaptionL = "最大重发"
        Me.CTbICamResendPacket.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTbICamResendPacket.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CTbICamResendPacket.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTbICamResendPacket.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTbICamResendPacket.CaptionLWidth = 75
        Me.CTbICamResendPacket.CaptionR = "50"
        Me.CTbICamResendPacket.CaptionRAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTbICamResendPacket.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CTbICamResendPacket.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTbICamResendPacket.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTbICamResendPacket.CaptionRWidth = 30
        Me.CTbICamResendPacket.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTbICamResendPacket.HighlightFocused = False
        Me.CTbICamResendPacket.Location = New System.Drawing.Point(120, 21)
        Me.CTbICamResendPacket.Maximum = 100
        Me.CTbICamResendPacket.Minimum = 0
        Me.CTbICamResendPacket.Name = "CTbICamResendPacket"
        Me.CTbICamResendPacket.Size = New System.Drawing.Size(210, 23)
        Me.CTbICamResendPacket.TabIndex = 2
        Me.CTbICamResendPacket.Tag1 = Nothing
        Me.CTbICamResendPacket.Tag2 = Nothing
        Me.CTbICamResendPacket.TickFrequency = 1
        Me.CTbICamResendPacket.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.CTbICamResendPacket.Value = 50
        Me.CTbICamResendPacket.ValueDisplayPosition = MireRen.CtlTrackBar.ValueDisplayPositionEnum.Middle
        '
        'CSwICamResendPacket
        '
        Me.CSwICamResendPacket.ButtonText = ""
        Me.CSwICamResendPacket.CaptionL = "使能"
        Me.CSwICamResendPacket.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSwICamResendPacket.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSwICamResendPacket.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSwICamResendPacket.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSwICamResendPacket.CaptionLWidth = 60
        Me.CSwICamResendPacket.CaptionR = "CaptionR"
        Me.CSwICamResendPacket.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSwICamResendPacket.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSwICamResendPacket.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSwICamResendPacket.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSwICamResendPacket.CaptionRWidth = 0
        Me.CSwICamResendPacket.Checked = False
        Me.CSwICamResendPacket.FlagText = ""
        Me.CSwICamResendPacket.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSwICamResendPacket.HighlightFocused = False
        Me.CSwICamResendPacket.Location = New System.Drawing.Point(7, 21)
        Me.CSwICamResendPacket.Name = "CSwICamResendPacket"
        Me.CSwICamResendPacket.Size = New System.Drawing.Size(100, 23)
        Me.CSwICamResendPacket.TabIndex = 0
        Me.CSwICamResendPacket.Tag1 = Nothing
        Me.CSwICamResendPacket.Tag2 = Nothing
        '
        'GrpICamBuffer
        '
        Me.GrpICamBuffer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpICamBuffer.Controls.Add(Me.CSTxtICamSaveBuffer)
        Me.GrpICamBuffer.Controls.Add(Me.CSTxtICamGetBuffer)
        Me.GrpICamBuffer.Location = New System.Drawing.Point(256, 3)
        Me.GrpICamBuffer.Name = "GrpICamBuffer"
        Me.GrpICamBuffer.Size = New System.Drawing.Size(409, 52)
        Me.GrpICamBuffer.TabIndex = 3
        Me.GrpICamBuffer.TabStop = False
        Me.GrpICamBuffer.Text = "缓存"
        '
        'CSTxtICamSaveBuffer
        '
        Me.CSTxtICamSaveBuffer.AllowInput = False
        Me.CSTxtICamSaveBuffer.CaptionL = "录像存图"
        Me.CSTxtICamSaveBuffer.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamSaveBuffer.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamSaveBuffer.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamSaveBuffer.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamSaveBuffer.CaptionLWidth = 60
        Me.CSTxtICamSaveBuffer.CaptionR = "个"
        Me.CSTxtICamSaveBuffer.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamSaveBuffer.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamSaveBuffer.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamSaveBuffer.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamSaveBuffer.CaptionRWidth = 60
        Me.CSTxtICamSaveBuffer.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamSaveBuffer.HighlightFocused = False
        Me.CSTxtICamSaveBuffer.IsReadOnly = False
        Me.CSTxtICamSaveBuffer.Location = New System.Drawing.Point(222, 21)
        Me.CSTxtICamSaveBuffer.Maximum = 10000
        Me.CSTxtICamSaveBuffer.Minimum = 1
        Me.CSTxtICamSaveBuffer.Name = "CSTxtICamSaveBuffer"
        Me.CSTxtICamSaveBuffer.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtICamSaveBuffer.TabIndex = 1
        Me.CSTxtICamSaveBuffer.Tag1 = Nothing
        Me.CSTxtICamSaveBuffer.Tag2 = Nothing
        Me.CSTxtICamSaveBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamSaveBuffer.Value = 1
        Me.CSTxtICamSaveBuffer.VScrollBarWidth = 20
        '
        'CSTxtICamGetBuffer
        '
        Me.CSTxtICamGetBuffer.AllowInput = False
        Me.CSTxtICamGetBuffer.CaptionL = "取流"
        Me.CSTxtICamGetBuffer.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtICamGetBuffer.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamGetBuffer.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamGetBuffer.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamGetBuffer.CaptionLWidth = 60
        Me.CSTxtICamGetBuffer.CaptionR = "个"
        Me.CSTxtICamGetBuffer.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtICamGetBuffer.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSTxtICamGetBuffer.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtICamGetBuffer.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtICamGetBuffer.CaptionRWidth = 60
        Me.CSTxtICamGetBuffer.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtICamGetBuffer.HighlightFocused = False
        Me.CSTxtICamGetBuffer.IsReadOnly = False
        Me.CSTxtICamGetBuffer.Location = New System.Drawing.Point(6, 21)
        Me.CSTxtICamGetBuffer.Maximum = 1000000
        Me.CSTxtICamGetBuffer.Minimum = 2
        Me.CSTxtICamGetBuffer.Name = "CSTxtICamGetBuffer"
        Me.CSTxtICamGetBuffer.Size = New System.Drawing.Size(210, 21)
        Me.CSTxtICamGetBuffer.TabIndex = 0
        Me.CSTxtICamGetBuffer.Tag1 = Nothing
        Me.CSTxtICamGetBuffer.Tag2 = Nothing
        Me.CSTxtICamGetBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CSTxtICamGetBuffer.Value = 2
        Me.CSTxtICamGetBuffer.VScrollBarWidth = 20
        '
        'GrpICamPic
        '
        Me.GrpICamPic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpICamPic.Controls.Add(Me.LblICamPicQuality)
        Me.GrpICamPic.Controls.Add(Me.CCboICamPicQuality)
        Me.GrpICamPic.Controls.Add(Me.CCboICamPicFormat)
        Me.GrpICamPic.Location = New System.Drawing.Point(3, 58)
        Me.GrpICamPic.Name = "GrpICamPic"
        Me.GrpICamPic.Size = New System.Drawing.Size(662, 49)
        Me.GrpICamPic.TabIndex = 2
        Me.GrpICamPic.TabStop = False
        Me.GrpICamPic.Text = "抓图"
        '
        'LblICamPicQuality
        '
        Me.LblICamPicQuality.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblICamPicQuality.Location = New System.Drawing.Point(380, 20)
        Me.LblICamPicQuality.Name = "LblICamPicQuality"
        Me.LblICamPicQuality.Size = New System.Drawing.Size(276, 20)
        Me.LblICamPicQuality.TabIndex = 4
        Me.LblICamPicQuality.Text = "图像质量仅适用于JPG和PNG"
        Me.LblICamPicQuality.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CCboICamPicQuality
        '
        Me.CCboICamPicQuality.CaptionL = "图片质量"
        Me.CCboICamPicQuality.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboICamPicQuality.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboICamPicQuality.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicQuality.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicQuality.CaptionLWidth = 60
        Me.CCboICamPicQuality.CaptionR = "Label2"
        Me.CCboICamPicQuality.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboICamPicQuality.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboICamPicQuality.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicQuality.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicQuality.CaptionRWidth = 0
        Me.CCboICamPicQuality.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboICamPicQuality.DropDownHeight = 106
        Me.CCboICamPicQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboICamPicQuality.DropDownWidth = 121
        Me.CCboICamPicQuality.DroppedDown = False
        Me.CCboICamPicQuality.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboICamPicQuality.HighlightFocused = False
        Me.CCboICamPicQuality.IsReadOnly = False
        Me.CCboICamPicQuality.ItemHeight = 12
        Me.CCboICamPicQuality.Location = New System.Drawing.Point(193, 20)
        Me.CCboICamPicQuality.MaxDropDownItems = 8
        Me.CCboICamPicQuality.Name = "CCboICamPicQuality"
        Me.CCboICamPicQuality.SelectedIndex = -1
        Me.CCboICamPicQuality.SelectedItem = Nothing
        Me.CCboICamPicQuality.SelectedText = Nothing
        Me.CCboICamPicQuality.SelectedValue = ""
        Me.CCboICamPicQuality.Size = New System.Drawing.Size(181, 20)
        Me.CCboICamPicQuality.TabIndex = 3
        Me.CCboICamPicQuality.Tag1 = Nothing
        Me.CCboICamPicQuality.Tag2 = Nothing
        '
        'CCboICamPicFormat
        '
        Me.CCboICamPicFormat.CaptionL = "图片格式"
        Me.CCboICamPicFormat.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboICamPicFormat.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboICamPicFormat.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicFormat.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicFormat.CaptionLWidth = 60
        Me.CCboICamPicFormat.CaptionR = "Label2"
        Me.CCboICamPicFormat.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboICamPicFormat.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboICamPicFormat.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboICamPicFormat.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboICamPicFormat.CaptionRWidth = 0
        Me.CCboICamPicFormat.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboICamPicFormat.DropDownHeight = 106
        Me.CCboICamPicFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboICamPicFormat.DropDownWidth = 121
        Me.CCboICamPicFormat.DroppedDown = False
        Me.CCboICamPicFormat.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboICamPicFormat.HighlightFocused = False
        Me.CCboICamPicFormat.IsReadOnly = False
        Me.CCboICamPicFormat.ItemHeight = 12
        Me.CCboICamPicFormat.Location = New System.Drawing.Point(6, 20)
        Me.CCboICamPicFormat.MaxDropDownItems = 8
        Me.CCboICamPicFormat.Name = "CCboICamPicFormat"
        Me.CCboICamPicFormat.SelectedIndex = -1
        Me.CCboICamPicFormat.SelectedItem = Nothing
        Me.CCboICamPicFormat.SelectedText = Nothing
        Me.CCboICamPicFormat.SelectedValue = ""
        Me.CCboICamPicFormat.Size = New System.Drawing.Size(181, 20)
        Me.CCboICamPicFormat.TabIndex = 1
        Me.CCboICamPicFormat.Tag1 = Nothing
        Me.CCboICamPicFormat.Tag2 = Nothing
        '
        'TpAid
        '
        Me.TpAid.Controls.Add(Me.CCboAidIPSelect)
        Me.TpAid.Location = New System.Drawing.Point(4, 22)
        Me.TpAid.Name = "TpAid"
        Me.TpAid.Size = New System.Drawing.Size(668, 410)
        Me.TpAid.TabIndex = 7
        Me.TpAid.Text = "辅助设备配置"
        Me.TpAid.UseVisualStyleBackColor = True
        '
        'CCboAidIPSelect
        '
        Me.CCboAidIPSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboAidIPSelect.CaptionL = "当前选择"
        Me.CCboAidIPSelect.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboAidIPSelect.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboAidIPSelect.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboAidIPSelect.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboAidIPSelect.CaptionLWidth = 90
        Me.CCboAidIPSelect.CaptionR = "Label2"
        Me.CCboAidIPSelect.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboAidIPSelect.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboAidIPSelect.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboAidIPSelect.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboAidIPSelect.CaptionRWidth = 0
        Me.CCboAidIPSelect.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboAidIPSelect.DropDownHeight = 106
        Me.CCboAidIPSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboAidIPSelect.DropDownWidth = 215
        Me.CCboAidIPSelect.DroppedDown = False
        Me.CCboAidIPSelect.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboAidIPSelect.HighlightFocused = False
        Me.CCboAidIPSelect.IsReadOnly = False
        Me.CCboAidIPSelect.ItemHeight = 12
        Me.CCboAidIPSelect.Location = New System.Drawing.Point(3, 3)
        Me.CCboAidIPSelect.MaxDropDownItems = 8
        Me.CCboAidIPSelect.Name = "CCboAidIPSelect"
        Me.CCboAidIPSelect.SelectedIndex = -1
        Me.CCboAidIPSelect.SelectedItem = Nothing
        Me.CCboAidIPSelect.SelectedText = Nothing
        Me.CCboAidIPSelect.SelectedValue = ""
        Me.CCboAidIPSelect.Size = New System.Drawing.Size(305, 20)
        Me.CCboAidIPSelect.TabIndex = 14
        Me.CCboAidIPSelect.Tag1 = Nothing
        Me.CCboAidIPSelect.Tag2 = Nothing
        '
        'TpGPS
        '
        Me.TpGPS.Controls.Add(Me.GrpGPSOSD)
        Me.TpGPS.Controls.Add(Me.GrpGPS)
        Me.TpGPS.Location = New System.Drawing.Point(4, 22)
        Me.TpGPS.Name = "TpGPS"
        Me.TpGPS.Size = New System.Drawing.Size(668, 410)
        Me.TpGPS.TabIndex = 4
        Me.TpGPS.Text = "GPS配置"
        Me.TpGPS.UseVisualStyleBackColor = True
        '
        'GrpGPSOSD
        '
        Me.GrpGPSOSD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpGPSOSD.Controls.Add(Me.CCboGPSAlt)
        Me.GrpGPSOSD.Controls.Add(Me.CCboGPSLng)
        Me.GrpGPSOSD.Controls.Add(Me.CCboGPSLat)
        Me.GrpGPSOSD.Location = New System.Drawing.Point(3, 277)
        Me.GrpGPSOSD.Name = "GrpGPSOSD"
        Me.GrpGPSOSD.Size = New System.Drawing.Size(662, 100)
        Me.GrpGPSOSD.TabIndex = 16
        Me.GrpGPSOSD.TabStop = False
        Me.GrpGPSOSD.Text = "OSD设置"
        '
        'CCboGPSAlt
        '
        Me.CCboGPSAlt.CaptionL = "海拔"
        Me.CCboGPSAlt.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboGPSAlt.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboGPSAlt.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSAlt.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSAlt.CaptionLWidth = 60
        Me.CCboGPSAlt.CaptionR = "CaptionR"
        Me.CCboGPSAlt.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboGPSAlt.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboGPSAlt.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSAlt.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSAlt.CaptionRWidth = 0
        Me.CCboGPSAlt.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboGPSAlt.DropDownHeight = 106
        Me.CCboGPSAlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboGPSAlt.DropDownWidth = 126
        Me.CCboGPSAlt.DroppedDown = False
        Me.CCboGPSAlt.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboGPSAlt.HighlightFocused = False
        Me.CCboGPSAlt.IsReadOnly = False
        Me.CCboGPSAlt.ItemHeight = 12
        Me.CCboGPSAlt.Location = New System.Drawing.Point(6, 72)
        Me.CCboGPSAlt.MaxDropDownItems = 8
        Me.CCboGPSAlt.Name = "CCboGPSAlt"
        Me.CCboGPSAlt.SelectedIndex = -1
        Me.CCboGPSAlt.SelectedItem = Nothing
        Me.CCboGPSAlt.SelectedText = Nothing
        Me.CCboGPSAlt.SelectedValue = ""
        Me.CCboGPSAlt.Size = New System.Drawing.Size(186, 20)
        Me.CCboGPSAlt.TabIndex = 2
        Me.CCboGPSAlt.Tag1 = Nothing
        Me.CCboGPSAlt.Tag2 = Nothing
        '
        'CCboGPSLng
        '
        Me.CCboGPSLng.CaptionL = "经度"
        Me.CCboGPSLng.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboGPSLng.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboGPSLng.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSLng.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSLng.CaptionLWidth = 60
        Me.CCboGPSLng.CaptionR = "CaptionR"
        Me.CCboGPSLng.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboGPSLng.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboGPSLng.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSLng.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSLng.CaptionRWidth = 0
        Me.CCboGPSLng.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboGPSLng.DropDownHeight = 106
        Me.CCboGPSLng.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboGPSLng.DropDownWidth = 126
        Me.CCboGPSLng.DroppedDown = False
        Me.CCboGPSLng.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboGPSLng.HighlightFocused = False
        Me.CCboGPSLng.IsReadOnly = False
        Me.CCboGPSLng.ItemHeight = 12
        Me.CCboGPSLng.Location = New System.Drawing.Point(6, 46)
        Me.CCboGPSLng.MaxDropDownItems = 8
        Me.CCboGPSLng.Name = "CCboGPSLng"
        Me.CCboGPSLng.SelectedIndex = -1
        Me.CCboGPSLng.SelectedItem = Nothing
        Me.CCboGPSLng.SelectedText = Nothing
        Me.CCboGPSLng.SelectedValue = ""
        Me.CCboGPSLng.Size = New System.Drawing.Size(186, 20)
        Me.CCboGPSLng.TabIndex = 1
        Me.CCboGPSLng.Tag1 = Nothing
        Me.CCboGPSLng.Tag2 = Nothing
        '
        'CCboGPSLat
        '
        Me.CCboGPSLat.CaptionL = "纬度"
        Me.CCboGPSLat.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboGPSLat.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboGPSLat.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSLat.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSLat.CaptionLWidth = 60
        Me.CCboGPSLat.CaptionR = "CaptionR"
        Me.CCboGPSLat.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboGPSLat.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboGPSLat.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSLat.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSLat.CaptionRWidth = 0
        Me.CCboGPSLat.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboGPSLat.DropDownHeight = 106
        Me.CCboGPSLat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboGPSLat.DropDownWidth = 126
        Me.CCboGPSLat.DroppedDown = False
        Me.CCboGPSLat.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboGPSLat.HighlightFocused = False
        Me.CCboGPSLat.IsReadOnly = False
        Me.CCboGPSLat.ItemHeight = 12
        Me.CCboGPSLat.Location = New System.Drawing.Point(6, 20)
        Me.CCboGPSLat.MaxDropDownItems = 8
        Me.CCboGPSLat.Name = "CCboGPSLat"
        Me.CCboGPSLat.SelectedIndex = -1
        Me.CCboGPSLat.SelectedItem = Nothing
        Me.CCboGPSLat.SelectedText = Nothing
        Me.CCboGPSLat.SelectedValue = ""
        Me.CCboGPSLat.Size = New System.Drawing.Size(186, 20)
        Me.CCboGPSLat.TabIndex = 0
        Me.CCboGPSLat.Tag1 = Nothing
        Me.CCboGPSLat.Tag2 = Nothing
        '
        'GrpGPS
        '
        Me.GrpGPS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpGPS.Controls.Add(Me.LblGPSStatus)
        Me.GrpGPS.Controls.Add(Me.BtnGPSPortsRefresh)
        Me.GrpGPS.Controls.Add(Me.ChkGPSEnabled)
        Me.GrpGPS.Controls.Add(Me.CtlGPSInfo1)
        Me.GrpGPS.Controls.Add(Me.CCboGPSPorts)
        Me.GrpGPS.Controls.Add(Me.BtnGPSStop)
        Me.GrpGPS.Controls.Add(Me.CSwGPSEnabled)
        Me.GrpGPS.Controls.Add(Me.BtnGPSStart)
        Me.GrpGPS.Location = New System.Drawing.Point(3, 3)
        Me.GrpGPS.Name = "GrpGPS"
        Me.GrpGPS.Size = New System.Drawing.Size(662, 268)
        Me.GrpGPS.TabIndex = 15
        Me.GrpGPS.TabStop = False
        Me.GrpGPS.Text = "GPS调试"
        '
        'LblGPSStatus
        '
        Me.LblGPSStatus.BackColor = System.Drawing.Color.Red
        Me.LblGPSStatus.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblGPSStatus.Location = New System.Drawing.Point(198, 50)
        Me.LblGPSStatus.Name = "LblGPSStatus"
        Me.LblGPSStatus.Size = New System.Drawing.Size(75, 20)
        Me.LblGPSStatus.TabIndex = 22
        Me.LblGPSStatus.Text = "GPS"
        Me.LblGPSStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnGPSPortsRefresh
        '
        Me.BtnGPSPortsRefresh.Location = New System.Drawing.Point(198, 19)
        Me.BtnGPSPortsRefresh.Name = "BtnGPSPortsRefresh"
        Me.BtnGPSPortsRefresh.Size = New System.Drawing.Size(75, 23)
        Me.BtnGPSPortsRefresh.TabIndex = 20
        Me.BtnGPSPortsRefresh.Text = "刷新"
        Me.BtnGPSPortsRefresh.UseVisualStyleBackColor = True
        '
        'ChkGPSEnabled
        '
        Me.ChkGPSEnabled.AutoSize = True
        Me.ChkGPSEnabled.Location = New System.Drawing.Point(287, 22)
        Me.ChkGPSEnabled.Name = "ChkGPSEnabled"
        Me.ChkGPSEnabled.Size = New System.Drawing.Size(48, 16)
        Me.ChkGPSEnabled.TabIndex = 18
        Me.ChkGPSEnabled.Text = "开启"
        Me.ChkGPSEnabled.UseVisualStyleBackColor = True
        '
        'CtlGPSInfo1
        '
        Me.CtlGPSInfo1.Altitude = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CtlGPSInfo1.Coordinate = ""
        Me.CtlGPSInfo1.Latitude = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CtlGPSInfo1.LatitudeDMS = "0"
        Me.CtlGPSInfo1.Location = New System.Drawing.Point(6, 46)
        Me.CtlGPSInfo1.Longitude = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CtlGPSInfo1.LongitudeDMS = "0"
        Me.CtlGPSInfo1.Name = "CtlGPSInfo1"
        Me.CtlGPSInfo1.NS = ""
        Me.CtlGPSInfo1.NSTime = New Date(2024, 3, 7, 0, 0, 0, 0)
        Me.CtlGPSInfo1.Sats = 0
        Me.CtlGPSInfo1.Size = New System.Drawing.Size(189, 216)
        Me.CtlGPSInfo1.SysTime = New Date(2024, 3, 6, 0, 0, 0, 0)
        Me.CtlGPSInfo1.TabIndex = 14
        '
        'CCboGPSPorts
        '
        Me.CCboGPSPorts.CaptionL = "端口"
        Me.CCboGPSPorts.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboGPSPorts.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CCboGPSPorts.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSPorts.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSPorts.CaptionLWidth = 60
        Me.CCboGPSPorts.CaptionR = "CaptionR"
        Me.CCboGPSPorts.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboGPSPorts.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CCboGPSPorts.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboGPSPorts.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboGPSPorts.CaptionRWidth = 0
        Me.CCboGPSPorts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboGPSPorts.DropDownHeight = 106
        Me.CCboGPSPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboGPSPorts.DropDownWidth = 123
        Me.CCboGPSPorts.DroppedDown = False
        Me.CCboGPSPorts.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboGPSPorts.HighlightFocused = False
        Me.CCboGPSPorts.IsReadOnly = False
        Me.CCboGPSPorts.ItemHeight = 12
        Me.CCboGPSPorts.Location = New System.Drawing.Point(9, 20)
        Me.CCboGPSPorts.MaxDropDownItems = 8
        Me.CCboGPSPorts.Name = "CCboGPSPorts"
        Me.CCboGPSPorts.SelectedIndex = -1
        Me.CCboGPSPorts.SelectedItem = Nothing
        Me.CCboGPSPorts.SelectedText = Nothing
        Me.CCboGPSPorts.SelectedValue = ""
        Me.CCboGPSPorts.Size = New System.Drawing.Size(183, 20)
        Me.CCboGPSPorts.TabIndex = 13
        Me.CCboGPSPorts.Tag1 = Nothing
        Me.CCboGPSPorts.Tag2 = Nothing
        '
        'BtnGPSStop
        '
        Me.BtnGPSStop.Location = New System.Drawing.Point(287, 156)
        Me.BtnGPSStop.Name = "BtnGPSStop"
        Me.BtnGPSStop.Size = New System.Drawing.Size(75, 23)
        Me.BtnGPSStop.TabIndex = 12
        Me.BtnGPSStop.Text = "结束"
        Me.BtnGPSStop.UseVisualStyleBackColor = True
        Me.BtnGPSStop.Visible = False
        '
        'CSwGPSEnabled
        '
        Me.CSwGPSEnabled.ButtonText = ""
        Me.CSwGPSEnabled.CaptionL = "开启"
        Me.CSwGPSEnabled.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSwGPSEnabled.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CSwGPSEnabled.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSwGPSEnabled.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSwGPSEnabled.CaptionLWidth = 60
        Me.CSwGPSEnabled.CaptionR = "CaptionR"
        Me.CSwGPSEnabled.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSwGPSEnabled.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CSwGPSEnabled.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSwGPSEnabled.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSwGPSEnabled.CaptionRWidth = 0
        Me.CSwGPSEnabled.Checked = False
        Me.CSwGPSEnabled.FlagText = ""
        Me.CSwGPSEnabled.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSwGPSEnabled.HighlightFocused = False
        Me.CSwGPSEnabled.Location = New System.Drawing.Point(198, 127)
        Me.CSwGPSEnabled.Name = "CSwGPSEnabled"
        Me.CSwGPSEnabled.Size = New System.Drawing.Size(100, 23)
        Me.CSwGPSEnabled.TabIndex = 15
        Me.CSwGPSEnabled.Tag1 = Nothing
        Me.CSwGPSEnabled.Tag2 = Nothing
        Me.CSwGPSEnabled.Visible = False
        '
        'BtnGPSStart
        '
        Me.BtnGPSStart.Location = New System.Drawing.Point(206, 156)
        Me.BtnGPSStart.Name = "BtnGPSStart"
        Me.BtnGPSStart.Size = New System.Drawing.Size(75, 23)
        Me.BtnGPSStart.TabIndex = 11
        Me.BtnGPSStart.Text = "开启"
        Me.BtnGPSStart.UseVisualStyleBackColor = True
        Me.BtnGPSStart.Visible = False
        '
        'TpCustomPresets
        '
        Me.TpCustomPresets.Controls.Add(Me.BtnPresetRemove)
        Me.TpCustomPresets.Controls.Add(Me.BtnPresetAdd)
        Me.TpCustomPresets.Controls.Add(Me.CTxtPresetValue)
        Me.TpCustomPresets.Controls.Add(Me.GrpPresetImages)
        Me.TpCustomPresets.Controls.Add(Me.CTxtPresetToolTip)
        Me.TpCustomPresets.Controls.Add(Me.CtlCustomPresets1)
        Me.TpCustomPresets.Location = New System.Drawing.Point(4, 22)
        Me.TpCustomPresets.Name = "TpCustomPresets"
        Me.TpCustomPresets.Size = New System.Drawing.Size(668, 410)
        Me.TpCustomPresets.TabIndex = 3
        Me.TpCustomPresets.Text = "自定义预设点"
        Me.TpCustomPresets.UseVisualStyleBackColor = True
        '
        'BtnPresetRemove
        '
        Me.BtnPresetRemove.Location = New System.Drawing.Point(182, 28)
        Me.BtnPresetRemove.Name = "BtnPresetRemove"
        Me.BtnPresetRemove.Size = New System.Drawing.Size(75, 23)
        Me.BtnPresetRemove.TabIndex = 8
        Me.BtnPresetRemove.Text = "删除"
        Me.BtnPresetRemove.UseVisualStyleBackColor = True
        '
        'BtnPresetAdd
        '
        Me.BtnPresetAdd.Location = New System.Drawing.Point(182, 3)
        Me.BtnPresetAdd.Name = "BtnPresetAdd"
        Me.BtnPresetAdd.Size = New System.Drawing.Size(75, 23)
        Me.BtnPresetAdd.TabIndex = 7
        Me.BtnPresetAdd.Text = "增添"
        Me.BtnPresetAdd.UseVisualStyleBackColor = True
        '
        'CTxtPresetValue
        '
        Me.CTxtPresetValue.AcceptsReturn = False
        Me.CTxtPresetValue.AcceptsTab = False
        Me.CTxtPresetValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPresetValue.CaptionL = "预设值"
        Me.CTxtPresetValue.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPresetValue.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CTxtPresetValue.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPresetValue.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPresetValue.CaptionLWidth = 60
        Me.CTxtPresetValue.CaptionR = ""
        Me.CTxtPresetValue.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPresetValue.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CTxtPresetValue.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPresetValue.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPresetValue.CaptionRWidth = 0
        Me.CTxtPresetValue.Decimals = 0
        Me.CTxtPresetValue.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPresetValue.HighlightFocused = False
        Me.CTxtPresetValue.IsReadOnly = False
        Me.CTxtPresetValue.Location = New System.Drawing.Point(263, 30)
        Me.CTxtPresetValue.MaxLength = 32767
        Me.CTxtPresetValue.Multiline = False
        Me.CTxtPresetValue.Name = "CTxtPresetValue"
        Me.CTxtPresetValue.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPresetValue.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPresetValue.SelectedText = ""
        Me.CTxtPresetValue.SelectionLength = 0
        Me.CTxtPresetValue.SelectionStart = 0
        Me.CTxtPresetValue.Separator = False
        Me.CTxtPresetValue.Size = New System.Drawing.Size(200, 21)
        Me.CTxtPresetValue.TabIndex = 6
        Me.CTxtPresetValue.Tag1 = Nothing
        Me.CTxtPresetValue.Tag2 = Nothing
        Me.CTxtPresetValue.Text = "-1"
        Me.CTxtPresetValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPresetValue.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtPresetValue.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPresetValue.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPresetValue.TextFormat = MireRen.ModAppCtl.TextFormatEnum.[Integer]
        Me.CTxtPresetValue.Tooltip = ""
        Me.CTxtPresetValue.UseSystemPasswordChar = False
        '
        'GrpPresetImages
        '
        Me.GrpPresetImages.Controls.Add(Me.FlpPresetImages)
        Me.GrpPresetImages.Location = New System.Drawing.Point(276, 57)
        Me.GrpPresetImages.Name = "GrpPresetImages"
        Me.GrpPresetImages.Size = New System.Drawing.Size(187, 172)
        Me.GrpPresetImages.TabIndex = 0
        Me.GrpPresetImages.TabStop = False
        Me.GrpPresetImages.Text = "预设图标"
        '
        'FlpPresetImages
        '
        Me.FlpPresetImages.AutoScroll = True
        Me.FlpPresetImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlpPresetImages.Location = New System.Drawing.Point(3, 17)
        Me.FlpPresetImages.Name = "FlpPresetImages"
        Me.FlpPresetImages.Size = New System.Drawing.Size(181, 152)
        Me.FlpPresetImages.TabIndex = 0
        '
        'CTxtPresetToolTip
        '
        Me.CTxtPresetToolTip.AcceptsReturn = False
        Me.CTxtPresetToolTip.AcceptsTab = False
        Me.CTxtPresetToolTip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtPresetToolTip.CaptionL = "预设名"
        Me.CTxtPresetToolTip.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtPresetToolTip.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CTxtPresetToolTip.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPresetToolTip.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPresetToolTip.CaptionLWidth = 60
        Me.CTxtPresetToolTip.CaptionR = ""
        Me.CTxtPresetToolTip.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtPresetToolTip.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CTxtPresetToolTip.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtPresetToolTip.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtPresetToolTip.CaptionRWidth = 0
        Me.CTxtPresetToolTip.Decimals = 0
        Me.CTxtPresetToolTip.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPresetToolTip.HighlightFocused = False
        Me.CTxtPresetToolTip.IsReadOnly = False
        Me.CTxtPresetToolTip.Location = New System.Drawing.Point(263, 3)
        Me.CTxtPresetToolTip.MaxLength = 32767
        Me.CTxtPresetToolTip.Multiline = False
        Me.CTxtPresetToolTip.Name = "CTxtPresetToolTip"
        Me.CTxtPresetToolTip.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtPresetToolTip.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtPresetToolTip.SelectedText = ""
        Me.CTxtPresetToolTip.SelectionLength = 0
        Me.CTxtPresetToolTip.SelectionStart = 0
        Me.CTxtPresetToolTip.Separator = False
        Me.CTxtPresetToolTip.Size = New System.Drawing.Size(200, 21)
        Me.CTxtPresetToolTip.TabIndex = 5
        Me.CTxtPresetToolTip.Tag1 = Nothing
        Me.CTxtPresetToolTip.Tag2 = Nothing
        Me.CTxtPresetToolTip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtPresetToolTip.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtPresetToolTip.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtPresetToolTip.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtPresetToolTip.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.CTxtPresetToolTip.Tooltip = ""
        Me.CTxtPresetToolTip.UseSystemPasswordChar = False
        '
        'TpSDKLocalCfg
        '
        Me.TpSDKLocalCfg.Controls.Add(Me.TabSDKLocalCfg)
        Me.TpSDKLocalCfg.Location = New System.Drawing.Point(4, 22)
        Me.TpSDKLocalCfg.Name = "TpSDKLocalCfg"
        Me.TpSDKLocalCfg.Size = New System.Drawing.Size(668, 410)
        Me.TpSDKLocalCfg.TabIndex = 2
        Me.TpSDKLocalCfg.Text = "SDK本地参数"
        Me.TpSDKLocalCfg.UseVisualStyleBackColor = True
        '
        'TabSDKLocalCfg
        '
        Me.TabSDKLocalCfg.Controls.Add(Me.TpLocalGeneralCfg)
        Me.TabSDKLocalCfg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabSDKLocalCfg.Location = New System.Drawing.Point(0, 0)
        Me.TabSDKLocalCfg.Name = "TabSDKLocalCfg"
        Me.TabSDKLocalCfg.SelectedIndex = 0
        Me.TabSDKLocalCfg.Size = New System.Drawing.Size(668, 410)
        Me.TabSDKLocalCfg.TabIndex = 0
        '
        'TpLocalGeneralCfg
        '
        Me.TpLocalGeneralCfg.Controls.Add(Me.CTxtResumeUpgradeTimeout)
        Me.TpLocalGeneralCfg.Controls.Add(Me.CTxtFileSize)
        Me.TpLocalGeneralCfg.Controls.Add(Me.CCboExceptionCbDirectly)
        Me.TpLocalGeneralCfg.Controls.Add(Me.CCboAlarmJsonPictureSeparate)
        Me.TpLocalGeneralCfg.Controls.Add(Me.CCboResumeUpgradeEnable)
        Me.TpLocalGeneralCfg.Controls.Add(Me.CCboNotSplitRecordFile)
        Me.TpLocalGeneralCfg.Location = New System.Drawing.Point(4, 22)
        Me.TpLocalGeneralCfg.Name = "TpLocalGeneralCfg"
        Me.TpLocalGeneralCfg.Padding = New System.Windows.Forms.Padding(3)
        Me.TpLocalGeneralCfg.Size = New System.Drawing.Size(660, 384)
        Me.TpLocalGeneralCfg.TabIndex = 0
        Me.TpLocalGeneralCfg.Text = "通用参数配置"
        Me.TpLocalGeneralCfg.UseVisualStyleBackColor = True
        '
        'CTxtResumeUpgradeTimeout
        '
        Me.CTxtResumeUpgradeTimeout.AcceptsReturn = False
        Me.CTxtResumeUpgradeTimeout.AcceptsTab = False
        Me.CTxtResumeUpgradeTimeout.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtResumeUpgradeTimeout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtResumeUpgradeTimeout.CaptionL = "断网续传超时时间"
        Me.CTxtResumeUpgradeTimeout.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtResumeUpgradeTimeout.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CTxtResumeUpgradeTimeout.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtResumeUpgradeTimeout.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtResumeUpgradeTimeout.CaptionLWidth = 120
        Me.CTxtResumeUpgradeTimeout.CaptionR = "Label2"
        Me.CTxtResumeUpgradeTimeout.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtResumeUpgradeTimeout.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CTxtResumeUpgradeTimeout.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtResumeUpgradeTimeout.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtResumeUpgradeTimeout.CaptionRWidth = 0
        Me.CTxtResumeUpgradeTimeout.Decimals = 0
        Me.CTxtResumeUpgradeTimeout.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtResumeUpgradeTimeout.HighlightFocused = False
        Me.CTxtResumeUpgradeTimeout.IsReadOnly = False
        Me.CTxtResumeUpgradeTimeout.Location = New System.Drawing.Point(6, 137)
        Me.CTxtResumeUpgradeTimeout.MaxLength = 32767
        Me.CTxtResumeUpgradeTimeout.Multiline = False
        Me.CTxtResumeUpgradeTimeout.Name = "CTxtResumeUpgradeTimeout"
        Me.CTxtResumeUpgradeTimeout.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtResumeUpgradeTimeout.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtResumeUpgradeTimeout.SelectedText = ""
        Me.CTxtResumeUpgradeTimeout.SelectionLength = 0
        Me.CTxtResumeUpgradeTimeout.SelectionStart = 0
        Me.CTxtResumeUpgradeTimeout.Separator = False
        Me.CTxtResumeUpgradeTimeout.Size = New System.Drawing.Size(648, 21)
        Me.CTxtResumeUpgradeTimeout.TabIndex = 5
        Me.CTxtResumeUpgradeTimeout.Tag1 = Nothing
        Me.CTxtResumeUpgradeTimeout.Tag2 = Nothing
        Me.CTxtResumeUpgradeTimeout.Text = "0"
        Me.CTxtResumeUpgradeTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtResumeUpgradeTimeout.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtResumeUpgradeTimeout.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtResumeUpgradeTimeout.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtResumeUpgradeTimeout.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Numeric
        Me.CTxtResumeUpgradeTimeout.Tooltip = ""
        Me.CTxtResumeUpgradeTimeout.UseSystemPasswordChar = False
        '
        'CTxtFileSize
        '
        Me.CTxtFileSize.AcceptsReturn = False
        Me.CTxtFileSize.AcceptsTab = False
        Me.CTxtFileSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtFileSize.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtFileSize.CaptionL = "文件最大限制字节数"
        Me.CTxtFileSize.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtFileSize.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CTxtFileSize.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFileSize.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFileSize.CaptionLWidth = 120
        Me.CTxtFileSize.CaptionR = "Label2"
        Me.CTxtFileSize.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtFileSize.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CTxtFileSize.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFileSize.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFileSize.CaptionRWidth = 0
        Me.CTxtFileSize.Decimals = 0
        Me.CTxtFileSize.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtFileSize.HighlightFocused = False
        Me.CTxtFileSize.IsReadOnly = False
        Me.CTxtFileSize.Location = New System.Drawing.Point(6, 110)
        Me.CTxtFileSize.MaxLength = 32767
        Me.CTxtFileSize.Multiline = False
        Me.CTxtFileSize.Name = "CTxtFileSize"
        Me.CTxtFileSize.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtFileSize.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtFileSize.SelectedText = ""
        Me.CTxtFileSize.SelectionLength = 0
        Me.CTxtFileSize.SelectionStart = 0
        Me.CTxtFileSize.Separator = False
        Me.CTxtFileSize.Size = New System.Drawing.Size(648, 21)
        Me.CTxtFileSize.TabIndex = 4
        Me.CTxtFileSize.Tag1 = Nothing
        Me.CTxtFileSize.Tag2 = Nothing
        Me.CTxtFileSize.Text = "0"
        Me.CTxtFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtFileSize.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtFileSize.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtFileSize.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtFileSize.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Numeric
        Me.CTxtFileSize.Tooltip = ""
        Me.CTxtFileSize.UseSystemPasswordChar = False
        '
        'CCboExceptionCbDirectly
        '
        Me.CCboExceptionCbDirectly.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboExceptionCbDirectly.CaptionL = "异常回调类型"
        Me.CCboExceptionCbDirectly.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboExceptionCbDirectly.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboExceptionCbDirectly.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboExceptionCbDirectly.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboExceptionCbDirectly.CaptionLWidth = 120
        Me.CCboExceptionCbDirectly.CaptionR = "Label2"
        Me.CCboExceptionCbDirectly.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboExceptionCbDirectly.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboExceptionCbDirectly.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboExceptionCbDirectly.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboExceptionCbDirectly.CaptionRWidth = 0
        Me.CCboExceptionCbDirectly.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboExceptionCbDirectly.DropDownHeight = 106
        Me.CCboExceptionCbDirectly.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboExceptionCbDirectly.DropDownWidth = 528
        Me.CCboExceptionCbDirectly.DroppedDown = False
        Me.CCboExceptionCbDirectly.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboExceptionCbDirectly.HighlightFocused = False
        Me.CCboExceptionCbDirectly.IsReadOnly = False
        Me.CCboExceptionCbDirectly.ItemHeight = 12
        Me.CCboExceptionCbDirectly.Location = New System.Drawing.Point(6, 84)
        Me.CCboExceptionCbDirectly.MaxDropDownItems = 8
        Me.CCboExceptionCbDirectly.Name = "CCboExceptionCbDirectly"
        Me.CCboExceptionCbDirectly.SelectedIndex = -1
        Me.CCboExceptionCbDirectly.SelectedItem = Nothing
        Me.CCboExceptionCbDirectly.SelectedText = Nothing
        Me.CCboExceptionCbDirectly.SelectedValue = ""
        Me.CCboExceptionCbDirectly.Size = New System.Drawing.Size(648, 20)
        Me.CCboExceptionCbDirectly.TabIndex = 3
        Me.CCboExceptionCbDirectly.Tag1 = Nothing
        Me.CCboExceptionCbDirectly.Tag2 = Nothing
        '
        'CCboAlarmJsonPictureSeparate
        '
        Me.CCboAlarmJsonPictureSeparate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboAlarmJsonPictureSeparate.CaptionL = "报警JSON和图片分离"
        Me.CCboAlarmJsonPictureSeparate.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboAlarmJsonPictureSeparate.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboAlarmJsonPictureSeparate.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboAlarmJsonPictureSeparate.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboAlarmJsonPictureSeparate.CaptionLWidth = 120
        Me.CCboAlarmJsonPictureSeparate.CaptionR = "Label2"
        Me.CCboAlarmJsonPictureSeparate.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboAlarmJsonPictureSeparate.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboAlarmJsonPictureSeparate.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboAlarmJsonPictureSeparate.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboAlarmJsonPictureSeparate.CaptionRWidth = 0
        Me.CCboAlarmJsonPictureSeparate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboAlarmJsonPictureSeparate.DropDownHeight = 106
        Me.CCboAlarmJsonPictureSeparate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboAlarmJsonPictureSeparate.DropDownWidth = 528
        Me.CCboAlarmJsonPictureSeparate.DroppedDown = False
        Me.CCboAlarmJsonPictureSeparate.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboAlarmJsonPictureSeparate.HighlightFocused = False
        Me.CCboAlarmJsonPictureSeparate.IsReadOnly = False
        Me.CCboAlarmJsonPictureSeparate.ItemHeight = 12
        Me.CCboAlarmJsonPictureSeparate.Location = New System.Drawing.Point(6, 58)
        Me.CCboAlarmJsonPictureSeparate.MaxDropDownItems = 8
        Me.CCboAlarmJsonPictureSeparate.Name = "CCboAlarmJsonPictureSeparate"
        Me.CCboAlarmJsonPictureSeparate.SelectedIndex = -1
        Me.CCboAlarmJsonPictureSeparate.SelectedItem = Nothing
        Me.CCboAlarmJsonPictureSeparate.SelectedText = Nothing
        Me.CCboAlarmJsonPictureSeparate.SelectedValue = ""
        Me.CCboAlarmJsonPictureSeparate.Size = New System.Drawing.Size(648, 20)
        Me.CCboAlarmJsonPictureSeparate.TabIndex = 2
        Me.CCboAlarmJsonPictureSeparate.Tag1 = Nothing
        Me.CCboAlarmJsonPictureSeparate.Tag2 = Nothing
        '
        'CCboResumeUpgradeEnable
        '
        Me.CCboResumeUpgradeEnable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboResumeUpgradeEnable.CaptionL = "断网续传升级使能"
        Me.CCboResumeUpgradeEnable.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboResumeUpgradeEnable.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboResumeUpgradeEnable.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboResumeUpgradeEnable.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboResumeUpgradeEnable.CaptionLWidth = 120
        Me.CCboResumeUpgradeEnable.CaptionR = "Label2"
        Me.CCboResumeUpgradeEnable.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboResumeUpgradeEnable.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboResumeUpgradeEnable.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboResumeUpgradeEnable.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboResumeUpgradeEnable.CaptionRWidth = 0
        Me.CCboResumeUpgradeEnable.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboResumeUpgradeEnable.DropDownHeight = 106
        Me.CCboResumeUpgradeEnable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboResumeUpgradeEnable.DropDownWidth = 528
        Me.CCboResumeUpgradeEnable.DroppedDown = False
        Me.CCboResumeUpgradeEnable.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboResumeUpgradeEnable.HighlightFocused = False
        Me.CCboResumeUpgradeEnable.IsReadOnly = False
        Me.CCboResumeUpgradeEnable.ItemHeight = 12
        Me.CCboResumeUpgradeEnable.Location = New System.Drawing.Point(6, 32)
        Me.CCboResumeUpgradeEnable.MaxDropDownItems = 8
        Me.CCboResumeUpgradeEnable.Name = "CCboResumeUpgradeEnable"
        Me.CCboResumeUpgradeEnable.SelectedIndex = -1
        Me.CCboResumeUpgradeEnable.SelectedItem = Nothing
        Me.CCboResumeUpgradeEnable.SelectedText = Nothing
        Me.CCboResumeUpgradeEnable.SelectedValue = ""
        Me.CCboResumeUpgradeEnable.Size = New System.Drawing.Size(648, 20)
        Me.CCboResumeUpgradeEnable.TabIndex = 1
        Me.CCboResumeUpgradeEnable.Tag1 = Nothing
        Me.CCboResumeUpgradeEnable.Tag2 = Nothing
        '
        'CCboNotSplitRecordFile
        '
        Me.CCboNotSplitRecordFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CCboNotSplitRecordFile.CaptionL = "本地录像文件不切片"
        Me.CCboNotSplitRecordFile.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CCboNotSplitRecordFile.CaptionLBackColor = System.Drawing.Color.Transparent
        Me.CCboNotSplitRecordFile.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboNotSplitRecordFile.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboNotSplitRecordFile.CaptionLWidth = 120
        Me.CCboNotSplitRecordFile.CaptionR = "Label2"
        Me.CCboNotSplitRecordFile.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CCboNotSplitRecordFile.CaptionRBackColor = System.Drawing.Color.Transparent
        Me.CCboNotSplitRecordFile.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CCboNotSplitRecordFile.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CCboNotSplitRecordFile.CaptionRWidth = 0
        Me.CCboNotSplitRecordFile.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.CCboNotSplitRecordFile.DropDownHeight = 106
        Me.CCboNotSplitRecordFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CCboNotSplitRecordFile.DropDownWidth = 528
        Me.CCboNotSplitRecordFile.DroppedDown = False
        Me.CCboNotSplitRecordFile.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CCboNotSplitRecordFile.HighlightFocused = False
        Me.CCboNotSplitRecordFile.IsReadOnly = False
        Me.CCboNotSplitRecordFile.ItemHeight = 12
        Me.CCboNotSplitRecordFile.Location = New System.Drawing.Point(6, 6)
        Me.CCboNotSplitRecordFile.MaxDropDownItems = 8
        Me.CCboNotSplitRecordFile.Name = "CCboNotSplitRecordFile"
        Me.CCboNotSplitRecordFile.SelectedIndex = -1
        Me.CCboNotSplitRecordFile.SelectedItem = Nothing
        Me.CCboNotSplitRecordFile.SelectedText = Nothing
        Me.CCboNotSplitRecordFile.SelectedValue = ""
        Me.CCboNotSplitRecordFile.Size = New System.Drawing.Size(648, 20)
        Me.CCboNotSplitRecordFile.TabIndex = 0
        Me.CCboNotSplitRecordFile.Tag1 = Nothing
        Me.CCboNotSplitRecordFile.Tag2 = Nothing
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(597, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 6
        Me.BtnCancel.Text = "取消"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Location = New System.Drawing.Point(516, 4)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 5
        Me.BtnOK.Text = "确定"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnCancel)
        Me.Panel1.Controls.Add(Me.BtnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 436)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(676, 30)
        Me.Panel1.TabIndex = 2
        '
        'TmrSystem
        '
        Me.TmrSystem.Interval = 1000
        '
        'CtlCustomPresets1
        '
        Me.CtlCustomPresets1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CtlCustomPresets1.AutoScroll = True
        Me.CtlCustomPresets1.DisplayMode = CtlCustomPresets.DisplayModeEnum.ConfigMode
        Me.CtlCustomPresets1.Location = New System.Drawing.Point(3, 3)
        Me.CtlCustomPresets1.MinimumSize = New System.Drawing.Size(160, 0)
        Me.CtlCustomPresets1.Name = "CtlCustomPresets1"
        Me.CtlCustomPresets1.SelectedIndex = -1
        Me.CtlCustomPresets1.SelectedPresetImage = "-1"
        Me.CtlCustomPresets1.SelectedPresetToolTip = ""
        Me.CtlCustomPresets1.SelectedPresetValue = -1
        Me.CtlCustomPresets1.Size = New System.Drawing.Size(173, 404)
        Me.CtlCustomPresets1.TabIndex = 0
        '
        'CtlConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TabClientConfig)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CtlConfig"
        Me.Size = New System.Drawing.Size(676, 466)
        Me.TabClientConfig.ResumeLayout(False)
        Me.TpBaseConfig.ResumeLayout(False)
        Me.GrpLang.ResumeLayout(False)
        Me.GrpLogin.ResumeLayout(False)
        Me.GrpLogin.PerformLayout()
        Me.GrpImport.ResumeLayout(False)
        Me.GrpLog.ResumeLayout(False)
        Me.GrpLog.PerformLayout()
        Me.GrpSavePath.ResumeLayout(False)
        Me.TpIPC.ResumeLayout(False)
        Me.GrpPreView.ResumeLayout(False)
        Me.GrpPicture.ResumeLayout(False)
        Me.GrpRecord.ResumeLayout(False)
        Me.TpICam.ResumeLayout(False)
        Me.GrpDisk.ResumeLayout(False)
        Me.GrpDisk.PerformLayout()
        CType(Me.CDgvDisk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpICamPreview.ResumeLayout(False)
        Me.GrpICamPicNMode.ResumeLayout(False)
        Me.GrpICamPicNMode.PerformLayout()
        Me.PlICamPicNByTime.ResumeLayout(False)
        Me.PlICamPicNByTime.PerformLayout()
        Me.PlICamPicNByFrame.ResumeLayout(False)
        Me.PlICamPicNByFrame.PerformLayout()
        Me.GrpICamResendPacket.ResumeLayout(False)
        Me.GrpICamBuffer.ResumeLayout(False)
        Me.GrpICamPic.ResumeLayout(False)
        Me.TpAid.ResumeLayout(False)
        Me.TpGPS.ResumeLayout(False)
        Me.GrpGPSOSD.ResumeLayout(False)
        Me.GrpGPS.ResumeLayout(False)
        Me.GrpGPS.PerformLayout()
        Me.TpCustomPresets.ResumeLayout(False)
        Me.GrpPresetImages.ResumeLayout(False)
        Me.TpSDKLocalCfg.ResumeLayout(False)
        Me.TabSDKLocalCfg.ResumeLayout(False)
        Me.TpLocalGeneralCfg.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

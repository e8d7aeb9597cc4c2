Partial Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlMonitor))
        Me.CmsMonitor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiCurrentIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPicN = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPicH = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRecordSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiTalk = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiOSDInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiSelectedMonitors = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPictureSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRecordSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPicNSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRecordSaveAsSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiStopRecordSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiCloseSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiAllMonitors = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPictureAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRecordAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiPicNAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRecordSaveAsAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiStopRecordAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmiFullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.TmrMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.PicRecFlag = New System.Windows.Forms.PictureBox()
        Me.TmrRecord = New System.Windows.Forms.Timer(Me.components)
        Me.PlRecFlag = New System.Windows.Forms.Panel()
        Me.LblRecText = New System.Windows.Forms.Label()
        Me.PlButton = New System.Windows.Forms.Panel()
        Me.PlRecordSaveAs = New System.Windows.Forms.Panel()
        Me.LblRecordSaveAs = New System.Windows.Forms.Label()
        Me.ILstMonitor = New System.Windows.Forms.ImageList(Me.components)
        Me.PlOSDInfo = New System.Windows.Forms.Panel()
        Me.LblOSDInfo = New System.Windows.Forms.Label()
        Me.PlPicture = New System.Windows.Forms.Panel()
        Me.LblPicture = New System.Windows.Forms.Label()
        Me.PlRecord = New System.Windows.Forms.Panel()
        Me.LblRecord = New System.Windows.Forms.Label()
        Me.LblDelayText = New System.Windows.Forms.Label()
        Me.TtMonitor = New System.Windows.Forms.ToolTip(Me.components)
        Me.TmrIsShowButton = New System.Windows.Forms.Timer(Me.components)
        Me.LblLeft = New System.Windows.Forms.Label()
        Me.LblRight = New System.Windows.Forms.Label()
        Me.LblTop = New System.Windows.Forms.Label()
        Me.LblBottom = New System.Windows.Forms.Label()
        Me.TmrDelayPreview = New System.Windows.Forms.Timer(Me.components)
        Me.PlOSDInfoButton = New System.Windows.Forms.Panel()
        Me.BtnOSDInfoCancel = New System.Windows.Forms.Button()
        Me.BtnOSDInfoOK = New System.Windows.Forms.Button()
        Me.PlRecSaveAsUI = New System.Windows.Forms.Panel()
        Me.BtnRecSaveAsCancel = New System.Windows.Forms.Button()
        Me.BtnRecSaveAsOK = New System.Windows.Forms.Button()
        Me.CTxtRecSaveAs = New MireRen.CtlTextBox()
        Me.ChkMonitor = New System.Windows.Forms.CheckBox()
        Me.PlPicN = New System.Windows.Forms.Panel()
        Me.LblPicN = New System.Windows.Forms.Label()
        Me.TmrSavePicture = New System.Windows.Forms.Timer(Me.components)
        Me.PlICamInfo = New System.Windows.Forms.Panel()
        Me.LblICamCapturedVal = New System.Windows.Forms.Label()
        Me.LblICamInfoExtend = New System.Windows.Forms.Label()
        Me.LblICamCaptured = New System.Windows.Forms.Label()
        Me.PlICamInfoExtend = New System.Windows.Forms.Panel()
        Me.LblICamCapDurVal = New System.Windows.Forms.Label()
        Me.LblICamCapDur = New System.Windows.Forms.Label()
        Me.LblICamSavedVal = New System.Windows.Forms.Label()
        Me.LblICamSaved = New System.Windows.Forms.Label()
        Me.LblICamDiscardedVal = New System.Windows.Forms.Label()
        Me.LblICamProcessedVal = New System.Windows.Forms.Label()
        Me.LblICamCacheUsageVal = New System.Windows.Forms.Label()
        Me.LblICamDiscarded = New System.Windows.Forms.Label()
        Me.LblICamProcessed = New System.Windows.Forms.Label()
        Me.LblICamCacheUsage = New System.Windows.Forms.Label()
        Me.TmrPTZ = New System.Windows.Forms.Timer(Me.components)
        Me.PlPicH = New System.Windows.Forms.Panel()
        Me.LblPicH = New System.Windows.Forms.Label()
        Me.PlPicHConfigUI = New System.Windows.Forms.Panel()
        Me.BtnPicHCancel = New System.Windows.Forms.Button()
        Me.BtnPicHOK = New System.Windows.Forms.Button()
        Me.CSTxtPicHThread = New MireRen.CtlScrollTextBox()
        Me.CSTxtPicHDuration = New MireRen.CtlScrollTextBox()
        Me.CSTxtPicHCache = New MireRen.CtlScrollTextBox()
        Me.CSTxtPicHFrameRate = New MireRen.CtlScrollTextBox()
        Me.PicMonitor = New MireRen.CtlPictureBox()
        Me.TmrPicDbl = New System.Windows.Forms.Timer(Me.components)
        Me.BtnICamInfoConfirm = New System.Windows.Forms.Button()
        Me.LblMsg = New System.Windows.Forms.Label()
        Me.CmsMonitor.SuspendLayout()
        CType(Me.PicRecFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlRecFlag.SuspendLayout()
        Me.PlButton.SuspendLayout()
        Me.PlRecordSaveAs.SuspendLayout()
        Me.PlOSDInfo.SuspendLayout()
        Me.PlPicture.SuspendLayout()
        Me.PlRecord.SuspendLayout()
        Me.PlOSDInfoButton.SuspendLayout()
        Me.PlRecSaveAsUI.SuspendLayout()
        Me.PlPicN.SuspendLayout()
        Me.PlICamInfo.SuspendLayout()
        Me.PlICamInfoExtend.SuspendLayout()
        Me.PlPicH.SuspendLayout()
        Me.PlPicHConfigUI.SuspendLayout()
        CType(Me.PicMonitor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmsMonitor
        '
        Me.CmsMonitor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiCurrentIndex, Me.ToolStripSeparator1, Me.TsmiSelectedMonitors, Me.ToolStripSeparator2, Me.TsmiAllMonitors, Me.ToolStripSeparator3, Me.TsmiFullScreen})
        Me.CmsMonitor.Name = "contextMenuStrip1"
        Me.CmsMonitor.Size = New System.Drawing.Size(125, 110)
        '
        'TsmiCurrentIndex
        '
        Me.TsmiCurrentIndex.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiRecord, Me.TsmiPicN, Me.TsmiPicH, Me.TsmiRecordSaveAs, Me.TsmiPicture, Me.TsmiSound, Me.TsmiTalk, Me.TsmiOSDInfo, Me.TsmiRotate, Me.TsmiClose})
        Me.TsmiCurrentIndex.Name = "TsmiCurrentIndex"
        Me.TsmiCurrentIndex.Size = New System.Drawing.Size(124, 22)
        Me.TsmiCurrentIndex.Text = "窗口:1"
        '
        'TsmiRecord
        '
        Me.TsmiRecord.Name = "TsmiRecord"
        Me.TsmiRecord.Size = New System.Drawing.Size(180, 22)
        Me.TsmiRecord.Text = "开始录像"
        '
        'TsmiPicN
        '
        Me.TsmiPicN.Name = "TsmiPicN"
        Me.TsmiPicN.Size = New System.Drawing.Size(180, 22)
        Me.TsmiPicN.Text = "连续抓图"
        '
        'TsmiPicH
        '
        Me.TsmiPicH.Name = "TsmiPicH"
        Me.TsmiPicH.Size = New System.Drawing.Size(180, 22)
        Me.TsmiPicH.Text = "高速抓拍"
        '
        'TsmiRecordSaveAs
        '
        Me.TsmiRecordSaveAs.Name = "TsmiRecordSaveAs"
        Me.TsmiRecordSaveAs.Size = New System.Drawing.Size(180, 22)
        Me.TsmiRecordSaveAs.Text = "录像另存为"
        '
        'TsmiPicture
        '
        Me.TsmiPicture.Name = "TsmiPicture"
        Me.TsmiPicture.Size = New System.Drawing.Size(180, 22)
        Me.TsmiPicture.Text = "抓图"
        '
        'TsmiSound
        '
        Me.TsmiSound.Name = "TsmiSound"
        Me.TsmiSound.Size = New System.Drawing.Size(180, 22)
        Me.TsmiSound.Text = "声音"
        '
        'TsmiTalk
        '
        Me.TsmiTalk.Name = "TsmiTalk"
        Me.TsmiTalk.Size = New System.Drawing.Size(180, 22)
        Me.TsmiTalk.Text = "对讲"
        '
        'TsmiOSDInfo
        '
        Me.TsmiOSDInfo.Name = "TsmiOSDInfo"
        Me.TsmiOSDInfo.Size = New System.Drawing.Size(180, 22)
        Me.TsmiOSDInfo.Text = "屏幕提示信息"
        '
        'TsmiRotate
        '
        Me.TsmiRotate.Name = "TsmiRotate"
        Me.TsmiRotate.Size = New System.Drawing.Size(180, 22)
        Me.TsmiRotate.Text = "旋转(+)"
        Me.TsmiRotate.Visible = False
        '
        'TsmiClose
        '
        Me.TsmiClose.AutoToolTip = True
        Me.TsmiClose.Name = "TsmiClose"
        Me.TsmiClose.Size = New System.Drawing.Size(180, 22)
        Me.TsmiClose.Text = "关闭"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(121, 6)
        '
        'TsmiSelectedMonitors
        '
        Me.TsmiSelectedMonitors.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiPictureSelected, Me.TsmiRecordSelected, Me.TsmiPicNSelected, Me.TsmiRecordSaveAsSelected, Me.TsmiStopRecordSelected, Me.TsmiCloseSelected})
        Me.TsmiSelectedMonitors.Name = "TsmiSelectedMonitors"
        Me.TsmiSelectedMonitors.Size = New System.Drawing.Size(124, 22)
        Me.TsmiSelectedMonitors.Text = "已选窗口"
        '
        'TsmiPictureSelected
        '
        Me.TsmiPictureSelected.Name = "TsmiPictureSelected"
        Me.TsmiPictureSelected.Size = New System.Drawing.Size(180, 22)
        Me.TsmiPictureSelected.Text = "抓图"
        '
        'TsmiRecordSelected
        '
        Me.TsmiRecordSelected.Name = "TsmiRecordSelected"
        Me.TsmiRecordSelected.Size = New System.Drawing.Size(180, 22)
        Me.TsmiRecordSelected.Text = "开始录像"
        '
        'TsmiPicNSelected
        '
        Me.TsmiPicNSelected.Name = "TsmiPicNSelected"
        Me.TsmiPicNSelected.Size = New System.Drawing.Size(180, 22)
        Me.TsmiPicNSelected.Text = "连续抓图"
        '
        'TsmiRecordSaveAsSelected
        '
        Me.TsmiRecordSaveAsSelected.Name = "TsmiRecordSaveAsSelected"
        Me.TsmiRecordSaveAsSelected.Size = New System.Drawing.Size(180, 22)
        Me.TsmiRecordSaveAsSelected.Text = "录像另存为"
        '
        'TsmiStopRecordSelected
        '
        Me.TsmiStopRecordSelected.Name = "TsmiStopRecordSelected"
        Me.TsmiStopRecordSelected.Size = New System.Drawing.Size(180, 22)
        Me.TsmiStopRecordSelected.Text = "停止录像"
        '
        'TsmiCloseSelected
        '
        Me.TsmiCloseSelected.Name = "TsmiCloseSelected"
        Me.TsmiCloseSelected.Size = New System.Drawing.Size(180, 22)
        Me.TsmiCloseSelected.Text = "关闭所有"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(121, 6)
        '
        'TsmiAllMonitors
        '
        Me.TsmiAllMonitors.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiPictureAll, Me.TsmiRecordAll, Me.TsmiPicNAll, Me.TsmiRecordSaveAsAll, Me.TsmiStopRecordAll, Me.TsmiCloseAll})
        Me.TsmiAllMonitors.Name = "TsmiAllMonitors"
        Me.TsmiAllMonitors.Size = New System.Drawing.Size(124, 22)
        Me.TsmiAllMonitors.Text = "所有窗口"
        '
        'TsmiPictureAll
        '
        Me.TsmiPictureAll.Name = "TsmiPictureAll"
        Me.TsmiPictureAll.Size = New System.Drawing.Size(180, 22)
        Me.TsmiPictureAll.Text = "抓图"
        '
        'TsmiRecordAll
        '
        Me.TsmiRecordAll.Name = "TsmiRecordAll"
        Me.TsmiRecordAll.Size = New System.Drawing.Size(180, 22)
        Me.TsmiRecordAll.Text = "开始录像"
        '
        'TsmiPicNAll
        '
        Me.TsmiPicNAll.Name = "TsmiPicNAll"
        Me.TsmiPicNAll.Size = New System.Drawing.Size(180, 22)
        Me.TsmiPicNAll.Text = "连续抓图"
        '
        'TsmiRecordSaveAsAll
        '
        Me.TsmiRecordSaveAsAll.Name = "TsmiRecordSaveAsAll"
        Me.TsmiRecordSaveAsAll.Size = New System.Drawing.Size(180, 22)
        Me.TsmiRecordSaveAsAll.Text = "录像另存为"
        '
        'TsmiStopRecordAll
        '
        Me.TsmiStopRecordAll.Name = "TsmiStopRecordAll"
        Me.TsmiStopRecordAll.Size = New System.Drawing.Size(180, 22)
        Me.TsmiStopRecordAll.Text = "停止录像"
        '
        'TsmiCloseAll
        '
        Me.TsmiCloseAll.Name = "TsmiCloseAll"
        Me.TsmiCloseAll.Size = New System.Drawing.Size(180, 22)
        Me.TsmiCloseAll.Text = "关闭所有"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(121, 6)
        '
        'TsmiFullScreen
        '
        Me.TsmiFullScreen.Name = "TsmiFullScreen"
        Me.TsmiFullScreen.Size = New System.Drawing.Size(124, 22)
        Me.TsmiFullScreen.Text = "全屏"
        '
        'TmrMonitor
        '
        Me.TmrMonitor.Interval = 1000
        '
        'PicRecFlag
        '
        Me.PicRecFlag.BackColor = System.Drawing.Color.Transparent
        Me.PicRecFlag.Location = New System.Drawing.Point(0, 0)
        Me.PicRecFlag.Name = "PicRecFlag"
        Me.PicRecFlag.Size = New System.Drawing.Size(20, 20)
        Me.PicRecFlag.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicRecFlag.TabIndex = 1
        Me.PicRecFlag.TabStop = False
        '
        'TmrRecord
        '
        Me.TmrRecord.Interval = 1000
        '
        'PlRecFlag
        '
        Me.PlRecFlag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlRecFlag.BackColor = System.Drawing.Color.Transparent
        Me.PlRecFlag.Controls.Add(Me.LblRecText)
        Me.PlRecFlag.Controls.Add(Me.PicRecFlag)
        Me.PlRecFlag.Location = New System.Drawing.Point(204, 2)
        Me.PlRecFlag.Name = "PlRecFlag"
        Me.PlRecFlag.Size = New System.Drawing.Size(50, 20)
        Me.PlRecFlag.TabIndex = 2
        '
        'LblRecText
        '
        Me.LblRecText.BackColor = System.Drawing.Color.Transparent
        Me.LblRecText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRecText.ForeColor = System.Drawing.Color.White
        Me.LblRecText.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblRecText.Location = New System.Drawing.Point(20, 0)
        Me.LblRecText.Name = "LblRecText"
        Me.LblRecText.Size = New System.Drawing.Size(30, 20)
        Me.LblRecText.TabIndex = 2
        Me.LblRecText.Text = "REC"
        Me.LblRecText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PlButton
        '
        Me.PlButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlButton.BackColor = System.Drawing.Color.Transparent
        Me.PlButton.Controls.Add(Me.PlRecordSaveAs)
        Me.PlButton.Controls.Add(Me.PlOSDInfo)
        Me.PlButton.Controls.Add(Me.PlPicture)
        Me.PlButton.Controls.Add(Me.PlRecord)
        Me.PlButton.Controls.Add(Me.LblDelayText)
        Me.PlButton.Location = New System.Drawing.Point(3, 234)
        Me.PlButton.Name = "PlButton"
        Me.PlButton.Size = New System.Drawing.Size(250, 22)
        Me.PlButton.TabIndex = 3
        '
        'PlRecordSaveAs
        '
        Me.PlRecordSaveAs.Controls.Add(Me.LblRecordSaveAs)
        Me.PlRecordSaveAs.Dock = System.Windows.Forms.DockStyle.Right
        Me.PlRecordSaveAs.Location = New System.Drawing.Point(150, 0)
        Me.PlRecordSaveAs.Name = "PlRecordSaveAs"
        Me.PlRecordSaveAs.Size = New System.Drawing.Size(25, 22)
        Me.PlRecordSaveAs.TabIndex = 9
        '
        'LblRecordSaveAs
        '
        Me.LblRecordSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblRecordSaveAs.ImageKey = "recSaveAs"
        Me.LblRecordSaveAs.ImageList = Me.ILstMonitor
        Me.LblRecordSaveAs.Location = New System.Drawing.Point(0, 0)
        Me.LblRecordSaveAs.Name = "LblRecordSaveAs"
        Me.LblRecordSaveAs.Size = New System.Drawing.Size(20, 20)
        Me.LblRecordSaveAs.TabIndex = 5
        Me.LblRecordSaveAs.Tag = "RecSaveAs"
        '
        'ILstMonitor
        '
        Me.ILstMonitor.ImageStream = CType(resources.GetObject("ILstMonitor.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILstMonitor.TransparentColor = System.Drawing.Color.Transparent
        Me.ILstMonitor.Images.SetKeyName(0, "picture")
        Me.ILstMonitor.Images.SetKeyName(1, "picture1")
        Me.ILstMonitor.Images.SetKeyName(2, "picN")
        Me.ILstMonitor.Images.SetKeyName(3, "picN1")
        Me.ILstMonitor.Images.SetKeyName(4, "record")
        Me.ILstMonitor.Images.SetKeyName(5, "record1")
        Me.ILstMonitor.Images.SetKeyName(6, "stop")
        Me.ILstMonitor.Images.SetKeyName(7, "stop1")
        Me.ILstMonitor.Images.SetKeyName(8, "osd")
        Me.ILstMonitor.Images.SetKeyName(9, "osd1")
        Me.ILstMonitor.Images.SetKeyName(10, "rec_save_as")
        Me.ILstMonitor.Images.SetKeyName(11, "checked")
        Me.ILstMonitor.Images.SetKeyName(12, "picNStop")
        Me.ILstMonitor.Images.SetKeyName(13, "picNStop1")
        Me.ILstMonitor.Images.SetKeyName(14, "picH")
        Me.ILstMonitor.Images.SetKeyName(15, "picH1")
        Me.ILstMonitor.Images.SetKeyName(16, "RecSaveAs")
        Me.ILstMonitor.Images.SetKeyName(17, "RecSaveAs1")
        Me.ILstMonitor.Images.SetKeyName(18, "picHStop")
        Me.ILstMonitor.Images.SetKeyName(19, "picHStop1")
        '
        'PlOSDInfo
        '
        Me.PlOSDInfo.Controls.Add(Me.LblOSDInfo)
        Me.PlOSDInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.PlOSDInfo.Location = New System.Drawing.Point(175, 0)
        Me.PlOSDInfo.Name = "PlOSDInfo"
        Me.PlOSDInfo.Size = New System.Drawing.Size(25, 22)
        Me.PlOSDInfo.TabIndex = 8
        '
        'LblOSDInfo
        '
        Me.LblOSDInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblOSDInfo.ImageKey = "osd"
        Me.LblOSDInfo.ImageList = Me.ILstMonitor
        Me.LblOSDInfo.Location = New System.Drawing.Point(0, 0)
        Me.LblOSDInfo.Name = "LblOSDInfo"
        Me.LblOSDInfo.Size = New System.Drawing.Size(20, 20)
        Me.LblOSDInfo.TabIndex = 4
        Me.LblOSDInfo.Tag = "osd"
        '
        'PlPicture
        '
        Me.PlPicture.Controls.Add(Me.LblPicture)
        Me.PlPicture.Dock = System.Windows.Forms.DockStyle.Right
        Me.PlPicture.Location = New System.Drawing.Point(200, 0)
        Me.PlPicture.Name = "PlPicture"
        Me.PlPicture.Size = New System.Drawing.Size(25, 22)
        Me.PlPicture.TabIndex = 7
        '
        'LblPicture
        '
        Me.LblPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblPicture.ImageKey = "picture"
        Me.LblPicture.ImageList = Me.ILstMonitor
        Me.LblPicture.Location = New System.Drawing.Point(0, 0)
        Me.LblPicture.Name = "LblPicture"
        Me.LblPicture.Size = New System.Drawing.Size(20, 20)
        Me.LblPicture.TabIndex = 0
        Me.LblPicture.Tag = "picture"
        '
        'PlRecord
        '
        Me.PlRecord.Controls.Add(Me.LblRecord)
        Me.PlRecord.Dock = System.Windows.Forms.DockStyle.Right
        Me.PlRecord.Location = New System.Drawing.Point(225, 0)
        Me.PlRecord.Name = "PlRecord"
        Me.PlRecord.Size = New System.Drawing.Size(25, 22)
        Me.PlRecord.TabIndex = 6
        '
        'LblRecord
        '
        Me.LblRecord.ImageKey = "record"
        Me.LblRecord.ImageList = Me.ILstMonitor
        Me.LblRecord.Location = New System.Drawing.Point(0, 0)
        Me.LblRecord.Name = "LblRecord"
        Me.LblRecord.Size = New System.Drawing.Size(20, 20)
        Me.LblRecord.TabIndex = 1
        Me.LblRecord.Tag = "record"
        '
        'LblDelayText
        '
        Me.LblDelayText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblDelayText.AutoSize = True
        Me.LblDelayText.BackColor = System.Drawing.Color.Transparent
        Me.LblDelayText.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblDelayText.ForeColor = System.Drawing.Color.White
        Me.LblDelayText.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblDelayText.Location = New System.Drawing.Point(0, 4)
        Me.LblDelayText.Name = "LblDelayText"
        Me.LblDelayText.Size = New System.Drawing.Size(96, 12)
        Me.LblDelayText.TabIndex = 3
        Me.LblDelayText.Text = "Delay in 180s"
        Me.LblDelayText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TmrIsShowButton
        '
        Me.TmrIsShowButton.Interval = 200
        '
        'LblLeft
        '
        Me.LblLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblLeft.BackColor = System.Drawing.Color.Red
        Me.LblLeft.Location = New System.Drawing.Point(0, 0)
        Me.LblLeft.Name = "LblLeft"
        Me.LblLeft.Size = New System.Drawing.Size(2, 256)
        Me.LblLeft.TabIndex = 5
        Me.LblLeft.Visible = False
        '
        'LblRight
        '
        Me.LblRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblRight.BackColor = System.Drawing.Color.Red
        Me.LblRight.Location = New System.Drawing.Point(254, 0)
        Me.LblRight.Name = "LblRight"
        Me.LblRight.Size = New System.Drawing.Size(2, 256)
        Me.LblRight.TabIndex = 6
        Me.LblRight.Visible = False
        '
        'LblTop
        '
        Me.LblTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTop.BackColor = System.Drawing.Color.Red
        Me.LblTop.Location = New System.Drawing.Point(0, 0)
        Me.LblTop.Name = "LblTop"
        Me.LblTop.Size = New System.Drawing.Size(256, 2)
        Me.LblTop.TabIndex = 7
        Me.LblTop.Visible = False
        '
        'LblBottom
        '
        Me.LblBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblBottom.BackColor = System.Drawing.Color.Red
        Me.LblBottom.Location = New System.Drawing.Point(0, 254)
        Me.LblBottom.Name = "LblBottom"
        Me.LblBottom.Size = New System.Drawing.Size(256, 2)
        Me.LblBottom.TabIndex = 8
        Me.LblBottom.Visible = False
        '
        'PlOSDInfoButton
        '
        Me.PlOSDInfoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlOSDInfoButton.Controls.Add(Me.BtnOSDInfoCancel)
        Me.PlOSDInfoButton.Controls.Add(Me.BtnOSDInfoOK)
        Me.PlOSDInfoButton.Location = New System.Drawing.Point(201, 227)
        Me.PlOSDInfoButton.Name = "PlOSDInfoButton"
        Me.PlOSDInfoButton.Size = New System.Drawing.Size(52, 27)
        Me.PlOSDInfoButton.TabIndex = 11
        '
        'BtnOSDInfoCancel
        '
        Me.BtnOSDInfoCancel.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnOSDInfoCancel.Location = New System.Drawing.Point(27, 2)
        Me.BtnOSDInfoCancel.Name = "BtnOSDInfoCancel"
        Me.BtnOSDInfoCancel.Size = New System.Drawing.Size(23, 23)
        Me.BtnOSDInfoCancel.TabIndex = 1
        Me.BtnOSDInfoCancel.Text = "✗"
        Me.BtnOSDInfoCancel.UseVisualStyleBackColor = True
        '
        'BtnOSDInfoOK
        '
        Me.BtnOSDInfoOK.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnOSDInfoOK.Location = New System.Drawing.Point(2, 2)
        Me.BtnOSDInfoOK.Name = "BtnOSDInfoOK"
        Me.BtnOSDInfoOK.Size = New System.Drawing.Size(23, 23)
        Me.BtnOSDInfoOK.TabIndex = 0
        Me.BtnOSDInfoOK.Text = "✓"
        Me.BtnOSDInfoOK.UseVisualStyleBackColor = True
        '
        'PlRecSaveAsUI
        '
        Me.PlRecSaveAsUI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlRecSaveAsUI.Controls.Add(Me.BtnRecSaveAsCancel)
        Me.PlRecSaveAsUI.Controls.Add(Me.BtnRecSaveAsOK)
        Me.PlRecSaveAsUI.Controls.Add(Me.CTxtRecSaveAs)
        Me.PlRecSaveAsUI.Location = New System.Drawing.Point(3, 202)
        Me.PlRecSaveAsUI.Name = "PlRecSaveAsUI"
        Me.PlRecSaveAsUI.Size = New System.Drawing.Size(250, 54)
        Me.PlRecSaveAsUI.TabIndex = 12
        '
        'BtnRecSaveAsCancel
        '
        Me.BtnRecSaveAsCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRecSaveAsCancel.Location = New System.Drawing.Point(169, 27)
        Me.BtnRecSaveAsCancel.Name = "BtnRecSaveAsCancel"
        Me.BtnRecSaveAsCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnRecSaveAsCancel.TabIndex = 2
        Me.BtnRecSaveAsCancel.Text = "取消"
        Me.BtnRecSaveAsCancel.UseVisualStyleBackColor = True
        '
        'BtnRecSaveAsOK
        '
        Me.BtnRecSaveAsOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRecSaveAsOK.Location = New System.Drawing.Point(88, 27)
        Me.BtnRecSaveAsOK.Name = "BtnRecSaveAsOK"
        Me.BtnRecSaveAsOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnRecSaveAsOK.TabIndex = 1
        Me.BtnRecSaveAsOK.Text = "录像"
        Me.BtnRecSaveAsOK.UseVisualStyleBackColor = True
        '
        'CTxtRecSaveAs
        '
        Me.CTxtRecSaveAs.AcceptsReturn = False
        Me.CTxtRecSaveAs.AcceptsTab = False
        Me.CTxtRecSaveAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTxtRecSaveAs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtRecSaveAs.CaptionL = "录像名称"
        Me.CTxtRecSaveAs.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtRecSaveAs.CaptionLBackColor = System.Drawing.Color.Gray
        Me.CTxtRecSaveAs.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecSaveAs.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecSaveAs.CaptionLWidth = 60
        Me.CTxtRecSaveAs.CaptionR = "CaptionR"
        Me.CTxtRecSaveAs.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtRecSaveAs.CaptionRBackColor = System.Drawing.Color.Black
        Me.CTxtRecSaveAs.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtRecSaveAs.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtRecSaveAs.CaptionRWidth = 0
        Me.CTxtRecSaveAs.Decimals = 2
        Me.CTxtRecSaveAs.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecSaveAs.HighlightFocused = False
        Me.CTxtRecSaveAs.IsReadOnly = False
        Me.CTxtRecSaveAs.Location = New System.Drawing.Point(0, 0)
        Me.CTxtRecSaveAs.MaxLength = 32767
        Me.CTxtRecSaveAs.Multiline = False
        Me.CTxtRecSaveAs.Name = "CTxtRecSaveAs"
        Me.CTxtRecSaveAs.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtRecSaveAs.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.CTxtRecSaveAs.SelectedText = ""
        Me.CTxtRecSaveAs.SelectionLength = 0
        Me.CTxtRecSaveAs.SelectionStart = 0
        Me.CTxtRecSaveAs.Separator = False
        Me.CTxtRecSaveAs.Size = New System.Drawing.Size(244, 21)
        Me.CTxtRecSaveAs.TabIndex = 0
        Me.CTxtRecSaveAs.Tag1 = Nothing
        Me.CTxtRecSaveAs.Tag2 = Nothing
        Me.CTxtRecSaveAs.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtRecSaveAs.TextBackColor = System.Drawing.SystemColors.Window
        Me.CTxtRecSaveAs.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtRecSaveAs.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtRecSaveAs.TextFormat = CType(0, MireRen.ModAppCtl.TextFormatEnum)
        Me.CTxtRecSaveAs.Tooltip = ""
        Me.CTxtRecSaveAs.UseSystemPasswordChar = False
        '
        'ChkMonitor
        '
        Me.ChkMonitor.AutoSize = True
        Me.ChkMonitor.Location = New System.Drawing.Point(2, 2)
        Me.ChkMonitor.Name = "ChkMonitor"
        Me.ChkMonitor.Size = New System.Drawing.Size(15, 14)
        Me.ChkMonitor.TabIndex = 13
        Me.ChkMonitor.UseVisualStyleBackColor = True
        '
        'PlPicN
        '
        Me.PlPicN.Controls.Add(Me.LblPicN)
        Me.PlPicN.Location = New System.Drawing.Point(226, 214)
        Me.PlPicN.Name = "PlPicN"
        Me.PlPicN.Size = New System.Drawing.Size(25, 22)
        Me.PlPicN.TabIndex = 14
        Me.PlPicN.Visible = False
        '
        'LblPicN
        '
        Me.LblPicN.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LblPicN.ImageKey = "picN"
        Me.LblPicN.ImageList = Me.ILstMonitor
        Me.LblPicN.Location = New System.Drawing.Point(2, 1)
        Me.LblPicN.Name = "LblPicN"
        Me.LblPicN.Size = New System.Drawing.Size(20, 20)
        Me.LblPicN.TabIndex = 1
        Me.LblPicN.Tag = "picN"
        '
        'TmrSavePicture
        '
        Me.TmrSavePicture.Interval = 1000
        '
        'PlICamInfo
        '
        Me.PlICamInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlICamInfo.Controls.Add(Me.LblICamCapturedVal)
        Me.PlICamInfo.Controls.Add(Me.LblICamInfoExtend)
        Me.PlICamInfo.Controls.Add(Me.LblICamCaptured)
        Me.PlICamInfo.Location = New System.Drawing.Point(134, 22)
        Me.PlICamInfo.Name = "PlICamInfo"
        Me.PlICamInfo.Size = New System.Drawing.Size(120, 12)
        Me.PlICamInfo.TabIndex = 15
        '
        'LblICamCapturedVal
        '
        Me.LblICamCapturedVal.AutoSize = True
        Me.LblICamCapturedVal.ForeColor = System.Drawing.Color.White
        Me.LblICamCapturedVal.Location = New System.Drawing.Point(65, 0)
        Me.LblICamCapturedVal.Name = "LblICamCapturedVal"
        Me.LblICamCapturedVal.Size = New System.Drawing.Size(11, 12)
        Me.LblICamCapturedVal.TabIndex = 0
        Me.LblICamCapturedVal.Text = "0"
        '
        'LblICamInfoExtend
        '
        Me.LblICamInfoExtend.Dock = System.Windows.Forms.DockStyle.Right
        Me.LblICamInfoExtend.ForeColor = System.Drawing.Color.White
        Me.LblICamInfoExtend.Location = New System.Drawing.Point(110, 0)
        Me.LblICamInfoExtend.Name = "LblICamInfoExtend"
        Me.LblICamInfoExtend.Size = New System.Drawing.Size(10, 12)
        Me.LblICamInfoExtend.TabIndex = 2
        Me.LblICamInfoExtend.Text = "+"
        Me.LblICamInfoExtend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblICamCaptured
        '
        Me.LblICamCaptured.AutoSize = True
        Me.LblICamCaptured.ForeColor = System.Drawing.Color.White
        Me.LblICamCaptured.Location = New System.Drawing.Point(0, 0)
        Me.LblICamCaptured.Name = "LblICamCaptured"
        Me.LblICamCaptured.Size = New System.Drawing.Size(65, 12)
        Me.LblICamCaptured.TabIndex = 1
        Me.LblICamCaptured.Text = "已抓取帧数"
        Me.LblICamCaptured.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PlICamInfoExtend
        '
        Me.PlICamInfoExtend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamCapDurVal)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamCapDur)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamSavedVal)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamSaved)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamDiscardedVal)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamProcessedVal)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamCacheUsageVal)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamDiscarded)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamProcessed)
        Me.PlICamInfoExtend.Controls.Add(Me.LblICamCacheUsage)
        Me.PlICamInfoExtend.Location = New System.Drawing.Point(134, 34)
        Me.PlICamInfoExtend.Name = "PlICamInfoExtend"
        Me.PlICamInfoExtend.Size = New System.Drawing.Size(120, 65)
        Me.PlICamInfoExtend.TabIndex = 16
        '
        'LblICamCapDurVal
        '
        Me.LblICamCapDurVal.AutoSize = True
        Me.LblICamCapDurVal.ForeColor = System.Drawing.Color.White
        Me.LblICamCapDurVal.Location = New System.Drawing.Point(65, 0)
        Me.LblICamCapDurVal.Name = "LblICamCapDurVal"
        Me.LblICamCapDurVal.Size = New System.Drawing.Size(11, 12)
        Me.LblICamCapDurVal.TabIndex = 9
        Me.LblICamCapDurVal.Text = "0"
        '
        'LblICamCapDur
        '
        Me.LblICamCapDur.AutoSize = True
        Me.LblICamCapDur.ForeColor = System.Drawing.Color.White
        Me.LblICamCapDur.Location = New System.Drawing.Point(0, 0)
        Me.LblICamCapDur.Name = "LblICamCapDur"
        Me.LblICamCapDur.Size = New System.Drawing.Size(65, 12)
        Me.LblICamCapDur.TabIndex = 8
        Me.LblICamCapDur.Text = "已抓取时长"
        '
        'LblICamSavedVal
        '
        Me.LblICamSavedVal.AutoSize = True
        Me.LblICamSavedVal.ForeColor = System.Drawing.Color.White
        Me.LblICamSavedVal.Location = New System.Drawing.Point(65, 49)
        Me.LblICamSavedVal.Name = "LblICamSavedVal"
        Me.LblICamSavedVal.Size = New System.Drawing.Size(11, 12)
        Me.LblICamSavedVal.TabIndex = 7
        Me.LblICamSavedVal.Text = "0"
        '
        'LblICamSaved
        '
        Me.LblICamSaved.AutoSize = True
        Me.LblICamSaved.ForeColor = System.Drawing.Color.White
        Me.LblICamSaved.Location = New System.Drawing.Point(0, 49)
        Me.LblICamSaved.Name = "LblICamSaved"
        Me.LblICamSaved.Size = New System.Drawing.Size(65, 12)
        Me.LblICamSaved.TabIndex = 6
        Me.LblICamSaved.Text = "已保存帧数"
        '
        'LblICamDiscardedVal
        '
        Me.LblICamDiscardedVal.AutoSize = True
        Me.LblICamDiscardedVal.ForeColor = System.Drawing.Color.White
        Me.LblICamDiscardedVal.Location = New System.Drawing.Point(65, 37)
        Me.LblICamDiscardedVal.Name = "LblICamDiscardedVal"
        Me.LblICamDiscardedVal.Size = New System.Drawing.Size(11, 12)
        Me.LblICamDiscardedVal.TabIndex = 5
        Me.LblICamDiscardedVal.Text = "0"
        '
        'LblICamProcessedVal
        '
        Me.LblICamProcessedVal.AutoSize = True
        Me.LblICamProcessedVal.ForeColor = System.Drawing.Color.White
        Me.LblICamProcessedVal.Location = New System.Drawing.Point(65, 25)
        Me.LblICamProcessedVal.Name = "LblICamProcessedVal"
        Me.LblICamProcessedVal.Size = New System.Drawing.Size(11, 12)
        Me.LblICamProcessedVal.TabIndex = 4
        Me.LblICamProcessedVal.Text = "0"
        '
        'LblICamCacheUsageVal
        '
        Me.LblICamCacheUsageVal.AutoSize = True
        Me.LblICamCacheUsageVal.ForeColor = System.Drawing.Color.White
        Me.LblICamCacheUsageVal.Location = New System.Drawing.Point(65, 13)
        Me.LblICamCacheUsageVal.Name = "LblICamCacheUsageVal"
        Me.LblICamCacheUsageVal.Size = New System.Drawing.Size(29, 12)
        Me.LblICamCacheUsageVal.TabIndex = 3
        Me.LblICamCacheUsageVal.Text = "100%"
        '
        'LblICamDiscarded
        '
        Me.LblICamDiscarded.AutoSize = True
        Me.LblICamDiscarded.ForeColor = System.Drawing.Color.White
        Me.LblICamDiscarded.Location = New System.Drawing.Point(0, 37)
        Me.LblICamDiscarded.Name = "LblICamDiscarded"
        Me.LblICamDiscarded.Size = New System.Drawing.Size(65, 12)
        Me.LblICamDiscarded.TabIndex = 2
        Me.LblICamDiscarded.Text = "已丢弃帧数"
        '
        'LblICamProcessed
        '
        Me.LblICamProcessed.AutoSize = True
        Me.LblICamProcessed.ForeColor = System.Drawing.Color.White
        Me.LblICamProcessed.Location = New System.Drawing.Point(0, 25)
        Me.LblICamProcessed.Name = "LblICamProcessed"
        Me.LblICamProcessed.Size = New System.Drawing.Size(65, 12)
        Me.LblICamProcessed.TabIndex = 1
        Me.LblICamProcessed.Text = "已处理帧数"
        '
        'LblICamCacheUsage
        '
        Me.LblICamCacheUsage.AutoSize = True
        Me.LblICamCacheUsage.ForeColor = System.Drawing.Color.White
        Me.LblICamCacheUsage.Location = New System.Drawing.Point(0, 13)
        Me.LblICamCacheUsage.Name = "LblICamCacheUsage"
        Me.LblICamCacheUsage.Size = New System.Drawing.Size(65, 12)
        Me.LblICamCacheUsage.TabIndex = 0
        Me.LblICamCacheUsage.Text = "缓存使用率"
        '
        'TmrPTZ
        '
        Me.TmrPTZ.Interval = 50
        '
        'PlPicH
        '
        Me.PlPicH.Controls.Add(Me.LblPicH)
        Me.PlPicH.Location = New System.Drawing.Point(226, 192)
        Me.PlPicH.Name = "PlPicH"
        Me.PlPicH.Size = New System.Drawing.Size(25, 22)
        Me.PlPicH.TabIndex = 17
        Me.PlPicH.Visible = False
        '
        'LblPicH
        '
        Me.LblPicH.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LblPicH.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblPicH.ForeColor = System.Drawing.Color.White
        Me.LblPicH.ImageKey = "picH"
        Me.LblPicH.ImageList = Me.ILstMonitor
        Me.LblPicH.Location = New System.Drawing.Point(2, 1)
        Me.LblPicH.Name = "LblPicH"
        Me.LblPicH.Size = New System.Drawing.Size(20, 20)
        Me.LblPicH.TabIndex = 1
        Me.LblPicH.Tag = "picH"
        Me.LblPicH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PlPicHConfigUI
        '
        Me.PlPicHConfigUI.Controls.Add(Me.BtnPicHCancel)
        Me.PlPicHConfigUI.Controls.Add(Me.BtnPicHOK)
        Me.PlPicHConfigUI.Controls.Add(Me.CSTxtPicHThread)
        Me.PlPicHConfigUI.Controls.Add(Me.CSTxtPicHDuration)
        Me.PlPicHConfigUI.Controls.Add(Me.CSTxtPicHCache)
        Me.PlPicHConfigUI.Controls.Add(Me.CSTxtPicHFrameRate)
        Me.PlPicHConfigUI.Location = New System.Drawing.Point(45, 62)
        Me.PlPicHConfigUI.Name = "PlPicHConfigUI"
        Me.PlPicHConfigUI.Size = New System.Drawing.Size(167, 107)
        Me.PlPicHConfigUI.TabIndex = 18
        Me.PlPicHConfigUI.Visible = False
        '
        'BtnPicHCancel
        '
        Me.BtnPicHCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPicHCancel.Location = New System.Drawing.Point(92, 84)
        Me.BtnPicHCancel.Name = "BtnPicHCancel"
        Me.BtnPicHCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnPicHCancel.TabIndex = 5
        Me.BtnPicHCancel.Text = "取消"
        Me.BtnPicHCancel.UseVisualStyleBackColor = True
        '
        'BtnPicHOK
        '
        Me.BtnPicHOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPicHOK.Location = New System.Drawing.Point(0, 84)
        Me.BtnPicHOK.Name = "BtnPicHOK"
        Me.BtnPicHOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnPicHOK.TabIndex = 4
        Me.BtnPicHOK.Text = "开始"
        Me.BtnPicHOK.UseVisualStyleBackColor = True
        '
        'CSTxtPicHThread
        '
        Me.CSTxtPicHThread.AllowInput = True
        Me.CSTxtPicHThread.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSTxtPicHThread.CaptionL = "线程"
        Me.CSTxtPicHThread.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPicHThread.CaptionLBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHThread.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHThread.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHThread.CaptionLWidth = 60
        Me.CSTxtPicHThread.CaptionR = "条"
        Me.CSTxtPicHThread.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPicHThread.CaptionRBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHThread.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHThread.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHThread.CaptionRWidth = 30
        Me.CSTxtPicHThread.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPicHThread.HighlightFocused = False
        Me.CSTxtPicHThread.IsReadOnly = False
        Me.CSTxtPicHThread.Location = New System.Drawing.Point(0, 63)
        Me.CSTxtPicHThread.Maximum = 4
        Me.CSTxtPicHThread.Minimum = 1
        Me.CSTxtPicHThread.Name = "CSTxtPicHThread"
        Me.CSTxtPicHThread.Size = New System.Drawing.Size(167, 21)
        Me.CSTxtPicHThread.TabIndex = 3
        Me.CSTxtPicHThread.Tag1 = Nothing
        Me.CSTxtPicHThread.Tag2 = Nothing
        Me.CSTxtPicHThread.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CSTxtPicHThread.Value = 4
        Me.CSTxtPicHThread.VScrollBarWidth = 20
        '
        'CSTxtPicHDuration
        '
        Me.CSTxtPicHDuration.AllowInput = True
        Me.CSTxtPicHDuration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSTxtPicHDuration.CaptionL = "时长"
        Me.CSTxtPicHDuration.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPicHDuration.CaptionLBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHDuration.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHDuration.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHDuration.CaptionLWidth = 60
        Me.CSTxtPicHDuration.CaptionR = "秒"
        Me.CSTxtPicHDuration.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPicHDuration.CaptionRBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHDuration.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHDuration.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHDuration.CaptionRWidth = 30
        Me.CSTxtPicHDuration.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPicHDuration.HighlightFocused = False
        Me.CSTxtPicHDuration.IsReadOnly = False
        Me.CSTxtPicHDuration.Location = New System.Drawing.Point(0, 42)
        Me.CSTxtPicHDuration.Maximum = 600
        Me.CSTxtPicHDuration.Minimum = 1
        Me.CSTxtPicHDuration.Name = "CSTxtPicHDuration"
        Me.CSTxtPicHDuration.Size = New System.Drawing.Size(167, 21)
        Me.CSTxtPicHDuration.TabIndex = 2
        Me.CSTxtPicHDuration.Tag1 = Nothing
        Me.CSTxtPicHDuration.Tag2 = Nothing
        Me.CSTxtPicHDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CSTxtPicHDuration.Value = 1
        Me.CSTxtPicHDuration.VScrollBarWidth = 20
        '
        'CSTxtPicHCache
        '
        Me.CSTxtPicHCache.AllowInput = True
        Me.CSTxtPicHCache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSTxtPicHCache.CaptionL = "缓存"
        Me.CSTxtPicHCache.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPicHCache.CaptionLBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHCache.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHCache.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHCache.CaptionLWidth = 60
        Me.CSTxtPicHCache.CaptionR = "个"
        Me.CSTxtPicHCache.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPicHCache.CaptionRBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHCache.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHCache.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHCache.CaptionRWidth = 30
        Me.CSTxtPicHCache.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPicHCache.HighlightFocused = False
        Me.CSTxtPicHCache.IsReadOnly = False
        Me.CSTxtPicHCache.Location = New System.Drawing.Point(0, 21)
        Me.CSTxtPicHCache.Maximum = 20000
        Me.CSTxtPicHCache.Minimum = 1
        Me.CSTxtPicHCache.Name = "CSTxtPicHCache"
        Me.CSTxtPicHCache.Size = New System.Drawing.Size(167, 21)
        Me.CSTxtPicHCache.TabIndex = 1
        Me.CSTxtPicHCache.Tag1 = Nothing
        Me.CSTxtPicHCache.Tag2 = Nothing
        Me.CSTxtPicHCache.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CSTxtPicHCache.Value = 2000
        Me.CSTxtPicHCache.VScrollBarWidth = 20
        '
        'CSTxtPicHFrameRate
        '
        Me.CSTxtPicHFrameRate.AllowInput = True
        Me.CSTxtPicHFrameRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CSTxtPicHFrameRate.CaptionL = "帧率"
        Me.CSTxtPicHFrameRate.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtPicHFrameRate.CaptionLBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHFrameRate.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHFrameRate.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHFrameRate.CaptionLWidth = 60
        Me.CSTxtPicHFrameRate.CaptionR = "fps"
        Me.CSTxtPicHFrameRate.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtPicHFrameRate.CaptionRBackColor = System.Drawing.Color.Gray
        Me.CSTxtPicHFrameRate.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtPicHFrameRate.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtPicHFrameRate.CaptionRWidth = 30
        Me.CSTxtPicHFrameRate.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CSTxtPicHFrameRate.HighlightFocused = False
        Me.CSTxtPicHFrameRate.IsReadOnly = False
        Me.CSTxtPicHFrameRate.Location = New System.Drawing.Point(0, 0)
        Me.CSTxtPicHFrameRate.Maximum = 2000
        Me.CSTxtPicHFrameRate.Minimum = 1
        Me.CSTxtPicHFrameRate.Name = "CSTxtPicHFrameRate"
        Me.CSTxtPicHFrameRate.Size = New System.Drawing.Size(167, 21)
        Me.CSTxtPicHFrameRate.TabIndex = 0
        Me.CSTxtPicHFrameRate.Tag1 = Nothing
        Me.CSTxtPicHFrameRate.Tag2 = Nothing
        Me.CSTxtPicHFrameRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CSTxtPicHFrameRate.Value = 540
        Me.CSTxtPicHFrameRate.VScrollBarWidth = 20
        '
        'PicMonitor
        '
        Me.PicMonitor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicMonitor.Location = New System.Drawing.Point(0, 0)
        Me.PicMonitor.Name = "PicMonitor"
        Me.PicMonitor.Size = New System.Drawing.Size(256, 256)
        Me.PicMonitor.TabIndex = 4
        Me.PicMonitor.TabStop = False
        '
        'TmrPicDbl
        '
        Me.TmrPicDbl.Interval = 300
        '
        'BtnICamInfoConfirm
        '
        Me.BtnICamInfoConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnICamInfoConfirm.Location = New System.Drawing.Point(134, 99)
        Me.BtnICamInfoConfirm.Name = "BtnICamInfoConfirm"
        Me.BtnICamInfoConfirm.Size = New System.Drawing.Size(120, 23)
        Me.BtnICamInfoConfirm.TabIndex = 19
        Me.BtnICamInfoConfirm.Text = "确定"
        Me.BtnICamInfoConfirm.UseVisualStyleBackColor = True
        Me.BtnICamInfoConfirm.Visible = False
        '
        'LblMsg
        '
        Me.LblMsg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblMsg.BackColor = System.Drawing.Color.Transparent
        Me.LblMsg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMsg.ForeColor = System.Drawing.Color.White
        Me.LblMsg.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblMsg.Location = New System.Drawing.Point(17, 2)
        Me.LblMsg.Name = "LblMsg"
        Me.LblMsg.Size = New System.Drawing.Size(186, 20)
        Me.LblMsg.TabIndex = 20
        Me.LblMsg.Text = "Msg"
        Me.LblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblMsg.Visible = False
        '
        'CtlMonitor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ContextMenuStrip = Me.CmsMonitor
        Me.Controls.Add(Me.LblMsg)
        Me.Controls.Add(Me.BtnICamInfoConfirm)
        Me.Controls.Add(Me.PlICamInfoExtend)
        Me.Controls.Add(Me.PlPicHConfigUI)
        Me.Controls.Add(Me.PlPicH)
        Me.Controls.Add(Me.LblBottom)
        Me.Controls.Add(Me.PlICamInfo)
        Me.Controls.Add(Me.PlPicN)
        Me.Controls.Add(Me.PlButton)
        Me.Controls.Add(Me.ChkMonitor)
        Me.Controls.Add(Me.LblLeft)
        Me.Controls.Add(Me.LblRight)
        Me.Controls.Add(Me.PlRecSaveAsUI)
        Me.Controls.Add(Me.LblTop)
        Me.Controls.Add(Me.PlRecFlag)
        Me.Controls.Add(Me.PicMonitor)
        Me.Controls.Add(Me.PlOSDInfoButton)
        Me.Name = "CtlMonitor"
        Me.Size = New System.Drawing.Size(256, 256)
        Me.CmsMonitor.ResumeLayout(False)
        CType(Me.PicRecFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlRecFlag.ResumeLayout(False)
        Me.PlButton.ResumeLayout(False)
        Me.PlButton.PerformLayout()
        Me.PlRecordSaveAs.ResumeLayout(False)
        Me.PlOSDInfo.ResumeLayout(False)
        Me.PlPicture.ResumeLayout(False)
        Me.PlRecord.ResumeLayout(False)
        Me.PlOSDInfoButton.ResumeLayout(False)
        Me.PlRecSaveAsUI.ResumeLayout(False)
        Me.PlPicN.ResumeLayout(False)
        Me.PlICamInfo.ResumeLayout(False)
        Me.PlICamInfo.PerformLayout()
        Me.PlICamInfoExtend.ResumeLayout(False)
        Me.PlICamInfoExtend.PerformLayout()
        Me.PlPicH.ResumeLayout(False)
        Me.PlPicHConfigUI.ResumeLayout(False)
        CType(Me.PicMonitor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.TabMain = New System.Windows.Forms.TabControl()
        Me.TpMonitors = New System.Windows.Forms.TabPage()
        Me.CtlMonitors1 = New MIBELIA.CtlMonitors()
        Me.CDgvMain = New MireRen.CtlDataGridViewEx()
        Me.colType = New MireRen.DataGridViewColumnEx()
        Me.colDate = New MireRen.DataGridViewColumnEx()
        Me.colDeviceName = New MireRen.DataGridViewColumnEx()
        Me.colChannelNo = New MireRen.DataGridViewColumnEx()
        Me.colUserName = New MireRen.DataGridViewColumnEx()
        Me.colRemarks = New MireRen.DataGridViewColumnEx()
        Me.TpLocalPlayBack = New System.Windows.Forms.TabPage()
        Me.ScLocalPlayBack = New System.Windows.Forms.SplitContainer()
        Me.CtlLocalPlayBack1 = New MIBELIA.CtlLocalPlayBack()
        Me.CtlLocalPlayBackList1 = New MIBELIA.CtlLocalPlayBackList()
        Me.TpDeviceSearch = New System.Windows.Forms.TabPage()
        Me.CtlSADPList3 = New MIBELIA.CtlSADPList()
        Me.TpMonitorPoints = New System.Windows.Forms.TabPage()
        Me.ScMonitorPoints = New System.Windows.Forms.SplitContainer()
        Me.CtlSADPList1 = New MIBELIA.CtlSADPList()
        Me.CtlMonitorPoints1 = New MIBELIA.CtlMonitorPoints()
        Me.TpClientConfig = New System.Windows.Forms.TabPage()
        Me.CtlConfig1 = New MIBELIA.CtlConfig()
        Me.TpUserManager = New System.Windows.Forms.TabPage()
        Me.TabUserManager = New System.Windows.Forms.TabControl()
        Me.TpUserList = New System.Windows.Forms.TabPage()
        Me.CtlUsers1 = New MIBELIA.CtlUsers()
        Me.TpUserInfo = New System.Windows.Forms.TabPage()
        Me.PlButton = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnConfirm = New System.Windows.Forms.Button()
        Me.CtlUserInfo1 = New MIBELIA.CtlUserInfo()
        Me.TpAbout = New System.Windows.Forms.TabPage()
        Me.CtlAbout1 = New MIBELIA.CtlAbout()
        Me.TpStoPlans = New System.Windows.Forms.TabPage()
        Me.CtlStoragePlan1 = New MIBELIA.CtlStoragePlan()
        Me.ImglstMonitors = New System.Windows.Forms.ImageList(Me.components)
        Me.SsMain = New System.Windows.Forms.StatusStrip()
        Me.TsslblGPS = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TsslblMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TmrMain = New System.Windows.Forms.Timer(Me.components)
        Me.BtnHideMenu = New System.Windows.Forms.Button()
        Me.CtlMenus1 = New MIBELIA.CtlMenus()
        Me.TabMain.SuspendLayout()
        Me.TpMonitors.SuspendLayout()
        CType(Me.CDgvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TpLocalPlayBack.SuspendLayout()
        CType(Me.ScLocalPlayBack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScLocalPlayBack.Panel1.SuspendLayout()
        Me.ScLocalPlayBack.Panel2.SuspendLayout()
        Me.ScLocalPlayBack.SuspendLayout()
        Me.TpDeviceSearch.SuspendLayout()
        Me.TpMonitorPoints.SuspendLayout()
        CType(Me.ScMonitorPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScMonitorPoints.Panel1.SuspendLayout()
        Me.ScMonitorPoints.Panel2.SuspendLayout()
        Me.ScMonitorPoints.SuspendLayout()
        Me.TpClientConfig.SuspendLayout()
        Me.TpUserManager.SuspendLayout()
        Me.TabUserManager.SuspendLayout()
        Me.TpUserList.SuspendLayout()
        Me.TpUserInfo.SuspendLayout()
        Me.PlButton.SuspendLayout()
        Me.TpAbout.SuspendLayout()
        Me.TpStoPlans.SuspendLayout()
        Me.SsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.TpMonitors)
        Me.TabMain.Controls.Add(Me.TpLocalPlayBack)
        Me.TabMain.Controls.Add(Me.TpDeviceSearch)
        Me.TabMain.Controls.Add(Me.TpMonitorPoints)
        Me.TabMain.Controls.Add(Me.TpClientConfig)
        Me.TabMain.Controls.Add(Me.TpUserManager)
        Me.TabMain.Controls.Add(Me.TpAbout)
        Me.TabMain.Controls.Add(Me.TpStoPlans)
        Me.TabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabMain.Location = New System.Drawing.Point(192, 0)
        Me.TabMain.Name = "TabMain"
        Me.TabMain.SelectedIndex = 0
        Me.TabMain.Size = New System.Drawing.Size(816, 707)
        Me.TabMain.TabIndex = 4
        '
        'TpMonitors
        '
        Me.TpMonitors.Controls.Add(Me.CtlMonitors1)
        Me.TpMonitors.Controls.Add(Me.CDgvMain)
        Me.TpMonitors.Location = New System.Drawing.Point(4, 22)
        Me.TpMonitors.Name = "TpMonitors"
        Me.TpMonitors.Padding = New System.Windows.Forms.Padding(3)
        Me.TpMonitors.Size = New System.Drawing.Size(808, 681)
        Me.TpMonitors.TabIndex = 0
        Me.TpMonitors.Text = "主预览"
        Me.TpMonitors.UseVisualStyleBackColor = True
        '
        'CtlMonitors1
        '
        Me.CtlMonitors1.CPUBusy = False
        Me.CtlMonitors1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlMonitors1.ICamFeaturesChecked = False
        Me.CtlMonitors1.ICamFeaturesEnabled = False
        Me.CtlMonitors1.Location = New System.Drawing.Point(3, 3)
        Me.CtlMonitors1.MaxinumMonitorMode = False
        Me.CtlMonitors1.MonitorCount = 0
        Me.CtlMonitors1.Name = "CtlMonitors1"
        Me.CtlMonitors1.PreViewQuality = -1
        Me.CtlMonitors1.SelectedMonitorIndex = 0
        Me.CtlMonitors1.Size = New System.Drawing.Size(802, 573)
        Me.CtlMonitors1.TabIndex = 0
        '
        'CDgvMain
        '
        Me.CDgvMain.AllowContinueInput = False
        Me.CDgvMain.AllowDisplayInput = False
        Me.CDgvMain.AllowEdit = False
        Me.CDgvMain.AllowUserToAddRows = False
        Me.CDgvMain.AllowUserToDeleteRows = False
        Me.CDgvMain.AllowUserToEditRows = False
        Me.CDgvMain.AllowUserToResizeRows = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.CDgvMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colType, Me.colDate, Me.colDeviceName, Me.colChannelNo, Me.colUserName, Me.colRemarks})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvMain.DefaultCellStyle = DataGridViewCellStyle14
        Me.CDgvMain.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CDgvMain.Location = New System.Drawing.Point(3, 576)
        Me.CDgvMain.Name = "CDgvMain"
        Me.CDgvMain.ReadOnly = True
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CDgvMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.CDgvMain.RowHeadersVisible = False
        Me.CDgvMain.RowTemplate.Height = 23
        Me.CDgvMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvMain.Size = New System.Drawing.Size(802, 102)
        Me.CDgvMain.TabIndex = 1
        '
        'colType
        '
        Me.colType.AllowDisplayInput = False
        Me.colType.AllowEdit = False
        Me.colType.DataTable = Nothing
        Me.colType.Decimals = 0
        Me.colType.HeaderText = "类型"
        Me.colType.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.TextInput
        Me.colType.IsSerialNumber = False
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colType.TextField = "TEXT"
        Me.colType.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TextFormat
        Me.colType.ValueField = "VALUE"
        '
        'colDate
        '
        Me.colDate.AllowDisplayInput = False
        Me.colDate.AllowEdit = False
        Me.colDate.DataTable = Nothing
        Me.colDate.Decimals = 0
        Me.colDate.HeaderText = "日期"
        Me.colDate.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.TextInput
        Me.colDate.IsSerialNumber = False
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colDate.TextField = "TEXT"
        Me.colDate.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TextFormat
        Me.colDate.ValueField = "VALUE"
        Me.colDate.Width = 150
        '
        'colDeviceName
        '
        Me.colDeviceName.AllowDisplayInput = False
        Me.colDeviceName.AllowEdit = False
        Me.colDeviceName.DataTable = Nothing
        Me.colDeviceName.Decimals = 0
        Me.colDeviceName.HeaderText = "设备"
        Me.colDeviceName.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.TextInput
        Me.colDeviceName.IsSerialNumber = False
        Me.colDeviceName.Name = "colDeviceName"
        Me.colDeviceName.ReadOnly = True
        Me.colDeviceName.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colDeviceName.TextField = "TEXT"
        Me.colDeviceName.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TextFormat
        Me.colDeviceName.ValueField = "VALUE"
        '
        'colChannelNo
        '
        Me.colChannelNo.AllowDisplayInput = False
        Me.colChannelNo.AllowEdit = False
        Me.colChannelNo.DataTable = Nothing
        Me.colChannelNo.Decimals = 0
        Me.colChannelNo.HeaderText = "通道"
        Me.colChannelNo.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.TextInput
        Me.colChannelNo.IsSerialNumber = False
        Me.colChannelNo.Name = "colChannelNo"
        Me.colChannelNo.ReadOnly = True
        Me.colChannelNo.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colChannelNo.TextField = "TEXT"
        Me.colChannelNo.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TextFormat
        Me.colChannelNo.ValueField = "VALUE"
        Me.colChannelNo.Width = 50
        '
        'colUserName
        '
        Me.colUserName.AllowDisplayInput = False
        Me.colUserName.AllowEdit = False
        Me.colUserName.DataTable = Nothing
        Me.colUserName.Decimals = 0
        Me.colUserName.HeaderText = "用户"
        Me.colUserName.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.TextInput
        Me.colUserName.IsSerialNumber = False
        Me.colUserName.Name = "colUserName"
        Me.colUserName.ReadOnly = True
        Me.colUserName.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colUserName.TextField = "TEXT"
        Me.colUserName.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TextFormat
        Me.colUserName.ValueField = "VALUE"
        Me.colUserName.Width = 120
        '
        'colRemarks
        '
        Me.colRemarks.AllowDisplayInput = False
        Me.colRemarks.AllowEdit = False
        Me.colRemarks.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colRemarks.DataTable = Nothing
        Me.colRemarks.Decimals = 0
        Me.colRemarks.HeaderText = "描述"
        Me.colRemarks.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.TextInput
        Me.colRemarks.IsSerialNumber = False
        Me.colRemarks.Name = "colRemarks"
        Me.colRemarks.ReadOnly = True
        Me.colRemarks.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colRemarks.TextField = "TEXT"
        Me.colRemarks.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TextFormat
        Me.colRemarks.ValueField = "VALUE"
        '
        'TpLocalPlayBack
        '
        Me.TpLocalPlayBack.Controls.Add(Me.ScLocalPlayBack)
        Me.TpLocalPlayBack.Location = New System.Drawing.Point(4, 22)
        Me.TpLocalPlayBack.Name = "TpLocalPlayBack"
        Me.TpLocalPlayBack.Padding = New System.Windows.Forms.Padding(3)
        Me.TpLocalPlayBack.Size = New System.Drawing.Size(808, 681)
        Me.TpLocalPlayBack.TabIndex = 1
        Me.TpLocalPlayBack.Text = "本地回放"
        Me.TpLocalPlayBack.UseVisualStyleBackColor = True
        '
        'ScLocalPlayBack
        '
        Me.ScLocalPlayBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScLocalPlayBack.Location = New System.Drawing.Point(3, 3)
        Me.ScLocalPlayBack.Name = "ScLocalPlayBack"
        Me.ScLocalPlayBack.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ScLocalPlayBack.Panel1
        '
        Me.ScLocalPlayBack.Panel1.Controls.Add(Me.CtlLocalPlayBack1)
        '
        'ScLocalPlayBack.Panel2
        '
        Me.ScLocalPlayBack.Panel2.Controls.Add(Me.CtlLocalPlayBackList1)
        Me.ScLocalPlayBack.Size = New System.Drawing.Size(802, 675)
        Me.ScLocalPlayBack.SplitterDistance = 470
        Me.ScLocalPlayBack.TabIndex = 4
        '
        'CtlLocalPlayBack1
        '
        Me.CtlLocalPlayBack1.DevInfo = Nothing
        Me.CtlLocalPlayBack1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlLocalPlayBack1.Location = New System.Drawing.Point(0, 0)
        Me.CtlLocalPlayBack1.Name = "CtlLocalPlayBack1"
        Me.CtlLocalPlayBack1.Size = New System.Drawing.Size(802, 470)
        Me.CtlLocalPlayBack1.TabIndex = 2
        '
        'CtlLocalPlayBackList1
        '
        Me.CtlLocalPlayBackList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlLocalPlayBackList1.Location = New System.Drawing.Point(0, 0)
        Me.CtlLocalPlayBackList1.Name = "CtlLocalPlayBackList1"
        Me.CtlLocalPlayBackList1.Size = New System.Drawing.Size(802, 201)
        Me.CtlLocalPlayBackList1.TabIndex = 3
        '
        'TpDeviceSearch
        '
        Me.TpDeviceSearch.Controls.Add(Me.CtlSADPList3)
        Me.TpDeviceSearch.Location = New System.Drawing.Point(4, 22)
        Me.TpDeviceSearch.Name = "TpDeviceSearch"
        Me.TpDeviceSearch.Size = New System.Drawing.Size(808, 681)
        Me.TpDeviceSearch.TabIndex = 2
        Me.TpDeviceSearch.Text = "设备搜索"
        Me.TpDeviceSearch.UseVisualStyleBackColor = True
        '
        'CtlSADPList3
        '
        Me.CtlSADPList3.AutoScroll = True
        Me.CtlSADPList3.AutoScrollMinSize = New System.Drawing.Size(645, 350)
        Me.CtlSADPList3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlSADPList3.Location = New System.Drawing.Point(0, 0)
        Me.CtlSADPList3.MinimumSize = New System.Drawing.Size(645, 450)
        Me.CtlSADPList3.Name = "CtlSADPList3"
        Me.CtlSADPList3.Size = New System.Drawing.Size(808, 681)
        Me.CtlSADPList3.TabIndex = 3
        '
        'TpMonitorPoints
        '
        Me.TpMonitorPoints.Controls.Add(Me.ScMonitorPoints)
        Me.TpMonitorPoints.Location = New System.Drawing.Point(4, 22)
        Me.TpMonitorPoints.Name = "TpMonitorPoints"
        Me.TpMonitorPoints.Size = New System.Drawing.Size(808, 681)
        Me.TpMonitorPoints.TabIndex = 4
        Me.TpMonitorPoints.Text = "监控点管理"
        Me.TpMonitorPoints.UseVisualStyleBackColor = True
        '
        'ScMonitorPoints
        '
        Me.ScMonitorPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScMonitorPoints.Location = New System.Drawing.Point(0, 0)
        Me.ScMonitorPoints.Name = "ScMonitorPoints"
        Me.ScMonitorPoints.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ScMonitorPoints.Panel1
        '
        Me.ScMonitorPoints.Panel1.AutoScroll = True
        Me.ScMonitorPoints.Panel1.Controls.Add(Me.CtlSADPList1)
        Me.ScMonitorPoints.Panel1MinSize = 300
        '
        'ScMonitorPoints.Panel2
        '
        Me.ScMonitorPoints.Panel2.Controls.Add(Me.CtlMonitorPoints1)
        Me.ScMonitorPoints.Panel2MinSize = 330
        Me.ScMonitorPoints.Size = New System.Drawing.Size(808, 681)
        Me.ScMonitorPoints.SplitterDistance = 330
        Me.ScMonitorPoints.TabIndex = 2
        '
        'CtlSADPList1
        '
        Me.CtlSADPList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlSADPList1.Location = New System.Drawing.Point(0, 0)
        Me.CtlSADPList1.Name = "CtlSADPList1"
        Me.CtlSADPList1.Size = New System.Drawing.Size(808, 330)
        Me.CtlSADPList1.TabIndex = 1
        '
        'CtlMonitorPoints1
        '
        Me.CtlMonitorPoints1.AutoScroll = True
        Me.CtlMonitorPoints1.AutoScrollMinSize = New System.Drawing.Size(0, 215)
        Me.CtlMonitorPoints1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlMonitorPoints1.Location = New System.Drawing.Point(0, 0)
        Me.CtlMonitorPoints1.MinimumSize = New System.Drawing.Size(0, 215)
        Me.CtlMonitorPoints1.Name = "CtlMonitorPoints1"
        Me.CtlMonitorPoints1.PreSelectedDevice = Nothing
        Me.CtlMonitorPoints1.SelectedDevice = Nothing
        Me.CtlMonitorPoints1.SelectedMonitorDevice = Nothing
        Me.CtlMonitorPoints1.SelectedMonitorPlayHandle = 0
        Me.CtlMonitorPoints1.ShowMenu = True
        Me.CtlMonitorPoints1.ShowRootNode = True
        Me.CtlMonitorPoints1.ShowVideoStream = False
        Me.CtlMonitorPoints1.Size = New System.Drawing.Size(808, 347)
        Me.CtlMonitorPoints1.TabIndex = 0
        '
        'TpClientConfig
        '
        Me.TpClientConfig.Controls.Add(Me.CtlConfig1)
        Me.TpClientConfig.Location = New System.Drawing.Point(4, 22)
        Me.TpClientConfig.Name = "TpClientConfig"
        Me.TpClientConfig.Size = New System.Drawing.Size(808, 681)
        Me.TpClientConfig.TabIndex = 5
        Me.TpClientConfig.Text = "客户端配置"
        Me.TpClientConfig.UseVisualStyleBackColor = True
        '
        'CtlConfig1
        '
        Me.CtlConfig1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlConfig1.Location = New System.Drawing.Point(0, 0)
        Me.CtlConfig1.Name = "CtlConfig1"
        Me.CtlConfig1.PreViewQuality = -1
        Me.CtlConfig1.Size = New System.Drawing.Size(808, 681)
        Me.CtlConfig1.TabIndex = 0
        '
        'TpUserManager
        '
        Me.TpUserManager.Controls.Add(Me.TabUserManager)
        Me.TpUserManager.Location = New System.Drawing.Point(4, 22)
        Me.TpUserManager.Name = "TpUserManager"
        Me.TpUserManager.Size = New System.Drawing.Size(808, 681)
        Me.TpUserManager.TabIndex = 7
        Me.TpUserManager.Text = "用户管理"
        Me.TpUserManager.UseVisualStyleBackColor = True
        '
        'TabUserManager
        '
        Me.TabUserManager.Controls.Add(Me.TpUserList)
        Me.TabUserManager.Controls.Add(Me.TpUserInfo)
        Me.TabUserManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabUserManager.Location = New System.Drawing.Point(0, 0)
        Me.TabUserManager.Name = "TabUserManager"
        Me.TabUserManager.SelectedIndex = 0
        Me.TabUserManager.Size = New System.Drawing.Size(808, 681)
        Me.TabUserManager.TabIndex = 1
        '
        'TpUserList
        '
        Me.TpUserList.Controls.Add(Me.CtlUsers1)
        Me.TpUserList.Location = New System.Drawing.Point(4, 22)
        Me.TpUserList.Name = "TpUserList"
        Me.TpUserList.Padding = New System.Windows.Forms.Padding(3)
        Me.TpUserList.Size = New System.Drawing.Size(800, 655)
        Me.TpUserList.TabIndex = 0
        Me.TpUserList.Text = "用户列表"
        Me.TpUserList.UseVisualStyleBackColor = True
        '
        'CtlUsers1
        '
        Me.CtlUsers1.CurrentSelectedUserID = -1
        Me.CtlUsers1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlUsers1.Location = New System.Drawing.Point(3, 3)
        Me.CtlUsers1.Name = "CtlUsers1"
        Me.CtlUsers1.Size = New System.Drawing.Size(794, 649)
        Me.CtlUsers1.TabIndex = 0
        '
        'TpUserInfo
        '
        Me.TpUserInfo.Controls.Add(Me.PlButton)
        Me.TpUserInfo.Controls.Add(Me.CtlUserInfo1)
        Me.TpUserInfo.Location = New System.Drawing.Point(4, 22)
        Me.TpUserInfo.Name = "TpUserInfo"
        Me.TpUserInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TpUserInfo.Size = New System.Drawing.Size(800, 655)
        Me.TpUserInfo.TabIndex = 1
        Me.TpUserInfo.Text = "用户信息"
        Me.TpUserInfo.UseVisualStyleBackColor = True
        '
        'PlButton
        '
        Me.PlButton.Controls.Add(Me.BtnCancel)
        Me.PlButton.Controls.Add(Me.BtnConfirm)
        Me.PlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlButton.Location = New System.Drawing.Point(3, 627)
        Me.PlButton.Name = "PlButton"
        Me.PlButton.Size = New System.Drawing.Size(794, 25)
        Me.PlButton.TabIndex = 10
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(716, 1)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "取消"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnConfirm
        '
        Me.BtnConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnConfirm.Location = New System.Drawing.Point(635, 1)
        Me.BtnConfirm.Name = "BtnConfirm"
        Me.BtnConfirm.Size = New System.Drawing.Size(75, 23)
        Me.BtnConfirm.TabIndex = 0
        Me.BtnConfirm.Text = "确定"
        Me.BtnConfirm.UseVisualStyleBackColor = True
        '
        'CtlUserInfo1
        '
        Me.CtlUserInfo1.Answer = ""
        Me.CtlUserInfo1.AutoLogin = False
        Me.CtlUserInfo1.AutoSize = True
        Me.CtlUserInfo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlUserInfo1.Location = New System.Drawing.Point(3, 3)
        Me.CtlUserInfo1.Name = "CtlUserInfo1"
        Me.CtlUserInfo1.Password = ""
        Me.CtlUserInfo1.Password1 = ""
        Me.CtlUserInfo1.Question = ""
        Me.CtlUserInfo1.RememberPwd = False
        Me.CtlUserInfo1.Size = New System.Drawing.Size(794, 649)
        Me.CtlUserInfo1.TabIndex = 0
        Me.CtlUserInfo1.UserInfo = Nothing
        Me.CtlUserInfo1.UserInfoDisplayMode = MIBELIA.CtlUserInfo.UserInfoDisplayModeEnum.[Normal]
        Me.CtlUserInfo1.Username = ""
        '
        'TpAbout
        '
        Me.TpAbout.Controls.Add(Me.CtlAbout1)
        Me.TpAbout.Location = New System.Drawing.Point(4, 22)
        Me.TpAbout.Name = "TpAbout"
        Me.TpAbout.Size = New System.Drawing.Size(808, 681)
        Me.TpAbout.TabIndex = 8
        Me.TpAbout.Text = "帮助"
        Me.TpAbout.UseVisualStyleBackColor = True
        '
        'CtlAbout1
        '
        Me.CtlAbout1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlAbout1.Location = New System.Drawing.Point(0, 0)
        Me.CtlAbout1.Name = "CtlAbout1"
        Me.CtlAbout1.Size = New System.Drawing.Size(808, 681)
        Me.CtlAbout1.TabIndex = 0
        '
        'TpStoPlans
        '
        Me.TpStoPlans.Controls.Add(Me.CtlStoragePlan1)
        Me.TpStoPlans.Location = New System.Drawing.Point(4, 22)
        Me.TpStoPlans.Name = "TpStoPlans"
        Me.TpStoPlans.Size = New System.Drawing.Size(808, 681)
        Me.TpStoPlans.TabIndex = 9
        Me.TpStoPlans.Text = "存储计划"
        Me.TpStoPlans.UseVisualStyleBackColor = True
        '
        'CtlStoragePlan1
        '
        Me.CtlStoragePlan1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlStoragePlan1.Location = New System.Drawing.Point(0, 0)
        Me.CtlStoragePlan1.Name = "CtlStoragePlan1"
        Me.CtlStoragePlan1.Size = New System.Drawing.Size(808, 681)
        Me.CtlStoragePlan1.TabIndex = 0
        '
        'ImglstMonitors
        '
        Me.ImglstMonitors.ImageStream = CType(resources.GetObject("ImglstMonitors.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImglstMonitors.TransparentColor = System.Drawing.Color.Transparent
        Me.ImglstMonitors.Images.SetKeyName(0, "m1")
        Me.ImglstMonitors.Images.SetKeyName(1, "m4")
        Me.ImglstMonitors.Images.SetKeyName(2, "m6")
        Me.ImglstMonitors.Images.SetKeyName(3, "m8")
        Me.ImglstMonitors.Images.SetKeyName(4, "m9")
        Me.ImglstMonitors.Images.SetKeyName(5, "m13")
        Me.ImglstMonitors.Images.SetKeyName(6, "m16")
        Me.ImglstMonitors.Images.SetKeyName(7, "m25")
        Me.ImglstMonitors.Images.SetKeyName(8, "m36")
        Me.ImglstMonitors.Images.SetKeyName(9, "m64")
        '
        'SsMain
        '
        Me.SsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsslblGPS, Me.TsslblMsg})
        Me.SsMain.Location = New System.Drawing.Point(0, 707)
        Me.SsMain.Name = "SsMain"
        Me.SsMain.Size = New System.Drawing.Size(1008, 22)
        Me.SsMain.TabIndex = 2
        Me.SsMain.Text = "StatusStrip1"
        '
        'TsslblGPS
        '
        Me.TsslblGPS.BackColor = System.Drawing.Color.Red
        Me.TsslblGPS.Name = "TsslblGPS"
        Me.TsslblGPS.Size = New System.Drawing.Size(31, 17)
        Me.TsslblGPS.Text = "GPS"
        Me.TsslblGPS.Visible = False
        '
        'TsslblMsg
        '
        Me.TsslblMsg.AutoSize = False
        Me.TsslblMsg.Name = "TsslblMsg"
        Me.TsslblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TsslblMsg.Size = New System.Drawing.Size(120, 17)
        Me.TsslblMsg.Text = "信息提醒"
        Me.TsslblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TmrMain
        '
        Me.TmrMain.Interval = 1000
        '
        'BtnHideMenu
        '
        Me.BtnHideMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnHideMenu.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.BtnHideMenu.Location = New System.Drawing.Point(180, 0)
        Me.BtnHideMenu.Name = "BtnHideMenu"
        Me.BtnHideMenu.Size = New System.Drawing.Size(12, 707)
        Me.BtnHideMenu.TabIndex = 5
        Me.BtnHideMenu.Text = "◀"
        Me.BtnHideMenu.UseVisualStyleBackColor = True
        '
        'CtlMenus1
        '
        Me.CtlMenus1.Dock = System.Windows.Forms.DockStyle.Left
        Me.CtlMenus1.Location = New System.Drawing.Point(0, 0)
        Me.CtlMenus1.Name = "CtlMenus1"
        Me.CtlMenus1.SelectedDevice = Nothing
        Me.CtlMenus1.SelectedMenu = MIBELIA.CtlMenus.ButtonClickEnum.MonitorPoints
        Me.CtlMenus1.SelectedMonitorDevice = Nothing
        Me.CtlMenus1.SelectedMonitorPlayHandle = 0
        Me.CtlMenus1.Size = New System.Drawing.Size(180, 707)
        Me.CtlMenus1.TabIndex = 0
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.TabMain)
        Me.Controls.Add(Me.BtnHideMenu)
        Me.Controls.Add(Me.CtlMenus1)
        Me.Controls.Add(Me.SsMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1024, 768)
        Me.Name = "FrmMain"
        Me.Text = "示例视界科技"
        Me.TabMain.ResumeLayout(False)
        Me.TpMonitors.ResumeLayout(False)
        CType(Me.CDgvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TpLocalPlayBack.ResumeLayout(False)
        Me.ScLocalPlayBack.Panel1.ResumeLayout(False)
        Me.ScLocalPlayBack.Panel2.ResumeLayout(False)
        CType(Me.ScLocalPlayBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScLocalPlayBack.ResumeLayout(False)
        Me.TpDeviceSearch.ResumeLayout(False)
        Me.TpMonitorPoints.ResumeLayout(False)
        Me.ScMonitorPoints.Panel1.ResumeLayout(False)
        Me.ScMonitorPoints.Panel2.ResumeLayout(False)
        CType(Me.ScMonitorPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScMonitorPoints.ResumeLayout(False)
        Me.TpClientConfig.ResumeLayout(False)
        Me.TpUserManager.ResumeLayout(False)
        Me.TabUserManager.ResumeLayout(False)
        Me.TpUserList.ResumeLayout(False)
        Me.TpUserInfo.ResumeLayout(False)
        Me.TpUserInfo.PerformLayout()
        Me.PlButton.ResumeLayout(False)
        Me.TpAbout.ResumeLayout(False)
        Me.TpStoPlans.ResumeLayout(False)
        Me.SsMain.ResumeLayout(False)
        Me.SsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

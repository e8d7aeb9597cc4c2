<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlMonitorPoints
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlMonitorPoints))
        Me.TvMonitorPoints = New System.Windows.Forms.TreeView()
        Me.IlstDevices = New System.Windows.Forms.ImageList(Me.components)
        Me.CmsMonitorPoints = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiAddPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiAddDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiAlter = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDisconnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDevInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRealM = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiRealS = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayM = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayM3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayM10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayM180 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayS = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayS3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayS10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiDelayS180 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlPoints = New System.Windows.Forms.Panel()
        Me.PlDispBuf = New System.Windows.Forms.Panel()
        Me.CSTxtDispBuf = New MireRen.CtlScrollTextBox()
        Me.PicDispBuf = New System.Windows.Forms.PictureBox()
        Me.BtnDispBuf = New System.Windows.Forms.Button()
        Me.PlButton = New System.Windows.Forms.Panel()
        Me.BtnAlter = New System.Windows.Forms.Button()
        Me.BtnDelete = New System.Windows.Forms.Button()
        Me.BtnAddDevice = New System.Windows.Forms.Button()
        Me.BtnAddPoint = New System.Windows.Forms.Button()
        Me.TmrShowDispBuf = New System.Windows.Forms.Timer(Me.components)
        Me.TtDispBuf = New System.Windows.Forms.ToolTip(Me.components)
        Me.CtlDeviceLoginInfo1 = New MIBELIA.CtlDeviceLoginInfo()
        Me.CmsMonitorPoints.SuspendLayout()
        Me.PlPoints.SuspendLayout()
        Me.PlDispBuf.SuspendLayout()
        CType(Me.PicDispBuf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'TvMonitorPoints
        '
        Me.TvMonitorPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvMonitorPoints.HideSelection = False
        Me.TvMonitorPoints.ImageIndex = 0
        Me.TvMonitorPoints.ImageList = Me.IlstDevices
        Me.TvMonitorPoints.Location = New System.Drawing.Point(0, 0)
        Me.TvMonitorPoints.Name = "TvMonitorPoints"
        Me.TvMonitorPoints.SelectedImageIndex = 0
        Me.TvMonitorPoints.Size = New System.Drawing.Size(656, 187)
        Me.TvMonitorPoints.TabIndex = 2
        '
        'IlstDevices
        '
        Me.IlstDevices.ImageStream = CType(resources.GetObject("IlstDevices.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IlstDevices.TransparentColor = System.Drawing.Color.Transparent
        Me.IlstDevices.Images.SetKeyName(0, "golbe")
        Me.IlstDevices.Images.SetKeyName(1, "point")
        Me.IlstDevices.Images.SetKeyName(2, "device")
        Me.IlstDevices.Images.SetKeyName(3, "stream")
        Me.IlstDevices.Images.SetKeyName(4, "real")
        Me.IlstDevices.Images.SetKeyName(5, "delay")
        Me.IlstDevices.Images.SetKeyName(6, "configure")
        Me.IlstDevices.Images.SetKeyName(7, "aid")
        Me.IlstDevices.Images.SetKeyName(8, "aid_busy")
        Me.IlstDevices.Images.SetKeyName(9, "aid_connected")
        Me.IlstDevices.Images.SetKeyName(10, "aid_offline")
        Me.IlstDevices.Images.SetKeyName(11, "aid_online")
        Me.IlstDevices.Images.SetKeyName(12, "icam")
        Me.IlstDevices.Images.SetKeyName(13, "icam_connected")
        Me.IlstDevices.Images.SetKeyName(14, "icam_busy")
        Me.IlstDevices.Images.SetKeyName(15, "icam_offline")
        Me.IlstDevices.Images.SetKeyName(16, "icam_online")
        Me.IlstDevices.Images.SetKeyName(17, "ipc")
        Me.IlstDevices.Images.SetKeyName(18, "ipc_busy")
        Me.IlstDevices.Images.SetKeyName(19, "ipc_connected")
        Me.IlstDevices.Images.SetKeyName(20, "ipc_offline")
        Me.IlstDevices.Images.SetKeyName(21, "ipc_online")
        '
        'CmsMonitorPoints
        '
        Me.CmsMonitorPoints.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiAddPoint, Me.TsmiAddDevice, Me.TsmiAlter, Me.TsmiDelete, Me.TsmiDisconnect, Me.TsmiDevInfo, Me.TsmiRealM, Me.TsmiRealS, Me.TsmiDelayM, Me.TsmiDelayS})
        Me.CmsMonitorPoints.Name = "CmsMonitorPoints"
        Me.CmsMonitorPoints.Size = New System.Drawing.Size(125, 224)
        '
        'TsmiAddPoint
        '
        Me.TsmiAddPoint.Name = "TsmiAddPoint"
        Me.TsmiAddPoint.Size = New System.Drawing.Size(124, 22)
        Me.TsmiAddPoint.Text = "添加区域"
        '
        'TsmiAddDevice
        '
        Me.TsmiAddDevice.Name = "TsmiAddDevice"
        Me.TsmiAddDevice.Size = New System.Drawing.Size(124, 22)
        Me.TsmiAddDevice.Text = "添加设备"
        '
        'TsmiAlter
        '
        Me.TsmiAlter.Name = "TsmiAlter"
        Me.TsmiAlter.Size = New System.Drawing.Size(124, 22)
        Me.TsmiAlter.Text = "修改"
        '
        'TsmiDelete
        '
        Me.TsmiDelete.Name = "TsmiDelete"
        Me.TsmiDelete.Size = New System.Drawing.Size(124, 22)
        Me.TsmiDelete.Text = "删除"
        '
        'TsmiDisconnect
        '
        Me.TsmiDisconnect.Name = "TsmiDisconnect"
        Me.TsmiDisconnect.Size = New System.Drawing.Size(124, 22)
        Me.TsmiDisconnect.Text = "断开连接"
        '
        'TsmiDevInfo
        '
        Me.TsmiDevInfo.Name = "TsmiDevInfo"
        Me.TsmiDevInfo.Size = New System.Drawing.Size(124, 22)
        Me.TsmiDevInfo.Text = "设备信息"
        '
        'TsmiRealM
        '
        Me.TsmiRealM.Name = "TsmiRealM"
        Me.TsmiRealM.Size = New System.Drawing.Size(124, 22)
        Me.TsmiRealM.Tag = "0"
        Me.TsmiRealM.Text = "实时(主)"
        '
        'TsmiRealS
        '
        Me.TsmiRealS.Name = "TsmiRealS"
        Me.TsmiRealS.Size = New System.Drawing.Size(124, 22)
        Me.TsmiRealS.Tag = "1"
        Me.TsmiRealS.Text = "实时(次)"
        '
        'TsmiDelayM
        '
        Me.TsmiDelayM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiDelayM3, Me.TsmiDelayM10, Me.TsmiDelayM180})
        Me.TsmiDelayM.Name = "TsmiDelayM"
        Me.TsmiDelayM.Size = New System.Drawing.Size(124, 22)
        Me.TsmiDelayM.Tag = "0"
        Me.TsmiDelayM.Text = "延时(主)"
        '
        'TsmiDelayM3
        '
        Me.TsmiDelayM3.Name = "TsmiDelayM3"
        Me.TsmiDelayM3.Size = New System.Drawing.Size(103, 22)
        Me.TsmiDelayM3.Tag = "0"
        Me.TsmiDelayM3.Text = "3s"
        '
        'TsmiDelayM10
        '
        Me.TsmiDelayM10.Name = "TsmiDelayM10"
        Me.TsmiDelayM10.Size = New System.Drawing.Size(103, 22)
        Me.TsmiDelayM10.Tag = "0"
        Me.TsmiDelayM10.Text = "10s"
        '
        'TsmiDelayM180
        '
        Me.TsmiDelayM180.Name = "TsmiDelayM180"
        Me.TsmiDelayM180.Size = New System.Drawing.Size(103, 22)
        Me.TsmiDelayM180.Tag = "0"
        Me.TsmiDelayM180.Text = "180s"
        '
        'TsmiDelayS
        '
        Me.TsmiDelayS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiDelayS3, Me.TsmiDelayS10, Me.TsmiDelayS180})
        Me.TsmiDelayS.Name = "TsmiDelayS"
        Me.TsmiDelayS.Size = New System.Drawing.Size(124, 22)
        Me.TsmiDelayS.Tag = "1"
        Me.TsmiDelayS.Text = "延时(次)"
        '
        'TsmiDelayS3
        '
        Me.TsmiDelayS3.Name = "TsmiDelayS3"
        Me.TsmiDelayS3.Size = New System.Drawing.Size(103, 22)
        Me.TsmiDelayS3.Tag = "1"
        Me.TsmiDelayS3.Text = "3s"
        '
        'TsmiDelayS10
        '
        Me.TsmiDelayS10.Name = "TsmiDelayS10"
        Me.TsmiDelayS10.Size = New System.Drawing.Size(103, 22)
        Me.TsmiDelayS10.Tag = "1"
        Me.TsmiDelayS10.Text = "10s"
        '
        'TsmiDelayS180
        '
        Me.TsmiDelayS180.Name = "TsmiDelayS180"
        Me.TsmiDelayS180.Size = New System.Drawing.Size(103, 22)
        Me.TsmiDelayS180.Tag = "1"
        Me.TsmiDelayS180.Text = "180s"
        '
        'PlPoints
        '
        Me.PlPoints.Controls.Add(Me.PlDispBuf)
        Me.PlPoints.Controls.Add(Me.TvMonitorPoints)
        Me.PlPoints.Controls.Add(Me.PlButton)
        Me.PlPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlPoints.Location = New System.Drawing.Point(0, 0)
        Me.PlPoints.Name = "PlPoints"
        Me.PlPoints.Size = New System.Drawing.Size(656, 215)
        Me.PlPoints.TabIndex = 4
        '
        'PlDispBuf
        '
        Me.PlDispBuf.BackColor = System.Drawing.Color.Transparent
        Me.PlDispBuf.Controls.Add(Me.CSTxtDispBuf)
        Me.PlDispBuf.Controls.Add(Me.PicDispBuf)
        Me.PlDispBuf.Controls.Add(Me.BtnDispBuf)
        Me.PlDispBuf.Location = New System.Drawing.Point(105, 96)
        Me.PlDispBuf.Name = "PlDispBuf"
        Me.PlDispBuf.Size = New System.Drawing.Size(111, 24)
        Me.PlDispBuf.TabIndex = 5
        '
        'CSTxtDispBuf
        '
        Me.CSTxtDispBuf.AllowInput = True
        Me.CSTxtDispBuf.CaptionL = "缓冲"
        Me.CSTxtDispBuf.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CSTxtDispBuf.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtDispBuf.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtDispBuf.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtDispBuf.CaptionLWidth = 42
        Me.CSTxtDispBuf.CaptionR = "CaptionR"
        Me.CSTxtDispBuf.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CSTxtDispBuf.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CSTxtDispBuf.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CSTxtDispBuf.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CSTxtDispBuf.CaptionRWidth = 0
        Me.CSTxtDispBuf.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.CSTxtDispBuf.HighlightFocused = False
        Me.CSTxtDispBuf.IsReadOnly = False
        Me.CSTxtDispBuf.Location = New System.Drawing.Point(0, 1)
        Me.CSTxtDispBuf.Maximum = CType(50, Long)
        Me.CSTxtDispBuf.Minimum = CType(1, Long)
        Me.CSTxtDispBuf.Name = "CSTxtDispBuf"
        Me.CSTxtDispBuf.Size = New System.Drawing.Size(87, 22)
        Me.CSTxtDispBuf.TabIndex = 4
        Me.CSTxtDispBuf.Tag1 = Nothing
        Me.CSTxtDispBuf.Tag2 = Nothing
        Me.CSTxtDispBuf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CSTxtDispBuf.Value = CType(5, Long)
        Me.CSTxtDispBuf.VScrollBarWidth = 20
        '
        'PicDispBuf
        '
        Me.PicDispBuf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicDispBuf.BackColor = System.Drawing.Color.Transparent
        Me.PicDispBuf.Image = CType(resources.GetObject("PicDispBuf.Image"), System.Drawing.Image)
        Me.PicDispBuf.Location = New System.Drawing.Point(87, 0)
        Me.PicDispBuf.Name = "PicDispBuf"
        Me.PicDispBuf.Size = New System.Drawing.Size(24, 24)
        Me.PicDispBuf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicDispBuf.TabIndex = 6
        Me.PicDispBuf.TabStop = False
        '
        'BtnDispBuf
        '
        Me.BtnDispBuf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDispBuf.Location = New System.Drawing.Point(87, 0)
        Me.BtnDispBuf.Name = "BtnDispBuf"
        Me.BtnDispBuf.Size = New System.Drawing.Size(24, 24)
        Me.BtnDispBuf.TabIndex = 5
        Me.BtnDispBuf.Text = "→"
        Me.BtnDispBuf.UseVisualStyleBackColor = True
        '
        'PlButton
        '
        Me.PlButton.Controls.Add(Me.BtnAlter)
        Me.PlButton.Controls.Add(Me.BtnDelete)
        Me.PlButton.Controls.Add(Me.BtnAddDevice)
        Me.PlButton.Controls.Add(Me.BtnAddPoint)
        Me.PlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlButton.Location = New System.Drawing.Point(0, 187)
        Me.PlButton.Name = "PlButton"
        Me.PlButton.Size = New System.Drawing.Size(656, 28)
        Me.PlButton.TabIndex = 3
        '
        'BtnAlter
        '
        Me.BtnAlter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAlter.Location = New System.Drawing.Point(165, 2)
        Me.BtnAlter.Name = "BtnAlter"
        Me.BtnAlter.Size = New System.Drawing.Size(75, 23)
        Me.BtnAlter.TabIndex = 0
        Me.BtnAlter.Text = "修改"
        Me.BtnAlter.UseVisualStyleBackColor = True
        '
        'BtnDelete
        '
        Me.BtnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDelete.Location = New System.Drawing.Point(246, 2)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(75, 23)
        Me.BtnDelete.TabIndex = 0
        Me.BtnDelete.Text = "删除"
        Me.BtnDelete.UseVisualStyleBackColor = True
        '
        'BtnAddDevice
        '
        Me.BtnAddDevice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAddDevice.Location = New System.Drawing.Point(84, 2)
        Me.BtnAddDevice.Name = "BtnAddDevice"
        Me.BtnAddDevice.Size = New System.Drawing.Size(75, 23)
        Me.BtnAddDevice.TabIndex = 0
        Me.BtnAddDevice.Text = "添加设备"
        Me.BtnAddDevice.UseVisualStyleBackColor = True
        '
        'BtnAddPoint
        '
        Me.BtnAddPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAddPoint.Location = New System.Drawing.Point(3, 2)
        Me.BtnAddPoint.Name = "BtnAddPoint"
        Me.BtnAddPoint.Size = New System.Drawing.Size(75, 23)
        Me.BtnAddPoint.TabIndex = 0
        Me.BtnAddPoint.Text = "添加区域"
        Me.BtnAddPoint.UseVisualStyleBackColor = True
        '
        'TmrShowDispBuf
        '
        '
        'CtlDeviceLoginInfo1
        '
        Me.CtlDeviceLoginInfo1.Action = MIBELIA.CtlDeviceLoginInfo.ActionEnum.AddNew
        Me.CtlDeviceLoginInfo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtlDeviceLoginInfo1.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC
        Me.CtlDeviceLoginInfo1.Location = New System.Drawing.Point(356, 0)
        Me.CtlDeviceLoginInfo1.Name = "CtlDeviceLoginInfo1"
        Me.CtlDeviceLoginInfo1.ShowButton = True
        Me.CtlDeviceLoginInfo1.Size = New System.Drawing.Size(300, 215)
        Me.CtlDeviceLoginInfo1.TabIndex = 3
        Me.CtlDeviceLoginInfo1.Visible = False
        '
        'CtlMonitorPoints
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(0, 215)
        Me.Controls.Add(Me.CtlDeviceLoginInfo1)
        Me.Controls.Add(Me.PlPoints)
        Me.MinimumSize = New System.Drawing.Size(0, 215)
        Me.Name = "CtlMonitorPoints"
        Me.Size = New System.Drawing.Size(656, 215)
        Me.CmsMonitorPoints.ResumeLayout(False)
        Me.PlPoints.ResumeLayout(False)
        Me.PlDispBuf.ResumeLayout(False)
        CType(Me.PicDispBuf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents TvMonitorPoints As TreeView
    Friend WithEvents IlstDevices As ImageList
    Friend WithEvents CmsMonitorPoints As ContextMenuStrip
    Friend WithEvents TsmiAddPoint As ToolStripMenuItem
    Friend WithEvents TsmiAddDevice As ToolStripMenuItem
    Friend WithEvents TsmiAlter As ToolStripMenuItem
    Friend WithEvents TsmiDelete As ToolStripMenuItem
    Friend WithEvents CtlDeviceLoginInfo1 As CtlDeviceLoginInfo
    Friend WithEvents PlPoints As Panel
    Friend WithEvents PlButton As Panel
    Friend WithEvents BtnAddPoint As Button
    Friend WithEvents BtnAlter As Button
    Friend WithEvents BtnDelete As Button
    Friend WithEvents BtnAddDevice As Button
    Friend WithEvents TsmiDisconnect As ToolStripMenuItem
    Friend WithEvents TsmiDevInfo As ToolStripMenuItem
    Friend WithEvents CSTxtDispBuf As MireRen.CtlScrollTextBox
    Friend WithEvents PlDispBuf As Panel
    Friend WithEvents BtnDispBuf As Button
    Friend WithEvents TmrShowDispBuf As Timer
    Friend WithEvents TsmiRealM As ToolStripMenuItem
    Friend WithEvents TsmiRealS As ToolStripMenuItem
    Friend WithEvents TsmiDelayM As ToolStripMenuItem
    Friend WithEvents TsmiDelayM3 As ToolStripMenuItem
    Friend WithEvents TsmiDelayM10 As ToolStripMenuItem
    Friend WithEvents TsmiDelayM180 As ToolStripMenuItem
    Friend WithEvents TsmiDelayS As ToolStripMenuItem
    Friend WithEvents TsmiDelayS3 As ToolStripMenuItem
    Friend WithEvents TsmiDelayS10 As ToolStripMenuItem
    Friend WithEvents TsmiDelayS180 As ToolStripMenuItem
    Friend WithEvents PicDispBuf As PictureBox
    Friend WithEvents TtDispBuf As ToolTip
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlSADPList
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PlSADPTop = New System.Windows.Forms.Panel()
        Me.BtnRefresh = New System.Windows.Forms.Button()
        Me.LblToolTip = New System.Windows.Forms.Label()
        Me.LblDeviceCount = New System.Windows.Forms.Label()
        Me.LblDeviceCountText = New System.Windows.Forms.Label()
        Me.PlSADPList = New System.Windows.Forms.Panel()
        Me.CtlIPCLogin1 = New MIBELIA.CtlIPCLogin()
        Me.CDgvSADPList = New MireRen.CtlDataGridViewEx()
        Me.CmsSADPList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiModifyDeviceNetworkParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiAddDeviceToClient = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiAddSelectedDevicesToClient = New System.Windows.Forms.ToolStripMenuItem()
        Me.TmrSADPList = New System.Windows.Forms.Timer(Me.components)
        Me.PlIndCamForceIP = New System.Windows.Forms.Panel()
        Me.CtlICamForceIP1 = New MIBELIA.CtlICamForceIP()
        Me.PlSADPTop.SuspendLayout()
        Me.PlSADPList.SuspendLayout()
        CType(Me.CDgvSADPList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CmsSADPList.SuspendLayout()
        Me.PlIndCamForceIP.SuspendLayout()
        Me.SuspendLayout()
        '
        'PlSADPTop
        '
        Me.PlSADPTop.Controls.Add(Me.BtnRefresh)
        Me.PlSADPTop.Controls.Add(Me.LblToolTip)
        Me.PlSADPTop.Controls.Add(Me.LblDeviceCount)
        Me.PlSADPTop.Controls.Add(Me.LblDeviceCountText)
        Me.PlSADPTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlSADPTop.Location = New System.Drawing.Point(0, 0)
        Me.PlSADPTop.Name = "PlSADPTop"
        Me.PlSADPTop.Size = New System.Drawing.Size(800, 32)
        Me.PlSADPTop.TabIndex = 0
        '
        'BtnRefresh
        '
        Me.BtnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRefresh.Location = New System.Drawing.Point(722, 4)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.BtnRefresh.TabIndex = 1
        Me.BtnRefresh.Text = "刷新"
        Me.BtnRefresh.UseVisualStyleBackColor = True
        '
        'LblToolTip
        '
        Me.LblToolTip.Location = New System.Drawing.Point(153, 4)
        Me.LblToolTip.Name = "LblToolTip"
        Me.LblToolTip.Size = New System.Drawing.Size(300, 23)
        Me.LblToolTip.TabIndex = 4
        Me.LblToolTip.Text = "(每60秒自动刷新)"
        Me.LblToolTip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDeviceCount
        '
        Me.LblDeviceCount.Location = New System.Drawing.Point(78, 4)
        Me.LblDeviceCount.Name = "LblDeviceCount"
        Me.LblDeviceCount.Size = New System.Drawing.Size(75, 23)
        Me.LblDeviceCount.TabIndex = 3
        Me.LblDeviceCount.Text = "0"
        Me.LblDeviceCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDeviceCountText
        '
        Me.LblDeviceCountText.Location = New System.Drawing.Point(3, 4)
        Me.LblDeviceCountText.Name = "LblDeviceCountText"
        Me.LblDeviceCountText.Size = New System.Drawing.Size(75, 23)
        Me.LblDeviceCountText.TabIndex = 2
        Me.LblDeviceCountText.Text = "设备数量："
        Me.LblDeviceCountText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PlSADPList
        '
        Me.PlSADPList.Controls.Add(Me.CtlIPCLogin1)
        Me.PlSADPList.Controls.Add(Me.CDgvSADPList)
        Me.PlSADPList.Controls.Add(Me.PlSADPTop)
        Me.PlSADPList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlSADPList.Location = New System.Drawing.Point(0, 0)
        Me.PlSADPList.Name = "PlSADPList"
        Me.PlSADPList.Size = New System.Drawing.Size(800, 350)
        Me.PlSADPList.TabIndex = 3
        '
        'CtlIPCLogin1
        '
        Me.CtlIPCLogin1.Location = New System.Drawing.Point(308, 126)
        Me.CtlIPCLogin1.Name = "CtlIPCLogin1"
        Me.CtlIPCLogin1.Password = ""
        Me.CtlIPCLogin1.Size = New System.Drawing.Size(200, 90)
        Me.CtlIPCLogin1.TabIndex = 1
        Me.CtlIPCLogin1.Username = ""
        Me.CtlIPCLogin1.Visible = False
        '
        'CDgvSADPList
        '
        Me.CDgvSADPList.AllowContinueInput = False
        Me.CDgvSADPList.AllowDisplayInput = False
        Me.CDgvSADPList.AllowEdit = False
        Me.CDgvSADPList.AllowUserToAddRows = False
        Me.CDgvSADPList.AllowUserToDeleteRows = False
        Me.CDgvSADPList.AllowUserToEditRows = False
        Me.CDgvSADPList.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvSADPList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CDgvSADPList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvSADPList.ContextMenuStrip = Me.CmsSADPList
        Me.CDgvSADPList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvSADPList.Location = New System.Drawing.Point(0, 32)
        Me.CDgvSADPList.Name = "CDgvSADPList"
        Me.CDgvSADPList.ReadOnly = True
        Me.CDgvSADPList.RowHeadersVisible = False
        Me.CDgvSADPList.RowTemplate.Height = 23
        Me.CDgvSADPList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvSADPList.Size = New System.Drawing.Size(800, 318)
        Me.CDgvSADPList.TabIndex = 1
        '
        'CmsSADPList
        '
        Me.CmsSADPList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiModifyDeviceNetworkParameters, Me.TsmiAddDeviceToClient, Me.TsmiAddSelectedDevicesToClient})
        Me.CmsSADPList.Name = "cmsSADPList"
        Me.CmsSADPList.Size = New System.Drawing.Size(197, 70)
        '
        'TsmiModifyDeviceNetworkParameters
        '
        Me.TsmiModifyDeviceNetworkParameters.Name = "TsmiModifyDeviceNetworkParameters"
        Me.TsmiModifyDeviceNetworkParameters.Size = New System.Drawing.Size(196, 22)
        Me.TsmiModifyDeviceNetworkParameters.Text = "修改网络参数"
        '
        'TsmiAddDeviceToClient
        '
        Me.TsmiAddDeviceToClient.Name = "TsmiAddDeviceToClient"
        Me.TsmiAddDeviceToClient.Size = New System.Drawing.Size(196, 22)
        Me.TsmiAddDeviceToClient.Text = "添加当前设备至客户端"
        '
        'TsmiAddSelectedDevicesToClient
        '
        Me.TsmiAddSelectedDevicesToClient.Name = "TsmiAddSelectedDevicesToClient"
        Me.TsmiAddSelectedDevicesToClient.Size = New System.Drawing.Size(196, 22)
        Me.TsmiAddSelectedDevicesToClient.Text = "添加所选设备至客户端"
        Me.TsmiAddSelectedDevicesToClient.Visible = False
        '
        'TmrSADPList
        '
        Me.TmrSADPList.Interval = 1000
        '
        'PlIndCamForceIP
        '
        Me.PlIndCamForceIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlIndCamForceIP.Controls.Add(Me.CtlICamForceIP1)
        Me.PlIndCamForceIP.Location = New System.Drawing.Point(600, 0)
        Me.PlIndCamForceIP.Name = "PlIndCamForceIP"
        Me.PlIndCamForceIP.Size = New System.Drawing.Size(200, 350)
        Me.PlIndCamForceIP.TabIndex = 4
        '
        'CtlICamForceIP1
        '
        Me.CtlICamForceIP1.DeviceType = 0
        Me.CtlICamForceIP1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlICamForceIP1.Location = New System.Drawing.Point(0, 0)
        Me.CtlICamForceIP1.Name = "CtlICamForceIP1"
        Me.CtlICamForceIP1.Size = New System.Drawing.Size(200, 350)
        Me.CtlICamForceIP1.TabIndex = 0
        '
        'CtlSADPList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PlIndCamForceIP)
        Me.Controls.Add(Me.PlSADPList)
        Me.Name = "CtlSADPList"
        Me.Size = New System.Drawing.Size(800, 350)
        Me.PlSADPTop.ResumeLayout(False)
        Me.PlSADPList.ResumeLayout(False)
        CType(Me.CDgvSADPList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CmsSADPList.ResumeLayout(False)
        Me.PlIndCamForceIP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PlSADPTop As System.Windows.Forms.Panel
    Friend WithEvents CDgvSADPList As MireRen.CtlDataGridViewEx
    Friend WithEvents BtnRefresh As System.Windows.Forms.Button
    Friend WithEvents PlSADPList As System.Windows.Forms.Panel
    Friend WithEvents LblDeviceCount As System.Windows.Forms.Label
    Friend WithEvents LblDeviceCountText As System.Windows.Forms.Label
    Friend WithEvents TmrSADPList As System.Windows.Forms.Timer
    Friend WithEvents CmsSADPList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TsmiModifyDeviceNetworkParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiAddDeviceToClient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiAddSelectedDevicesToClient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblToolTip As System.Windows.Forms.Label
    Friend WithEvents PlIndCamForceIP As System.Windows.Forms.Panel
    Friend WithEvents CtlICamForceIP1 As MIBELIA.CtlICamForceIP
    Friend WithEvents CtlIPCLogin1 As MIBELIA.CtlIPCLogin

End Class

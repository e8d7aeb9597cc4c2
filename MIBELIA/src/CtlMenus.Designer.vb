<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlMenus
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
        Me.PlMenus = New System.Windows.Forms.Panel()
        Me.BtnImageTool = New System.Windows.Forms.Button()
        Me.BtnMonitorPoints = New System.Windows.Forms.Button()
        Me.BtnPTZ = New System.Windows.Forms.Button()
        Me.BtnPlayBack = New System.Windows.Forms.Button()
        Me.BtnPicColor = New System.Windows.Forms.Button()
        Me.BtnDeviceConfig = New System.Windows.Forms.Button()
        Me.BtnSystem = New System.Windows.Forms.Button()
        Me.BtnUserManager = New System.Windows.Forms.Button()
        Me.BtnAdvanced = New System.Windows.Forms.Button()
        Me.BtnAbout = New System.Windows.Forms.Button()
        Me.BtnLogOff = New System.Windows.Forms.Button()
        Me.BtnSignOut = New System.Windows.Forms.Button()
        Me.PlDateTimeCPU = New System.Windows.Forms.Panel()
        Me.CtlDateTimeCPU1 = New MIBELIA.CtlDateTimeCPU()
        Me.PlMenuTitle = New System.Windows.Forms.Panel()
        Me.LblMenuTitle = New System.Windows.Forms.Label()
        Me.PlMenuSpaces = New System.Windows.Forms.Panel()
        Me.LblAbout = New System.Windows.Forms.Label()
        Me.CtlUserMenus1 = New MIBELIA.CtlUserMenus()
        Me.CtlImageColor1 = New MIBELIA.CtlImageColor()
        Me.CtlSystemMenus1 = New MIBELIA.CtlSystemMenus()
        Me.CtlMonitorPoints1 = New MIBELIA.CtlMonitorPoints()
        Me.CtlPTZ1 = New MIBELIA.CtlPTZ()
        Me.PlMenus.SuspendLayout()
        Me.PlDateTimeCPU.SuspendLayout()
        Me.PlMenuTitle.SuspendLayout()
        Me.PlMenuSpaces.SuspendLayout()
        Me.SuspendLayout()
        '
        'PlMenus
        '
        Me.PlMenus.AutoSize = True
        Me.PlMenus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlMenus.Controls.Add(Me.BtnImageTool)
        Me.PlMenus.Controls.Add(Me.BtnMonitorPoints)
        Me.PlMenus.Controls.Add(Me.BtnPTZ)
        Me.PlMenus.Controls.Add(Me.BtnPlayBack)
        Me.PlMenus.Controls.Add(Me.BtnPicColor)
        Me.PlMenus.Controls.Add(Me.BtnDeviceConfig)
        Me.PlMenus.Controls.Add(Me.BtnSystem)
        Me.PlMenus.Controls.Add(Me.BtnUserManager)
        Me.PlMenus.Controls.Add(Me.BtnAdvanced)
        Me.PlMenus.Controls.Add(Me.BtnAbout)
        Me.PlMenus.Controls.Add(Me.BtnLogOff)
        Me.PlMenus.Controls.Add(Me.BtnSignOut)
        Me.PlMenus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PlMenus.Location = New System.Drawing.Point(0, 288)
        Me.PlMenus.Name = "PlMenus"
        Me.PlMenus.Size = New System.Drawing.Size(150, 302)
        Me.PlMenus.TabIndex = 6
        '
        'BtnImageTool
        '
        Me.BtnImageTool.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnImageTool.Location = New System.Drawing.Point(0, 0)
        Me.BtnImageTool.Name = "BtnImageTool"
        Me.BtnImageTool.Size = New System.Drawing.Size(148, 25)
        Me.BtnImageTool.TabIndex = 17
        Me.BtnImageTool.Tag = "4"
        Me.BtnImageTool.Text = "图像工具"
        Me.BtnImageTool.UseVisualStyleBackColor = True
        Me.BtnImageTool.Visible = False
        '
        'BtnMonitorPoints
        '
        Me.BtnMonitorPoints.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnMonitorPoints.Location = New System.Drawing.Point(0, 25)
        Me.BtnMonitorPoints.Name = "BtnMonitorPoints"
        Me.BtnMonitorPoints.Size = New System.Drawing.Size(148, 25)
        Me.BtnMonitorPoints.TabIndex = 12
        Me.BtnMonitorPoints.Tag = "0"
        Me.BtnMonitorPoints.Text = "主预览"
        Me.BtnMonitorPoints.UseVisualStyleBackColor = True
        '
        'BtnPTZ
        '
        Me.BtnPTZ.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPTZ.Location = New System.Drawing.Point(0, 50)
        Me.BtnPTZ.Name = "BtnPTZ"
        Me.BtnPTZ.Size = New System.Drawing.Size(148, 25)
        Me.BtnPTZ.TabIndex = 11
        Me.BtnPTZ.Tag = "1"
        Me.BtnPTZ.Text = "云台"
        Me.BtnPTZ.UseVisualStyleBackColor = True
        '
        'BtnPlayBack
        '
        Me.BtnPlayBack.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPlayBack.Location = New System.Drawing.Point(0, 75)
        Me.BtnPlayBack.Name = "BtnPlayBack"
        Me.BtnPlayBack.Size = New System.Drawing.Size(148, 25)
        Me.BtnPlayBack.TabIndex = 8
        Me.BtnPlayBack.Tag = "3"
        Me.BtnPlayBack.Text = "录像回放"
        Me.BtnPlayBack.UseVisualStyleBackColor = True
        '
        'BtnPicColor
        '
        Me.BtnPicColor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnPicColor.Location = New System.Drawing.Point(0, 100)
        Me.BtnPicColor.Name = "BtnPicColor"
        Me.BtnPicColor.Size = New System.Drawing.Size(148, 25)
        Me.BtnPicColor.TabIndex = 10
        Me.BtnPicColor.Tag = "2"
        Me.BtnPicColor.Text = "图像颜色"
        Me.BtnPicColor.UseVisualStyleBackColor = True
        '
        'BtnDeviceConfig
        '
        Me.BtnDeviceConfig.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnDeviceConfig.Location = New System.Drawing.Point(0, 125)
        Me.BtnDeviceConfig.Name = "BtnDeviceConfig"
        Me.BtnDeviceConfig.Size = New System.Drawing.Size(148, 25)
        Me.BtnDeviceConfig.TabIndex = 13
        Me.BtnDeviceConfig.Tag = "5"
        Me.BtnDeviceConfig.Text = "设备配置"
        Me.BtnDeviceConfig.UseVisualStyleBackColor = True
        Me.BtnDeviceConfig.Visible = False
        '
        'BtnSystem
        '
        Me.BtnSystem.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnSystem.Location = New System.Drawing.Point(0, 150)
        Me.BtnSystem.Name = "BtnSystem"
        Me.BtnSystem.Size = New System.Drawing.Size(148, 25)
        Me.BtnSystem.TabIndex = 9
        Me.BtnSystem.Tag = "6"
        Me.BtnSystem.Text = "系统设置"
        Me.BtnSystem.UseVisualStyleBackColor = True
        '
        'BtnUserManager
        '
        Me.BtnUserManager.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnUserManager.Location = New System.Drawing.Point(0, 175)
        Me.BtnUserManager.Name = "BtnUserManager"
        Me.BtnUserManager.Size = New System.Drawing.Size(148, 25)
        Me.BtnUserManager.TabIndex = 15
        Me.BtnUserManager.Tag = "7"
        Me.BtnUserManager.Text = "用户管理"
        Me.BtnUserManager.UseVisualStyleBackColor = True
        '
        'BtnAdvanced
        '
        Me.BtnAdvanced.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnAdvanced.Location = New System.Drawing.Point(0, 200)
        Me.BtnAdvanced.Name = "BtnAdvanced"
        Me.BtnAdvanced.Size = New System.Drawing.Size(148, 25)
        Me.BtnAdvanced.TabIndex = 7
        Me.BtnAdvanced.Tag = "8"
        Me.BtnAdvanced.Text = "高级"
        Me.BtnAdvanced.UseVisualStyleBackColor = True
        Me.BtnAdvanced.Visible = False
        '
        'BtnAbout
        '
        Me.BtnAbout.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnAbout.Location = New System.Drawing.Point(0, 225)
        Me.BtnAbout.Name = "BtnAbout"
        Me.BtnAbout.Size = New System.Drawing.Size(148, 25)
        Me.BtnAbout.TabIndex = 14
        Me.BtnAbout.Tag = "9"
        Me.BtnAbout.Text = "帮助"
        Me.BtnAbout.UseVisualStyleBackColor = True
        '
        'BtnLogOff
        '
        Me.BtnLogOff.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnLogOff.Location = New System.Drawing.Point(0, 250)
        Me.BtnLogOff.Name = "BtnLogOff"
        Me.BtnLogOff.Size = New System.Drawing.Size(148, 25)
        Me.BtnLogOff.TabIndex = 6
        Me.BtnLogOff.Tag = "10"
        Me.BtnLogOff.Text = "注销"
        Me.BtnLogOff.UseVisualStyleBackColor = True
        '
        'BtnSignOut
        '
        Me.BtnSignOut.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnSignOut.Location = New System.Drawing.Point(0, 275)
        Me.BtnSignOut.Name = "BtnSignOut"
        Me.BtnSignOut.Size = New System.Drawing.Size(148, 25)
        Me.BtnSignOut.TabIndex = 16
        Me.BtnSignOut.Tag = "11"
        Me.BtnSignOut.Text = "退出"
        Me.BtnSignOut.UseVisualStyleBackColor = True
        '
        'PlDateTimeCPU
        '
        Me.PlDateTimeCPU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlDateTimeCPU.Controls.Add(Me.CtlDateTimeCPU1)
        Me.PlDateTimeCPU.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlDateTimeCPU.Location = New System.Drawing.Point(0, 0)
        Me.PlDateTimeCPU.Name = "PlDateTimeCPU"
        Me.PlDateTimeCPU.Size = New System.Drawing.Size(150, 90)
        Me.PlDateTimeCPU.TabIndex = 7
        '
        'CtlDateTimeCPU1
        '
        Me.CtlDateTimeCPU1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDateTimeCPU1.Location = New System.Drawing.Point(0, 0)
        Me.CtlDateTimeCPU1.Name = "CtlDateTimeCPU1"
        Me.CtlDateTimeCPU1.Size = New System.Drawing.Size(148, 88)
        Me.CtlDateTimeCPU1.TabIndex = 0
        '
        'PlMenuTitle
        '
        Me.PlMenuTitle.AutoSize = True
        Me.PlMenuTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlMenuTitle.Controls.Add(Me.LblMenuTitle)
        Me.PlMenuTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlMenuTitle.Location = New System.Drawing.Point(0, 90)
        Me.PlMenuTitle.Name = "PlMenuTitle"
        Me.PlMenuTitle.Size = New System.Drawing.Size(150, 22)
        Me.PlMenuTitle.TabIndex = 8
        '
        'LblMenuTitle
        '
        Me.LblMenuTitle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblMenuTitle.Location = New System.Drawing.Point(0, 0)
        Me.LblMenuTitle.Name = "LblMenuTitle"
        Me.LblMenuTitle.Size = New System.Drawing.Size(148, 20)
        Me.LblMenuTitle.TabIndex = 0
        Me.LblMenuTitle.Text = "监控点"
        Me.LblMenuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblMenuTitle.Visible = False
        '
        'PlMenuSpaces
        '
        Me.PlMenuSpaces.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlMenuSpaces.Controls.Add(Me.LblAbout)
        Me.PlMenuSpaces.Controls.Add(Me.CtlUserMenus1)
        Me.PlMenuSpaces.Controls.Add(Me.CtlImageColor1)
        Me.PlMenuSpaces.Controls.Add(Me.CtlSystemMenus1)
        Me.PlMenuSpaces.Controls.Add(Me.CtlMonitorPoints1)
        Me.PlMenuSpaces.Controls.Add(Me.CtlPTZ1)
        Me.PlMenuSpaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlMenuSpaces.Location = New System.Drawing.Point(0, 112)
        Me.PlMenuSpaces.Name = "PlMenuSpaces"
        Me.PlMenuSpaces.Size = New System.Drawing.Size(150, 176)
        Me.PlMenuSpaces.TabIndex = 9
        '
        'LblAbout
        '
        Me.LblAbout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAbout.Location = New System.Drawing.Point(0, 0)
        Me.LblAbout.Name = "LblAbout"
        Me.LblAbout.Size = New System.Drawing.Size(148, 174)
        Me.LblAbout.TabIndex = 5
        '
        'CtlUserMenus1
        '
        Me.CtlUserMenus1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlUserMenus1.Location = New System.Drawing.Point(0, 0)
        Me.CtlUserMenus1.Name = "CtlUserMenus1"
        Me.CtlUserMenus1.Size = New System.Drawing.Size(148, 174)
        Me.CtlUserMenus1.TabIndex = 4
        '
        'CtlImageColor1
        '
        Me.CtlImageColor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlImageColor1.Location = New System.Drawing.Point(0, 0)
        Me.CtlImageColor1.Name = "CtlImageColor1"
        Me.CtlImageColor1.PlayHandle = 0
        Me.CtlImageColor1.Size = New System.Drawing.Size(148, 174)
        Me.CtlImageColor1.TabIndex = 3
        '
        'CtlSystemMenus1
        '
        Me.CtlSystemMenus1.AutoScroll = True
        Me.CtlSystemMenus1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlSystemMenus1.Location = New System.Drawing.Point(0, 0)
        Me.CtlSystemMenus1.Name = "CtlSystemMenus1"
        Me.CtlSystemMenus1.Size = New System.Drawing.Size(148, 174)
        Me.CtlSystemMenus1.TabIndex = 0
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
        Me.CtlMonitorPoints1.ShowRootNode = False
        Me.CtlMonitorPoints1.ShowVideoStream = False
        Me.CtlMonitorPoints1.Size = New System.Drawing.Size(148, 215)
        Me.CtlMonitorPoints1.TabIndex = 2
        '
        'CtlPTZ1
        '
        Me.CtlPTZ1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlPTZ1.Location = New System.Drawing.Point(0, 0)
        Me.CtlPTZ1.LoginID = 0
        Me.CtlPTZ1.Name = "CtlPTZ1"
        Me.CtlPTZ1.SelectedMonitorDelayTime = 0
        Me.CtlPTZ1.Size = New System.Drawing.Size(148, 174)
        Me.CtlPTZ1.TabIndex = 1
        '
        'CtlMenus
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PlMenuSpaces)
        Me.Controls.Add(Me.PlMenus)
        Me.Controls.Add(Me.PlMenuTitle)
        Me.Controls.Add(Me.PlDateTimeCPU)
        Me.Name = "CtlMenus"
        Me.Size = New System.Drawing.Size(150, 590)
        Me.PlMenus.ResumeLayout(False)
        Me.PlDateTimeCPU.ResumeLayout(False)
        Me.PlMenuTitle.ResumeLayout(False)
        Me.PlMenuSpaces.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PlMenus As System.Windows.Forms.Panel
    Friend WithEvents BtnPTZ As System.Windows.Forms.Button
    Friend WithEvents BtnPicColor As System.Windows.Forms.Button
    Friend WithEvents BtnSystem As System.Windows.Forms.Button
    Friend WithEvents BtnPlayBack As System.Windows.Forms.Button
    Friend WithEvents BtnAdvanced As System.Windows.Forms.Button
    Friend WithEvents BtnLogOff As System.Windows.Forms.Button
    Friend WithEvents PlDateTimeCPU As System.Windows.Forms.Panel
    Friend WithEvents CtlDateTimeCPU1 As MIBELIA.CtlDateTimeCPU
    Friend WithEvents PlMenuTitle As System.Windows.Forms.Panel
    Friend WithEvents LblMenuTitle As System.Windows.Forms.Label
    Friend WithEvents PlMenuSpaces As System.Windows.Forms.Panel
    Friend WithEvents CtlSystemMenus1 As MIBELIA.CtlSystemMenus
    Friend WithEvents CtlPTZ1 As MIBELIA.CtlPTZ
    Friend WithEvents BtnMonitorPoints As System.Windows.Forms.Button
    Friend WithEvents CtlMonitorPoints1 As MIBELIA.CtlMonitorPoints
    Friend WithEvents CtlImageColor1 As MIBELIA.CtlImageColor
    Friend WithEvents BtnDeviceConfig As System.Windows.Forms.Button
    Friend WithEvents BtnAbout As System.Windows.Forms.Button
    Friend WithEvents BtnUserManager As System.Windows.Forms.Button
    Friend WithEvents CtlUserMenus1 As MIBELIA.CtlUserMenus
    Friend WithEvents BtnSignOut As System.Windows.Forms.Button
    Friend WithEvents LblAbout As System.Windows.Forms.Label
    Friend WithEvents BtnImageTool As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDeviceConfig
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
        Me.TabDeviceConfig = New System.Windows.Forms.TabControl()
        Me.TpDeviceInfo = New System.Windows.Forms.TabPage()
        Me.TpDeviceNetwork = New System.Windows.Forms.TabPage()
        Me.TpDeviceDateTime = New System.Windows.Forms.TabPage()
        Me.TpDeviceXML = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnRefresh = New System.Windows.Forms.Button()
        Me.BtnApply = New System.Windows.Forms.Button()
        Me.BtnExit = New System.Windows.Forms.Button()
        Me.CtlDeviceInfo1 = New MIBELIA.CtlDeviceInfo()
        Me.CtlDeviceNetwork1 = New MIBELIA.CtlDeviceNetwork()
        Me.CtlDeviceDateTime1 = New MIBELIA.CtlDeviceDateTime()
        Me.CtlDeviceXML1 = New MIBELIA.CtlDeviceXML()
        Me.TabDeviceConfig.SuspendLayout()
        Me.TpDeviceInfo.SuspendLayout()
        Me.TpDeviceNetwork.SuspendLayout()
        Me.TpDeviceDateTime.SuspendLayout()
        Me.TpDeviceXML.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabDeviceConfig
        '
        Me.TabDeviceConfig.Controls.Add(Me.TpDeviceInfo)
        Me.TabDeviceConfig.Controls.Add(Me.TpDeviceNetwork)
        Me.TabDeviceConfig.Controls.Add(Me.TpDeviceDateTime)
        Me.TabDeviceConfig.Controls.Add(Me.TpDeviceXML)
        Me.TabDeviceConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabDeviceConfig.Location = New System.Drawing.Point(0, 0)
        Me.TabDeviceConfig.Name = "TabDeviceConfig"
        Me.TabDeviceConfig.SelectedIndex = 0
        Me.TabDeviceConfig.Size = New System.Drawing.Size(528, 268)
        Me.TabDeviceConfig.TabIndex = 0
        '
        'TpDeviceInfo
        '
        Me.TpDeviceInfo.Controls.Add(Me.CtlDeviceInfo1)
        Me.TpDeviceInfo.Location = New System.Drawing.Point(4, 22)
        Me.TpDeviceInfo.Name = "TpDeviceInfo"
        Me.TpDeviceInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.TpDeviceInfo.Size = New System.Drawing.Size(520, 242)
        Me.TpDeviceInfo.TabIndex = 0
        Me.TpDeviceInfo.Text = "设备信息"
        Me.TpDeviceInfo.UseVisualStyleBackColor = True
        '
        'TpDeviceNetwork
        '
        Me.TpDeviceNetwork.Controls.Add(Me.CtlDeviceNetwork1)
        Me.TpDeviceNetwork.Location = New System.Drawing.Point(4, 22)
        Me.TpDeviceNetwork.Name = "TpDeviceNetwork"
        Me.TpDeviceNetwork.Padding = New System.Windows.Forms.Padding(3)
        Me.TpDeviceNetwork.Size = New System.Drawing.Size(520, 242)
        Me.TpDeviceNetwork.TabIndex = 1
        Me.TpDeviceNetwork.Text = "网络参数"
        Me.TpDeviceNetwork.UseVisualStyleBackColor = True
        '
        'TpDeviceDateTime
        '
        Me.TpDeviceDateTime.Controls.Add(Me.CtlDeviceDateTime1)
        Me.TpDeviceDateTime.Location = New System.Drawing.Point(4, 22)
        Me.TpDeviceDateTime.Name = "TpDeviceDateTime"
        Me.TpDeviceDateTime.Size = New System.Drawing.Size(520, 242)
        Me.TpDeviceDateTime.TabIndex = 2
        Me.TpDeviceDateTime.Text = "时间参数"
        Me.TpDeviceDateTime.UseVisualStyleBackColor = True
        '
        'TpDeviceXML
        '
        Me.TpDeviceXML.Controls.Add(Me.CtlDeviceXML1)
        Me.TpDeviceXML.Location = New System.Drawing.Point(4, 22)
        Me.TpDeviceXML.Name = "TpDeviceXML"
        Me.TpDeviceXML.Size = New System.Drawing.Size(520, 242)
        Me.TpDeviceXML.TabIndex = 3
        Me.TpDeviceXML.Text = "XML透传"
        Me.TpDeviceXML.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnRefresh)
        Me.Panel1.Controls.Add(Me.BtnApply)
        Me.Panel1.Controls.Add(Me.BtnExit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 268)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 30)
        Me.Panel1.TabIndex = 1
        '
        'BtnRefresh
        '
        Me.BtnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRefresh.Location = New System.Drawing.Point(287, 4)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.BtnRefresh.TabIndex = 1
        Me.BtnRefresh.Text = "刷新"
        Me.BtnRefresh.UseVisualStyleBackColor = True
        '
        'BtnApply
        '
        Me.BtnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnApply.Location = New System.Drawing.Point(368, 4)
        Me.BtnApply.Name = "BtnApply"
        Me.BtnApply.Size = New System.Drawing.Size(75, 23)
        Me.BtnApply.TabIndex = 0
        Me.BtnApply.Text = "应用"
        Me.BtnApply.UseVisualStyleBackColor = True
        '
        'BtnExit
        '
        Me.BtnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnExit.Location = New System.Drawing.Point(449, 4)
        Me.BtnExit.Name = "BtnExit"
        Me.BtnExit.Size = New System.Drawing.Size(75, 23)
        Me.BtnExit.TabIndex = 0
        Me.BtnExit.Text = "退出"
        Me.BtnExit.UseVisualStyleBackColor = True
        '
        'CtlDeviceInfo1
        '
        Me.CtlDeviceInfo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDeviceInfo1.Location = New System.Drawing.Point(3, 3)
        Me.CtlDeviceInfo1.Name = "CtlDeviceInfo1"
        Me.CtlDeviceInfo1.Size = New System.Drawing.Size(514, 236)
        Me.CtlDeviceInfo1.TabIndex = 0
        '
        'CtlDeviceNetwork1
        '
        Me.CtlDeviceNetwork1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDeviceNetwork1.Location = New System.Drawing.Point(3, 3)
        Me.CtlDeviceNetwork1.Name = "CtlDeviceNetwork1"
        Me.CtlDeviceNetwork1.Size = New System.Drawing.Size(514, 236)
        Me.CtlDeviceNetwork1.TabIndex = 0
        '
        'CtlDeviceDateTime1
        '
        Me.CtlDeviceDateTime1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDeviceDateTime1.Location = New System.Drawing.Point(0, 0)
        Me.CtlDeviceDateTime1.Name = "CtlDeviceDateTime1"
        Me.CtlDeviceDateTime1.Size = New System.Drawing.Size(520, 242)
        Me.CtlDeviceDateTime1.TabIndex = 0
        '
        'CtlDeviceXML1
        '
        Me.CtlDeviceXML1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlDeviceXML1.Location = New System.Drawing.Point(0, 0)
        Me.CtlDeviceXML1.LoginID = 0
        Me.CtlDeviceXML1.Name = "CtlDeviceXML1"
        Me.CtlDeviceXML1.Size = New System.Drawing.Size(520, 242)
        Me.CtlDeviceXML1.TabIndex = 0
        '
        'CtlDeviceConfig
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TabDeviceConfig)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CtlDeviceConfig"
        Me.Size = New System.Drawing.Size(528, 298)
        Me.TabDeviceConfig.ResumeLayout(False)
        Me.TpDeviceInfo.ResumeLayout(False)
        Me.TpDeviceNetwork.ResumeLayout(False)
        Me.TpDeviceDateTime.ResumeLayout(False)
        Me.TpDeviceXML.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabDeviceConfig As System.Windows.Forms.TabControl
    Friend WithEvents TpDeviceInfo As System.Windows.Forms.TabPage
    Friend WithEvents TpDeviceNetwork As System.Windows.Forms.TabPage
    Friend WithEvents CtlDeviceInfo1 As MIBELIA.CtlDeviceInfo
    Friend WithEvents CtlDeviceNetwork1 As MIBELIA.CtlDeviceNetwork
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BtnApply As System.Windows.Forms.Button
    Friend WithEvents BtnExit As System.Windows.Forms.Button
    Friend WithEvents BtnRefresh As System.Windows.Forms.Button
    Friend WithEvents TpDeviceDateTime As System.Windows.Forms.TabPage
    Friend WithEvents CtlDeviceDateTime1 As MIBELIA.CtlDeviceDateTime
    Friend WithEvents TpDeviceXML As System.Windows.Forms.TabPage
    Friend WithEvents CtlDeviceXML1 As MIBELIA.CtlDeviceXML

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlStoragePlan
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PlPlanDateButton = New System.Windows.Forms.Panel()
        Me.BtnPlanDateDelte = New System.Windows.Forms.Button()
        Me.BtnPlanDateAdd = New System.Windows.Forms.Button()
        Me.ChkPlanDatesSelectAll = New System.Windows.Forms.CheckBox()
        Me.PlPlans = New System.Windows.Forms.Panel()
        Me.CDgvPlans = New MireRen.CtlDataGridViewEx()
        Me.PlPlanButton = New System.Windows.Forms.Panel()
        Me.BtnPlanDelete = New System.Windows.Forms.Button()
        Me.BtnPlanAdd = New System.Windows.Forms.Button()
        Me.ScPlanDates = New System.Windows.Forms.SplitContainer()
        Me.CDgvPlanDates = New MireRen.CtlDataGridViewEx()
        Me.ScActions = New System.Windows.Forms.SplitContainer()
        Me.CDgvActions0 = New MireRen.CtlDataGridViewEx()
        Me.CDgvActions1 = New MireRen.CtlDataGridViewEx()
        Me.PlActionButton1 = New System.Windows.Forms.Panel()
        Me.BtnActionDelete1 = New System.Windows.Forms.Button()
        Me.BtnActionAdd1 = New System.Windows.Forms.Button()
        Me.ChkRecord = New System.Windows.Forms.CheckBox()
        Me.PlActionButton0 = New System.Windows.Forms.Panel()
        Me.BtnActionDelete0 = New System.Windows.Forms.Button()
        Me.BtnActionAdd0 = New System.Windows.Forms.Button()
        Me.ChkScreenshot = New System.Windows.Forms.CheckBox()
        Me.ScMonitorPoints = New System.Windows.Forms.SplitContainer()
        Me.ScPlans = New System.Windows.Forms.SplitContainer()
        Me.CtlMonitorPoints1 = New MIBELIA.CtlMonitorPoints()
        Me.PlPlanDateButton.SuspendLayout()
        Me.PlPlans.SuspendLayout()
        CType(Me.CDgvPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlPlanButton.SuspendLayout()
        CType(Me.ScPlanDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScPlanDates.Panel1.SuspendLayout()
        Me.ScPlanDates.Panel2.SuspendLayout()
        Me.ScPlanDates.SuspendLayout()
        CType(Me.CDgvPlanDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScActions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScActions.Panel1.SuspendLayout()
        Me.ScActions.Panel2.SuspendLayout()
        Me.ScActions.SuspendLayout()
        CType(Me.CDgvActions0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CDgvActions1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlActionButton1.SuspendLayout()
        Me.PlActionButton0.SuspendLayout()
        CType(Me.ScMonitorPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScMonitorPoints.Panel1.SuspendLayout()
        Me.ScMonitorPoints.Panel2.SuspendLayout()
        Me.ScMonitorPoints.SuspendLayout()
        CType(Me.ScPlans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScPlans.Panel1.SuspendLayout()
        Me.ScPlans.Panel2.SuspendLayout()
        Me.ScPlans.SuspendLayout()
        Me.SuspendLayout()
        '
        'PlPlanDateButton
        '
        Me.PlPlanDateButton.Controls.Add(Me.BtnPlanDateDelte)
        Me.PlPlanDateButton.Controls.Add(Me.BtnPlanDateAdd)
        Me.PlPlanDateButton.Controls.Add(Me.ChkPlanDatesSelectAll)
        Me.PlPlanDateButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPlanDateButton.Location = New System.Drawing.Point(0, 0)
        Me.PlPlanDateButton.Name = "PlPlanDateButton"
        Me.PlPlanDateButton.Size = New System.Drawing.Size(150, 20)
        Me.PlPlanDateButton.TabIndex = 4
        '
        'BtnPlanDateDelte
        '
        Me.BtnPlanDateDelte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnPlanDateDelte.Location = New System.Drawing.Point(65, 0)
        Me.BtnPlanDateDelte.Name = "BtnPlanDateDelte"
        Me.BtnPlanDateDelte.Size = New System.Drawing.Size(85, 20)
        Me.BtnPlanDateDelte.TabIndex = 7
        Me.BtnPlanDateDelte.Text = "-"
        Me.BtnPlanDateDelte.UseVisualStyleBackColor = True
        '
        'BtnPlanDateAdd
        '
        Me.BtnPlanDateAdd.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPlanDateAdd.Location = New System.Drawing.Point(15, 0)
        Me.BtnPlanDateAdd.Name = "BtnPlanDateAdd"
        Me.BtnPlanDateAdd.Size = New System.Drawing.Size(50, 20)
        Me.BtnPlanDateAdd.TabIndex = 6
        Me.BtnPlanDateAdd.Text = "+"
        Me.BtnPlanDateAdd.UseVisualStyleBackColor = True
        '
        'ChkPlanDatesSelectAll
        '
        Me.ChkPlanDatesSelectAll.AutoSize = True
        Me.ChkPlanDatesSelectAll.Dock = System.Windows.Forms.DockStyle.Left
        Me.ChkPlanDatesSelectAll.Location = New System.Drawing.Point(0, 0)
        Me.ChkPlanDatesSelectAll.Name = "ChkPlanDatesSelectAll"
        Me.ChkPlanDatesSelectAll.Size = New System.Drawing.Size(15, 20)
        Me.ChkPlanDatesSelectAll.TabIndex = 8
        Me.ChkPlanDatesSelectAll.UseVisualStyleBackColor = True
        '
        'PlPlans
        '
        Me.PlPlans.Controls.Add(Me.CDgvPlans)
        Me.PlPlans.Controls.Add(Me.PlPlanButton)
        Me.PlPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlPlans.Location = New System.Drawing.Point(0, 0)
        Me.PlPlans.Name = "PlPlans"
        Me.PlPlans.Size = New System.Drawing.Size(180, 372)
        Me.PlPlans.TabIndex = 2
        '
        'CDgvPlans
        '
        Me.CDgvPlans.AllowContinueInput = False
        Me.CDgvPlans.AllowDisplayInput = False
        Me.CDgvPlans.AllowEdit = False
        Me.CDgvPlans.AllowUserToAddRows = False
        Me.CDgvPlans.AllowUserToDeleteRows = False
        Me.CDgvPlans.AllowUserToEditRows = False
        Me.CDgvPlans.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvPlans.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CDgvPlans.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvPlans.Location = New System.Drawing.Point(0, 20)
        Me.CDgvPlans.Name = "CDgvPlans"
        Me.CDgvPlans.ReadOnly = True
        Me.CDgvPlans.RowHeadersVisible = False
        Me.CDgvPlans.RowTemplate.Height = 23
        Me.CDgvPlans.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvPlans.Size = New System.Drawing.Size(180, 352)
        Me.CDgvPlans.TabIndex = 1
        '
        'PlPlanButton
        '
        Me.PlPlanButton.Controls.Add(Me.BtnPlanDelete)
        Me.PlPlanButton.Controls.Add(Me.BtnPlanAdd)
        Me.PlPlanButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPlanButton.Location = New System.Drawing.Point(0, 0)
        Me.PlPlanButton.Name = "PlPlanButton"
        Me.PlPlanButton.Size = New System.Drawing.Size(180, 20)
        Me.PlPlanButton.TabIndex = 3
        '
        'BtnPlanDelete
        '
        Me.BtnPlanDelete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnPlanDelete.Location = New System.Drawing.Point(96, 0)
        Me.BtnPlanDelete.Name = "BtnPlanDelete"
        Me.BtnPlanDelete.Size = New System.Drawing.Size(84, 20)
        Me.BtnPlanDelete.TabIndex = 5
        Me.BtnPlanDelete.Text = "-"
        Me.BtnPlanDelete.UseVisualStyleBackColor = True
        '
        'BtnPlanAdd
        '
        Me.BtnPlanAdd.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnPlanAdd.Location = New System.Drawing.Point(0, 0)
        Me.BtnPlanAdd.Name = "BtnPlanAdd"
        Me.BtnPlanAdd.Size = New System.Drawing.Size(96, 20)
        Me.BtnPlanAdd.TabIndex = 4
        Me.BtnPlanAdd.Text = "+"
        Me.BtnPlanAdd.UseVisualStyleBackColor = True
        '
        'ScPlanDates
        '
        Me.ScPlanDates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScPlanDates.Location = New System.Drawing.Point(0, 0)
        Me.ScPlanDates.Name = "ScPlanDates"
        '
        'ScPlanDates.Panel1
        '
        Me.ScPlanDates.Panel1.Controls.Add(Me.CDgvPlanDates)
        Me.ScPlanDates.Panel1.Controls.Add(Me.PlPlanDateButton)
        Me.ScPlanDates.Panel1MinSize = 150
        '
        'ScPlanDates.Panel2
        '
        Me.ScPlanDates.Panel2.Controls.Add(Me.ScActions)
        Me.ScPlanDates.Panel2.Controls.Add(Me.PlActionButton0)
        Me.ScPlanDates.Size = New System.Drawing.Size(505, 372)
        Me.ScPlanDates.SplitterDistance = 150
        Me.ScPlanDates.TabIndex = 4
        '
        'CDgvPlanDates
        '
        Me.CDgvPlanDates.AllowContinueInput = False
        Me.CDgvPlanDates.AllowDisplayInput = False
        Me.CDgvPlanDates.AllowEdit = False
        Me.CDgvPlanDates.AllowUserToAddRows = False
        Me.CDgvPlanDates.AllowUserToDeleteRows = False
        Me.CDgvPlanDates.AllowUserToEditRows = False
        Me.CDgvPlanDates.AllowUserToResizeRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvPlanDates.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.CDgvPlanDates.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvPlanDates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvPlanDates.Location = New System.Drawing.Point(0, 20)
        Me.CDgvPlanDates.Name = "CDgvPlanDates"
        Me.CDgvPlanDates.ReadOnly = True
        Me.CDgvPlanDates.RowHeadersVisible = False
        Me.CDgvPlanDates.RowTemplate.Height = 23
        Me.CDgvPlanDates.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvPlanDates.Size = New System.Drawing.Size(150, 352)
        Me.CDgvPlanDates.TabIndex = 3
        '
        'ScActions
        '
        Me.ScActions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScActions.Location = New System.Drawing.Point(0, 20)
        Me.ScActions.Name = "ScActions"
        Me.ScActions.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ScActions.Panel1
        '
        Me.ScActions.Panel1.Controls.Add(Me.CDgvActions0)
        '
        'ScActions.Panel2
        '
        Me.ScActions.Panel2.Controls.Add(Me.CDgvActions1)
        Me.ScActions.Panel2.Controls.Add(Me.PlActionButton1)
        Me.ScActions.Size = New System.Drawing.Size(351, 352)
        Me.ScActions.SplitterDistance = 176
        Me.ScActions.TabIndex = 6
        '
        'CDgvActions0
        '
        Me.CDgvActions0.AllowContinueInput = False
        Me.CDgvActions0.AllowDisplayInput = False
        Me.CDgvActions0.AllowEdit = False
        Me.CDgvActions0.AllowUserToAddRows = False
        Me.CDgvActions0.AllowUserToDeleteRows = False
        Me.CDgvActions0.AllowUserToEditRows = False
        Me.CDgvActions0.AllowUserToResizeRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvActions0.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.CDgvActions0.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvActions0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvActions0.Location = New System.Drawing.Point(0, 0)
        Me.CDgvActions0.Name = "CDgvActions0"
        Me.CDgvActions0.ReadOnly = True
        Me.CDgvActions0.RowHeadersVisible = False
        Me.CDgvActions0.RowTemplate.Height = 23
        Me.CDgvActions0.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvActions0.Size = New System.Drawing.Size(351, 176)
        Me.CDgvActions0.TabIndex = 4
        '
        'CDgvActions1
        '
        Me.CDgvActions1.AllowContinueInput = False
        Me.CDgvActions1.AllowDisplayInput = False
        Me.CDgvActions1.AllowEdit = False
        Me.CDgvActions1.AllowUserToAddRows = False
        Me.CDgvActions1.AllowUserToDeleteRows = False
        Me.CDgvActions1.AllowUserToEditRows = False
        Me.CDgvActions1.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvActions1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.CDgvActions1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvActions1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvActions1.Location = New System.Drawing.Point(0, 20)
        Me.CDgvActions1.Name = "CDgvActions1"
        Me.CDgvActions1.ReadOnly = True
        Me.CDgvActions1.RowHeadersVisible = False
        Me.CDgvActions1.RowTemplate.Height = 23
        Me.CDgvActions1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvActions1.Size = New System.Drawing.Size(351, 152)
        Me.CDgvActions1.TabIndex = 5
        '
        'PlActionButton1
        '
        Me.PlActionButton1.Controls.Add(Me.BtnActionDelete1)
        Me.PlActionButton1.Controls.Add(Me.BtnActionAdd1)
        Me.PlActionButton1.Controls.Add(Me.ChkRecord)
        Me.PlActionButton1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlActionButton1.Location = New System.Drawing.Point(0, 0)
        Me.PlActionButton1.Name = "PlActionButton1"
        Me.PlActionButton1.Size = New System.Drawing.Size(351, 20)
        Me.PlActionButton1.TabIndex = 6
        '
        'BtnActionDelete1
        '
        Me.BtnActionDelete1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnActionDelete1.Location = New System.Drawing.Point(183, 0)
        Me.BtnActionDelete1.Name = "BtnActionDelete1"
        Me.BtnActionDelete1.Size = New System.Drawing.Size(168, 20)
        Me.BtnActionDelete1.TabIndex = 5
        Me.BtnActionDelete1.Text = "-"
        Me.BtnActionDelete1.UseVisualStyleBackColor = True
        '
        'BtnActionAdd1
        '
        Me.BtnActionAdd1.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnActionAdd1.Location = New System.Drawing.Point(90, 0)
        Me.BtnActionAdd1.Name = "BtnActionAdd1"
        Me.BtnActionAdd1.Size = New System.Drawing.Size(93, 20)
        Me.BtnActionAdd1.TabIndex = 4
        Me.BtnActionAdd1.Text = "+"
        Me.BtnActionAdd1.UseVisualStyleBackColor = True
        '
        'ChkRecord
        '
        Me.ChkRecord.Dock = System.Windows.Forms.DockStyle.Left
        Me.ChkRecord.Location = New System.Drawing.Point(0, 0)
        Me.ChkRecord.Name = "ChkRecord"
        Me.ChkRecord.Size = New System.Drawing.Size(90, 20)
        Me.ChkRecord.TabIndex = 7
        Me.ChkRecord.Text = "录像"
        Me.ChkRecord.UseVisualStyleBackColor = True
        '
        'PlActionButton0
        '
        Me.PlActionButton0.Controls.Add(Me.BtnActionDelete0)
        Me.PlActionButton0.Controls.Add(Me.BtnActionAdd0)
        Me.PlActionButton0.Controls.Add(Me.ChkScreenshot)
        Me.PlActionButton0.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlActionButton0.Location = New System.Drawing.Point(0, 0)
        Me.PlActionButton0.Name = "PlActionButton0"
        Me.PlActionButton0.Size = New System.Drawing.Size(351, 20)
        Me.PlActionButton0.TabIndex = 5
        '
        'BtnActionDelete0
        '
        Me.BtnActionDelete0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnActionDelete0.Location = New System.Drawing.Point(183, 0)
        Me.BtnActionDelete0.Name = "BtnActionDelete0"
        Me.BtnActionDelete0.Size = New System.Drawing.Size(168, 20)
        Me.BtnActionDelete0.TabIndex = 5
        Me.BtnActionDelete0.Text = "-"
        Me.BtnActionDelete0.UseVisualStyleBackColor = True
        '
        'BtnActionAdd0
        '
        Me.BtnActionAdd0.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnActionAdd0.Location = New System.Drawing.Point(90, 0)
        Me.BtnActionAdd0.Name = "BtnActionAdd0"
        Me.BtnActionAdd0.Size = New System.Drawing.Size(93, 20)
        Me.BtnActionAdd0.TabIndex = 4
        Me.BtnActionAdd0.Text = "+"
        Me.BtnActionAdd0.UseVisualStyleBackColor = True
        '
        'ChkScreenshot
        '
        Me.ChkScreenshot.Dock = System.Windows.Forms.DockStyle.Left
        Me.ChkScreenshot.Location = New System.Drawing.Point(0, 0)
        Me.ChkScreenshot.Name = "ChkScreenshot"
        Me.ChkScreenshot.Size = New System.Drawing.Size(90, 20)
        Me.ChkScreenshot.TabIndex = 6
        Me.ChkScreenshot.Text = "抓图"
        Me.ChkScreenshot.UseVisualStyleBackColor = True
        '
        'ScMonitorPoints
        '
        Me.ScMonitorPoints.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScMonitorPoints.Location = New System.Drawing.Point(0, 0)
        Me.ScMonitorPoints.Name = "ScMonitorPoints"
        '
        'ScMonitorPoints.Panel1
        '
        Me.ScMonitorPoints.Panel1.Controls.Add(Me.CtlMonitorPoints1)
        '
        'ScMonitorPoints.Panel2
        '
        Me.ScMonitorPoints.Panel2.Controls.Add(Me.ScPlans)
        Me.ScMonitorPoints.Size = New System.Drawing.Size(855, 372)
        Me.ScMonitorPoints.SplitterDistance = 162
        Me.ScMonitorPoints.TabIndex = 6
        '
        'ScPlans
        '
        Me.ScPlans.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScPlans.Location = New System.Drawing.Point(0, 0)
        Me.ScPlans.Name = "ScPlans"
        '
        'ScPlans.Panel1
        '
        Me.ScPlans.Panel1.Controls.Add(Me.PlPlans)
        '
        'ScPlans.Panel2
        '
        Me.ScPlans.Panel2.Controls.Add(Me.ScPlanDates)
        Me.ScPlans.Panel2MinSize = 450
        Me.ScPlans.Size = New System.Drawing.Size(689, 372)
        Me.ScPlans.SplitterDistance = 180
        Me.ScPlans.TabIndex = 3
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
        Me.CtlMonitorPoints1.ShowMenu = False
        Me.CtlMonitorPoints1.ShowRootNode = False
        Me.CtlMonitorPoints1.ShowVideoStream = False
        Me.CtlMonitorPoints1.Size = New System.Drawing.Size(162, 372)
        Me.CtlMonitorPoints1.TabIndex = 5
        '
        'CtlStoragePlan
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ScMonitorPoints)
        Me.Name = "CtlStoragePlan"
        Me.Size = New System.Drawing.Size(855, 372)
        Me.PlPlanDateButton.ResumeLayout(False)
        Me.PlPlanDateButton.PerformLayout()
        Me.PlPlans.ResumeLayout(False)
        CType(Me.CDgvPlans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlPlanButton.ResumeLayout(False)
        Me.ScPlanDates.Panel1.ResumeLayout(False)
        Me.ScPlanDates.Panel2.ResumeLayout(False)
        CType(Me.ScPlanDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScPlanDates.ResumeLayout(False)
        CType(Me.CDgvPlanDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScActions.Panel1.ResumeLayout(False)
        Me.ScActions.Panel2.ResumeLayout(False)
        CType(Me.ScActions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScActions.ResumeLayout(False)
        CType(Me.CDgvActions0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CDgvActions1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlActionButton1.ResumeLayout(False)
        Me.PlActionButton0.ResumeLayout(False)
        Me.ScMonitorPoints.Panel1.ResumeLayout(False)
        Me.ScMonitorPoints.Panel2.ResumeLayout(False)
        CType(Me.ScMonitorPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScMonitorPoints.ResumeLayout(False)
        Me.ScPlans.Panel1.ResumeLayout(False)
        Me.ScPlans.Panel2.ResumeLayout(False)
        CType(Me.ScPlans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScPlans.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CDgvPlans As MireRen.CtlDataGridViewEx
    Friend WithEvents PlPlans As System.Windows.Forms.Panel
    Friend WithEvents PlPlanButton As System.Windows.Forms.Panel
    Friend WithEvents CDgvPlanDates As MireRen.CtlDataGridViewEx
    Friend WithEvents ScPlanDates As System.Windows.Forms.SplitContainer
    Friend WithEvents CDgvActions0 As MireRen.CtlDataGridViewEx
    Friend WithEvents BtnPlanDelete As System.Windows.Forms.Button
    Friend WithEvents BtnPlanAdd As System.Windows.Forms.Button
    Friend WithEvents CtlMonitorPoints1 As MIBELIA.CtlMonitorPoints
    Friend WithEvents ScMonitorPoints As System.Windows.Forms.SplitContainer
    Friend WithEvents ScPlans As System.Windows.Forms.SplitContainer
    Friend WithEvents PlPlanDateButton As System.Windows.Forms.Panel
    Friend WithEvents BtnPlanDateDelte As System.Windows.Forms.Button
    Friend WithEvents BtnPlanDateAdd As System.Windows.Forms.Button
    Friend WithEvents PlActionButton0 As System.Windows.Forms.Panel
    Friend WithEvents BtnActionDelete0 As System.Windows.Forms.Button
    Friend WithEvents BtnActionAdd0 As System.Windows.Forms.Button
    Friend WithEvents ScActions As System.Windows.Forms.SplitContainer
    Friend WithEvents CDgvActions1 As MireRen.CtlDataGridViewEx
    Friend WithEvents PlActionButton1 As System.Windows.Forms.Panel
    Friend WithEvents BtnActionDelete1 As System.Windows.Forms.Button
    Friend WithEvents BtnActionAdd1 As System.Windows.Forms.Button
    Friend WithEvents ChkRecord As System.Windows.Forms.CheckBox
    Friend WithEvents ChkScreenshot As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPlanDatesSelectAll As System.Windows.Forms.CheckBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlUsers))
        Me.CDgvUsers = New MireRen.CtlDataGridViewEx()
        Me.ColSerialNumber = New MireRen.DataGridViewColumnEx()
        Me.ColUserID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColUsername = New MireRen.DataGridViewColumnEx()
        Me.ColPassword = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BtnUserDelete = New System.Windows.Forms.Button()
        Me.BtnUserUpdate = New System.Windows.Forms.Button()
        Me.BtnUserAdd = New System.Windows.Forms.Button()
        Me.LblUserDelete = New System.Windows.Forms.Label()
        Me.ILstUsers = New System.Windows.Forms.ImageList(Me.components)
        Me.LblUserUpdate = New System.Windows.Forms.Label()
        Me.LblUserAdd = New System.Windows.Forms.Label()
        CType(Me.CDgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CDgvUsers
        '
        Me.CDgvUsers.AllowDisplayInput = False
        Me.CDgvUsers.AllowEdit = False
        Me.CDgvUsers.AllowUserToAddRows = False
        Me.CDgvUsers.AllowUserToDeleteRows = False
        Me.CDgvUsers.AllowUserToEditRows = False
        Me.CDgvUsers.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvUsers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CDgvUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColSerialNumber, Me.ColUserID, Me.ColUsername, Me.ColPassword})
        Me.CDgvUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvUsers.Location = New System.Drawing.Point(0, 0)
        Me.CDgvUsers.MultiSelect = False
        Me.CDgvUsers.Name = "CDgvUsers"
        Me.CDgvUsers.ReadOnly = True
        Me.CDgvUsers.RowHeadersVisible = False
        Me.CDgvUsers.RowTemplate.Height = 23
        Me.CDgvUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvUsers.Size = New System.Drawing.Size(261, 239)
        Me.CDgvUsers.TabIndex = 0
        '
        'ColSerialNumber
        '
        Me.ColSerialNumber.AllowDisplayInput = False
        Me.ColSerialNumber.AllowEdit = False
        Me.ColSerialNumber.DataTable = Nothing
        Me.ColSerialNumber.Decimals = 0
        Me.ColSerialNumber.HeaderText = "序号"
        Me.ColSerialNumber.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Integer
        Me.ColSerialNumber.IsSerialNumber = False
        Me.ColSerialNumber.MinimumWidth = 50
        Me.ColSerialNumber.Name = "ColSerialNumber"
        Me.ColSerialNumber.ReadOnly = True
        Me.ColSerialNumber.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColSerialNumber.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        Me.ColSerialNumber.Width = 50
        '
        'ColUserID
        '
        Me.ColUserID.HeaderText = "UserID"
        Me.ColUserID.Name = "ColUserID"
        Me.ColUserID.ReadOnly = True
        Me.ColUserID.Visible = False
        '
        'ColUsername
        '
        Me.ColUsername.AllowDisplayInput = False
        Me.ColUsername.AllowEdit = False
        Me.ColUsername.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColUsername.DataTable = Nothing
        Me.ColUsername.Decimals = 0
        Me.ColUsername.HeaderText = "用户名"
        Me.ColUsername.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.Integer
        Me.ColUsername.IsSerialNumber = False
        Me.ColUsername.Name = "ColUsername"
        Me.ColUsername.ReadOnly = True
        Me.ColUsername.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ColUsername.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Text
        '
        'ColPassword
        '
        Me.ColPassword.HeaderText = "Password"
        Me.ColPassword.Name = "ColPassword"
        Me.ColPassword.ReadOnly = True
        Me.ColPassword.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BtnUserDelete)
        Me.Panel1.Controls.Add(Me.BtnUserUpdate)
        Me.Panel1.Controls.Add(Me.BtnUserAdd)
        Me.Panel1.Controls.Add(Me.LblUserDelete)
        Me.Panel1.Controls.Add(Me.LblUserUpdate)
        Me.Panel1.Controls.Add(Me.LblUserAdd)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 239)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(261, 32)
        Me.Panel1.TabIndex = 1
        '
        'BtnUserDelete
        '
        Me.BtnUserDelete.Location = New System.Drawing.Point(167, 5)
        Me.BtnUserDelete.Name = "BtnUserDelete"
        Me.BtnUserDelete.Size = New System.Drawing.Size(75, 23)
        Me.BtnUserDelete.TabIndex = 5
        Me.BtnUserDelete.Text = "Delete"
        Me.BtnUserDelete.UseVisualStyleBackColor = True
        '
        'BtnUserUpdate
        '
        Me.BtnUserUpdate.Location = New System.Drawing.Point(86, 5)
        Me.BtnUserUpdate.Name = "BtnUserUpdate"
        Me.BtnUserUpdate.Size = New System.Drawing.Size(75, 23)
        Me.BtnUserUpdate.TabIndex = 4
        Me.BtnUserUpdate.Text = "Edit"
        Me.BtnUserUpdate.UseVisualStyleBackColor = True
        '
        'BtnUserAdd
        '
        Me.BtnUserAdd.Location = New System.Drawing.Point(5, 5)
        Me.BtnUserAdd.Name = "BtnUserAdd"
        Me.BtnUserAdd.Size = New System.Drawing.Size(75, 23)
        Me.BtnUserAdd.TabIndex = 3
        Me.BtnUserAdd.Text = "Add"
        Me.BtnUserAdd.UseVisualStyleBackColor = True
        '
        'LblUserDelete
        '
        Me.LblUserDelete.ImageIndex = 2
        Me.LblUserDelete.ImageList = Me.ILstUsers
        Me.LblUserDelete.Location = New System.Drawing.Point(79, 0)
        Me.LblUserDelete.Name = "LblUserDelete"
        Me.LblUserDelete.Size = New System.Drawing.Size(32, 32)
        Me.LblUserDelete.TabIndex = 2
        Me.LblUserDelete.Visible = False
        '
        'ILstUsers
        '
        Me.ILstUsers.ImageStream = CType(resources.GetObject("ILstUsers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILstUsers.TransparentColor = System.Drawing.Color.Transparent
        Me.ILstUsers.Images.SetKeyName(0, "add_user.ico")
        Me.ILstUsers.Images.SetKeyName(1, "edit_user.ico")
        Me.ILstUsers.Images.SetKeyName(2, "remove_user.ico")
        Me.ILstUsers.Images.SetKeyName(3, "user_group.ico")
        '
        'LblUserUpdate
        '
        Me.LblUserUpdate.ImageIndex = 1
        Me.LblUserUpdate.ImageList = Me.ILstUsers
        Me.LblUserUpdate.Location = New System.Drawing.Point(41, 0)
        Me.LblUserUpdate.Name = "LblUserUpdate"
        Me.LblUserUpdate.Size = New System.Drawing.Size(32, 32)
        Me.LblUserUpdate.TabIndex = 1
        Me.LblUserUpdate.Visible = False
        '
        'LblUserAdd
        '
        Me.LblUserAdd.ImageIndex = 0
        Me.LblUserAdd.ImageList = Me.ILstUsers
        Me.LblUserAdd.Location = New System.Drawing.Point(3, 0)
        Me.LblUserAdd.Name = "LblUserAdd"
        Me.LblUserAdd.Size = New System.Drawing.Size(32, 32)
        Me.LblUserAdd.TabIndex = 0
        Me.LblUserAdd.Visible = False
        '
        'CtlUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CDgvUsers)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CtlUsers"
        Me.Size = New System.Drawing.Size(261, 271)
        CType(Me.CDgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CDgvUsers As MireRen.CtlDataGridViewEx
    Friend WithEvents ColSerialNumber As MireRen.DataGridViewColumnEx
    Friend WithEvents ColUserID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColUsername As MireRen.DataGridViewColumnEx
    Friend WithEvents ColPassword As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblUserDelete As System.Windows.Forms.Label
    Friend WithEvents ILstUsers As System.Windows.Forms.ImageList
    Friend WithEvents LblUserUpdate As System.Windows.Forms.Label
    Friend WithEvents LblUserAdd As System.Windows.Forms.Label
    Friend WithEvents BtnUserDelete As System.Windows.Forms.Button
    Friend WithEvents BtnUserUpdate As System.Windows.Forms.Button
    Friend WithEvents BtnUserAdd As System.Windows.Forms.Button
End Class

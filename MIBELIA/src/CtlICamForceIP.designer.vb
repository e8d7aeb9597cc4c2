<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlICamForceIP
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.grpIPv4 = New System.Windows.Forms.GroupBox()
		Me.PlButton = New System.Windows.Forms.Panel()
		Me.BtnCancel = New System.Windows.Forms.Button()
		Me.BtnConfirm = New System.Windows.Forms.Button()
		Me.CTxtIP = New MireRen.CtlIPv4Box()
		Me.CTxtMask = New MireRen.CtlIPv4Box()
		Me.CTxtGateway = New MireRen.CtlIPv4Box()
		Me.grpIPv4.SuspendLayout()
		Me.PlButton.SuspendLayout()
		Me.SuspendLayout()
		'
		'grpIPv4
		'
		Me.grpIPv4.Controls.Add(Me.CTxtIP)
		Me.grpIPv4.Controls.Add(Me.CTxtMask)
		Me.grpIPv4.Controls.Add(Me.CTxtGateway)
		Me.grpIPv4.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grpIPv4.Location = New System.Drawing.Point(0, 0)
		Me.grpIPv4.Name = "grpIPv4"
		Me.grpIPv4.Size = New System.Drawing.Size(329, 112)
		Me.grpIPv4.TabIndex = 7
		Me.grpIPv4.TabStop = false
		Me.grpIPv4.Text = "IPv4设置"
		'
		'PlButton
		'
		Me.PlButton.Controls.Add(Me.BtnCancel)
		Me.PlButton.Controls.Add(Me.BtnConfirm)
		Me.PlButton.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PlButton.Location = New System.Drawing.Point(0, 112)
		Me.PlButton.Name = "PlButton"
		Me.PlButton.Size = New System.Drawing.Size(329, 23)
		Me.PlButton.TabIndex = 8
		'
		'BtnCancel
		'
		Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.BtnCancel.Location = New System.Drawing.Point(251, 0)
		Me.BtnCancel.Name = "BtnCancel"
		Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
		Me.BtnCancel.TabIndex = 1
		Me.BtnCancel.Text = "取消"
		Me.BtnCancel.UseVisualStyleBackColor = true
		'
		'BtnConfirm
		'
		Me.BtnConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.BtnConfirm.Location = New System.Drawing.Point(170, 0)
		Me.BtnConfirm.Name = "BtnConfirm"
		Me.BtnConfirm.Size = New System.Drawing.Size(75, 23)
		Me.BtnConfirm.TabIndex = 0
		Me.BtnConfirm.Text = "确定"
		Me.BtnConfirm.UseVisualStyleBackColor = true
		'
		'CTxtIP
		'
		Me.CTxtIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.CTxtIP.CaptionL = "IP地址"
		Me.CTxtIP.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CTxtIP.CaptionLBackColor = System.Drawing.SystemColors.Control
		Me.CTxtIP.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtIP.CaptionLForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtIP.CaptionLWidth = 80
		Me.CTxtIP.CaptionR = "CaptionR"
		Me.CTxtIP.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CTxtIP.CaptionRBackColor = System.Drawing.Color.Transparent
		Me.CTxtIP.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtIP.CaptionRForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtIP.CaptionRWidth = 0
		Me.CTxtIP.Font = New System.Drawing.Font("宋体", 9!)
		Me.CTxtIP.HighlightFocused = false
		Me.CTxtIP.Ipv4Type = MireRen.CtlIPv4Box.Ipv4TypeEnum.Normal
		Me.CTxtIP.IsReadOnly = false
		Me.CTxtIP.Location = New System.Drawing.Point(3, 20)
		Me.CTxtIP.Name = "CTxtIP"
		Me.CTxtIP.Size = New System.Drawing.Size(320, 21)
		Me.CTxtIP.TabIndex = 3
		Me.CTxtIP.Tag1 = Nothing
		Me.CTxtIP.Tag2 = Nothing
		Me.CTxtIP.Text = "1.0.0.0"
		'
		'CTxtMask
		'
		Me.CTxtMask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.CTxtMask.CaptionL = "子网掩码"
		Me.CTxtMask.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CTxtMask.CaptionLBackColor = System.Drawing.SystemColors.Control
		Me.CTxtMask.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtMask.CaptionLForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtMask.CaptionLWidth = 80
		Me.CTxtMask.CaptionR = "CaptionR"
		Me.CTxtMask.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CTxtMask.CaptionRBackColor = System.Drawing.Color.Transparent
		Me.CTxtMask.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtMask.CaptionRForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtMask.CaptionRWidth = 0
		Me.CTxtMask.Font = New System.Drawing.Font("宋体", 9!)
		Me.CTxtMask.HighlightFocused = false
		Me.CTxtMask.Ipv4Type = MireRen.CtlIPv4Box.Ipv4TypeEnum.Mask
		Me.CTxtMask.IsReadOnly = false
		Me.CTxtMask.Location = New System.Drawing.Point(3, 47)
		Me.CTxtMask.Name = "CTxtMask"
		Me.CTxtMask.Size = New System.Drawing.Size(320, 21)
		Me.CTxtMask.TabIndex = 4
		Me.CTxtMask.Tag1 = Nothing
		Me.CTxtMask.Tag2 = Nothing
		Me.CTxtMask.Text = "255.255.255.0"
		'
		'CTxtGateway
		'
		Me.CTxtGateway.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.CTxtGateway.CaptionL = "网关地址"
		Me.CTxtGateway.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CTxtGateway.CaptionLBackColor = System.Drawing.SystemColors.Control
		Me.CTxtGateway.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtGateway.CaptionLForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtGateway.CaptionLWidth = 80
		Me.CTxtGateway.CaptionR = "CaptionR"
		Me.CTxtGateway.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.CTxtGateway.CaptionRBackColor = System.Drawing.Color.Transparent
		Me.CTxtGateway.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
		Me.CTxtGateway.CaptionRForeColor = System.Drawing.SystemColors.ControlText
		Me.CTxtGateway.CaptionRWidth = 0
		Me.CTxtGateway.Font = New System.Drawing.Font("宋体", 9!)
		Me.CTxtGateway.HighlightFocused = false
		Me.CTxtGateway.Ipv4Type = MireRen.CtlIPv4Box.Ipv4TypeEnum.Normal
		Me.CTxtGateway.IsReadOnly = false
		Me.CTxtGateway.Location = New System.Drawing.Point(3, 74)
		Me.CTxtGateway.Name = "CTxtGateway"
		Me.CTxtGateway.Size = New System.Drawing.Size(320, 21)
		Me.CTxtGateway.TabIndex = 5
		Me.CTxtGateway.Tag1 = Nothing
		Me.CTxtGateway.Tag2 = Nothing
		Me.CTxtGateway.Text = "1.0.0.0"
		'
		'CtlICamForceIP
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Controls.Add(Me.grpIPv4)
		Me.Controls.Add(Me.PlButton)
		Me.Name = "CtlICamForceIP"
		Me.Size = New System.Drawing.Size(329, 135)
		Me.grpIPv4.ResumeLayout(false)
		Me.PlButton.ResumeLayout(false)
		Me.ResumeLayout(false)

End Sub
	Friend WithEvents grpIPv4 As System.Windows.Forms.GroupBox
	Friend WithEvents PlButton As System.Windows.Forms.Panel
	Friend WithEvents BtnCancel As System.Windows.Forms.Button
	Friend WithEvents BtnConfirm As System.Windows.Forms.Button
	Friend WithEvents CTxtIP As MireRen.CtlIPv4Box
	Friend WithEvents CTxtMask As MireRen.CtlIPv4Box
	Friend WithEvents CTxtGateway As MireRen.CtlIPv4Box
End Class

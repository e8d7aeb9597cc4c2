<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDeviceChannel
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
        Me.grpDeviceChannel = New System.Windows.Forms.GroupBox()
        Me.CtlComboBox1 = New MireRen.CtlComboBox()
        Me.grpDeviceChannel.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDeviceChannel
        '
        Me.grpDeviceChannel.Controls.Add(Me.CtlComboBox1)
        Me.grpDeviceChannel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDeviceChannel.Location = New System.Drawing.Point(0, 0)
        Me.grpDeviceChannel.Name = "grpDeviceChannel"
        Me.grpDeviceChannel.Size = New System.Drawing.Size(528, 54)
        Me.grpDeviceChannel.TabIndex = 4
        Me.grpDeviceChannel.TabStop = False
        Me.grpDeviceChannel.Text = "通道参数"
        '
        'CtlComboBox1
        '
        Me.CtlComboBox1.CaptionL = "通道号"
        Me.CtlComboBox1.CaptionR = "Label2"
        Me.CtlComboBox1.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CtlComboBox1.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlComboBox1.CaptionRWidth = 0
        Me.CtlComboBox1.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CtlComboBox1.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CtlComboBox1.CaptionLWidth = 60
        Me.CtlComboBox1.DropDownHeight = 106
        Me.CtlComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.CtlComboBox1.DropDownWidth = 101
        Me.CtlComboBox1.DroppedDown = False
        Me.CtlComboBox1.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CtlComboBox1.HighlightFocused = False
        Me.CtlComboBox1.IsReadOnly = False
        Me.CtlComboBox1.Location = New System.Drawing.Point(7, 21)
        Me.CtlComboBox1.MaxDropDownItems = 8
        Me.CtlComboBox1.Name = "CtlComboBox1"
        Me.CtlComboBox1.SelectedIndex = -1
        Me.CtlComboBox1.SelectedItem = Nothing
        Me.CtlComboBox1.SelectedText = ""
        Me.CtlComboBox1.SelectedValue = ""
        Me.CtlComboBox1.Size = New System.Drawing.Size(161, 20)
        Me.CtlComboBox1.TabIndex = 0
        '
        'ctlDeviceChannel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpDeviceChannel)
        Me.Name = "ctlDeviceChannel"
        Me.Size = New System.Drawing.Size(528, 54)
        Me.grpDeviceChannel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDeviceChannel As System.Windows.Forms.GroupBox
    Friend WithEvents CtlComboBox1 As MireRen.CtlComboBox

End Class

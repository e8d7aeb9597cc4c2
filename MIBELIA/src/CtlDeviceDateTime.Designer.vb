<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlDeviceDateTime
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
        Me.grpDeviceDateTime = New System.Windows.Forms.GroupBox()
        Me.CDtLocalDateTime = New MireRen.CtlDateTimeBox()
        Me.CDUTCDateTime = New MireRen.CtlDateTimeBox()
        Me.grpDeviceDateTime.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDeviceDateTime
        '
        Me.grpDeviceDateTime.Controls.Add(Me.CDUTCDateTime)
        Me.grpDeviceDateTime.Controls.Add(Me.CDtLocalDateTime)
        Me.grpDeviceDateTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDeviceDateTime.Location = New System.Drawing.Point(0, 0)
        Me.grpDeviceDateTime.Name = "grpDeviceDateTime"
        Me.grpDeviceDateTime.Size = New System.Drawing.Size(528, 95)
        Me.grpDeviceDateTime.TabIndex = 3
        Me.grpDeviceDateTime.TabStop = False
        '
        'CDtLocalDateTime
        '
        Me.CDtLocalDateTime.CaptionL = "本地时间"
        Me.CDtLocalDateTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtLocalDateTime.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDtLocalDateTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtLocalDateTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtLocalDateTime.CaptionLWidth = 60
        Me.CDtLocalDateTime.CaptionR = "Label2"
        Me.CDtLocalDateTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDtLocalDateTime.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDtLocalDateTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDtLocalDateTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDtLocalDateTime.CaptionRWidth = 0
        Me.CDtLocalDateTime.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.TimeMin_I24
        Me.CDtLocalDateTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDtLocalDateTime.HighlightFocused = False
        Me.CDtLocalDateTime.IsReadOnly = False
        Me.CDtLocalDateTime.Location = New System.Drawing.Point(7, 20)
        Me.CDtLocalDateTime.Name = "CDtLocalDateTime"
        Me.CDtLocalDateTime.Size = New System.Drawing.Size(245, 21)
        Me.CDtLocalDateTime.TabIndex = 0
        Me.CDtLocalDateTime.Tag1 = Nothing
        Me.CDtLocalDateTime.TimeFormat = System.Windows.Forms.DateTimePickerFormat.[Time]
        Me.CDtLocalDateTime.TimeShowUpDown = True
        Me.CDtLocalDateTime.Value = New Date(2022, 7, 27, 10, 31, 40, 0)
        '
        'CDUTCDateTime
        '
        Me.CDUTCDateTime.CaptionL = "UTC时间"
        Me.CDUTCDateTime.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDUTCDateTime.CaptionLBackColor = System.Drawing.SystemColors.Control
        Me.CDUTCDateTime.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDUTCDateTime.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CDUTCDateTime.CaptionLWidth = 60
        Me.CDUTCDateTime.CaptionR = "Label2"
        Me.CDUTCDateTime.CaptionRAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CDUTCDateTime.CaptionRBackColor = System.Drawing.SystemColors.Control
        Me.CDUTCDateTime.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CDUTCDateTime.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CDUTCDateTime.CaptionRWidth = 0
        Me.CDUTCDateTime.DateTimeStyle = MireRen.CtlDateTimeBox.DateTimeStyleEnum.TimeMin_I24
        Me.CDUTCDateTime.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CDUTCDateTime.HighlightFocused = False
        Me.CDUTCDateTime.IsReadOnly = False
        Me.CDUTCDateTime.Location = New System.Drawing.Point(7, 47)
        Me.CDUTCDateTime.Name = "CDUTCDateTime"
        Me.CDUTCDateTime.Size = New System.Drawing.Size(245, 21)
        Me.CDUTCDateTime.TabIndex = 1
        Me.CDUTCDateTime.Tag1 = Nothing
        Me.CDUTCDateTime.TimeFormat = System.Windows.Forms.DateTimePickerFormat.[Time]
        Me.CDUTCDateTime.TimeShowUpDown = True
        Me.CDUTCDateTime.Value = New Date(2022, 7, 27, 10, 31, 40, 0)
        '
        'CtlDeviceDateTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpDeviceDateTime)
        Me.Name = "CtlDeviceDateTime"
        Me.Size = New System.Drawing.Size(528, 95)
        Me.grpDeviceDateTime.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpDeviceDateTime As GroupBox
    Friend WithEvents CDtLocalDateTime As MireRen.CtlDateTimeBox
    Friend WithEvents CDUTCDateTime As MireRen.CtlDateTimeBox
End Class

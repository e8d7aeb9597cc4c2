<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWaiting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWaiting))
        Me.LblVersionValue = New System.Windows.Forms.Label()
        Me.LblVersionCaption = New System.Windows.Forms.Label()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.LblMsg = New System.Windows.Forms.Label()
        Me.LblTime = New System.Windows.Forms.Label()
        Me.TmrWaiting = New System.Windows.Forms.Timer(Me.components)
        Me.PbWaiting = New System.Windows.Forms.ProgressBar()
        Me.LblProgress = New System.Windows.Forms.Label()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblVersionValue
        '
        Me.LblVersionValue.Location = New System.Drawing.Point(430, 204)
        Me.LblVersionValue.Name = "LblVersionValue"
        Me.LblVersionValue.Size = New System.Drawing.Size(72, 21)
        Me.LblVersionValue.TabIndex = 7
        Me.LblVersionValue.Text = "1.0.0.0"
        Me.LblVersionValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblVersionCaption
        '
        Me.LblVersionCaption.Location = New System.Drawing.Point(350, 204)
        Me.LblVersionCaption.Name = "LblVersionCaption"
        Me.LblVersionCaption.Size = New System.Drawing.Size(80, 21)
        Me.LblVersionCaption.TabIndex = 6
        Me.LblVersionCaption.Text = "BARLUS Ver："
        Me.LblVersionCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PicLogo
        '
        Me.PicLogo.Image = Global.MIBELIA.My.Resources.Resources.Barlus
        Me.PicLogo.Location = New System.Drawing.Point(350, 81)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(120, 120)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 5
        Me.PicLogo.TabStop = False
        '
        'LblTitle
        '
        Me.LblTitle.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblTitle.Location = New System.Drawing.Point(12, 9)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(496, 60)
        Me.LblTitle.TabIndex = 8
        Me.LblTitle.Text = "BARLUS 初始化中,请稍候..."
        Me.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblMsg
        '
        Me.LblMsg.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblMsg.Location = New System.Drawing.Point(12, 83)
        Me.LblMsg.Name = "LblMsg"
        Me.LblMsg.Size = New System.Drawing.Size(332, 40)
        Me.LblMsg.TabIndex = 9
        Me.LblMsg.Text = "正在初始化..."
        Me.LblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LblMsg.Visible = False
        '
        'LblTime
        '
        Me.LblTime.Location = New System.Drawing.Point(190, 180)
        Me.LblTime.Name = "LblTime"
        Me.LblTime.Size = New System.Drawing.Size(154, 21)
        Me.LblTime.TabIndex = 10
        Me.LblTime.Text = "2022-09-21 14:44:59"
        Me.LblTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblTime.Visible = False
        '
        'TmrWaiting
        '
        Me.TmrWaiting.Interval = 1000
        '
        'PbWaiting
        '
        Me.PbWaiting.Location = New System.Drawing.Point(12, 227)
        Me.PbWaiting.Name = "PbWaiting"
        Me.PbWaiting.Size = New System.Drawing.Size(496, 20)
        Me.PbWaiting.TabIndex = 11
        '
        'LblProgress
        '
        Me.LblProgress.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LblProgress.Location = New System.Drawing.Point(12, 250)
        Me.LblProgress.Name = "LblProgress"
        Me.LblProgress.Size = New System.Drawing.Size(496, 20)
        Me.LblProgress.TabIndex = 12
        Me.LblProgress.Text = "0%"
        Me.LblProgress.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FrmWaiting
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(520, 272)
        Me.Controls.Add(Me.PbWaiting)
        Me.Controls.Add(Me.LblTime)
        Me.Controls.Add(Me.LblMsg)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.LblVersionValue)
        Me.Controls.Add(Me.LblVersionCaption)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.LblProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmWaiting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmWaiting"
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblVersionValue As System.Windows.Forms.Label
    Friend WithEvents LblVersionCaption As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents LblMsg As System.Windows.Forms.Label
    Friend WithEvents LblTime As System.Windows.Forms.Label
    Friend WithEvents TmrWaiting As System.Windows.Forms.Timer
    Friend WithEvents PbWaiting As System.Windows.Forms.ProgressBar
    Friend WithEvents LblProgress As Label
End Class

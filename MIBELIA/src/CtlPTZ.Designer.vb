<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlPTZ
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlPTZ))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblScan = New System.Windows.Forms.Label()
        Me.iLstPTZ = New System.Windows.Forms.ImageList(Me.components)
        Me.lblAperture = New System.Windows.Forms.Label()
        Me.lblFocus = New System.Windows.Forms.Label()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.BtnScanStop = New System.Windows.Forms.Button()
        Me.BtnScanStart = New System.Windows.Forms.Button()
        Me.BtnApertureReduce = New System.Windows.Forms.Button()
        Me.BtnApertureAdd = New System.Windows.Forms.Button()
        Me.BtnFocusOut = New System.Windows.Forms.Button()
        Me.BtnFocusIn = New System.Windows.Forms.Button()
        Me.BtnZoomOut = New System.Windows.Forms.Button()
        Me.BtnZoomIn = New System.Windows.Forms.Button()
        Me.BtnDown = New System.Windows.Forms.Button()
        Me.IlstPTZ32 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnUp = New System.Windows.Forms.Button()
        Me.TtPTZ = New System.Windows.Forms.ToolTip(Me.components)
        Me.PlPTZ = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblPTZInvHV = New System.Windows.Forms.Label()
        Me.LblPTZInvH = New System.Windows.Forms.Label()
        Me.LblPTZInvV = New System.Windows.Forms.Label()
        Me.TbPTZSpeed = New System.Windows.Forms.TrackBar()
        Me.PictureBox1 = New MireRen.CtlPicButton()
        Me.PictureBox2 = New MireRen.CtlPicButton()
        Me.PictureBox3 = New MireRen.CtlPicButton()
        Me.PicPTZReset = New MireRen.CtlPicButton()
        Me.PicPTZRight = New MireRen.CtlPicButton()
        Me.PicPTZBotton = New MireRen.CtlPicButton()
        Me.PicPTZLeft = New MireRen.CtlPicButton()
        Me.PicPTZTop = New MireRen.CtlPicButton()
        Me.PicUnderlay = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New MireRen.CtlPicButton()
        Me.PlLens = New System.Windows.Forms.Panel()
        Me.PicPTZZoonIn = New MireRen.CtlPicButton()
        Me.PicPTZZoonOut = New MireRen.CtlPicButton()
        Me.PicPTZFocusNear = New MireRen.CtlPicButton()
        Me.PicPTZFocusFar = New MireRen.CtlPicButton()
        Me.PicPTZIrisOpen = New MireRen.CtlPicButton()
        Me.PicPTZIrisClose = New MireRen.CtlPicButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PlPresets = New System.Windows.Forms.Panel()
        Me.TabPreset = New System.Windows.Forms.TabControl()
        Me.TpPTZ = New System.Windows.Forms.TabPage()
        Me.TpPresetPlus = New System.Windows.Forms.TabPage()
        Me.TpPreset = New System.Windows.Forms.TabPage()
        Me.PlPresetButton = New System.Windows.Forms.Panel()
        Me.PicClearPresetSet = New MireRen.CtlPicButton()
        Me.PicSetPresetSet = New MireRen.CtlPicButton()
        Me.PicGotoPresetSet = New MireRen.CtlPicButton()
        Me.CDgvPresets = New MireRen.CtlDataGridViewEx()
        Me.colPresetSerialNumber = New MireRen.DataGridViewColumnEx()
        Me.colPresetName = New MireRen.DataGridViewColumnEx()
        Me.colPresetSet = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colPresetDelete = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.TpBackup = New System.Windows.Forms.TabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnLeft = New System.Windows.Forms.Button()
        Me.BtnAuto = New System.Windows.Forms.Button()
        Me.BtnRight = New System.Windows.Forms.Button()
        Me.TmrIsShowPresetButton = New System.Windows.Forms.Timer(Me.components)
        Me.CtlCustomPresets1 = New MIBELIA.CtlCustomPresets()
        Me.PlPTZ.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TbPTZSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicUnderlay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlLens.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PlPresets.SuspendLayout()
        Me.TabPreset.SuspendLayout()
        Me.TpPTZ.SuspendLayout()
        Me.TpPresetPlus.SuspendLayout()
        Me.TpPreset.SuspendLayout()
        Me.PlPresetButton.SuspendLayout()
        CType(Me.CDgvPresets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TpBackup.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblScan
        '
        Me.lblScan.ImageIndex = 9
        Me.lblScan.ImageList = Me.iLstPTZ
        Me.lblScan.Location = New System.Drawing.Point(59, 0)
        Me.lblScan.Name = "lblScan"
        Me.lblScan.Size = New System.Drawing.Size(32, 32)
        Me.lblScan.TabIndex = 38
        Me.TtPTZ.SetToolTip(Me.lblScan, "巡航")
        Me.lblScan.Visible = False
        '
        'iLstPTZ
        '
        Me.iLstPTZ.ImageStream = CType(resources.GetObject("iLstPTZ.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.iLstPTZ.TransparentColor = System.Drawing.Color.Transparent
        Me.iLstPTZ.Images.SetKeyName(0, "up.png")
        Me.iLstPTZ.Images.SetKeyName(1, "down.png")
        Me.iLstPTZ.Images.SetKeyName(2, "left.png")
        Me.iLstPTZ.Images.SetKeyName(3, "right.png")
        Me.iLstPTZ.Images.SetKeyName(4, "plus.png")
        Me.iLstPTZ.Images.SetKeyName(5, "minus.png")
        Me.iLstPTZ.Images.SetKeyName(6, "zoom.png")
        Me.iLstPTZ.Images.SetKeyName(7, "focus.png")
        Me.iLstPTZ.Images.SetKeyName(8, "aperture.png")
        Me.iLstPTZ.Images.SetKeyName(9, "scan.png")
        Me.iLstPTZ.Images.SetKeyName(10, "start.png")
        Me.iLstPTZ.Images.SetKeyName(11, "stop.png")
        Me.iLstPTZ.Images.SetKeyName(12, "auto.png")
        '
        'lblAperture
        '
        Me.lblAperture.ImageIndex = 8
        Me.lblAperture.ImageList = Me.iLstPTZ
        Me.lblAperture.Location = New System.Drawing.Point(60, 70)
        Me.lblAperture.Name = "lblAperture"
        Me.lblAperture.Size = New System.Drawing.Size(32, 32)
        Me.lblAperture.TabIndex = 37
        Me.TtPTZ.SetToolTip(Me.lblAperture, "光圈")
        '
        'lblFocus
        '
        Me.lblFocus.ImageIndex = 7
        Me.lblFocus.ImageList = Me.iLstPTZ
        Me.lblFocus.Location = New System.Drawing.Point(60, 38)
        Me.lblFocus.Name = "lblFocus"
        Me.lblFocus.Size = New System.Drawing.Size(32, 32)
        Me.lblFocus.TabIndex = 36
        Me.TtPTZ.SetToolTip(Me.lblFocus, "焦点")
        '
        'lblZoom
        '
        Me.lblZoom.ImageIndex = 6
        Me.lblZoom.ImageList = Me.iLstPTZ
        Me.lblZoom.Location = New System.Drawing.Point(60, 6)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(32, 32)
        Me.lblZoom.TabIndex = 35
        Me.TtPTZ.SetToolTip(Me.lblZoom, "焦距")
        '
        'BtnScanStop
        '
        Me.BtnScanStop.ImageKey = "stop.png"
        Me.BtnScanStop.ImageList = Me.iLstPTZ
        Me.BtnScanStop.Location = New System.Drawing.Point(112, 0)
        Me.BtnScanStop.Name = "BtnScanStop"
        Me.BtnScanStop.Size = New System.Drawing.Size(32, 32)
        Me.BtnScanStop.TabIndex = 34
        Me.TtPTZ.SetToolTip(Me.BtnScanStop, "巡航结束")
        Me.BtnScanStop.UseVisualStyleBackColor = True
        Me.BtnScanStop.Visible = False
        '
        'BtnScanStart
        '
        Me.BtnScanStart.ImageIndex = 10
        Me.BtnScanStart.ImageList = Me.iLstPTZ
        Me.BtnScanStart.Location = New System.Drawing.Point(6, 0)
        Me.BtnScanStart.Name = "BtnScanStart"
        Me.BtnScanStart.Size = New System.Drawing.Size(32, 32)
        Me.BtnScanStart.TabIndex = 33
        Me.TtPTZ.SetToolTip(Me.BtnScanStart, "巡航开始")
        Me.BtnScanStart.UseVisualStyleBackColor = True
        Me.BtnScanStart.Visible = False
        '
        'BtnApertureReduce
        '
        Me.BtnApertureReduce.ImageIndex = 5
        Me.BtnApertureReduce.ImageList = Me.iLstPTZ
        Me.BtnApertureReduce.Location = New System.Drawing.Point(113, 70)
        Me.BtnApertureReduce.Name = "BtnApertureReduce"
        Me.BtnApertureReduce.Size = New System.Drawing.Size(32, 32)
        Me.BtnApertureReduce.TabIndex = 32
        Me.TtPTZ.SetToolTip(Me.BtnApertureReduce, "光圈缩小(-)")
        Me.BtnApertureReduce.UseVisualStyleBackColor = True
        '
        'BtnApertureAdd
        '
        Me.BtnApertureAdd.ImageIndex = 4
        Me.BtnApertureAdd.ImageList = Me.iLstPTZ
        Me.BtnApertureAdd.Location = New System.Drawing.Point(7, 70)
        Me.BtnApertureAdd.Name = "BtnApertureAdd"
        Me.BtnApertureAdd.Size = New System.Drawing.Size(32, 32)
        Me.BtnApertureAdd.TabIndex = 31
        Me.TtPTZ.SetToolTip(Me.BtnApertureAdd, "光圈扩大(+)")
        Me.BtnApertureAdd.UseVisualStyleBackColor = True
        '
        'BtnFocusOut
        '
        Me.BtnFocusOut.ImageKey = "minus.png"
        Me.BtnFocusOut.ImageList = Me.iLstPTZ
        Me.BtnFocusOut.Location = New System.Drawing.Point(113, 38)
        Me.BtnFocusOut.Name = "BtnFocusOut"
        Me.BtnFocusOut.Size = New System.Drawing.Size(32, 32)
        Me.BtnFocusOut.TabIndex = 30
        Me.TtPTZ.SetToolTip(Me.BtnFocusOut, "焦点后调(-)")
        Me.BtnFocusOut.UseVisualStyleBackColor = True
        '
        'BtnFocusIn
        '
        Me.BtnFocusIn.ImageIndex = 4
        Me.BtnFocusIn.ImageList = Me.iLstPTZ
        Me.BtnFocusIn.Location = New System.Drawing.Point(7, 38)
        Me.BtnFocusIn.Name = "BtnFocusIn"
        Me.BtnFocusIn.Size = New System.Drawing.Size(32, 32)
        Me.BtnFocusIn.TabIndex = 29
        Me.TtPTZ.SetToolTip(Me.BtnFocusIn, "焦点前调(+)")
        Me.BtnFocusIn.UseVisualStyleBackColor = True
        '
        'BtnZoomOut
        '
        Me.BtnZoomOut.ImageIndex = 5
        Me.BtnZoomOut.ImageList = Me.iLstPTZ
        Me.BtnZoomOut.Location = New System.Drawing.Point(113, 6)
        Me.BtnZoomOut.Name = "BtnZoomOut"
        Me.BtnZoomOut.Size = New System.Drawing.Size(32, 32)
        Me.BtnZoomOut.TabIndex = 28
        Me.TtPTZ.SetToolTip(Me.BtnZoomOut, "焦距变小(-)")
        Me.BtnZoomOut.UseVisualStyleBackColor = True
        '
        'BtnZoomIn
        '
        Me.BtnZoomIn.ImageIndex = 4
        Me.BtnZoomIn.ImageList = Me.iLstPTZ
        Me.BtnZoomIn.Location = New System.Drawing.Point(7, 6)
        Me.BtnZoomIn.Name = "BtnZoomIn"
        Me.BtnZoomIn.Size = New System.Drawing.Size(32, 32)
        Me.BtnZoomIn.TabIndex = 27
        Me.TtPTZ.SetToolTip(Me.BtnZoomIn, "焦距变大(+)")
        Me.BtnZoomIn.UseVisualStyleBackColor = True
        '
        'BtnDown
        '
        Me.BtnDown.ImageKey = "Bottom"
        Me.BtnDown.ImageList = Me.IlstPTZ32
        Me.BtnDown.Location = New System.Drawing.Point(55, 78)
        Me.BtnDown.Name = "BtnDown"
        Me.BtnDown.Size = New System.Drawing.Size(40, 40)
        Me.BtnDown.TabIndex = 25
        Me.BtnDown.UseVisualStyleBackColor = True
        '
        'IlstPTZ32
        '
        Me.IlstPTZ32.ImageStream = CType(resources.GetObject("IlstPTZ32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IlstPTZ32.TransparentColor = System.Drawing.Color.Transparent
        Me.IlstPTZ32.Images.SetKeyName(0, "TopLeft")
        Me.IlstPTZ32.Images.SetKeyName(1, "Top")
        Me.IlstPTZ32.Images.SetKeyName(2, "TopRight")
        Me.IlstPTZ32.Images.SetKeyName(3, "Left")
        Me.IlstPTZ32.Images.SetKeyName(4, "Right")
        Me.IlstPTZ32.Images.SetKeyName(5, "BottomLeft")
        Me.IlstPTZ32.Images.SetKeyName(6, "Bottom")
        Me.IlstPTZ32.Images.SetKeyName(7, "BottomRight")
        Me.IlstPTZ32.Images.SetKeyName(8, "AutoRotate")
        Me.IlstPTZ32.Images.SetKeyName(9, "ZoonIn")
        Me.IlstPTZ32.Images.SetKeyName(10, "ZoonOut")
        Me.IlstPTZ32.Images.SetKeyName(11, "FocusNear")
        Me.IlstPTZ32.Images.SetKeyName(12, "FocusFar")
        Me.IlstPTZ32.Images.SetKeyName(13, "IrisOpen")
        Me.IlstPTZ32.Images.SetKeyName(14, "IrisClose")
        '
        'BtnUp
        '
        Me.BtnUp.ImageKey = "Top"
        Me.BtnUp.ImageList = Me.IlstPTZ32
        Me.BtnUp.Location = New System.Drawing.Point(55, 5)
        Me.BtnUp.Name = "BtnUp"
        Me.BtnUp.Size = New System.Drawing.Size(40, 40)
        Me.BtnUp.TabIndex = 22
        Me.BtnUp.UseVisualStyleBackColor = True
        '
        'PlPTZ
        '
        Me.PlPTZ.Controls.Add(Me.Panel1)
        Me.PlPTZ.Controls.Add(Me.TbPTZSpeed)
        Me.PlPTZ.Controls.Add(Me.PictureBox1)
        Me.PlPTZ.Controls.Add(Me.PictureBox2)
        Me.PlPTZ.Controls.Add(Me.PictureBox3)
        Me.PlPTZ.Controls.Add(Me.PicPTZReset)
        Me.PlPTZ.Controls.Add(Me.PicPTZRight)
        Me.PlPTZ.Controls.Add(Me.PicPTZBotton)
        Me.PlPTZ.Controls.Add(Me.PicPTZLeft)
        Me.PlPTZ.Controls.Add(Me.PicPTZTop)
        Me.PlPTZ.Controls.Add(Me.PicUnderlay)
        Me.PlPTZ.Controls.Add(Me.PictureBox4)
        Me.PlPTZ.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlPTZ.Location = New System.Drawing.Point(0, 0)
        Me.PlPTZ.Name = "PlPTZ"
        Me.PlPTZ.Size = New System.Drawing.Size(172, 153)
        Me.PlPTZ.TabIndex = 39
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.LblPTZInvHV)
        Me.Panel1.Controls.Add(Me.LblPTZInvH)
        Me.Panel1.Controls.Add(Me.LblPTZInvV)
        Me.Panel1.Location = New System.Drawing.Point(142, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(35, 35)
        Me.Panel1.TabIndex = 27
        '
        'LblPTZInvHV
        '
        Me.LblPTZInvHV.AutoSize = True
        Me.LblPTZInvHV.Font = New System.Drawing.Font("Arial Narrow", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPTZInvHV.Location = New System.Drawing.Point(0, 0)
        Me.LblPTZInvHV.Name = "LblPTZInvHV"
        Me.LblPTZInvHV.Size = New System.Drawing.Size(18, 17)
        Me.LblPTZInvHV.TabIndex = 22
        Me.LblPTZInvHV.Text = "↺"
        Me.LblPTZInvHV.Visible = False
        '
        'LblPTZInvH
        '
        Me.LblPTZInvH.AutoSize = True
        Me.LblPTZInvH.Font = New System.Drawing.Font("Arial Narrow", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPTZInvH.Location = New System.Drawing.Point(13, 0)
        Me.LblPTZInvH.Name = "LblPTZInvH"
        Me.LblPTZInvH.Size = New System.Drawing.Size(19, 17)
        Me.LblPTZInvH.TabIndex = 26
        Me.LblPTZInvH.Text = "⇆"
        '
        'LblPTZInvV
        '
        Me.LblPTZInvV.AutoSize = True
        Me.LblPTZInvV.Font = New System.Drawing.Font("Arial Narrow", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPTZInvV.Location = New System.Drawing.Point(13, 17)
        Me.LblPTZInvV.Name = "LblPTZInvV"
        Me.LblPTZInvV.Size = New System.Drawing.Size(18, 17)
        Me.LblPTZInvV.TabIndex = 25
        Me.LblPTZInvV.Text = "⇵"
        '
        'TbPTZSpeed
        '
        Me.TbPTZSpeed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbPTZSpeed.AutoSize = False
        Me.TbPTZSpeed.LargeChange = 1
        Me.TbPTZSpeed.Location = New System.Drawing.Point(30, 132)
        Me.TbPTZSpeed.Maximum = 7
        Me.TbPTZSpeed.Minimum = 1
        Me.TbPTZSpeed.Name = "TbPTZSpeed"
        Me.TbPTZSpeed.Size = New System.Drawing.Size(120, 15)
        Me.TbPTZSpeed.TabIndex = 19
        Me.TbPTZSpeed.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TbPTZSpeed.Value = 4
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Caption = "PicButton"
        Me.PictureBox1.Checked = False
        Me.PictureBox1.CheckedBackColor = System.Drawing.Color.Empty
        Me.PictureBox1.CheckMode = False
        Me.PictureBox1.HighLightBackColor = System.Drawing.SystemColors.Highlight
        Me.PictureBox1.HighLightImage = Nothing
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImageForClicked = Nothing
        Me.PictureBox1.Index = 0
        Me.PictureBox1.IsShowCaption = False
        Me.PictureBox1.IsShowClickedImage = False
        Me.PictureBox1.Location = New System.Drawing.Point(30, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.NormalImageSize = 40
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.ToolTip = Nothing
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Caption = "PicButton"
        Me.PictureBox2.Checked = False
        Me.PictureBox2.CheckedBackColor = System.Drawing.Color.Empty
        Me.PictureBox2.CheckMode = False
        Me.PictureBox2.HighLightBackColor = System.Drawing.SystemColors.Highlight
        Me.PictureBox2.HighLightImage = Nothing
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.ImageForClicked = Nothing
        Me.PictureBox2.Index = 0
        Me.PictureBox2.IsShowCaption = False
        Me.PictureBox2.IsShowClickedImage = False
        Me.PictureBox2.Location = New System.Drawing.Point(110, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.NormalImageSize = 40
        Me.PictureBox2.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.ToolTip = Nothing
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Caption = "PicButton"
        Me.PictureBox3.Checked = False
        Me.PictureBox3.CheckedBackColor = System.Drawing.Color.Empty
        Me.PictureBox3.CheckMode = False
        Me.PictureBox3.HighLightBackColor = System.Drawing.SystemColors.Highlight
        Me.PictureBox3.HighLightImage = Nothing
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.ImageForClicked = Nothing
        Me.PictureBox3.Index = 0
        Me.PictureBox3.IsShowCaption = False
        Me.PictureBox3.IsShowClickedImage = False
        Me.PictureBox3.Location = New System.Drawing.Point(30, 82)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.NormalImageSize = 40
        Me.PictureBox3.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.ToolTip = Nothing
        Me.PictureBox3.Visible = False
        '
        'PicPTZReset
        '
        Me.PicPTZReset.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZReset.Caption = "PicButton"
        Me.PicPTZReset.Checked = False
        Me.PicPTZReset.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZReset.CheckMode = False
        Me.PicPTZReset.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZReset.HighLightImage = Nothing
        Me.PicPTZReset.Image = CType(resources.GetObject("PicPTZReset.Image"), System.Drawing.Image)
        Me.PicPTZReset.ImageForClicked = CType(resources.GetObject("PicPTZReset.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZReset.Index = 0
        Me.PicPTZReset.IsShowCaption = False
        Me.PicPTZReset.IsShowClickedImage = True
        Me.PicPTZReset.Location = New System.Drawing.Point(70, 42)
        Me.PicPTZReset.Name = "PicPTZReset"
        Me.PicPTZReset.NormalImageSize = 40
        Me.PicPTZReset.Size = New System.Drawing.Size(40, 40)
        Me.PicPTZReset.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZReset.TabIndex = 13
        Me.PicPTZReset.TabStop = False
        Me.PicPTZReset.ToolTip = Nothing
        '
        'PicPTZRight
        '
        Me.PicPTZRight.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZRight.Caption = "PicButton"
        Me.PicPTZRight.Checked = False
        Me.PicPTZRight.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZRight.CheckMode = False
        Me.PicPTZRight.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZRight.HighLightImage = Nothing
        Me.PicPTZRight.Image = CType(resources.GetObject("PicPTZRight.Image"), System.Drawing.Image)
        Me.PicPTZRight.ImageForClicked = CType(resources.GetObject("PicPTZRight.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZRight.Index = 0
        Me.PicPTZRight.IsShowCaption = False
        Me.PicPTZRight.IsShowClickedImage = True
        Me.PicPTZRight.Location = New System.Drawing.Point(110, 42)
        Me.PicPTZRight.Name = "PicPTZRight"
        Me.PicPTZRight.NormalImageSize = 40
        Me.PicPTZRight.Size = New System.Drawing.Size(40, 40)
        Me.PicPTZRight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZRight.TabIndex = 16
        Me.PicPTZRight.TabStop = False
        Me.PicPTZRight.ToolTip = Nothing
        '
        'PicPTZBotton
        '
        Me.PicPTZBotton.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZBotton.Caption = "PicButton"
        Me.PicPTZBotton.Checked = False
        Me.PicPTZBotton.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZBotton.CheckMode = False
        Me.PicPTZBotton.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZBotton.HighLightImage = Nothing
        Me.PicPTZBotton.Image = CType(resources.GetObject("PicPTZBotton.Image"), System.Drawing.Image)
        Me.PicPTZBotton.ImageForClicked = CType(resources.GetObject("PicPTZBotton.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZBotton.Index = 0
        Me.PicPTZBotton.IsShowCaption = False
        Me.PicPTZBotton.IsShowClickedImage = True
        Me.PicPTZBotton.Location = New System.Drawing.Point(70, 82)
        Me.PicPTZBotton.Name = "PicPTZBotton"
        Me.PicPTZBotton.NormalImageSize = 40
        Me.PicPTZBotton.Size = New System.Drawing.Size(40, 40)
        Me.PicPTZBotton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZBotton.TabIndex = 17
        Me.PicPTZBotton.TabStop = False
        Me.PicPTZBotton.ToolTip = Nothing
        '
        'PicPTZLeft
        '
        Me.PicPTZLeft.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZLeft.Caption = "PicButton"
        Me.PicPTZLeft.Checked = False
        Me.PicPTZLeft.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZLeft.CheckMode = False
        Me.PicPTZLeft.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZLeft.HighLightImage = Nothing
        Me.PicPTZLeft.Image = CType(resources.GetObject("PicPTZLeft.Image"), System.Drawing.Image)
        Me.PicPTZLeft.ImageForClicked = CType(resources.GetObject("PicPTZLeft.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZLeft.Index = 0
        Me.PicPTZLeft.IsShowCaption = False
        Me.PicPTZLeft.IsShowClickedImage = True
        Me.PicPTZLeft.Location = New System.Drawing.Point(30, 42)
        Me.PicPTZLeft.Name = "PicPTZLeft"
        Me.PicPTZLeft.NormalImageSize = 40
        Me.PicPTZLeft.Size = New System.Drawing.Size(40, 40)
        Me.PicPTZLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZLeft.TabIndex = 15
        Me.PicPTZLeft.TabStop = False
        Me.PicPTZLeft.ToolTip = Nothing
        '
        'PicPTZTop
        '
        Me.PicPTZTop.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZTop.Caption = "PicButton"
        Me.PicPTZTop.Checked = False
        Me.PicPTZTop.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZTop.CheckMode = False
        Me.PicPTZTop.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZTop.HighLightImage = Nothing
        Me.PicPTZTop.Image = CType(resources.GetObject("PicPTZTop.Image"), System.Drawing.Image)
        Me.PicPTZTop.ImageForClicked = CType(resources.GetObject("PicPTZTop.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZTop.Index = 0
        Me.PicPTZTop.IsShowCaption = False
        Me.PicPTZTop.IsShowClickedImage = True
        Me.PicPTZTop.Location = New System.Drawing.Point(70, 2)
        Me.PicPTZTop.Name = "PicPTZTop"
        Me.PicPTZTop.NormalImageSize = 40
        Me.PicPTZTop.Size = New System.Drawing.Size(40, 40)
        Me.PicPTZTop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZTop.TabIndex = 14
        Me.PicPTZTop.TabStop = False
        Me.PicPTZTop.ToolTip = Nothing
        '
        'PicUnderlay
        '
        Me.PicUnderlay.Image = CType(resources.GetObject("PicUnderlay.Image"), System.Drawing.Image)
        Me.PicUnderlay.Location = New System.Drawing.Point(30, 2)
        Me.PicUnderlay.Name = "PicUnderlay"
        Me.PicUnderlay.Size = New System.Drawing.Size(120, 120)
        Me.PicUnderlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicUnderlay.TabIndex = 18
        Me.PicUnderlay.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Caption = "PicButton"
        Me.PictureBox4.Checked = False
        Me.PictureBox4.CheckedBackColor = System.Drawing.Color.Empty
        Me.PictureBox4.CheckMode = False
        Me.PictureBox4.HighLightBackColor = System.Drawing.SystemColors.Highlight
        Me.PictureBox4.HighLightImage = Nothing
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.ImageForClicked = Nothing
        Me.PictureBox4.Index = 0
        Me.PictureBox4.IsShowCaption = False
        Me.PictureBox4.IsShowClickedImage = False
        Me.PictureBox4.Location = New System.Drawing.Point(110, 82)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.NormalImageSize = 40
        Me.PictureBox4.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 12
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.ToolTip = Nothing
        Me.PictureBox4.Visible = False
        '
        'PlLens
        '
        Me.PlLens.Controls.Add(Me.PicPTZZoonIn)
        Me.PlLens.Controls.Add(Me.PicPTZZoonOut)
        Me.PlLens.Controls.Add(Me.PicPTZFocusNear)
        Me.PlLens.Controls.Add(Me.PicPTZFocusFar)
        Me.PlLens.Controls.Add(Me.PicPTZIrisOpen)
        Me.PlLens.Controls.Add(Me.PicPTZIrisClose)
        Me.PlLens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlLens.Location = New System.Drawing.Point(0, 153)
        Me.PlLens.Name = "PlLens"
        Me.PlLens.Size = New System.Drawing.Size(172, 332)
        Me.PlLens.TabIndex = 40
        '
        'PicPTZZoonIn
        '
        Me.PicPTZZoonIn.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZZoonIn.Caption = "PicButton"
        Me.PicPTZZoonIn.Checked = False
        Me.PicPTZZoonIn.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZZoonIn.CheckMode = False
        Me.PicPTZZoonIn.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZZoonIn.HighLightImage = Nothing
        Me.PicPTZZoonIn.Image = CType(resources.GetObject("PicPTZZoonIn.Image"), System.Drawing.Image)
        Me.PicPTZZoonIn.ImageForClicked = CType(resources.GetObject("PicPTZZoonIn.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZZoonIn.Index = 0
        Me.PicPTZZoonIn.IsShowCaption = False
        Me.PicPTZZoonIn.IsShowClickedImage = True
        Me.PicPTZZoonIn.Location = New System.Drawing.Point(30, 6)
        Me.PicPTZZoonIn.Name = "PicPTZZoonIn"
        Me.PicPTZZoonIn.NormalImageSize = 48
        Me.PicPTZZoonIn.Size = New System.Drawing.Size(48, 48)
        Me.PicPTZZoonIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZZoonIn.TabIndex = 13
        Me.PicPTZZoonIn.TabStop = False
        Me.PicPTZZoonIn.ToolTip = "缩放+"
        '
        'PicPTZZoonOut
        '
        Me.PicPTZZoonOut.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZZoonOut.Caption = "PicButton"
        Me.PicPTZZoonOut.Checked = False
        Me.PicPTZZoonOut.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZZoonOut.CheckMode = False
        Me.PicPTZZoonOut.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZZoonOut.HighLightImage = Nothing
        Me.PicPTZZoonOut.Image = CType(resources.GetObject("PicPTZZoonOut.Image"), System.Drawing.Image)
        Me.PicPTZZoonOut.ImageForClicked = CType(resources.GetObject("PicPTZZoonOut.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZZoonOut.Index = 0
        Me.PicPTZZoonOut.IsShowCaption = False
        Me.PicPTZZoonOut.IsShowClickedImage = True
        Me.PicPTZZoonOut.Location = New System.Drawing.Point(102, 6)
        Me.PicPTZZoonOut.Name = "PicPTZZoonOut"
        Me.PicPTZZoonOut.NormalImageSize = 48
        Me.PicPTZZoonOut.Size = New System.Drawing.Size(48, 48)
        Me.PicPTZZoonOut.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZZoonOut.TabIndex = 14
        Me.PicPTZZoonOut.TabStop = False
        Me.PicPTZZoonOut.ToolTip = "缩放-"
        '
        'PicPTZFocusNear
        '
        Me.PicPTZFocusNear.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZFocusNear.Caption = "PicButton"
        Me.PicPTZFocusNear.Checked = False
        Me.PicPTZFocusNear.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZFocusNear.CheckMode = False
        Me.PicPTZFocusNear.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZFocusNear.HighLightImage = Nothing
        Me.PicPTZFocusNear.Image = CType(resources.GetObject("PicPTZFocusNear.Image"), System.Drawing.Image)
        Me.PicPTZFocusNear.ImageForClicked = CType(resources.GetObject("PicPTZFocusNear.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZFocusNear.Index = 0
        Me.PicPTZFocusNear.IsShowCaption = False
        Me.PicPTZFocusNear.IsShowClickedImage = True
        Me.PicPTZFocusNear.Location = New System.Drawing.Point(30, 60)
        Me.PicPTZFocusNear.Name = "PicPTZFocusNear"
        Me.PicPTZFocusNear.NormalImageSize = 48
        Me.PicPTZFocusNear.Size = New System.Drawing.Size(48, 48)
        Me.PicPTZFocusNear.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZFocusNear.TabIndex = 15
        Me.PicPTZFocusNear.TabStop = False
        Me.PicPTZFocusNear.ToolTip = "聚焦+"
        '
        'PicPTZFocusFar
        '
        Me.PicPTZFocusFar.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZFocusFar.Caption = "PicButton"
        Me.PicPTZFocusFar.Checked = False
        Me.PicPTZFocusFar.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZFocusFar.CheckMode = False
        Me.PicPTZFocusFar.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZFocusFar.HighLightImage = Nothing
        Me.PicPTZFocusFar.Image = CType(resources.GetObject("PicPTZFocusFar.Image"), System.Drawing.Image)
        Me.PicPTZFocusFar.ImageForClicked = CType(resources.GetObject("PicPTZFocusFar.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZFocusFar.Index = 0
        Me.PicPTZFocusFar.IsShowCaption = False
        Me.PicPTZFocusFar.IsShowClickedImage = True
        Me.PicPTZFocusFar.Location = New System.Drawing.Point(102, 60)
        Me.PicPTZFocusFar.Name = "PicPTZFocusFar"
        Me.PicPTZFocusFar.NormalImageSize = 48
        Me.PicPTZFocusFar.Size = New System.Drawing.Size(48, 48)
        Me.PicPTZFocusFar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZFocusFar.TabIndex = 16
        Me.PicPTZFocusFar.TabStop = False
        Me.PicPTZFocusFar.ToolTip = "聚焦-"
        '
        'PicPTZIrisOpen
        '
        Me.PicPTZIrisOpen.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZIrisOpen.Caption = "PicButton"
        Me.PicPTZIrisOpen.Checked = False
        Me.PicPTZIrisOpen.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZIrisOpen.CheckMode = False
        Me.PicPTZIrisOpen.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZIrisOpen.HighLightImage = Nothing
        Me.PicPTZIrisOpen.Image = CType(resources.GetObject("PicPTZIrisOpen.Image"), System.Drawing.Image)
        Me.PicPTZIrisOpen.ImageForClicked = CType(resources.GetObject("PicPTZIrisOpen.ImageForClicked"), System.Drawing.Image)
        Me.PicPTZIrisOpen.Index = 0
        Me.PicPTZIrisOpen.IsShowCaption = False
        Me.PicPTZIrisOpen.IsShowClickedImage = True
        Me.PicPTZIrisOpen.Location = New System.Drawing.Point(30, 114)
        Me.PicPTZIrisOpen.Name = "PicPTZIrisOpen"
        Me.PicPTZIrisOpen.NormalImageSize = 48
        Me.PicPTZIrisOpen.Size = New System.Drawing.Size(48, 48)
        Me.PicPTZIrisOpen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZIrisOpen.TabIndex = 17
        Me.PicPTZIrisOpen.TabStop = False
        Me.PicPTZIrisOpen.ToolTip = "光圈+"
        '
        'PicPTZIrisClose
        '
        Me.PicPTZIrisClose.BackColor = System.Drawing.Color.Transparent
        Me.PicPTZIrisClose.Caption = "PicButton"
        Me.PicPTZIrisClose.Checked = False
        Me.PicPTZIrisClose.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicPTZIrisClose.CheckMode = False
        Me.PicPTZIrisClose.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicPTZIrisClose.HighLightImage = Nothing
        Me.PicPTZIrisClose.Image = CType(resources.GetObject("PicPTZIrisClose.Image"), System.Drawing.Image)
        Me.PicPTZIrisClose.ImageForClicked = My.Resources.Resources.iris_1
        Me.PicPTZIrisClose.Index = 0
        Me.PicPTZIrisClose.IsShowCaption = False
        Me.PicPTZIrisClose.IsShowClickedImage = True
        Me.PicPTZIrisClose.Location = New System.Drawing.Point(102, 114)
        Me.PicPTZIrisClose.Name = "PicPTZIrisClose"
        Me.PicPTZIrisClose.NormalImageSize = 48
        Me.PicPTZIrisClose.Size = New System.Drawing.Size(48, 48)
        Me.PicPTZIrisClose.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicPTZIrisClose.TabIndex = 18
        Me.PicPTZIrisClose.TabStop = False
        Me.PicPTZIrisClose.ToolTip = "光圈-"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.BtnScanStart)
        Me.Panel3.Controls.Add(Me.lblScan)
        Me.Panel3.Controls.Add(Me.BtnScanStop)
        Me.Panel3.Location = New System.Drawing.Point(1, 70)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(148, 32)
        Me.Panel3.TabIndex = 39
        '
        'PlPresets
        '
        Me.PlPresets.Controls.Add(Me.TabPreset)
        Me.PlPresets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlPresets.Location = New System.Drawing.Point(0, 0)
        Me.PlPresets.Name = "PlPresets"
        Me.PlPresets.Size = New System.Drawing.Size(180, 511)
        Me.PlPresets.TabIndex = 41
        '
        'TabPreset
        '
        Me.TabPreset.Controls.Add(Me.TpPTZ)
        Me.TabPreset.Controls.Add(Me.TpPresetPlus)
        Me.TabPreset.Controls.Add(Me.TpPreset)
        Me.TabPreset.Controls.Add(Me.TpBackup)
        Me.TabPreset.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPreset.Location = New System.Drawing.Point(0, 0)
        Me.TabPreset.Name = "TabPreset"
        Me.TabPreset.SelectedIndex = 0
        Me.TabPreset.Size = New System.Drawing.Size(180, 511)
        Me.TabPreset.TabIndex = 31
        '
        'TpPTZ
        '
        Me.TpPTZ.Controls.Add(Me.PlLens)
        Me.TpPTZ.Controls.Add(Me.PlPTZ)
        Me.TpPTZ.Location = New System.Drawing.Point(4, 22)
        Me.TpPTZ.Name = "TpPTZ"
        Me.TpPTZ.Size = New System.Drawing.Size(172, 485)
        Me.TpPTZ.TabIndex = 3
        Me.TpPTZ.Text = "云台"
        Me.TpPTZ.UseVisualStyleBackColor = True
        '
        'TpPresetPlus
        '
        Me.TpPresetPlus.AutoScroll = True
        Me.TpPresetPlus.Controls.Add(Me.CtlCustomPresets1)
        Me.TpPresetPlus.Location = New System.Drawing.Point(4, 22)
        Me.TpPresetPlus.Name = "TpPresetPlus"
        Me.TpPresetPlus.Padding = New System.Windows.Forms.Padding(3)
        Me.TpPresetPlus.Size = New System.Drawing.Size(172, 485)
        Me.TpPresetPlus.TabIndex = 1
        Me.TpPresetPlus.Text = "辅助功能"
        Me.TpPresetPlus.UseVisualStyleBackColor = True
        '
        'TpPreset
        '
        Me.TpPreset.Controls.Add(Me.PlPresetButton)
        Me.TpPreset.Controls.Add(Me.CDgvPresets)
        Me.TpPreset.Location = New System.Drawing.Point(4, 22)
        Me.TpPreset.Name = "TpPreset"
        Me.TpPreset.Padding = New System.Windows.Forms.Padding(3)
        Me.TpPreset.Size = New System.Drawing.Size(172, 485)
        Me.TpPreset.TabIndex = 0
        Me.TpPreset.Text = "预设点"
        Me.TpPreset.UseVisualStyleBackColor = True
        '
        'PlPresetButton
        '
        Me.PlPresetButton.BackColor = System.Drawing.Color.Transparent
        Me.PlPresetButton.Controls.Add(Me.PicClearPresetSet)
        Me.PlPresetButton.Controls.Add(Me.PicSetPresetSet)
        Me.PlPresetButton.Controls.Add(Me.PicGotoPresetSet)
        Me.PlPresetButton.Location = New System.Drawing.Point(46, 29)
        Me.PlPresetButton.Name = "PlPresetButton"
        Me.PlPresetButton.Size = New System.Drawing.Size(60, 20)
        Me.PlPresetButton.TabIndex = 30
        '
        'PicClearPresetSet
        '
        Me.PicClearPresetSet.BackColor = System.Drawing.Color.Transparent
        Me.PicClearPresetSet.Caption = "PicButton"
        Me.PicClearPresetSet.Checked = False
        Me.PicClearPresetSet.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicClearPresetSet.CheckMode = False
        Me.PicClearPresetSet.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicClearPresetSet.HighLightImage = Nothing
        Me.PicClearPresetSet.Image = CType(resources.GetObject("PicClearPresetSet.Image"), System.Drawing.Image)
        Me.PicClearPresetSet.ImageForClicked = Nothing
        Me.PicClearPresetSet.Index = 0
        Me.PicClearPresetSet.IsShowCaption = False
        Me.PicClearPresetSet.IsShowClickedImage = False
        Me.PicClearPresetSet.Location = New System.Drawing.Point(40, 0)
        Me.PicClearPresetSet.Name = "PicClearPresetSet"
        Me.PicClearPresetSet.NormalImageSize = 20
        Me.PicClearPresetSet.Size = New System.Drawing.Size(20, 20)
        Me.PicClearPresetSet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicClearPresetSet.TabIndex = 2
        Me.PicClearPresetSet.TabStop = False
        Me.PicClearPresetSet.ToolTip = "清除"
        '
        'PicSetPresetSet
        '
        Me.PicSetPresetSet.BackColor = System.Drawing.Color.Transparent
        Me.PicSetPresetSet.Caption = "PicButton"
        Me.PicSetPresetSet.Checked = False
        Me.PicSetPresetSet.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicSetPresetSet.CheckMode = False
        Me.PicSetPresetSet.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicSetPresetSet.HighLightImage = Nothing
        Me.PicSetPresetSet.Image = CType(resources.GetObject("PicSetPresetSet.Image"), System.Drawing.Image)
        Me.PicSetPresetSet.ImageForClicked = Nothing
        Me.PicSetPresetSet.Index = 0
        Me.PicSetPresetSet.IsShowCaption = False
        Me.PicSetPresetSet.IsShowClickedImage = False
        Me.PicSetPresetSet.Location = New System.Drawing.Point(20, 0)
        Me.PicSetPresetSet.Name = "PicSetPresetSet"
        Me.PicSetPresetSet.NormalImageSize = 20
        Me.PicSetPresetSet.Size = New System.Drawing.Size(20, 20)
        Me.PicSetPresetSet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicSetPresetSet.TabIndex = 1
        Me.PicSetPresetSet.TabStop = False
        Me.PicSetPresetSet.ToolTip = "设置"
        '
        'PicGotoPresetSet
        '
        Me.PicGotoPresetSet.BackColor = System.Drawing.Color.Transparent
        Me.PicGotoPresetSet.Caption = "PicButton"
        Me.PicGotoPresetSet.Checked = False
        Me.PicGotoPresetSet.CheckedBackColor = System.Drawing.Color.Empty
        Me.PicGotoPresetSet.CheckMode = False
        Me.PicGotoPresetSet.HighLightBackColor = System.Drawing.Color.Transparent
        Me.PicGotoPresetSet.HighLightImage = Nothing
        Me.PicGotoPresetSet.Image = CType(resources.GetObject("PicGotoPresetSet.Image"), System.Drawing.Image)
        Me.PicGotoPresetSet.ImageForClicked = Nothing
        Me.PicGotoPresetSet.Index = 0
        Me.PicGotoPresetSet.IsShowCaption = False
        Me.PicGotoPresetSet.IsShowClickedImage = False
        Me.PicGotoPresetSet.Location = New System.Drawing.Point(0, 0)
        Me.PicGotoPresetSet.Name = "PicGotoPresetSet"
        Me.PicGotoPresetSet.NormalImageSize = 20
        Me.PicGotoPresetSet.Size = New System.Drawing.Size(20, 20)
        Me.PicGotoPresetSet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicGotoPresetSet.TabIndex = 0
        Me.PicGotoPresetSet.TabStop = False
        Me.PicGotoPresetSet.ToolTip = "调用"
        '
        'CDgvPresets
        '
        Me.CDgvPresets.AllowContinueInput = False
        Me.CDgvPresets.AllowDisplayInput = False
        Me.CDgvPresets.AllowEdit = False
        Me.CDgvPresets.AllowUserToAddRows = False
        Me.CDgvPresets.AllowUserToDeleteRows = False
        Me.CDgvPresets.AllowUserToEditRows = False
        Me.CDgvPresets.AllowUserToResizeColumns = False
        Me.CDgvPresets.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CDgvPresets.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.CDgvPresets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CDgvPresets.ColumnHeadersVisible = False
        Me.CDgvPresets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPresetSerialNumber, Me.colPresetName, Me.colPresetSet, Me.colPresetDelete})
        Me.CDgvPresets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CDgvPresets.Location = New System.Drawing.Point(3, 3)
        Me.CDgvPresets.Name = "CDgvPresets"
        Me.CDgvPresets.ReadOnly = True
        Me.CDgvPresets.RowHeadersVisible = False
        Me.CDgvPresets.RowTemplate.Height = 23
        Me.CDgvPresets.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CDgvPresets.Size = New System.Drawing.Size(166, 479)
        Me.CDgvPresets.TabIndex = 0
        '
        'colPresetSerialNumber
        '
        Me.colPresetSerialNumber.AllowDisplayInput = False
        Me.colPresetSerialNumber.AllowEdit = False
        Me.colPresetSerialNumber.DataTable = Nothing
        Me.colPresetSerialNumber.Decimals = 0
        Me.colPresetSerialNumber.HeaderText = "序号"
        Me.colPresetSerialNumber.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.AllType
        Me.colPresetSerialNumber.IsSerialNumber = False
        Me.colPresetSerialNumber.Name = "colPresetSerialNumber"
        Me.colPresetSerialNumber.ReadOnly = True
        Me.colPresetSerialNumber.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colPresetSerialNumber.TextField = "TEXT"
        Me.colPresetSerialNumber.TextFormat = MireRen.ModAppCtl.TextFormatEnum.ALL
        Me.colPresetSerialNumber.ValueField = "VALUE"
        Me.colPresetSerialNumber.Width = 25
        '
        'colPresetName
        '
        Me.colPresetName.AllowDisplayInput = False
        Me.colPresetName.AllowEdit = False
        Me.colPresetName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPresetName.DataTable = Nothing
        Me.colPresetName.Decimals = 0
        Me.colPresetName.HeaderText = "预设点"
        Me.colPresetName.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.AllType
        Me.colPresetName.IsSerialNumber = False
        Me.colPresetName.Name = "colPresetName"
        Me.colPresetName.ReadOnly = True
        Me.colPresetName.TextAlignment = System.Windows.Forms.DataGridViewContentAlignment.NotSet
        Me.colPresetName.TextField = "TEXT"
        Me.colPresetName.TextFormat = MireRen.ModAppCtl.TextFormatEnum.ALL
        Me.colPresetName.ValueField = "VALUE"
        '
        'colPresetSet
        '
        Me.colPresetSet.HeaderText = "设置"
        Me.colPresetSet.Name = "colPresetSet"
        Me.colPresetSet.ReadOnly = True
        Me.colPresetSet.Text = "+"
        Me.colPresetSet.Visible = False
        Me.colPresetSet.Width = 20
        '
        'colPresetDelete
        '
        Me.colPresetDelete.HeaderText = "删除"
        Me.colPresetDelete.Name = "colPresetDelete"
        Me.colPresetDelete.ReadOnly = True
        Me.colPresetDelete.Text = "-"
        Me.colPresetDelete.Visible = False
        Me.colPresetDelete.Width = 20
        '
        'TpBackup
        '
        Me.TpBackup.Controls.Add(Me.Panel5)
        Me.TpBackup.Controls.Add(Me.Panel4)
        Me.TpBackup.Location = New System.Drawing.Point(4, 22)
        Me.TpBackup.Name = "TpBackup"
        Me.TpBackup.Padding = New System.Windows.Forms.Padding(3)
        Me.TpBackup.Size = New System.Drawing.Size(172, 485)
        Me.TpBackup.TabIndex = 2
        Me.TpBackup.Text = "Backup"
        Me.TpBackup.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblZoom)
        Me.Panel5.Controls.Add(Me.BtnZoomIn)
        Me.Panel5.Controls.Add(Me.Panel3)
        Me.Panel5.Controls.Add(Me.lblAperture)
        Me.Panel5.Controls.Add(Me.BtnApertureReduce)
        Me.Panel5.Controls.Add(Me.BtnZoomOut)
        Me.Panel5.Controls.Add(Me.BtnApertureAdd)
        Me.Panel5.Controls.Add(Me.lblFocus)
        Me.Panel5.Controls.Add(Me.BtnFocusOut)
        Me.Panel5.Controls.Add(Me.BtnFocusIn)
        Me.Panel5.Location = New System.Drawing.Point(16, 132)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(150, 108)
        Me.Panel5.TabIndex = 29
        Me.Panel5.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button4)
        Me.Panel4.Controls.Add(Me.Button3)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Controls.Add(Me.BtnLeft)
        Me.Panel4.Controls.Add(Me.BtnUp)
        Me.Panel4.Controls.Add(Me.BtnAuto)
        Me.Panel4.Controls.Add(Me.BtnDown)
        Me.Panel4.Controls.Add(Me.BtnRight)
        Me.Panel4.Location = New System.Drawing.Point(16, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(150, 122)
        Me.Panel4.TabIndex = 28
        Me.Panel4.Visible = False
        '
        'Button4
        '
        Me.Button4.ImageKey = "BottomRight"
        Me.Button4.ImageList = Me.IlstPTZ32
        Me.Button4.Location = New System.Drawing.Point(93, 78)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(40, 40)
        Me.Button4.TabIndex = 30
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.ImageKey = "BottomLeft"
        Me.Button3.ImageList = Me.IlstPTZ32
        Me.Button3.Location = New System.Drawing.Point(17, 78)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(40, 40)
        Me.Button3.TabIndex = 29
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.ImageKey = "TopRight"
        Me.Button2.ImageList = Me.IlstPTZ32
        Me.Button2.Location = New System.Drawing.Point(93, 5)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 40)
        Me.Button2.TabIndex = 28
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.ImageKey = "TopLeft"
        Me.Button1.ImageList = Me.IlstPTZ32
        Me.Button1.Location = New System.Drawing.Point(17, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 40)
        Me.Button1.TabIndex = 27
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtnLeft
        '
        Me.BtnLeft.ImageKey = "Left"
        Me.BtnLeft.ImageList = Me.IlstPTZ32
        Me.BtnLeft.Location = New System.Drawing.Point(17, 40)
        Me.BtnLeft.Name = "BtnLeft"
        Me.BtnLeft.Size = New System.Drawing.Size(40, 40)
        Me.BtnLeft.TabIndex = 23
        Me.BtnLeft.UseVisualStyleBackColor = True
        '
        'BtnAuto
        '
        Me.BtnAuto.ImageKey = "AutoRotate"
        Me.BtnAuto.ImageList = Me.IlstPTZ32
        Me.BtnAuto.Location = New System.Drawing.Point(55, 40)
        Me.BtnAuto.Name = "BtnAuto"
        Me.BtnAuto.Size = New System.Drawing.Size(40, 40)
        Me.BtnAuto.TabIndex = 26
        Me.BtnAuto.UseVisualStyleBackColor = True
        '
        'BtnRight
        '
        Me.BtnRight.ImageKey = "Right"
        Me.BtnRight.ImageList = Me.IlstPTZ32
        Me.BtnRight.Location = New System.Drawing.Point(93, 40)
        Me.BtnRight.Name = "BtnRight"
        Me.BtnRight.Size = New System.Drawing.Size(40, 40)
        Me.BtnRight.TabIndex = 24
        Me.BtnRight.UseVisualStyleBackColor = True
        '
        'TmrIsShowPresetButton
        '
        Me.TmrIsShowPresetButton.Interval = 200
        '
        'CtlCustomPresets1
        '
        Me.CtlCustomPresets1.AutoScroll = True
        Me.CtlCustomPresets1.AutoScrollMinSize = New System.Drawing.Size(0, 64)
        Me.CtlCustomPresets1.DisplayMode = MIBELIA.CtlCustomPresets.DisplayModeEnum.UserMode
        Me.CtlCustomPresets1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtlCustomPresets1.Location = New System.Drawing.Point(3, 3)
        Me.CtlCustomPresets1.MinimumSize = New System.Drawing.Size(150, 0)
        Me.CtlCustomPresets1.Name = "CtlCustomPresets1"
        Me.CtlCustomPresets1.SelectedIndex = -1
        Me.CtlCustomPresets1.SelectedPresetImage = "-1"
        Me.CtlCustomPresets1.SelectedPresetToolTip = ""
        Me.CtlCustomPresets1.SelectedPresetValue = -1
        Me.CtlCustomPresets1.Size = New System.Drawing.Size(166, 479)
        Me.CtlCustomPresets1.TabIndex = 0
        '
        'CtlPTZ
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PlPresets)
        Me.Name = "CtlPTZ"
        Me.Size = New System.Drawing.Size(180, 511)
        Me.PlPTZ.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.TbPTZSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicUnderlay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlLens.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.PlPresets.ResumeLayout(False)
        Me.TabPreset.ResumeLayout(False)
        Me.TpPTZ.ResumeLayout(False)
        Me.TpPresetPlus.ResumeLayout(False)
        Me.TpPreset.ResumeLayout(False)
        Me.PlPresetButton.ResumeLayout(False)
        CType(Me.CDgvPresets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TpBackup.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblScan As System.Windows.Forms.Label
    Private WithEvents lblAperture As System.Windows.Forms.Label
    Private WithEvents lblFocus As System.Windows.Forms.Label
    Private WithEvents lblZoom As System.Windows.Forms.Label
    Private WithEvents BtnScanStop As System.Windows.Forms.Button
    Private WithEvents BtnScanStart As System.Windows.Forms.Button
    Private WithEvents BtnApertureReduce As System.Windows.Forms.Button
    Private WithEvents BtnApertureAdd As System.Windows.Forms.Button
    Private WithEvents BtnFocusOut As System.Windows.Forms.Button
    Private WithEvents BtnFocusIn As System.Windows.Forms.Button
    Private WithEvents BtnZoomOut As System.Windows.Forms.Button
    Private WithEvents BtnZoomIn As System.Windows.Forms.Button
    Private WithEvents BtnDown As System.Windows.Forms.Button
    Private WithEvents BtnUp As System.Windows.Forms.Button
    Friend WithEvents TtPTZ As System.Windows.Forms.ToolTip
    Friend WithEvents PlPTZ As System.Windows.Forms.Panel
    Friend WithEvents PlLens As System.Windows.Forms.Panel
    Friend WithEvents PlPresets As System.Windows.Forms.Panel
    Friend WithEvents CDgvPresets As MireRen.CtlDataGridViewEx
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents IlstPTZ32 As System.Windows.Forms.ImageList
    Private WithEvents BtnLeft As System.Windows.Forms.Button
    Private WithEvents BtnRight As System.Windows.Forms.Button
    Private WithEvents BtnAuto As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Private WithEvents Button4 As System.Windows.Forms.Button
    Private WithEvents Button3 As System.Windows.Forms.Button
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents iLstPTZ As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox1 As MireRen.CtlPicButton
    Friend WithEvents PictureBox2 As MireRen.CtlPicButton
    Friend WithEvents PictureBox3 As MireRen.CtlPicButton
    Friend WithEvents PictureBox4 As MireRen.CtlPicButton
    Friend WithEvents PicPTZReset As MireRen.CtlPicButton
    Friend WithEvents PicPTZBotton As MireRen.CtlPicButton
    Friend WithEvents PicPTZTop As MireRen.CtlPicButton
    Friend WithEvents PicPTZLeft As MireRen.CtlPicButton
    Friend WithEvents PicPTZRight As MireRen.CtlPicButton
    Friend WithEvents PicPTZZoonIn As MireRen.CtlPicButton
    Friend WithEvents PicPTZZoonOut As MireRen.CtlPicButton
    Friend WithEvents PicPTZFocusNear As MireRen.CtlPicButton
    Friend WithEvents PicPTZFocusFar As MireRen.CtlPicButton
    Friend WithEvents PicPTZIrisOpen As MireRen.CtlPicButton
    Friend WithEvents PicPTZIrisClose As MireRen.CtlPicButton
    Friend WithEvents colPresetSerialNumber As MireRen.DataGridViewColumnEx
    Friend WithEvents colPresetName As MireRen.DataGridViewColumnEx
    Friend WithEvents colPresetSet As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents colPresetDelete As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents PlPresetButton As System.Windows.Forms.Panel
    Friend WithEvents PicClearPresetSet As MireRen.CtlPicButton
    Friend WithEvents PicSetPresetSet As MireRen.CtlPicButton
    Friend WithEvents PicGotoPresetSet As MireRen.CtlPicButton
    Friend WithEvents TmrIsShowPresetButton As System.Windows.Forms.Timer
    Friend WithEvents TabPreset As System.Windows.Forms.TabControl
    Friend WithEvents TpPreset As System.Windows.Forms.TabPage
    Friend WithEvents TpPresetPlus As System.Windows.Forms.TabPage
    Friend WithEvents TpBackup As System.Windows.Forms.TabPage
    Friend WithEvents CtlCustomPresets1 As MIBELIA.CtlCustomPresets
    Friend WithEvents PicUnderlay As System.Windows.Forms.PictureBox
    Friend WithEvents TbPTZSpeed As System.Windows.Forms.TrackBar
    Friend WithEvents TpPTZ As System.Windows.Forms.TabPage
    Friend WithEvents LblPTZInvHV As System.Windows.Forms.Label
    Friend WithEvents LblPTZInvH As System.Windows.Forms.Label
    Friend WithEvents LblPTZInvV As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class

Imports System.ComponentModel

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CtlICamFeatures
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' InitializeComponent must run first; every WithEvents control field stays Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, so the managed container
            ' must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                ' The container owns IlstTitle and CmsFavorites, which InitializeComponent creates
                ' with Me.components, so this one call releases both.
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base control still releases its handle even if disposing
            ' the container throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlICamFeatures))
        Me.TvFeatures = New System.Windows.Forms.TreeView()
        Me.ScFeature = New System.Windows.Forms.SplitContainer()
        Me.CTxtFeature = New MireRen.CtlTextBox()
        Me.PlTop = New System.Windows.Forms.Panel()
        Me.PicAutoHide = New System.Windows.Forms.PictureBox()
        Me.LblDeviceName = New System.Windows.Forms.Label()
        Me.TabCamFeatures = New System.Windows.Forms.TabControl()
        Me.TpFeatureTree = New System.Windows.Forms.TabPage()
        Me.ScTree = New System.Windows.Forms.SplitContainer()
        Me.TpAid = New System.Windows.Forms.TabPage()
        Me.TabAids = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.IlstTitle = New System.Windows.Forms.ImageList(Me.components)
        Me.CmsFavorites = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsmiFavoritesAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiFavoritesRemove = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.ScFeature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScFeature.Panel2.SuspendLayout()
        Me.ScFeature.SuspendLayout()
        Me.PlTop.SuspendLayout()
        CType(Me.PicAutoHide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabCamFeatures.SuspendLayout()
        Me.TpFeatureTree.SuspendLayout()
        CType(Me.ScTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScTree.Panel1.SuspendLayout()
        Me.ScTree.Panel2.SuspendLayout()
        Me.ScTree.SuspendLayout()
        Me.TpAid.SuspendLayout()
        Me.TabAids.SuspendLayout()
        Me.CmsFavorites.SuspendLayout()
        Me.SuspendLayout()
        '
        'TvFeatures
        '
        Me.TvFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TvFeatures.Location = New System.Drawing.Point(0, 0)
        Me.TvFeatures.Name = "TvFeatures"
        Me.TvFeatures.Size = New System.Drawing.Size(150, 299)
        Me.TvFeatures.TabIndex = 0
        '
        'ScFeature
        '
        Me.ScFeature.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScFeature.Location = New System.Drawing.Point(0, 0)
        Me.ScFeature.Name = "ScFeature"
        Me.ScFeature.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ScFeature.Panel2
        '
        Me.ScFeature.Panel2.Controls.Add(Me.CTxtFeature)
        Me.ScFeature.Size = New System.Drawing.Size(232, 299)
        Me.ScFeature.SplitterDistance = 207
        Me.ScFeature.TabIndex = 2
        '
        'CTxtFeature
        '
        Me.CTxtFeature.AcceptsReturn = False
        Me.CTxtFeature.AcceptsTab = False
        Me.CTxtFeature.BackColor = System.Drawing.Color.White
        Me.CTxtFeature.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CTxtFeature.CaptionL = "CaptionL"
        Me.CTxtFeature.CaptionLAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CTxtFeature.CaptionLBackColor = System.Drawing.Color.White
        Me.CTxtFeature.CaptionLBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFeature.CaptionLForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFeature.CaptionLWidth = 0
        Me.CTxtFeature.CaptionR = "CaptionR"
        Me.CTxtFeature.CaptionRAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CTxtFeature.CaptionRBackColor = System.Drawing.Color.White
        Me.CTxtFeature.CaptionRBorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CTxtFeature.CaptionRForeColor = System.Drawing.SystemColors.ControlText
        Me.CTxtFeature.CaptionRWidth = 0
        Me.CTxtFeature.Decimals = 2
        Me.CTxtFeature.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CTxtFeature.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtFeature.HighlightFocused = False
        Me.CTxtFeature.IsReadOnly = True
        Me.CTxtFeature.Location = New System.Drawing.Point(0, 0)
        Me.CTxtFeature.MaxLength = 32767
        Me.CTxtFeature.Multiline = True
        Me.CTxtFeature.Name = "CTxtFeature"
        Me.CTxtFeature.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.CTxtFeature.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CTxtFeature.SelectedText = ""
        Me.CTxtFeature.SelectionLength = 0
        Me.CTxtFeature.SelectionStart = 0
        Me.CTxtFeature.Separator = False
        Me.CTxtFeature.Size = New System.Drawing.Size(232, 88)
        Me.CTxtFeature.TabIndex = 0
        Me.CTxtFeature.Tag1 = Nothing
        Me.CTxtFeature.Tag2 = Nothing
        Me.CTxtFeature.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.CTxtFeature.TextBackColor = System.Drawing.Color.White
        Me.CTxtFeature.TextFont = New System.Drawing.Font("宋体", 9.0!)
        Me.CTxtFeature.TextForeColor = System.Drawing.SystemColors.WindowText
        Me.CTxtFeature.TextFormat = MireRen.ModAppCtl.TextFormatEnum.TEXT
        Me.CTxtFeature.Tooltip = ""
        Me.CTxtFeature.UseSystemPasswordChar = False
        '
        'PlTop
        '
        Me.PlTop.Controls.Add(Me.PicAutoHide)
        Me.PlTop.Controls.Add(Me.LblDeviceName)
        Me.PlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PlTop.Location = New System.Drawing.Point(0, 0)
        Me.PlTop.Name = "PlTop"
        Me.PlTop.Size = New System.Drawing.Size(400, 39)
        Me.PlTop.TabIndex = 3
        '
        'PicAutoHide
        '
        Me.PicAutoHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicAutoHide.BackColor = System.Drawing.Color.Transparent
        Me.PicAutoHide.Image = My.Resources.Resources.pin_v
        Me.PicAutoHide.Location = New System.Drawing.Point(377, 7)
        Me.PicAutoHide.Name = "PicAutoHide"
        Me.PicAutoHide.Size = New System.Drawing.Size(16, 16)
        Me.PicAutoHide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicAutoHide.TabIndex = 1
        Me.PicAutoHide.TabStop = False
        Me.PicAutoHide.Visible = False
        '
        'LblDeviceName
        '
        Me.LblDeviceName.BackColor = System.Drawing.Color.Silver
        Me.LblDeviceName.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblDeviceName.Location = New System.Drawing.Point(0, 0)
        Me.LblDeviceName.Name = "LblDeviceName"
        Me.LblDeviceName.Size = New System.Drawing.Size(400, 30)
        Me.LblDeviceName.TabIndex = 0
        Me.LblDeviceName.Text = "设备名称"
        Me.LblDeviceName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabCamFeatures
        '
        Me.TabCamFeatures.Controls.Add(Me.TpFeatureTree)
        Me.TabCamFeatures.Controls.Add(Me.TpAid)
        Me.TabCamFeatures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabCamFeatures.Location = New System.Drawing.Point(0, 39)
        Me.TabCamFeatures.Name = "TabCamFeatures"
        Me.TabCamFeatures.SelectedIndex = 0
        Me.TabCamFeatures.Size = New System.Drawing.Size(400, 331)
        Me.TabCamFeatures.TabIndex = 0
        '
        'TpFeatureTree
        '
        Me.TpFeatureTree.Controls.Add(Me.ScTree)
        Me.TpFeatureTree.Location = New System.Drawing.Point(4, 22)
        Me.TpFeatureTree.Name = "TpFeatureTree"
        Me.TpFeatureTree.Padding = New System.Windows.Forms.Padding(3)
        Me.TpFeatureTree.Size = New System.Drawing.Size(392, 305)
        Me.TpFeatureTree.TabIndex = 0
        Me.TpFeatureTree.Text = "属性树"
        Me.TpFeatureTree.UseVisualStyleBackColor = True
        '
        'ScTree
        '
        Me.ScTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScTree.Location = New System.Drawing.Point(3, 3)
        Me.ScTree.Name = "ScTree"
        '
        'ScTree.Panel1
        '
        Me.ScTree.Panel1.Controls.Add(Me.TvFeatures)
        Me.ScTree.Panel1MinSize = 150
        '
        'ScTree.Panel2
        '
        Me.ScTree.Panel2.AutoScroll = True
        Me.ScTree.Panel2.Controls.Add(Me.ScFeature)
        Me.ScTree.Panel2MinSize = 200
        Me.ScTree.Size = New System.Drawing.Size(386, 299)
        Me.ScTree.SplitterDistance = 150
        Me.ScTree.TabIndex = 3
        '
        'TpAid
        '
        Me.TpAid.Controls.Add(Me.TabAids)
        Me.TpAid.Location = New System.Drawing.Point(4, 22)
        Me.TpAid.Name = "TpAid"
        Me.TpAid.Padding = New System.Windows.Forms.Padding(3)
        Me.TpAid.Size = New System.Drawing.Size(392, 305)
        Me.TpAid.TabIndex = 1
        Me.TpAid.Text = "辅助设备"
        Me.TpAid.UseVisualStyleBackColor = True
        '
        'TabAids
        '
        Me.TabAids.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabAids.Controls.Add(Me.TabPage1)
        Me.TabAids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabAids.ImageList = Me.IlstTitle
        Me.TabAids.ItemSize = New System.Drawing.Size(48, 18)
        Me.TabAids.Location = New System.Drawing.Point(3, 3)
        Me.TabAids.Multiline = True
        Me.TabAids.Name = "TabAids"
        Me.TabAids.SelectedIndex = 0
        Me.TabAids.Size = New System.Drawing.Size(386, 299)
        Me.TabAids.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(378, 273)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'IlstTitle
        '
        Me.IlstTitle.ImageStream = CType(resources.GetObject("IlstTitle.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IlstTitle.TransparentColor = System.Drawing.Color.Transparent
        Me.IlstTitle.Images.SetKeyName(0, "pin_v")
        Me.IlstTitle.Images.SetKeyName(1, "pin_h")
        Me.IlstTitle.Images.SetKeyName(2, "aidonline")
        Me.IlstTitle.Images.SetKeyName(3, "aidoffline")
        Me.IlstTitle.Images.SetKeyName(4, "aidbusy")
        '
        'CmsFavorites
        '
        Me.CmsFavorites.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmiFavoritesAdd, Me.TsmiFavoritesRemove})
        Me.CmsFavorites.Name = "CmsFavorites"
        Me.CmsFavorites.Size = New System.Drawing.Size(149, 48)
        '
        'TsmiFavoritesAdd
        '
        Me.TsmiFavoritesAdd.Name = "TsmiFavoritesAdd"
        Me.TsmiFavoritesAdd.Size = New System.Drawing.Size(148, 22)
        Me.TsmiFavoritesAdd.Text = "添加至收藏夹"
        '
        'TsmiFavoritesRemove
        '
        Me.TsmiFavoritesRemove.Name = "TsmiFavoritesRemove"
        Me.TsmiFavoritesRemove.Size = New System.Drawing.Size(148, 22)
        Me.TsmiFavoritesRemove.Text = "移除"
        '
        'CtlICamFeatures
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.TabCamFeatures)
        Me.Controls.Add(Me.PlTop)
        Me.Name = "CtlICamFeatures"
        Me.Size = New System.Drawing.Size(400, 370)
        Me.ScFeature.Panel2.ResumeLayout(False)
        CType(Me.ScFeature, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScFeature.ResumeLayout(False)
        Me.PlTop.ResumeLayout(False)
        CType(Me.PicAutoHide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabCamFeatures.ResumeLayout(False)
        Me.TpFeatureTree.ResumeLayout(False)
        Me.ScTree.Panel1.ResumeLayout(False)
        Me.ScTree.Panel2.ResumeLayout(False)
        CType(Me.ScTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScTree.ResumeLayout(False)
        Me.TpAid.ResumeLayout(False)
        Me.TabAids.ResumeLayout(False)
        Me.CmsFavorites.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Fills ScTree.Panel1, whose minimum size of 150 keeps the tree at least 150 pixels wide.
    ''' </summary>
    Friend WithEvents TvFeatures As TreeView
    ''' <summary>
    ''' Split top to bottom, with only Panel2 filled here by CTxtFeature; a splitter distance of 207
    ''' in a 299-pixel height leaves 299 − 207 − 4 = 88 pixels for the text box.
    ''' </summary>
    Friend WithEvents ScFeature As SplitContainer
    Friend WithEvents PlTop As Panel
    ''' <summary>
    ''' Docked to the top of PlTop, taking 30 of its 39 pixels, so PicAutoHide at (377, 7) lies over
    ''' the label's right end.
    ''' </summary>
    Friend WithEvents LblDeviceName As Label
    Friend WithEvents TabCamFeatures As TabControl
    Friend WithEvents TpFeatureTree As TabPage
    Friend WithEvents TpAid As TabPage
    ''' <summary>
    ''' InitializeComponent leaves this hidden, so the pin shows only after other code sets it
    ''' visible.
    ''' </summary>
    Friend WithEvents PicAutoHide As PictureBox
    ''' <summary>
    ''' Key names are given by position to images loaded from the resource stream, so positions 0 to
    ''' 4 must stay matched to those names.
    ''' </summary>
    Friend WithEvents IlstTitle As ImageList
    Friend WithEvents CmsFavorites As ContextMenuStrip
    Friend WithEvents TsmiFavoritesAdd As ToolStripMenuItem
    Friend WithEvents TsmiFavoritesRemove As ToolStripMenuItem
    ''' <summary>
    ''' With Panel1MinSize 150, Panel2MinSize 200 and width 386, the splitter can sit only from 150
    ''' to 386 − 200 − 4 = 182. The initial 150 leaves 232 pixels, the width of ScFeature.
    ''' </summary>
    Friend WithEvents ScTree As SplitContainer
    ''' <summary>
    ''' Tabs sit at the bottom and wrap onto several rows, each 48 by 18 pixels, with icons from
    ''' IlstTitle.
    ''' </summary>
    Friend WithEvents TabAids As TabControl
    Friend WithEvents TabPage1 As TabPage
    ''' <summary>
    ''' Set read-only and multiline in InitializeComponent, so the description can be scrolled but
    ''' not edited.
    ''' </summary>
    Friend WithEvents CTxtFeature As MireRen.CtlTextBox

    Public Event TitleDoubleClick As TitleDoubleClickEventHandler
    Public Event TitleMouseDown As TitleMouseDownEventHandler
    Public Event TitleMouseMove As TitleMouseMoveEventHandler
    Public Event TitleMouseUp As TitleMouseUpEventHandler

    Public Event AutoHideEvent As AutoHideEventEventHandler
    Public Event AidSetUpEvent As AidSetUpEventEventHandler
    Public Event TestEvent As TestEventEventHandler

    ''' <summary>
    ''' Unlike the other title events, this one passes a location instead of mouse event arguments.
    ''' </summary>
    Public Delegate Sub TitleDoubleClickEventHandler(sender As Object, location As Point)
    Public Delegate Sub TitleMouseDownEventHandler(sender As Object, e As MouseEventArgs)
    Public Delegate Sub TitleMouseMoveEventHandler(sender As Object, e As MouseEventArgs)
    Public Delegate Sub TitleMouseUpEventHandler(sender As Object, e As MouseEventArgs)
    ''' <summary>
    ''' Carries only the new hidden state, with no sender.
    ''' </summary>
    Public Delegate Sub AutoHideEventEventHandler(hidden As Boolean)
    Public Delegate Sub AidSetUpEventEventHandler(mac As String, ip As String, cmd As Byte, data As Byte())
    Public Delegate Sub TestEventEventHandler(deviceInfo As ClsDBDevices.DBDeviceInfo)

    Private m_FeatureValues As Dictionary(Of String, Object)
    Private m_FeatureAccessMode As Dictionary(Of String, ClsICamCtrl.FeatureAccessModeEnum)
    Private m_InitializationCompleted As Boolean

    Private m_Features As Dictionary(Of String, Panel)
    Private m_TreePanels As Dictionary(Of String, Panel)
    Private m_LangTree As Dictionary(Of String, String)
    Private m_LangFeature As Dictionary(Of String, String)
    Private m_CtlAids As Dictionary(Of String, SysAid.CtlAid)
    Private m_FeatureNode As Dictionary(Of String, ClsICamCtrl.FeatureNode)
    Private m_GroupNodes As GSXml.ClsXmlNodeList

    Private m_DeviceInfo As ClsDBDevices.DBDeviceInfo

    Private m_IsConnected As Boolean
End Class

' Shows monitoring points, the devices under each point and the aids under each device as one
' tree, and lets the user preview, delay, disconnect, add, rename, alter and delete them. Every
' node carries its kind as a TreeNodeTypeEnum name prefix that StartsWith checks dispatch on, and
' its record in Tag, while the records themselves live in G_Points, G_Devices and G_Aids.
' ShowRootNode must be set before Init: when true the tree gets an editable root with edit
' buttons, and when false each device gets stream child nodes instead. Preview paths log in to the
' device when needed and then raise events for the listener to play the stream. Edits go through
' the CtlDeviceLoginInfo1 panel and end in SavePointsDevices, which saves every collection and
' raises SavePointsDevicesEvent.
Option Compare Text
Option Strict Off
Option Explicit On

Imports MireRen
Imports GSLang
Imports GSXml

''' <summary>
''' Holds no point, device or aid data of its own apart from the two node maps and the current
''' monitor state. Everything the tree shows is read from the global collections and written back to
''' them.
''' </summary>
Public Class CtlMonitorPoints
    Public Sub New()
        MyBase.New()

        ' Times only the designer setup. The result is logged when the global log exists and is
        ' dropped otherwise.
        Dim sw As New Stopwatch
        sw.Start()

        '設計工具需要此呼叫。
        Me.InitializeComponent()

        sw.Stop()

        If G_Log IsNot Nothing Then G_Log.WriteLog(Me.Name & ".InitializeComponent elapsed:" & sw.ElapsedMilliseconds & "ms")
    End Sub

    ''' <summary>
    ''' Raised by SavePointsDevices after the point, device, aid and feature collections have been
    ''' written.
    ''' </summary>
    Public Event SavePointsDevicesEvent()
    Public Event RootSelectedEvent(node As TreeNode)
    Public Event PointSelectedEvent(point As ClsDBPoints.DBPointInfo)
    Public Event DeviceSelectedEvent(devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event AidSelectedEvent(aidInfo As ClsDBAids.DBAidInfo)
    Public Event DeviceInfoClickEvent(devInfo As ClsDBDevices.DBDeviceInfo)
    ''' <summary>
    ''' Raised by DisconnectMonitor with m_SelectedMonitorPlayHandle as it stands, which is -1 when
    ''' no handle has been reported.
    ''' </summary>
    Public Event DeviceDisconnectedEvent(devInfo As ClsDBDevices.DBDeviceInfo, playHandle As Integer)
    Public Event DeviceLoginEvent(devInfo As ClsDBDevices.DBDeviceInfo)
    ''' <summary>
    ''' streamType is 0 for the main stream and 1 for the sub stream, as set by RealPreview,
    ''' TsmiRealM_Click and MonitorPreview.
    ''' </summary>
    Public Event RealPreviewEvent(devInfo As ClsDBDevices.DBDeviceInfo, streamType As Integer)
    ''' <summary>
    ''' delayTime is 3, 10 or 180 from the delay menu, or any value from 1 to 180 that passed the
    ''' check in DelayPreview.
    ''' </summary>
    Public Event DelayPreviewEvent(devInfo As ClsDBDevices.DBDeviceInfo, streamType As Integer, delayTime As Integer)

    Private m_devReconnetMap As Dictionary(Of Integer, DEVICE_INFO)
    Private m_talkDevice As DEVICE_INFO
    Private m_lTalkHandle As IntPtr
    Private m_pTalkDecodeBuf As IntPtr

    ''' <summary>
    ''' Key is the node name "Device_" &amp; DeviceName. Only the first node with a given name is
    ''' stored, so a second device with the same name is skipped by UpdateDevicesStatus,
    ''' SetDeviceNodesLang and ShowVideoStream.
    ''' </summary>
    Private m_DeviceNodes As Dictionary(Of String, TreeNode)    'TreeNode.Name, TreeNode
    ''' <summary>
    ''' Keyed by the owning device node's name and filled only by InitConfigNode.
    ''' </summary>
    Private m_ConfigNodes As Dictionary(Of String, TreeNode)    'TreeNode.Name, TreeNode

    ''' <summary>
    ''' -1 means no play handle is known. ApplyStreamDelay and TsmiRealM_Click treat values of 0 and
    ''' above as an active preview.
    ''' </summary>
    Private m_SelectedMonitorPlayHandle As Integer
    ''' <summary>
    ''' -1 after Init or after SelectedDevice is set to Nothing. 0 is the main stream and 1 the sub
    ''' stream, and RealPreview maps anything outside 0 to 2 back to 0.
    ''' </summary>
    Private m_SelectedMonitorStreamType As Integer
    ''' <summary>
    ''' 0 means real time. Any other value makes TsmiRealM_Click raise DelayPreviewEvent instead of
    ''' starting a live preview.
    ''' </summary>
    Private m_SelectedMonitorDelayTime As Integer

    Private m_ShowVideoStream As Boolean
    ''' <summary>
    ''' Set on mouse enter and cleared on mouse leave. The timer hides the buffer panel only while
    ''' this is False, so moving from the tree onto the panel keeps the panel open.
    ''' </summary>
    Private m_IsShowDispBuf As Boolean

    Private m_LangMe As ClsLangUnit
    ''' <summary>
    ''' Prefix for the channel submenu texts, filled by SetLang. Before SetLang runs it is Nothing,
    ''' which &amp; treats as an empty string, so the items show only the number.
    ''' </summary>
    Private m_LangChannelStr As String

    ''' <summary>
    ''' Chooses the editing layout (root node, label editing, edit buttons) over the viewing layout
    ''' (stream child nodes, preview panel). It is read by Init and by almost every handler, so it
    ''' must be set before Init.
    ''' </summary>
    Public Property ShowRootNode As Boolean
    ''' <summary>
    ''' When False, the context menu is cancelled on opening and right-clicks do not show it.
    ''' </summary>
    Public Property ShowMenu As Boolean

    ''' <summary>
    ''' Rebuilds or strips the child nodes of every tracked device when the value changes. Nothing
    ''' is rebuilt in the editing layout or before Init has created m_DeviceNodes.
    ''' </summary>
    Public Property ShowVideoStream As Boolean
        Set(value As Boolean)
            ' Returning on an unchanged value matters, because a second True would insert a second
            ' set of stream nodes under every device.
            If m_ShowVideoStream = value Then Return
            m_ShowVideoStream = value

            If ShowRootNode Then Return
            If m_DeviceNodes Is Nothing Then Return

            For Each node In m_DeviceNodes.Values
                If value Then
                    InitVideoStream(node)
                    InitAids(node)
                Else
                    ' Clear also removes the aid nodes, which is why switching back on calls
                    ' InitAids again after InitVideoStream.
                    node.Nodes.Clear()
                End If
            Next

            ' The new stream nodes take their captions from the menu items, so they are relabelled
            ' from the language data here.
            If value Then SetDeviceNodesLang()
        End Set
        Get
            Return m_ShowVideoStream
        End Get
    End Property

    ''' <summary>
    ''' Updated in BeforeSelect, so it holds the device of the selection that was just left.
    ''' </summary>
    Public Property PreSelectedDevice As ClsDBDevices.DBDeviceInfo

    ''' <summary>
    ''' Setting Nothing only resets the play handle and stream type and leaves the tree selection as
    ''' it is. Setting a record selects the node with the same DeviceID without raising AfterSelect.
    ''' </summary>
    Public Property SelectedDevice As ClsDBDevices.DBDeviceInfo
        Set(device As ClsDBDevices.DBDeviceInfo)
            If device Is Nothing Then
                m_SelectedMonitorPlayHandle = -1
                m_SelectedMonitorStreamType = -1
            Else
                HighLightDeviceNode(device.DeviceID)
            End If
        End Set
        Get
            ' Returns the device even when a stream, aid or channel node under it is selected,
            ' because SelectedDeviceNode walks up to the owning device.
            Dim node = Me.SelectedDeviceNode
            If node IsNot Nothing Then
                If node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                    Return DirectCast(node.Tag, ClsDBDevices.DBDeviceInfo)
                End If
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Walks from the selected node up through its parents and stops at level 0 without testing it.
    ''' For example, a RealM node at level 3 (root, point, device, RealM) yields the device node at
    ''' level 2.
    ''' </summary>
    Public ReadOnly Property SelectedDeviceNode() As TreeNode
        Get
            Dim node = TvMonitorPoints.SelectedNode
            Do Until node Is Nothing OrElse node.Level = 0
                If node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                    Return node
                End If

                node = node.Parent
            Loop

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Set from outside to the device whose stream is currently playing. ApplyStreamDelay and
    ''' TsmiRealM_Click compare it with SelectedDevice by DeviceID.
    ''' </summary>
    Public Property SelectedMonitorDevice As ClsDBDevices.DBDeviceInfo

    Public Property SelectedMonitorPlayHandle() As Integer
        Set(playHanle As Integer)
            m_SelectedMonitorPlayHandle = playHanle
        End Set
        Get
            Return m_SelectedMonitorPlayHandle
        End Get
    End Property

    Public ReadOnly Property SelectedMonitorStreamType() As Integer
        Get
            Return m_SelectedMonitorStreamType
        End Get
    End Property

    Public ReadOnly Property SelectedMonitorDelayTime() As Integer
        Get
            Return m_SelectedMonitorDelayTime
        End Get
    End Property

    ''' <summary>
    ''' Lets the listener report the stream and delay actually playing, so the menu check marks
    ''' follow it.
    ''' </summary>
    Public Sub SetStreamDealy(streamType As Integer, delayTime As Integer)
        m_SelectedMonitorStreamType = streamType
        m_SelectedMonitorDelayTime = delayTime

        ApplyStreamDelay(streamType, delayTime)
    End Sub

    ''' <summary>
    ''' The language unit must be loaded first because the root caption depends on it. The node maps
    ''' must exist before InitPoints, because InitDevices adds to them.
    ''' </summary>
    Public Sub Init()
        m_LangMe = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")

        m_SelectedMonitorPlayHandle = -1
        m_SelectedMonitorStreamType = -1
        m_SelectedMonitorDelayTime = 0

        m_ShowVideoStream = True

        ' All edit buttons start disabled. AfterSelect enables them according to the node type in
        ' the editing layout.
        BtnAddDevice.Enabled = False
        BtnAddPoint.Enabled = False
        BtnAlter.Enabled = False
        BtnDelete.Enabled = False

        PlButton.Visible = False
        CtlDeviceLoginInfo1.Visible = False
        CtlDeviceLoginInfo1.Init()

        TvMonitorPoints.ShowNodeToolTips = True
        TvMonitorPoints.Nodes.Clear()
        TvMonitorPoints.LabelEdit = False
        TvMonitorPoints.Enabled = True
        PlButton.Enabled = True

        ' The display buffer panel starts hidden and is shown only through ShowHideDispBuf.
        PlDispBuf.Visible = False
        m_IsShowDispBuf = False

        TsmiDevInfo.Visible = False

        If ShowRootNode Then
            Dim rootText = m_LangMe.GetUnit("TvMonitorPoints").GetText()

            ' The root node is keyed "Root" and uses the image key "golbe". InitPoints tests that
            ' image key to decide whether top-level points go under the root.
            TvMonitorPoints.Nodes.Add(TreeNodeTypeEnum.Root.ToString, rootText, "golbe")
            TvMonitorPoints.LabelEdit = True
            ' The root gets the context menu, so Add Point is reachable from it.
            TvMonitorPoints.Nodes(0).ContextMenuStrip = CmsMonitorPoints
            PlButton.Visible = True
        End If

        ' New maps drop every reference to nodes from an earlier Init, since the tree has just
        ' been cleared.
        m_DeviceNodes = New Dictionary(Of String, TreeNode)
        m_ConfigNodes = New Dictionary(Of String, TreeNode)

        InitPoints()
    End Sub

    ''' <summary>
    ''' Builds the tree depth first. With no node it fetches the points whose parent is 0; with a
    ''' node it fetches that point's sub-points. Each new point node is then filled with its own
    ''' sub-points and after them its devices.
    ''' </summary>
    Private Sub InitPoints(Optional ByVal node As TreeNode = Nothing)
        If G_Points Is Nothing Then Return

        Dim points As Dictionary(Of String, ClsDBPoints.DBPointInfo).ValueCollection
        Dim point As ClsDBPoints.DBPointInfo

        If node Is Nothing Then
            points = G_Points.GetSubPoints(0)
        Else
            point = TryCast(node.Tag, ClsDBPoints.DBPointInfo)
            ' The node passed here must carry a DBPointInfo in Tag, because PointID is read from
            ' it directly.
            points = G_Points.GetSubPoints(point.PointID)
        End If

        For Each point In points
            Dim n As TreeNode

            ' Under Option Compare Text the image key comparison ignores case. Top-level points
            ' hang under the root in the editing layout and are tree roots in the viewing layout.
            If point.ParentPointID = 0 Then
                If TvMonitorPoints.Nodes.Count > 0 AndAlso TvMonitorPoints.Nodes(0).ImageKey = "golbe" Then
                    ' The key is "Point_" & PointName, which the StartsWith checks elsewhere rely
                    ' on.
                    n = TvMonitorPoints.Nodes(0).Nodes.Add(TreeNodeTypeEnum.Point.ToString & "_" & point.PointName, point.PointName)
                Else
                    n = TvMonitorPoints.Nodes.Add(TreeNodeTypeEnum.Point.ToString & "_" & point.PointName, point.PointName)
                End If
            Else
                n = node.Nodes.Add(TreeNodeTypeEnum.Point.ToString & "_" & point.PointName, point.PointName)
            End If
            n.Tag = point
            n.ImageKey = "point"
            n.SelectedImageKey = n.ImageKey

            ' The sub-points are added before the devices, so a point lists its sub-points first
            ' and its devices after them.
            InitPoints(n)
            InitDevices(n)
        Next
    End Sub

    ''' <summary>
    ''' Adds one node per device of the point, with an image chosen by device type, and registers it
    ''' in m_DeviceNodes. It then gives each device its stream nodes and aid nodes.
    ''' </summary>
    Private Sub InitDevices(ByVal node As TreeNode)
        If G_Devices Is Nothing Then Return

        Dim point = TryCast(node.Tag, ClsDBPoints.DBPointInfo)
        Dim devices = G_Devices.GetDevices(point.PointID)

        For Each device In devices
            Dim n = node.Nodes.Add(TreeNodeTypeEnum.Device.ToString & "_" & device.DeviceName, device.DeviceName)
            ' The feature form of a camera device is set up as its node is created.
            If device.ICAMFeatureForm IsNot Nothing Then device.ICAMFeatureForm.InitDeviceInfo()
            n.Tag = device
            If device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                n.ImageKey = "ipc"
            ElseIf device.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse device.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                n.ImageKey = "icam"
            Else
                n.ImageKey = "device"
            End If
            n.SelectedImageKey = n.ImageKey

            If Not m_DeviceNodes.ContainsKey(n.Name) Then m_DeviceNodes.Add(n.Name, n)

            ' The stream nodes go in first so that they sit at positions 0 to 3, and the aids are
            ' appended after them.
            InitVideoStream(n)
            InitAids(n)
        Next

        ' Runs once for every point processed. It expands the whole tree and then collapses every
        ' node that is not a point, so points stay open and devices stay folded.
        TvMonitorPoints.ExpandAll()

        For Each treeNode As TreeNode In TvMonitorPoints.Nodes
            CollapseButPoint(treeNode)
        Next

        ' Relabels the stream nodes of every tracked device each time a point is processed.
        SetDeviceNodesLang()
    End Sub

    ''' <summary>
    ''' Each aid node is keyed "Aid_" &amp; AidID and shows the MAC followed by the name in
    ''' brackets.
    ''' </summary>
    Private Sub InitAids(ByVal devicenode As TreeNode)
        If G_Aids Is Nothing Then Return

        Dim device = TryCast(devicenode.Tag, ClsDBDevices.DBDeviceInfo)
        Dim aids = G_Aids.GetAidsByDeviceID(device.DeviceID)

        For Each aid In aids
            Dim n = devicenode.Nodes.Add(TreeNodeTypeEnum.Aid.ToString & "_" & aid.AidID, aid.AidMAC & "(" & aid.AidName & ")")
            n.Tag = aid
            n.ImageKey = "aid"
            n.SelectedImageKey = n.ImageKey
        Next
    End Sub

    ''' <summary>
    ''' Only in the viewing layout. RealM and RealS are inserted at positions 0 and 1 ahead of any
    ''' aid nodes, and an IPC also gets DelayM and DelayS at positions 2 and 3.
    ''' </summary>
    Private Sub InitVideoStream(ByVal devicenode As TreeNode)
        If ShowRootNode Then Return

        Dim devInfo = TryCast(devicenode.Tag, ClsDBDevices.DBDeviceInfo)

        Dim nRealM = New TreeNode(TsmiRealM.Text)
        Dim nRealS = New TreeNode(TsmiRealS.Text)
        ' The part after "_" is the menu item name, which SetDeviceNodesLang uses as the language
        ' lookup key. The "RealM"/"RealS" prefix is what the double-click and display buffer
        ' handlers test.
        nRealM.Name = TreeNodeTypeEnum.RealM.ToString & "_" & TsmiRealM.Name
        nRealS.Name = TreeNodeTypeEnum.RealS.ToString & "_" & TsmiRealS.Name

        If devicenode.Nodes.Count > 0 Then
            devicenode.Nodes.Insert(0, nRealM)
        Else
            devicenode.Nodes.Add(nRealM)
        End If
        devicenode.Nodes.Insert(1, nRealS)

        nRealM.ImageKey = "real"
        nRealM.SelectedImageKey = nRealM.ImageKey
        ' The real-time nodes carry the device record, so the checks that follow read a
        ' non-Nothing Tag.
        nRealM.Tag = devicenode.Tag

        nRealS.ImageKey = "real"
        nRealS.SelectedImageKey = nRealS.ImageKey
        nRealS.Tag = devicenode.Tag

        If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
            Dim nDelayM = New TreeNode(TsmiDelayM.Text)
            Dim nDelayS = New TreeNode(TsmiDelayS.Text)
            nDelayM.Name = TreeNodeTypeEnum.DelayM.ToString & "_" & TsmiDelayM.Name
            nDelayS.Name = TreeNodeTypeEnum.DelayS.ToString & "_" & TsmiDelayS.Name

            devicenode.Nodes.Insert(2, nDelayM)
            devicenode.Nodes.Insert(3, nDelayS)

            nDelayM.ImageKey = "delay"
            nDelayM.SelectedImageKey = nDelayM.ImageKey
            ' Delay nodes carry the stream number rather than the device. The double-click handler
            ' passes this number straight to DelayPreview as the stream type.
            nDelayM.Tag = 0     'IPC support main stream delay; 0 represent main stream, stream type can be 0, 1, 2
            nDelayS.ImageKey = "delay"
            nDelayS.SelectedImageKey = nDelayS.ImageKey
            nDelayS.Tag = 1     'IPC support sub stream delay; 1 represent sub stream, stream type can be 0, 1, 2
        End If
    End Sub

    Private Sub InitConfigNode(ByVal devicenode As TreeNode)
        ' The config node is keyed "Config_" & TsmiDevInfo.Name. Clicking it raises
        ' DeviceInfoClickEvent through NodeMouseClick.
        Dim n = devicenode.Nodes.Add(TreeNodeTypeEnum.Config.ToString & "_" & TsmiDevInfo.Name, TsmiDevInfo.Text)
        n.ImageIndex = 6
        n.SelectedImageIndex = 6

        If Not m_ConfigNodes.ContainsKey(devicenode.Name) Then m_ConfigNodes.Add(devicenode.Name, n)
    End Sub

    ''' <summary>
    ''' Handles the children before the parent (post-order) and collapses every node whose name does
    ''' not begin with "Point", at any depth.
    ''' </summary>
    Private Sub CollapseButPoint(ByVal parentNode As TreeNode)
        For Each node As TreeNode In parentNode.Nodes
            CollapseButPoint(node)
            If Not node.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then node.Collapse()
        Next
    End Sub

    Private Function StartTalkPlay(ByVal nPort As Integer) As Boolean
        Return True
    End Function

    Private Function StopTalkPlay(ByVal nPort As Integer) As Boolean
        Return True
    End Function

    Private Function SendTalkData(ByVal pDataBuffer As IntPtr, ByVal dwDataLength As UInteger) As Boolean
        Return True
    End Function

    Private Function InputTalkData(ByVal pBuf As IntPtr, ByVal nBufLen As UInteger) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The tree and button panel are disabled while the login or preview runs on the UI thread, so
    ''' a second double-click cannot start another one before the first returns.
    ''' </summary>
    Private Sub TvMonitorPoints_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvMonitorPoints.NodeMouseDoubleClick
        Dim streamType As Integer

        If e.Button = MouseButtons.Left Then
            TvMonitorPoints.Enabled = False
            PlButton.Enabled = False

            Dim node = TvMonitorPoints.SelectedNode
            If node IsNot Nothing AndAlso (node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString)) AndAlso node.Tag IsNot Nothing Then
                If node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) Then
                    ' 0 selects the main stream and 1 the sub stream, matching the RealM and RealS
                    ' nodes.
                    streamType = 0
                ElseIf node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString) Then
                    streamType = 1
                End If

                ' The spinner value is passed as the display buffer count stored in the device
                ' record.
                RealPreview(streamType, CSTxtDispBuf.Value)

            ElseIf node IsNot Nothing AndAlso (node.Name.StartsWith(TreeNodeTypeEnum.DelayM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.DelayS.ToString)) AndAlso node.Tag IsNot Nothing AndAlso IsNumeric(node.Tag) Then
                ' No delay string is given, so DelayPreview asks for one in an input box. Option
                ' Strict Off lets the Object Tag convert to Integer here.
                DelayPreview(node.Tag)   'IPC support main stream delay; 0 represent main stream, stream type can be 0, 1, 2

            ElseIf node IsNot Nothing AndAlso node.Name.StartsWith(TreeNodeTypeEnum.Channel.ToString) Then
                ' Channel nodes are created only by AddChannel.
                MonitorPreview()
            End If

            TvMonitorPoints.Enabled = True
            PlButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' CSTxtDispBuf.Tag holds the name of the node the panel was last shown for, so the button acts
    ''' on that node type even if the selection has moved.
    ''' </summary>
    Private Sub BtnDispBuf_Click(sender As Object, e As EventArgs) Handles BtnDispBuf.Click, PicDispBuf.Click
        Dim dispStr = CStr(CSTxtDispBuf.Tag)
        Dim streamType As Integer
        Dim delayTime As Integer

        TvMonitorPoints.Enabled = False
        BtnDispBuf.Enabled = False
        PicDispBuf.Enabled = False

        If dispStr.StartsWith(TreeNodeTypeEnum.RealM.ToString) OrElse dispStr.StartsWith(TreeNodeTypeEnum.RealS.ToString) Then
            Dim node = TvMonitorPoints.SelectedNode

            If node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) Then
                streamType = 0
            ElseIf node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString) Then
                streamType = 1
            End If
            ' For real-time nodes the stream type is taken again from the current selection, and
            ' the spinner value is the display buffer count.
            RealPreview(streamType, CSTxtDispBuf.Value)

        ElseIf dispStr.StartsWith(TreeNodeTypeEnum.DelayM.ToString) Then
            ' For delay nodes the stream is fixed by the node type, and the spinner value is
            ' passed as the delay string. The input box is therefore skipped unless that value is
            ' empty.
            DelayPreview(0, CSTxtDispBuf.Value)

        ElseIf dispStr.StartsWith(TreeNodeTypeEnum.DelayS.ToString) Then
            DelayPreview(1, CSTxtDispBuf.Value)
        End If

        BtnDispBuf.Enabled = True
        PicDispBuf.Enabled = True
        TvMonitorPoints.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs only in the viewing layout, and only when a device or one of its real-time nodes is
    ''' selected. A device that is already signed in (LoginID 0 or higher) is reused; otherwise it
    ''' is logged in first. The record is then written back into the device node and
    ''' RealPreviewEvent is raised.
    ''' </summary>
    Public Sub RealPreview(streamType As Integer, dispBuf As Integer)
        If ShowRootNode Then Return

        Dim node = TvMonitorPoints.SelectedNode
        Dim loginResult As Integer
        Dim devInfo As ClsDBDevices.DBDeviceInfo
        Dim errorMsg As String = "", errorCode As String = ""
        If node IsNot Nothing AndAlso (node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString)) Then
            devInfo = SelectedDevice
            If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                m_SelectedMonitorStreamType = streamType

                ' Keeps 0, 1 and 2 and maps any other value to 0. For example, 5 becomes 0.
                Select Case m_SelectedMonitorStreamType
                    Case 0, 1, 2
                    Case Else
                        m_SelectedMonitorStreamType = 0
                End Select
                ' Live preview clears any delay, so the menu marks are reapplied as real time.
                m_SelectedMonitorDelayTime = 0
                ApplyStreamDelay(m_SelectedMonitorStreamType, 0)

                If devInfo.LoginID >= 0 Then
                    G_Log.WriteLog(devInfo.DeviceIP & " Signed in before, LoginID=" & devInfo.LoginID)
                    ' A channel of 0 or less is treated as channel 1.
                    If devInfo.Channel <= 0 Then devInfo.Channel = 1
                    ' The node Tag is rewritten only when the buffer count has changed.
                    If devInfo.DisplayBufNum <> dispBuf Then
                        devInfo.DisplayBufNum = dispBuf
                        Me.SelectedDeviceNode.Tag = devInfo
                    End If

                    RaiseEvent RealPreviewEvent(devInfo, m_SelectedMonitorStreamType)
                Else
                    ' On success the returned ID becomes LoginID. On failure the text filled into
                    ' errorMsg is shown and no event is raised.
                    loginResult = HCLoginDevice(devInfo, errorMsg)
                    If loginResult >= 0 Then
                        G_Log.WriteLog(devInfo.DeviceIP & " Device login succeeded, LoginID=" & loginResult)
                        devInfo.LoginID = loginResult
                        If devInfo.Channel <= 0 Then devInfo.Channel = 1
                        devInfo.DisplayBufNum = dispBuf
                        Me.SelectedDeviceNode.Tag = devInfo

                        RaiseEvent RealPreviewEvent(devInfo, m_SelectedMonitorStreamType)
                    Else
                        SysMsgBox(errorMsg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                    End If
                End If

            ElseIf devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If devInfo.LoginID >= 0 Then
                    G_Log.WriteLog(devInfo.DeviceIP & " Signed in before, LoginID=" & devInfo.LoginID)
                    ' Camera devices always preview channel 1.
                    devInfo.Channel = 1

                    RaiseEvent RealPreviewEvent(devInfo, m_SelectedMonitorStreamType)
                Else
                    ' LoginID 0 marks a camera as opened, because the camera open call returns no
                    ' login ID.
                    If devInfo.ICam.OpenICam(errorCode) Then
                        G_Log.WriteLog(devInfo.DeviceIP & " Device login succeeded, LoginID=" & 0)
                        devInfo.LoginID = 0
                        devInfo.Channel = 1

                        Me.SelectedDeviceNode.Tag = devInfo
                        ' The main form's feature form is prepared for the camera before the
                        ' preview event is raised.
                        G_FormMain.InitFeatureForm(devInfo)

                        RaiseEvent RealPreviewEvent(devInfo, m_SelectedMonitorStreamType)
                    Else
                        ' A failed open marks the device offline. The error code is then looked up
                        ' in the language table of the camera SDK that matches the device type.
                        devInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Offline
                        If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                            errorMsg = G_LangWK.GetUnit("sdk").GetUnit("MvCameraControl").GetUnit("ErrorCode").GetUnit(errorCode).GetText()
                        ElseIf devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                            errorMsg = G_LangWK.GetUnit("sdk").GetUnit("MVCAMSDK").GetUnit("ErrorCode").GetUnit(errorCode).GetText()
                        End If

                        SysMsgBox(errorMsg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty delay string is replaced by the user's entry in a numeric input box prefilled with
    ''' the spinner value. Values outside 1 to 180 show message 002 (for example 0 or 181), and a
    ''' non-numeric entry does nothing.
    ''' </summary>
    Public Sub DelayPreview(streamType As Integer, Optional deylayTime As String = "")
        Dim unit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
        Dim msg As String = unit.GetUnit("msgs").GetUnit("001").GetText()

        If String.IsNullOrEmpty(deylayTime) Then deylayTime = SysInputBox(msg, G_MSG_TITLE, CStr(CSTxtDispBuf.Value), -1, -1, TextFormatEnum.Numeric)

        If IsNumeric(deylayTime) Then
            If CInt(deylayTime) < 1 OrElse CInt(deylayTime) > 180 Then
                msg = unit.GetUnit("msgs").GetUnit("002").GetText()
                SysMsgBox(msg, SysMsgBoxStyle.OkOnly, G_MSG_TITLE)
            Else
                Dim loginResult As Integer
                Dim devInfo As ClsDBDevices.DBDeviceInfo

                ' A device that is not signed in is logged in first. Its record is written back
                ' through SelectedDevice, which selects the node with that DeviceID and reads its
                ' Tag again.
                If SelectedDevice.LoginID < 0 Then
                    devInfo = Me.SelectedDevice
                    Dim errorMsg As String = String.Empty
                    loginResult = HCLoginDevice(devInfo, errorMsg)
                    Me.SelectedDevice = devInfo
                    devInfo = Me.SelectedDevice

                    If loginResult >= 0 Then
                        G_Log.WriteLog(Me.SelectedDevice.DeviceIP & " Device login succeeded, LoginID=" & loginResult)
                        devInfo.LoginID = loginResult
                        devInfo.Channel = 1
                        ' After a successful login LoginID and channel 1 are stored on the record.
                        Me.SelectedDevice = devInfo
                    End If
                End If

                ' The event is raised after the login step whatever its result, with the record
                ' currently on the selected device node.
                RaiseEvent DelayPreviewEvent(Me.SelectedDevice, streamType, CInt(deylayTime))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The node text is the channel number, converted implicitly, and the key is "Channel_" &amp;
    ''' device name &amp; "_" &amp; number. Tag holds the channel info until MonitorPreview replaces
    ''' it with the device record.
    ''' </summary>
    Private Sub AddChannel(ByVal deviceNode As TreeNode, ByVal devicename As String, ByVal channelNum As Integer, ByVal channelInfo As ClsHCNet.NET_DVR_IPCHANINFO)
        Dim channelNode = deviceNode.Nodes.Add(TreeNodeTypeEnum.Channel.ToString & "_" & devicename & "_" & channelNum, channelNum)
        channelNode.Tag = channelInfo
        channelNode.ContextMenuStrip = CmsMonitorPoints
        channelNode.ImageIndex = -1
        deviceNode.ExpandAll()
    End Sub

    ''' <summary>
    ''' The parent of the selected channel node must be a device. A device that is signed in uses
    ''' the channel number from the node text. A device logged in here gets channel -1 before
    ''' RealPreviewEvent is raised.
    ''' </summary>
    Private Sub MonitorPreview()
        If ShowRootNode Then Return

        Dim deviceNode = TvMonitorPoints.SelectedNode.Parent
        Dim channelNode = TvMonitorPoints.SelectedNode
        Dim errorMsg As String = ""

        If deviceNode IsNot Nothing AndAlso deviceNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
            Dim device = DirectCast(deviceNode.Tag, ClsDBDevices.DBDeviceInfo)
            If device.LoginID >= 0 Then
                ' CInt of the node text works because AddChannel sets the text to the channel
                ' number.
                device.Channel = CInt(channelNode.Text)
                RaiseEvent RealPreviewEvent(device, m_SelectedMonitorStreamType)

                channelNode.Tag = device
            Else
                Dim loginResult = HCLoginDevice(device, errorMsg)

                If loginResult >= 0 Then
                    device.LoginID = loginResult
                    device.Channel = -1
                    RaiseEvent RealPreviewEvent(device, m_SelectedMonitorStreamType)

                    channelNode.Tag = device
                Else
                    SysMsgBox(errorMsg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The index argument is not read.
    ''' </summary>
    Public Sub CloseMonitor(index As Integer, devInfo As ClsDBDevices.DBDeviceInfo)
        ' Device nodes are searched in the three levels below the top of the tree, and the first
        ' node with a matching DeviceID gets the passed record as its Tag.
        For Each rootNode As TreeNode In TvMonitorPoints.Nodes
            For Each pointNode As TreeNode In rootNode.Nodes
                If pointNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                    Dim pointDevice = DirectCast(pointNode.Tag, ClsDBDevices.DBDeviceInfo)
                    If pointDevice.DeviceID = devInfo.DeviceID Then
                        pointNode.Tag = devInfo
                        Return
                    End If
                End If
                For Each deviceNode As TreeNode In pointNode.Nodes
                    If deviceNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                        Dim device = DirectCast(deviceNode.Tag, ClsDBDevices.DBDeviceInfo)
                        If device.DeviceID = devInfo.DeviceID Then
                            deviceNode.Tag = devInfo
                            Return
                        End If
                    End If
                    ' Depth three reaches devices under a sub-point in the editing layout (root,
                    ' point, sub-point, device). Nodes deeper than that are not searched.
                    For Each subPointNode As TreeNode In deviceNode.Nodes
                        If subPointNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                            Dim device = DirectCast(subPointNode.Tag, ClsDBDevices.DBDeviceInfo)
                            If device.DeviceID = devInfo.DeviceID Then
                                subPointNode.Tag = devInfo
                                Return
                            End If
                        End If
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' An aid can be added only under a selected device node, whose DeviceID is passed in the ID
    ''' slot. Any other type needs a selected point and passes -1. Otherwise message 008 or 000 is
    ''' shown and the method returns.
    ''' </summary>
    Public Sub AddDeviceToClient(mac As String, ip As String, port As Integer, type As ClsDBDevices.DeviceTypeEnum, sn As String)
        Dim selectedNode = Me.TvMonitorPoints.SelectedNode

        Dim pointid As Integer
        If type = ClsDBDevices.DeviceTypeEnum.AID Then
            If selectedNode Is Nothing OrElse Not selectedNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                Dim msg As String = unit.GetUnit("msgs").GetUnit("008").GetText()
                SysMsgBox(msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                Return
            Else
                Dim device As ClsDBDevices.DBDeviceInfo = DirectCast(selectedNode.Tag, ClsDBDevices.DBDeviceInfo)
                pointid = device.DeviceID
            End If
        Else
            If selectedNode Is Nothing OrElse Not selectedNode.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
                Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                Dim msg As String = unit.GetUnit("msgs").GetUnit("000").GetText()
                SysMsgBox(msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                Return
            Else
                pointid = -1
            End If
        End If

        ' The login panel opens prefilled with the discovered values and the user name "admin".
        ' The tree stays disabled until DeviceAdded or CancelButtonClicked re-enables it.
        CtlDeviceLoginInfo1.Action = CtlDeviceLoginInfo.ActionEnum.AddNew
        CtlDeviceLoginInfo1.DeviceType = type
        CtlDeviceLoginInfo1.LoadDeviceInfo(selectedNode.Text, pointid, "", mac, ip, port, sn, "admin", "")
        CtlDeviceLoginInfo1.Visible = True
        CtlDeviceLoginInfo1.BringToFront()
        TvMonitorPoints.Enabled = False
    End Sub

    ''' <summary>
    ''' The menu is cancelled when ShowMenu is off or nothing is selected. The edit items mirror the
    ''' enabled state of the matching buttons, which AfterSelect sets per node type.
    ''' </summary>
    Private Sub CmsMonitorPoints_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmsMonitorPoints.Opening
        If ShowMenu = False Then
            e.Cancel = True
            Return
        End If

        Dim selectedNode = Me.TvMonitorPoints.SelectedNode
        If selectedNode Is Nothing Then
            e.Cancel = True
            Return
        End If
        TsmiAddDevice.Visible = Me.BtnAddDevice.Enabled
        TsmiAddPoint.Visible = Me.BtnAddPoint.Enabled
        TsmiAlter.Visible = Me.BtnAlter.Enabled
        TsmiDelete.Visible = Me.BtnDelete.Enabled
        TsmiRealM.Visible = False
        TsmiRealS.Visible = False
        TsmiDelayM.Visible = False
        TsmiDelayS.Visible = False
        TsmiDisconnect.Visible = False
        TsmiDevInfo.Visible = False

        TsmiDisconnect.Enabled = False
        ' In the editing layout a device node offers Alter and Delete. In the viewing layout it
        ' offers previews, delays and disconnect instead.
        If selectedNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
            If Me.ShowRootNode Then
                Me.TsmiAlter.Visible = True
                Me.TsmiDelete.Visible = True
            Else
                Dim device = DirectCast(selectedNode.Tag, ClsDBDevices.DBDeviceInfo)

                ' The channel submenus are rebuilt on every opening, so they always match the
                ' selected device.
                Me.TsmiRealM.DropDownItems.Clear()
                Me.TsmiRealS.DropDownItems.Clear()
                For Each mi As ToolStripMenuItem In Me.TsmiDelayM.DropDownItems
                    mi.DropDownItems.Clear()
                Next
                For Each mi As ToolStripMenuItem In Me.TsmiDelayS.DropDownItems
                    mi.DropDownItems.Clear()
                Next
                ' A device with more than one channel offers each channel under both streams.
                For n As Integer = 1 To If(device.TotalChannel > 1, device.TotalChannel, 0)
                    For Each mi As ToolStripMenuItem In {TsmiRealM, TsmiRealS}
                        ' The channel number goes in the item's Tag, which TsmiRealMChannel_Click
                        ' reads back.
                        mi.DropDownItems.Add(New ToolStripMenuItem(m_LangChannelStr & n, Nothing, AddressOf TsmiRealMChannel_Click) With {.Tag = n})
                    Next
                Next

                ' Removing before adding keeps the number of Click subscriptions the same however
                ' often the menu opens.
                RemoveHandler Me.TsmiRealM.Click, AddressOf TsmiRealM_Click
                RemoveHandler Me.TsmiRealS.Click, AddressOf TsmiRealM_Click

                AddHandler TsmiRealM.Click, AddressOf TsmiRealM_Click
                AddHandler TsmiRealS.Click, AddressOf TsmiRealM_Click

                TsmiRealM.Visible = True
                TsmiRealS.Visible = True

                If device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                    TsmiDelayM.Visible = True
                    TsmiDelayS.Visible = True
                End If

                TsmiDisconnect.Visible = True
                ' Re-marks the active stream and delay items for the device just opened on.
                ApplyStreamDelay(m_SelectedMonitorStreamType, m_SelectedMonitorDelayTime)

                ' Disconnect is enabled only when the device is signed in and is also listed in
                ' G_ConnectingDevices.
                If device.LoginID >= 0 AndAlso G_ConnectingDevices.ContainsKey(device.DeviceID) Then
                    TsmiDisconnect.Enabled = True
                End If
            End If
        Else
            ' For any node other than a device, the menu opens only in the editing layout.
            e.Cancel = Not Me.ShowRootNode
        End If
    End Sub

    Private Sub TsmiAddPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiAddPoint.Click, BtnAddPoint.Click
        AddPoint()
    End Sub

    ''' <summary>
    ''' Adds a point under the selected node and starts editing its label. A level-0 parent makes
    ''' the new point top-level (ParentPointID 0); otherwise the parent point's ID is used.
    ''' </summary>
    Private Sub AddPoint()
        Dim rootNode = TvMonitorPoints.TopNode
        Dim node = TvMonitorPoints.SelectedNode
        Dim parentPointInfo As ClsDBPoints.DBPointInfo
        Dim pointInfo = New ClsDBPoints.DBPointInfo
        Dim n As TreeNode

        pointInfo.PointName = TreeNodeTypeEnum.Point.ToString
        pointInfo.PointID = 1

        If node.Level = 0 Then
            pointInfo.ParentPointID = 0
        Else
            parentPointInfo = CType(node.Tag, ClsDBPoints.DBPointInfo)
            pointInfo.ParentPointID = parentPointInfo.PointID
        End If

        pointInfo.PointID = G_Points.GetNewPointID()
        Dim count = 0
        ' Makes the default name unique. If "Point" and "Point1" exist, the loop stops at
        ' "Point2".
        While G_Points.ContainsPointName(pointInfo.PointName)
            count += 1
            pointInfo.PointName = TreeNodeTypeEnum.Point.ToString & count
        End While

        ' The key is the bare name, without "_". It still begins with "Point", so every StartsWith
        ' check treats the node as a point.
        n = node.Nodes.Add(pointInfo.PointName, pointInfo.PointName)
        G_Points.Add(pointInfo.PointName, pointInfo)

        n.Tag = pointInfo
        n.ContextMenuStrip = CmsMonitorPoints
        n.ImageKey = "point"
        n.SelectedImageKey = n.ImageKey

        TvMonitorPoints.ExpandAll()
        ' Label editing must be on for BeginEdit to let the user type the name.
        TvMonitorPoints.LabelEdit = True

        n.BeginEdit()
    End Sub

    ''' <summary>
    ''' Renames only point nodes. A name already used by another point shows message 007 and cancels
    ''' the edit. Otherwise the record takes the new name and everything is saved.
    ''' </summary>
    Private Sub TvMonitorPoints_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TvMonitorPoints.AfterLabelEdit
        If e.Node.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
            Dim pointInfo = CType(e.Node.Tag, ClsDBPoints.DBPointInfo)

            If Not String.IsNullOrEmpty(e.Label) AndAlso G_Points.ContainsPointName(e.Label) Then
                Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                Dim msg As String = unit.GetUnit("msgs").GetUnit("007").GetText()
                SysMsgBox(msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                e.CancelEdit = True
            Else
                Dim oldPointName As String = pointInfo.PointName

                ' e.Label is Nothing when the edit ends without a change, so the node's current
                ' text is kept.
                pointInfo.PointName = CType(IIf(e.Label Is Nothing, e.Node.Text, e.Label), String)
                e.Node.Tag = pointInfo

                G_Points.Item(oldPointName) = pointInfo

                SavePointsDevices()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each save here writes all four collections, whatever changed.
    ''' </summary>
    Private Sub SavePointsDevices()
        G_Points.SavePoints()
        G_Devices.SaveDevices()
        G_Aids.SaveAids()

        G_ICamFeatures.SaveICamFeatures()

        RaiseEvent SavePointsDevicesEvent()
    End Sub

    ''' <summary>
    ''' Asks for confirmation with "#x#" replaced by the node text (first occurrence only). In the
    ''' editing layout, deleting a device or aid whose device is in G_ConnectingDevices is refused
    ''' with message 009.
    ''' </summary>
    Private Sub TsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiDelete.Click, BtnDelete.Click
        Dim selectedNode = Me.TvMonitorPoints.SelectedNode
        Dim deleteMsg As String
        Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
        deleteMsg = unit.GetUnit("msgs").GetUnit("005").GetText()
        deleteMsg = Replace(deleteMsg, "#x#", selectedNode.Text, 1)
        If SysMsgBox(deleteMsg, SysMsgBoxStyle.YesNo, G_MSG_TITLE) <> SysMsgBoxResult.Yes Then Return

        If Me.ShowRootNode Then
            If selectedNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                Dim device As ClsDBDevices.DBDeviceInfo = CType(selectedNode.Tag, ClsDBDevices.DBDeviceInfo)
                If G_ConnectingDevices.ContainsKey(device.DeviceID) Then
                    Dim unit2 As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                    Dim msg As String = unit2.GetUnit("msgs").GetUnit("009").GetText()
                    SysMsgBox(msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                    Return
                End If
            ElseIf selectedNode.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
                Dim aid As ClsDBAids.DBAidInfo = CType(selectedNode.Tag, ClsDBAids.DBAidInfo)
                If G_ConnectingDevices.ContainsKey(aid.DeviceID) Then
                    Dim unit2 As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                    Dim msg As String = unit2.GetUnit("msgs").GetUnit("009").GetText()
                    SysMsgBox(msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                    Return
                End If
            End If
        End If

        DeletePointOrDevice(selectedNode)
    End Sub

    ''' <summary>
    ''' Deletes the node and everything beneath it, after first refusing if any device in the
    ''' subtree is connecting. Every node removed also removes its record, and each recursive call
    ''' saves, so a point with two devices is saved three times.
    ''' </summary>
    Private Sub DeletePointOrDevice(node As TreeNode)
        If node Is Nothing Then Return

        Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
        Dim msg As String = unit.GetUnit("msgs").GetUnit("003").GetText()

        If node.Nodes.Count > 0 Then
            ' The count is taken before the loop. Walking the indexes backwards keeps the
            ' remaining ones valid while children remove themselves.
            Dim count As Integer = node.Nodes.Count
            Dim connectingDevices As New Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo)  'DeviceID, DBDeviceInfo
            ' The whole subtree is checked before anything is removed, so a refusal leaves the
            ' tree unchanged.
            CheckPointContainsConnectingDevices(node, connectingDevices)
            If connectingDevices.Count > 0 Then
                Dim devList As String = G_LangWK.GetUnit("commons").GetUnit("device").GetText()
                For Each devInfo In connectingDevices.Values
                    devList &= vbCrLf & devInfo.DeviceName & "(" & devInfo.DeviceIP & ")"
                Next
                ' The message lists every connecting device by name and IP, followed by message
                ' 003.
                devList &= vbCrLf & msg

                SysMsgBox(devList, SysMsgBoxStyle.Information, G_MSG_TITLE)
                Return
            Else
                For i As Integer = count - 1 To 0 Step -1
                    Dim subNode = node.Nodes(i)
                    DeletePointOrDevice(subNode)
                Next
            End If
        End If

        If node.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
            Dim pointInfo As ClsDBPoints.DBPointInfo = CType(node.Tag, ClsDBPoints.DBPointInfo)
            G_Points.Remove(pointInfo.PointName)

        ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
            Dim device As ClsDBDevices.DBDeviceInfo = CType(node.Tag, ClsDBDevices.DBDeviceInfo)
            ' Protects a device reached directly, without a parent point going through the subtree
            ' check.
            If G_ConnectingDevices.ContainsKey(device.DeviceID) Then
                Dim devStr As String = G_LangWK.GetUnit("commons").GetUnit("device").GetText()
                SysMsgBox(devStr & " " & device.DeviceName & " (" & device.DeviceIP & ") " & msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                Return
            End If

            ' The plans collection is locked while the device's plans are removed and saved.
            SyncLock G_Plans
                Dim plans As System.Collections.ObjectModel.Collection(Of ClsPlans.PlanInfo) = G_Plans.Item(device.DeviceID)
                For Each plan As ClsPlans.PlanInfo In plans
                    G_Plans.RemovePlan(plan.DeviceID)
                Next
                G_Plans.SavePlans()
            End SyncLock

            ' Removes each OSD entry stored for the device.
            Dim osds As System.Collections.ObjectModel.Collection(Of SysONVIF.MediaConf.ClsOSD.OSDStructure) = G_OSDs.Item(device.DeviceID)
            For Each osdstru In osds
                G_OSDs.Remove(device.DeviceID, osdstru)
            Next

            ' Cameras are closed through their own SDK, and other devices are logged out by their
            ' login ID.
            If device.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse device.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                device.ICam.CloseICam(Nothing)
            Else
                HCLogoutDevice(device.LoginID, "")
            End If
            G_Devices.Remove(device.DeviceID)
            If m_DeviceNodes.ContainsKey(node.Name) Then m_DeviceNodes.Remove(node.Name)
            G_ICamFeatures.RemoveICamFavorite(device.DeviceID)

        ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
            Dim aid As ClsDBAids.DBAidInfo = CType(node.Tag, ClsDBAids.DBAidInfo)
            G_Aids.Remove(aid.AidID)
        End If

        ' The node leaves the tree only after its record and related data are gone.
        node.Remove()

        SavePointsDevices()
    End Sub

    ''' <summary>
    ''' Walks the subtree depth first and adds each device found in G_ConnectingDevices to the
    ''' dictionary, keyed by DeviceID. A device already listed is not added again.
    ''' </summary>
    Private Sub CheckPointContainsConnectingDevices(node As TreeNode, ByRef connectingDevices As Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo))
        If node Is Nothing Then Return
        If node.Nodes.Count > 0 Then
            Dim count As Integer = node.Nodes.Count

            For index As Integer = count - 1 To 0 Step -1
                Dim subNode = node.Nodes(index)
                CheckPointContainsConnectingDevices(subNode, connectingDevices)
            Next
        End If

        If node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
            Dim device As ClsDBDevices.DBDeviceInfo = CType(node.Tag, ClsDBDevices.DBDeviceInfo)
            If G_ConnectingDevices.ContainsKey(device.DeviceID) AndAlso Not connectingDevices.ContainsKey(device.DeviceID) Then
                connectingDevices.Add(device.DeviceID, device)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right-click with nothing selected selects the node under the pointer, so the context menu
    ''' has a target.
    ''' </summary>
    Private Sub TvMonitorPoints_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TvMonitorPoints.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso TvMonitorPoints.SelectedNode Is Nothing Then
            Dim selNode = TvMonitorPoints.GetNodeAt(e.X, e.Y)
            If selNode IsNot Nothing Then
                TvMonitorPoints.SelectedNode = selNode
                TvMonitorPoints.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A point is renamed in place. In the editing layout a device or aid opens the login panel
    ''' prefilled from its record; if its device is connecting, message 004 is shown instead.
    ''' </summary>
    Private Sub TsmiAlter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiAlter.Click, BtnAlter.Click
        Dim selectedNode = Me.TvMonitorPoints.SelectedNode
        If selectedNode IsNot Nothing Then
            If selectedNode.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
                ' BeginEdit only takes effect while LabelEdit is on, which AfterSelect sets for
                ' points in the editing layout.
                selectedNode.BeginEdit()
            ElseIf selectedNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                If Me.ShowRootNode Then
                    Dim device As ClsDBDevices.DBDeviceInfo = CType(selectedNode.Tag, ClsDBDevices.DBDeviceInfo)
                    If G_ConnectingDevices.ContainsKey(device.DeviceID) Then
                        Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                        Dim msg As String = unit.GetUnit("msgs").GetUnit("004").GetText()
                        SysMsgBox(msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                        Return
                    End If

                    CtlDeviceLoginInfo1.DeviceType = device.DeviceType
                    CtlDeviceLoginInfo1.Action = CtlDeviceLoginInfo.ActionEnum.Modify
                    ' The parent node's text is shown as the location, and the DeviceID goes in
                    ' the ID slot.
                    CtlDeviceLoginInfo1.LoadDeviceInfo(selectedNode.Parent.Text, device.DeviceID, device.DeviceName, device.DeviceMAC, device.DeviceIP, device.DevicePort, device.DeviceSN, device.UserName, device.Password)
                    CtlDeviceLoginInfo1.Visible = True
                    CtlDeviceLoginInfo1.BringToFront()
                    TvMonitorPoints.Enabled = False
                    PlButton.Enabled = False
                End If
            ElseIf selectedNode.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
                Dim aid As ClsDBAids.DBAidInfo = CType(selectedNode.Tag, ClsDBAids.DBAidInfo)
                If G_ConnectingDevices.ContainsKey(aid.DeviceID) Then
                    Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                    Dim msg As String = unit.GetUnit("msgs").GetUnit("004").GetText()
                    SysMsgBox(msg, SysMsgBoxStyle.Information, G_MSG_TITLE)
                    Return
                End If

                CtlDeviceLoginInfo1.DeviceType = ClsDBDevices.DeviceTypeEnum.AID
                CtlDeviceLoginInfo1.Action = CtlDeviceLoginInfo.ActionEnum.Modify
                ' The aid's DeviceID goes in the ID slot and the serial number is left blank.
                CtlDeviceLoginInfo1.LoadDeviceInfo(selectedNode.Parent.Text, aid.DeviceID, aid.AidName, aid.AidMAC, aid.AidIP, aid.AidPort, "", aid.UserName, aid.Password)
                CtlDeviceLoginInfo1.Visible = True
                CtlDeviceLoginInfo1.BringToFront()
                TvMonitorPoints.Enabled = False
                PlButton.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Editing layout only. With a device selected the panel adds an aid under it, passing the
    ''' device's ID. With a point selected the panel is reset from AID to IPC, so the new entry is a
    ''' device.
    ''' </summary>
    Private Sub TsmiAddDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiAddDevice.Click, BtnAddDevice.Click
        If Me.ShowRootNode Then
            Dim selectedNode = Me.TvMonitorPoints.SelectedNode
            Dim devID As Integer = -1
            If selectedNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                Dim device As ClsDBDevices.DBDeviceInfo = CType(selectedNode.Tag, ClsDBDevices.DBDeviceInfo)
                devID = device.DeviceID
                CtlDeviceLoginInfo1.DeviceType = ClsDBDevices.DeviceTypeEnum.AID
            Else
                If CtlDeviceLoginInfo1.DeviceType = ClsDBDevices.DeviceTypeEnum.AID Then
                    CtlDeviceLoginInfo1.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC
                End If
            End If

            CtlDeviceLoginInfo1.Action = CtlDeviceLoginInfo.ActionEnum.AddNew
            ' A new device starts with port 8000 and empty name, address and credentials.
            CtlDeviceLoginInfo1.LoadDeviceInfo(TvMonitorPoints.SelectedNode.Text, devID, "", "", "", 8000, "", "", "")
            CtlDeviceLoginInfo1.Visible = True
            CtlDeviceLoginInfo1.BringToFront()
            TvMonitorPoints.Enabled = False
            PlButton.Enabled = False
        End If
    End Sub

    Private Sub TsmiAddAid_Click(sender As Object, e As EventArgs)
        If Me.ShowRootNode Then
            TvMonitorPoints.Enabled = False
            PlButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Hides the panel and then adds an aid or a device, depending on the type the panel was last
    ''' set to. It saves everything before re-enabling the tree.
    ''' </summary>
    Private Sub CtlDeviceLoginInfo1_DeviceAdded(devicename As String, mac As String, ip As String, port As Integer, sn As String, username As String, password As String) Handles CtlDeviceLoginInfo1.DeviceAdded
        CtlDeviceLoginInfo1.Visible = False
        If CtlDeviceLoginInfo1.DeviceType = ClsDBDevices.DeviceTypeEnum.AID Then
            AddOrModifyAid(devicename, mac, ip, port, username, password)
        Else
            AddDevice(devicename, mac, ip, port, CtlDeviceLoginInfo1.DeviceType, sn, username, password)
        End If
        SavePointsDevices()
        TvMonitorPoints.Enabled = True
        PlButton.Enabled = True
    End Sub

    Private Sub CtlDeviceLoginInfo1_DeviceModify(devicename As String, mac As String, ip As String, port As Integer, sn As String, username As String, password As String) Handles CtlDeviceLoginInfo1.DeviceModify
        CtlDeviceLoginInfo1.Visible = False
        TvMonitorPoints.Enabled = True
        PlButton.Enabled = True

        ' AddOrModifyAid adds an aid when a device node is selected and updates the aid when an
        ' aid node is selected.
        If CtlDeviceLoginInfo1.DeviceType = ClsDBDevices.DeviceTypeEnum.AID Then
            AddOrModifyAid(devicename, mac, ip, port, username, password)
        Else
            ModifyDevice(devicename, mac, ip, port, sn, username, password)
        End If
        SavePointsDevices()
    End Sub

    ''' <summary>
    ''' Builds a new device record (LoginID -1, not signed in) and adds it under the selected point
    ''' with a fresh ID. Nothing happens unless a point is selected. No stream nodes are added,
    ''' matching the editing layout where the login panel is used.
    ''' </summary>
    Private Sub AddDevice(devicename As String, mac As String, ip As String, port As Integer, devicetype As ClsDBDevices.DeviceTypeEnum, sn As String, username As String, password As String)
        Dim selectedNode = Me.TvMonitorPoints.SelectedNode
        Dim pointInfo As ClsDBPoints.DBPointInfo
        Dim deviceInfo As ClsDBDevices.DBDeviceInfo = New ClsDBDevices.DBDeviceInfo
        Dim DeviceWithSnSet As HashSet(Of Integer) = New HashSet(Of Integer)

        deviceInfo.DeviceName = devicename
        deviceInfo.DeviceID = 0
        deviceInfo.DeviceMAC = mac
        deviceInfo.DeviceIP = ip
        deviceInfo.DevicePort = port
        deviceInfo.DeviceType = devicetype
        deviceInfo.DeviceSN = sn
        deviceInfo.UserName = username
        deviceInfo.Password = password
        deviceInfo.LoginID = -1

        If selectedNode.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
            pointInfo = CType(selectedNode.Tag, ClsDBPoints.DBPointInfo)
            deviceInfo.PointID = pointInfo.PointID

            deviceInfo.DeviceID = G_Devices.GetNewDeviceID()

            ' The node key is "Device_" & name, the same form InitDevices uses, so m_DeviceNodes
            ' and the StartsWith checks find it.
            Dim n = selectedNode.Nodes.Add(TreeNodeTypeEnum.Device.ToString & "_" & deviceInfo.DeviceName, deviceInfo.DeviceName)

            G_Devices.Add(deviceInfo)

            n.Tag = deviceInfo
            n.ContextMenuStrip = CmsMonitorPoints
            If deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                n.ImageKey = "ipc"
            ElseIf deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                n.ImageKey = "icam"
            Else
                n.ImageKey = "device"
            End If
            n.SelectedImageKey = n.ImageKey

            If Not m_DeviceNodes.ContainsKey(n.Name) Then m_DeviceNodes.Add(n.Name, n)

            n.Parent.ExpandAll()
        End If
    End Sub

    ''' <summary>
    ''' Under a device node, adds a new aid with a fresh ID unless that device already has an aid
    ''' with the same MAC, which shows message 006. Under an aid node, updates that aid's fields and
    ''' node text in place.
    ''' </summary>
    Private Sub AddOrModifyAid(aidname As String, mac As String, ip As String, port As Integer, username As String, password As String)
        Dim selectedNode = Me.TvMonitorPoints.SelectedNode
        If selectedNode Is Nothing Then Return

        If selectedNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
            Dim deviceInfo = DirectCast(selectedNode.Tag, ClsDBDevices.DBDeviceInfo)
            Dim aidInfo As ClsDBAids.DBAidInfo = New ClsDBAids.DBAidInfo
            Dim n As TreeNode
            If G_Aids.ContainsAidMac(deviceInfo.DeviceID, mac) Then
                Dim unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints")
                Dim msg As String = unit.GetUnit("msgs").GetUnit("006").GetText()
                SysMsgBox(msg, SysMsgBoxStyle.OkOnly, G_MSG_TITLE)
            Else
                aidInfo.AidName = aidname
                aidInfo.DeviceID = deviceInfo.DeviceID
                aidInfo.AidIP = ip
                aidInfo.AidMAC = mac
                aidInfo.AidID = G_Aids.GetNewAidID()
                ' New aids are stored with empty credentials.
                aidInfo.UserName = ""
                aidInfo.Password = ""
                n = selectedNode.Nodes.Add(TreeNodeTypeEnum.Aid.ToString & "_" & aidInfo.AidID, aidInfo.AidMAC & "(" & aidInfo.AidName & ")")

                G_Aids.Add(aidInfo)

                n.Tag = aidInfo
                n.ContextMenuStrip = CmsMonitorPoints
                n.ImageKey = "aid"
                n.SelectedImageKey = n.ImageKey

                TvMonitorPoints.ExpandAll()
            End If
        ElseIf selectedNode.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
            Dim aidInfo As ClsDBAids.DBAidInfo = DirectCast(selectedNode.Tag, ClsDBAids.DBAidInfo)
            aidInfo.AidName = aidname
            aidInfo.AidIP = ip
            aidInfo.AidMAC = mac
            aidInfo.UserName = username
            aidInfo.Password = password
            G_Aids.Item(aidInfo.AidID) = aidInfo

            selectedNode.Tag = aidInfo
            selectedNode.Text = aidInfo.AidMAC & "(" & aidInfo.AidName & ")"
        End If
    End Sub

    ''' <summary>
    ''' Writes the edited fields into the selected device's record when its ID is known, saves the
    ''' devices, and renames the node's text and key to the new name.
    ''' </summary>
    Private Sub ModifyDevice(devicename As String, mac As String, ip As String, port As Integer, sn As String, username As String, password As String)
        Dim selectedNode = Me.TvMonitorPoints.SelectedNode
        Dim deviceInfo = TryCast(selectedNode.Tag, ClsDBDevices.DBDeviceInfo)

        If G_Devices.ContainsDeviceID(deviceInfo.DeviceID) Then
            deviceInfo.DeviceType = CtlDeviceLoginInfo1.DeviceType
            deviceInfo.DeviceName = devicename
            deviceInfo.DeviceMAC = mac
            deviceInfo.DeviceIP = ip
            deviceInfo.DevicePort = port
            deviceInfo.DeviceSN = sn
            deviceInfo.UserName = username
            deviceInfo.Password = password
            G_Devices.Item(deviceInfo.DeviceID) = deviceInfo

            G_Devices.SaveDevices()
        End If

        selectedNode.Text = deviceInfo.DeviceName
        selectedNode.Name = TreeNodeTypeEnum.Device.ToString & "_" & deviceInfo.DeviceName
    End Sub

    Private Sub CtlDeviceLoginInfo1_CancelButtonClicked() Handles CtlDeviceLoginInfo1.CancelButtonClicked
        CtlDeviceLoginInfo1.Visible = False
        TvMonitorPoints.Enabled = True
        PlButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Records the device of the outgoing selection, because SelectedDevice still reads the old
    ''' node at this point.
    ''' </summary>
    Private Sub TvMonitorPoints_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TvMonitorPoints.BeforeSelect
        PreSelectedDevice = SelectedDevice
    End Sub

    ''' <summary>
    ''' Raises the selection event for the node type. Aid, stream and channel nodes also raise
    ''' DeviceSelectedEvent for the device that owns them. In the editing layout it then enables
    ''' only the buttons that suit the node.
    ''' </summary>
    Private Sub TvMonitorPoints_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TvMonitorPoints.AfterSelect
        Dim node = TvMonitorPoints.SelectedNode

        Me.TvMonitorPoints.LabelEdit = False

        If node IsNot Nothing Then
            BtnAddDevice.Enabled = False
            BtnAddPoint.Enabled = False
            BtnAlter.Enabled = False
            BtnDelete.Enabled = False

            If node.Name.StartsWith(TreeNodeTypeEnum.Root.ToString) Then
                RaiseEvent RootSelectedEvent(node)
            ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
                ' e.Node is the node just selected, the same node held by SelectedNode here.
                Dim point As ClsDBPoints.DBPointInfo = CType(e.Node.Tag, ClsDBPoints.DBPointInfo)
                RaiseEvent PointSelectedEvent(point)
            ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                Dim device As ClsDBDevices.DBDeviceInfo = CType(node.Tag, ClsDBDevices.DBDeviceInfo)
                RaiseEvent DeviceSelectedEvent(device)
            ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
                Dim aid As ClsDBAids.DBAidInfo = CType(node.Tag, ClsDBAids.DBAidInfo)

                RaiseEvent AidSelectedEvent(aid)
                If Me.SelectedDeviceNode IsNot Nothing Then
                    Dim device As ClsDBDevices.DBDeviceInfo = CType(Me.SelectedDeviceNode.Tag, ClsDBDevices.DBDeviceInfo)
                    RaiseEvent DeviceSelectedEvent(device)
                End If
            Else
                If Me.SelectedDeviceNode IsNot Nothing Then
                    Dim device As ClsDBDevices.DBDeviceInfo = CType(Me.SelectedDeviceNode.Tag, ClsDBDevices.DBDeviceInfo)
                    RaiseEvent DeviceSelectedEvent(device)
                End If
            End If

            If ShowRootNode Then
                If node.Name.StartsWith(TreeNodeTypeEnum.Root.ToString) Then
                    BtnAddPoint.Enabled = True
                ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
                    ' Sub-points can be added only under points directly below the root (level 1),
                    ' so points nest at most two deep.
                    If node.Level = 1 Then BtnAddPoint.Enabled = True
                    BtnAddDevice.Enabled = True
                    BtnAlter.Enabled = True
                    BtnDelete.Enabled = True
                    If ShowRootNode Then TvMonitorPoints.LabelEdit = True
                ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                    Dim device As ClsDBDevices.DBDeviceInfo = CType(node.Tag, ClsDBDevices.DBDeviceInfo)
                    BtnAddDevice.Enabled = True
                    BtnAlter.Enabled = True
                    BtnDelete.Enabled = True

                    ' When stream nodes are hidden, selecting a device starts a main-stream
                    ' preview right away.
                    If Me.m_ShowVideoStream = False Then RaiseEvent RealPreviewEvent(device, 0)
                ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
                    BtnAlter.Enabled = True
                    BtnDelete.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like a radio group across both delay submenus: only the clicked item stays checked.
    ''' Its name is then mapped to a stream and delay, for example TsmiDelayS10 gives stream 1 and
    ''' delay 10.
    ''' </summary>
    Private Sub TsmiDelayM3_Click(sender As Object, e As EventArgs) Handles TsmiDelayM3.Click, TsmiDelayM10.Click, TsmiDelayM180.Click, TsmiDelayS3.Click, TsmiDelayS10.Click, TsmiDelayS180.Click
        For Each mi As ToolStripMenuItem In TsmiDelayM.DropDownItems
            mi.Checked = (mi Is sender)
        Next

        For Each mi As ToolStripMenuItem In TsmiDelayS.DropDownItems
            mi.Checked = (mi Is sender)
        Next

        Dim streamType As Integer, delayTime As Integer

        If TryCast(sender, ToolStripMenuItem).Checked Then
            Select Case TryCast(sender, ToolStripMenuItem).Name
                Case TsmiDelayM3.Name
                    streamType = 0
                    delayTime = 3

                Case TsmiDelayM10.Name
                    streamType = 0
                    delayTime = 10

                Case TsmiDelayM180.Name
                    streamType = 0
                    delayTime = 180

                Case TsmiDelayS3.Name
                    streamType = 1
                    delayTime = 3

                Case TsmiDelayS10.Name
                    streamType = 1
                    delayTime = 10

                Case TsmiDelayS180.Name
                    streamType = 1
                    delayTime = 180
            End Select

            Dim loginResult As Integer
            Dim devInfo As ClsDBDevices.DBDeviceInfo

            ' A device that is not signed in is logged in first, as in DelayPreview. The event is
            ' then raised with the record now on the selected device node.
            If SelectedDevice.LoginID < 0 Then
                devInfo = Me.SelectedDevice
                Dim errorMsg As String = String.Empty
                loginResult = HCLoginDevice(devInfo, errorMsg)
                Me.SelectedDevice = devInfo
                devInfo = Me.SelectedDevice

                If loginResult >= 0 Then
                    G_Log.WriteLog(SelectedDevice.DeviceIP & " Device login succeeded, LoginID=" & loginResult)
                    devInfo.LoginID = loginResult
                    devInfo.Channel = 1
                    Me.SelectedDevice = devInfo
                End If
            End If

            ' Marks the chosen delay item before the event is raised.
            ApplyStreamDelay(streamType, delayTime)

            RaiseEvent DelayPreviewEvent(Me.SelectedDevice, streamType, delayTime)
        End If
    End Sub

    ''' <summary>
    ''' Sets the selected device's channel from the item's Tag, or 1 when the Tag is not numeric. It
    ''' then forwards the parent menu item, so TsmiRealM_Click reads the stream type from that
    ''' parent.
    ''' </summary>
    Private Sub TsmiDelayM3Channel_Click(sender As Object, e As EventArgs)
        Dim channelMI = TryCast(sender, ToolStripMenuItem)

        Dim node = Me.TvMonitorPoints.SelectedNode
        If node IsNot Nothing AndAlso (node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString)) Then
            Dim devInfo = Me.SelectedDevice
            If IsNumeric(channelMI.Tag) Then
                devInfo.Channel = CInt(channelMI.Tag)
            Else
                devInfo.Channel = 1
            End If
            node.Tag = devInfo

            TsmiRealM_Click(channelMI.OwnerItem, e)
        End If
    End Sub

    ''' <summary>
    ''' Only acts with a device node selected. It stops any current preview, takes the stream type
    ''' from the clicked item's Tag, and starts a live or delayed preview according to the stored
    ''' delay. It then marks the menu as real time.
    ''' </summary>
    Private Sub TsmiRealM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiRealM.Click, TsmiRealS.Click
        Dim streamType As Integer, loginResult As Integer
        Dim node = TvMonitorPoints.SelectedNode
        Dim channel As Integer
        Dim devInfo As ClsDBDevices.DBDeviceInfo

        If node IsNot Nothing AndAlso node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
            ' AndAlso binds tighter than OrElse, so a play handle other than -1 triggers the
            ' disconnect by itself.
            If m_SelectedMonitorPlayHandle <> -1 OrElse (Not IsNothing(SelectedDevice) AndAlso Not IsNothing(SelectedMonitorDevice) AndAlso SelectedDevice.DeviceID = SelectedMonitorDevice.DeviceID) AndAlso m_SelectedMonitorPlayHandle >= 0 Then DisconnectMonitor()

            m_SelectedMonitorStreamType = CInt(CType(sender, ToolStripMenuItem).Tag)
            If m_SelectedMonitorDelayTime = 0 Then
                RealPreview(m_SelectedMonitorStreamType, CSTxtDispBuf.Value)
            Else
                RaiseEvent DelayPreviewEvent(SelectedDevice, m_SelectedMonitorStreamType, m_SelectedMonitorDelayTime)
            End If
            ApplyStreamDelay(m_SelectedMonitorStreamType, 0)
        End If
    End Sub

    ''' <summary>
    ''' Sets the selected device's channel from the submenu item's Tag, or 1 when the Tag is not
    ''' numeric, and writes the record back to the node. It then forwards the parent RealM or RealS
    ''' item as the sender.
    ''' </summary>
    Private Sub TsmiRealMChannel_Click(sender As Object, e As EventArgs)
        Dim channelMI = TryCast(sender, ToolStripMenuItem)

        Dim node = Me.TvMonitorPoints.SelectedNode
        If node IsNot Nothing AndAlso (node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString)) Then
            Dim devInfo = Me.SelectedDevice
            If IsNumeric(channelMI.Tag) Then
                devInfo.Channel = CInt(channelMI.Tag)
            Else
                devInfo.Channel = 1
            End If
            node.Tag = devInfo

            TsmiRealM_Click(channelMI.OwnerItem, e)
        End If
    End Sub

    Private Sub TsmiDevInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiDevInfo.Click
        RaiseEvent DeviceInfoClickEvent(Me.SelectedDevice)
    End Sub

    ''' <summary>
    ''' Clears and re-enables every stream and delay item. Then, if the selected device is the one
    ''' playing with a handle of 0 or more, it checks and disables the item matching the stream and
    ''' delay so it cannot be chosen again. For example, (1, 10) marks TsmiDelayS10. Delays other
    ''' than 0, 3, 10 and 180 mark nothing.
    ''' </summary>
    Private Sub ApplyStreamDelay(ByVal streamType As Integer, ByVal delayTime As Integer)
        TsmiRealM.Checked = False
        TsmiRealM.Enabled = True
        TsmiRealS.Checked = False
        TsmiRealS.Enabled = True

        For Each mi As ToolStripMenuItem In TsmiDelayM.DropDownItems
            mi.Checked = False
            mi.Enabled = True
        Next

        For Each mi As ToolStripMenuItem In TsmiDelayS.DropDownItems
            mi.Checked = False
            mi.Enabled = True
        Next

        If Not IsNothing(SelectedDevice) AndAlso Not IsNothing(SelectedMonitorDevice) AndAlso SelectedDevice.DeviceID = SelectedMonitorDevice.DeviceID AndAlso m_SelectedMonitorPlayHandle >= 0 Then
            Select Case delayTime
                Case 0      'real time
                    Select Case streamType
                        Case 0
                            TsmiRealM.Checked = True
                            TsmiRealM.Enabled = False
                        Case 1
                            TsmiRealS.Checked = True
                            TsmiRealS.Enabled = False
                    End Select
                Case 3
                    If streamType = 0 Then
                        TsmiDelayM3.Checked = True
                        TsmiDelayM3.Enabled = False
                    Else
                        TsmiDelayS3.Checked = True
                        TsmiDelayS3.Enabled = False
                    End If
                Case 10
                    If streamType = 0 Then
                        TsmiDelayM10.Checked = True
                        TsmiDelayM10.Enabled = False
                    Else
                        TsmiDelayS10.Checked = True
                        TsmiDelayS10.Enabled = False
                    End If
                Case 180
                    If streamType = 0 Then
                        TsmiDelayM180.Checked = True
                        TsmiDelayM180.Enabled = False
                    Else
                        TsmiDelayS180.Checked = True
                        TsmiDelayS180.Enabled = False
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Level-0 nodes can never be renamed: the root in the editing layout, or top-level points in
    ''' the viewing layout.
    ''' </summary>
    Private Sub TvMonitorPoints_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TvMonitorPoints.BeforeLabelEdit
        If e.Node.Level = 0 Then e.CancelEdit = True
    End Sub

    Private Sub TsmiDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsmiDisconnect.Click
        DisconnectMonitor()
    End Sub

    ''' <summary>
    ''' Does nothing until SelectedMonitorDevice has been set from outside.
    ''' </summary>
    Private Sub DisconnectMonitor()
        If Not IsNothing(SelectedMonitorDevice) Then
            RaiseEvent DeviceDisconnectedEvent(SelectedMonitorDevice, m_SelectedMonitorPlayHandle)
        End If
    End Sub

    ''' <summary>
    ''' Loads the channel prefix, the button and menu captions, and the root caption. It then
    ''' relabels the device child nodes and the login panel. The buttons reuse the texts of the
    ''' matching menu items.
    ''' </summary>
    Public Sub SetLang()
        Dim unit = G_LangWK.GetUnit("commons")
        Dim cms = m_LangMe.GetUnit("CmsMonitorPoints")
        Dim rootText = m_LangMe.GetUnit("TvMonitorPoints").GetText()

        m_LangChannelStr = unit.GetUnit("channel").GetText()

        Me.BtnAddPoint.Text = cms.GetUnit("TsmiAddPoint").GetText()
        Me.BtnAddDevice.Text = cms.GetUnit("TsmiAddDevice").GetText()
        Me.BtnAlter.Text = cms.GetUnit("TsmiAlter").GetText()
        Me.BtnDelete.Text = cms.GetUnit("TsmiDelete").GetText()

        Me.TsmiAddPoint.Text = cms.GetUnit("TsmiAddPoint").GetText()
        Me.TsmiAddDevice.Text = cms.GetUnit("TsmiAddDevice").GetText()
        Me.TsmiAlter.Text = cms.GetUnit("TsmiAlter").GetText()
        Me.TsmiDelete.Text = cms.GetUnit("TsmiDelete").GetText()
        If ShowRootNode AndAlso TvMonitorPoints.Nodes.Count > 0 Then
            Me.TvMonitorPoints.Nodes(0).Text = rootText
        End If

        ' Each menu item is looked up by its own name. The empty Catch leaves the old text when
        ' the lookup throws.
        For Each mi As ToolStripItem In CmsMonitorPoints.Items
            Try
                mi.Text = cms.GetUnit(mi.Name).GetText()
            Catch ex As Exception

            End Try
        Next

        SetDeviceNodesLang()

        CtlDeviceLoginInfo1.SetLang()
    End Sub

    ''' <summary>
    ''' Gives every non-aid child of each tracked device the text and tooltip of the language entry
    ''' named after the second "_" part of its key. For example, "RealM_TsmiRealM" uses the entry
    ''' "TsmiRealM".
    ''' </summary>
    Public Sub SetDeviceNodesLang()
        Dim unit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitorPoints").GetUnit("CmsMonitorPoints")
        Dim nameParts() As String

        If m_DeviceNodes Is Nothing Then Return

        For Each deviceNode In m_DeviceNodes.Values
            For Each devCaptionNode As TreeNode In deviceNode.Nodes
                If Not devCaptionNode.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
                    nameParts = Split(devCaptionNode.Name, "_")
                    ' A key without "_" would have no second part. Only stream and config nodes
                    ' reach here, and they are all built with one.
                    devCaptionNode.Text = unit.GetUnit(nameParts(1)).GetText
                    devCaptionNode.ToolTipText = unit.GetUnit(nameParts(1)).GetUnit("ToolTip").GetText
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Searches each top-level node in turn and returns True on the first match.
    ''' </summary>
    Public Function HighLightDeviceNode(ByVal deviceID As Integer) As Boolean
        For Each rootNode As TreeNode In TvMonitorPoints.Nodes
            If HighLightDeviceNode(deviceID, rootNode) Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Recurses only into point nodes, so devices under sub-points are found but the children of a
    ''' device are not searched.
    ''' </summary>
    Private Function HighLightDeviceNode(ByVal deviceID As Integer, ByVal parentNode As TreeNode) As Boolean
        For Each node As TreeNode In parentNode.Nodes
            If node.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                Dim device = DirectCast(node.Tag, ClsDBDevices.DBDeviceInfo)
                If device.DeviceID = deviceID Then
                    ' AfterSelect is detached around the assignment, so highlighting a device
                    ' raises no selection event and starts no preview. BeforeSelect still runs and
                    ' updates PreSelectedDevice.
                    RemoveHandler TvMonitorPoints.AfterSelect, AddressOf TvMonitorPoints_AfterSelect
                    TvMonitorPoints.SelectedNode = node
                    AddHandler TvMonitorPoints.AfterSelect, AddressOf TvMonitorPoints_AfterSelect
                    Return True
                End If
            ElseIf node.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) Then
                If node.Nodes.Count > 0 Then
                    If HighLightDeviceNode(deviceID, node) Then Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Reads the stream type from the item's Tag and lets DelayPreview ask for the delay.
    ''' </summary>
    Private Sub TsmiStreamType0Delay_Click(sender As Object, e As EventArgs)
        If IsNumeric(TryCast(sender, ToolStripMenuItem).Tag) Then
            Dim streamType As Integer = CInt(CType(sender, ToolStripMenuItem).Tag)
            DelayPreview(streamType)
        End If
    End Sub

    ''' <summary>
    ''' Hides the buffer panel, then selects the clicked node so menus and actions act on it. A
    ''' right-click with menus enabled opens the menu for points and devices and returns. A config
    ''' node raises DeviceInfoClickEvent. Any other click offers the buffer panel, which appears
    ''' only for stream nodes.
    ''' </summary>
    Private Sub TvMonitorPoints_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TvMonitorPoints.NodeMouseClick
        ShowHideDispBuf(False)
        TvMonitorPoints.SelectedNode = e.Node
        If ShowMenu AndAlso e.Button = MouseButtons.Right Then
            If TvMonitorPoints.SelectedNode.Name.StartsWith(TreeNodeTypeEnum.Point.ToString) OrElse TvMonitorPoints.SelectedNode.Name.StartsWith(TreeNodeTypeEnum.Device.ToString) Then
                TvMonitorPoints.SelectedNode.ContextMenuStrip = CmsMonitorPoints
                CmsMonitorPoints.Show()
            End If
            Return
        End If

        If e.Node.Name.StartsWith(TreeNodeTypeEnum.Config.ToString) Then
            RaiseEvent DeviceInfoClickEvent(Me.SelectedDevice)
            Return
        End If

        ShowHideDispBuf(True)
    End Sub

    ''' <summary>
    ''' Shared by the tree and every part of the panel, so moving between them counts as staying
    ''' inside. The picture is greyed while the pointer is over it.
    ''' </summary>
    Private Sub TvMonitorPoints_MouseEnter(sender As Object, e As EventArgs) Handles TvMonitorPoints.MouseEnter, CSTxtDispBuf.MouseEnter, CSTxtDispBuf.CaptionLMouseEnter, BtnDispBuf.MouseEnter, PicDispBuf.MouseEnter
        m_IsShowDispBuf = True
        If Not PlDispBuf.Visible Then ShowHideDispBuf(True)
        If sender Is PicDispBuf Then PicDispBuf.BackColor = Color.Gray
    End Sub

    Private Sub TvMonitorPoints_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles TvMonitorPoints.MouseLeave, CSTxtDispBuf.MouseLeave, CSTxtDispBuf.CaptionLMouseLeave, BtnDispBuf.MouseLeave, PicDispBuf.MouseLeave
        m_IsShowDispBuf = False
        ' Hiding is left to the timer, which gives the pointer time to reach the panel.
        TmrShowDispBuf.Enabled = True

        If sender Is PicDispBuf Then PicDispBuf.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Hides the panel and stops the timer only if no mouse enter has set the flag again since the
    ''' last leave.
    ''' </summary>
    Private Sub TmrShowDispBuf_Tick(sender As Object, e As EventArgs) Handles TmrShowDispBuf.Tick
        If Not m_IsShowDispBuf Then
            TmrShowDispBuf.Enabled = False
            ShowHideDispBuf(False)
        End If
    End Sub

    ''' <summary>
    ''' Never shown in the editing layout. For a selected stream node the panel records the node
    ''' name for BtnDispBuf_Click, then sets the spinner's limit and caption. It is placed to the
    ''' left of the node: a node at Left 120 with a panel 90 wide gives Left 31.
    ''' </summary>
    Private Sub ShowHideDispBuf(visible As Boolean)
        If ShowRootNode Then
            PlDispBuf.Visible = False
            Return
        End If

        If visible Then
            Dim node = TvMonitorPoints.SelectedNode

            If Not IsNothing(node) AndAlso (node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.DelayM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.DelayS.ToString)) Then
                CSTxtDispBuf.Tag = node.Name
                If node.Name.StartsWith(TreeNodeTypeEnum.RealM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.RealS.ToString) Then
                    ' A real-time node uses the spinner as a display buffer count of up to 50. A
                    ' delay node uses it as a delay of up to 180, the same upper limit
                    ' DelayPreview enforces.
                    CSTxtDispBuf.Maximum = 50
                    CSTxtDispBuf.CaptionL = m_LangMe.GetUnit("CSTxtDispBuf").GetUnit("Real").GetText()
                    TtDispBuf.SetToolTip(PicDispBuf, node.ToolTipText)
                ElseIf node.Name.StartsWith(TreeNodeTypeEnum.DelayM.ToString) OrElse node.Name.StartsWith(TreeNodeTypeEnum.DelayS.ToString) Then
                    BtnDispBuf.Tag = node.Tag
                    PicDispBuf.Tag = node.Tag
                    CSTxtDispBuf.Maximum = 180
                    CSTxtDispBuf.CaptionL = m_LangMe.GetUnit("CSTxtDispBuf").GetUnit("Delay").GetText()
                    TtDispBuf.SetToolTip(PicDispBuf, node.ToolTipText)
                End If

                Dim devInfo = Me.SelectedDevice
                ' Only an IPC shows the spinner. Cameras get the button alone, and the panel width
                ' is cut to fit.
                If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                    CSTxtDispBuf.Visible = True
                    PlDispBuf.Width = CSTxtDispBuf.Width + BtnDispBuf.Width
                ElseIf devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                    CSTxtDispBuf.Visible = False
                    PlDispBuf.Width = BtnDispBuf.Width
                End If
                PlDispBuf.Left = node.Bounds.Left - PlDispBuf.Width + 1
                PlDispBuf.Top = node.Bounds.Top + 2
                PlDispBuf.Visible = True
            Else
                PlDispBuf.Visible = False
            End If
        Else
            PlDispBuf.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Updates the images of tracked device and aid nodes from the current records, which are
    ''' fetched again from G_Devices and G_Aids by ID. Each key is assigned only when it differs,
    ''' and device types other than IPC and camera keep their image.
    ''' </summary>
    Public Sub UpdateDevicesStatus()
        Dim onlinesubstringwhenformat = G_LangWK.GetUnit("controls").GetUnit("CtlDeviceSched").GetUnit("CSTxtDeviceOnlineTime").GetUnit("substringwhenformat").GetText()
        Dim deviceInfo As ClsDBDevices.DBDeviceInfo

        If m_DeviceNodes Is Nothing Then Return

        For Each deviceNode In m_DeviceNodes.Values()
            ' The node's own record only supplies the ID. The status comes from the record held in
            ' G_Devices.
            deviceInfo = G_Devices.Item((TryCast(deviceNode.Tag, ClsDBDevices.DBDeviceInfo)).DeviceID)
            If Not deviceInfo Is Nothing Then
                If deviceInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Offline Then
                    If deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                        If deviceNode.ImageKey <> "ipc_offline" Then deviceNode.ImageKey = "ipc_offline"
                    ElseIf deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                        If deviceNode.ImageKey <> "icam_offline" Then deviceNode.ImageKey = "icam_offline"
                    End If
                ElseIf deviceInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online Then
                    If deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                        If deviceNode.ImageKey <> "ipc_online" Then deviceNode.ImageKey = "ipc_online"
                    ElseIf deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                        If deviceNode.ImageKey <> "icam_online" Then deviceNode.ImageKey = "icam_online"
                    End If
                ElseIf deviceInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Connected Then
                    If deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                        If deviceNode.ImageKey <> "ipc_connected" Then deviceNode.ImageKey = "ipc_connected"
                    ElseIf deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                        If deviceNode.ImageKey <> "icam_connected" Then deviceNode.ImageKey = "icam_connected"
                    End If
                ElseIf deviceInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Busy Then
                    If deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                        If deviceNode.ImageKey <> "ipc_busy" Then deviceNode.ImageKey = "ipc_busy"
                    ElseIf deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse deviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                        If deviceNode.ImageKey <> "icam_busy" Then deviceNode.ImageKey = "icam_busy"
                    End If
                End If

                If deviceNode.SelectedImageKey <> deviceNode.ImageKey Then deviceNode.SelectedImageKey = deviceNode.ImageKey

                For Each aidNode As TreeNode In deviceNode.Nodes
                    If aidNode.Name.StartsWith(TreeNodeTypeEnum.Aid.ToString) Then
                        Dim aid = CType(aidNode.Tag, ClsDBAids.DBAidInfo)
                        If Not aid Is Nothing AndAlso G_Aids.ContainsAidID(aid.AidID) Then
                            ' AidStatus 1 shows as online and every other value as offline.
                            If G_Aids.Item(aid.AidID).AidStatus = 1 Then
                                If aidNode.ImageKey <> "aid_online" Then aidNode.ImageKey = "aid_online"
                            Else
                                If aidNode.ImageKey <> "aid_offline" Then aidNode.ImageKey = "aid_offline"
                            End If
                            If aidNode.SelectedImageKey <> aidNode.ImageKey Then aidNode.SelectedImageKey = aidNode.ImageKey
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hands every node back to the default renderer.
    ''' </summary>
    Private Sub TvMonitorPoints_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles TvMonitorPoints.DrawNode
        e.DrawDefault = True
    End Sub
End Class

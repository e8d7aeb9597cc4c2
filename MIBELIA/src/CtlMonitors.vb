' Hosts a fixed pool of 64 preview windows (CtlMonitor) and shows the first MonitorCount of them
' in a grid or split layout chosen by the PicMonitor buttons. Each window's events either pass up
' unchanged with its index, or trigger batch work such as recording, capturing, saving or closing
' across all windows or only the checked ones. Device-level commands find the target window
' through the list of connected window indices. Layout is recomputed by ArrayMonitors whenever the
' count, the maximized mode, the full-screen state, the split-button panel or the control's size
' changes. The preview-quality combo writes to G_Config and pushes the main/sub stream choice to
' the visible windows.
Option Compare Text

Imports MireRen
Imports NorsaLia

Public Class CtlMonitors
    ''' <summary>
    ''' Per-window events are re-raised under the same names, with the window's index, so a parent
    ''' subscribes once here instead of to 64 windows.
    ''' </summary>
    Public Delegate Sub MonitorResponseMsgEventHandler(ByVal index As Integer, ByVal msg As String)
    Public Event MonitorResponseMsg As MonitorResponseMsgEventHandler
    Public Delegate Sub MonitorConnectedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorConnected As MonitorConnectedEventHandler
    Public Delegate Sub MonitorDelayedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorDelayed As MonitorDelayedEventHandler
    Public Delegate Sub MonitorClosedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorClosed As MonitorClosedEventHandler
    Public Delegate Sub MonitorStartRecordingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorStartRecording As MonitorStartRecordingEventHandler
    Public Delegate Sub MonitorStopRecordingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorStopRecording As MonitorStopRecordingEventHandler
    Public Delegate Sub MonitorStartPictureSavingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorStartPictureSaving As MonitorStartPictureSavingEventHandler
    Public Delegate Sub MonitorStopPictureSavingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorStopPictureSaving As MonitorStopPictureSavingEventHandler
    Public Delegate Sub MonitorOSDEditingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorOSDEditing As MonitorOSDEditingEventHandler
    Public Delegate Sub MonitorOSDEditingCompletedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorOSDEditingCompleted As MonitorOSDEditingCompletedEventHandler
    Public Delegate Sub MonitorRecSaveAsSettingUpEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorRecSaveAsSettingUp As MonitorRecSaveAsSettingUpEventHandler
    Public Delegate Sub MonitorRecSaveAsSettingUpCompletedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorRecSaveAsSettingUpCompleted As MonitorRecSaveAsSettingUpCompletedEventHandler
    Public Delegate Sub MonitorPicHConfigEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorPicHConfig As MonitorPicHConfigEventHandler
    Public Delegate Sub MonitorPicHConfigCompletedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Event MonitorPicHConfigCompleted As MonitorPicHConfigCompletedEventHandler
    Public Delegate Sub MonitorSelectedEventHandler(ByVal index As Integer)
    Public Event MonitorSelected As MonitorSelectedEventHandler
    Public Delegate Sub MonitorPictureCapturedEventEventHandler(ByVal picPath As String, ByVal msg As String)
    Public Event MonitorPictureCapturedEvent As MonitorPictureCapturedEventEventHandler
    Public Delegate Sub MonitorRecordSavedEventEventHandler(ByVal recFolder As String, ByVal msg As String)
    Public Event MonitorRecordSavedEvent As MonitorRecordSavedEventEventHandler

    Public Delegate Sub MonitorPromptMsgEventEventHandler(ByVal msg As String)
    Public Event MonitorPromptMsgEvent As MonitorPromptMsgEventEventHandler

    Public Delegate Sub DisplayICamFeaturesEventEventHandler(ByVal visible As Boolean)
    Public Event DisplayICamFeaturesEvent As DisplayICamFeaturesEventEventHandler

    Public Delegate Sub SetFullScreenEventEventHandler(ByVal isFullScreen As Boolean)
    Public Event SetFullScreenEvent As SetFullScreenEventEventHandler
    Public Delegate Sub PTZPresetEventEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal presetIndex As Integer, ByVal presetAction As CtlPTZ.PresetActionEnum, ByVal success As Boolean, ByVal errorMsg As String)
    Public Event PTZPresetEvent As PTZPresetEventEventHandler

    Public Delegate Sub PreViewQualityChangedEventEventHandler(ByVal quality As Integer)
    Public Event PreViewQualityChangedEvent As PreViewQualityChangedEventEventHandler

    ''' <summary>
    ''' Used by CtlMonitor_MonitorOSDReLoaded to move LoadOSDInfo onto the UI thread with Invoke.
    ''' </summary>
    Public Delegate Sub LoadOSDInfoDelegate(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)

    ''' <summary>
    ''' Upper bound 63 gives 64 windows, indices 0 to 63. All are created once in Init and never
    ''' replaced; layout only changes which ones are visible and where.
    ''' </summary>
    Private m_Monitors(63) As CtlMonitor
    ''' <summary>
    ''' Starts at 0, so no window is laid out until MonitorCount is assigned.
    ''' </summary>
    Private m_MonitorCount As Integer
    ''' <summary>
    ''' An Integer field starts at 0, so SelectedMonitor is window 0 before any click.
    ''' </summary>
    Private m_SelectedMonitorIndex As Integer
    ''' <summary>
    ''' Boxed Integer window indices, in the order the windows reported MonitorConnected. An index
    ''' is added once and removed on MonitorClosed.
    ''' </summary>
    Private m_ConnectedMonitorLst As ArrayList
    Public m_devInfo As New DEVICE_INFO
    ''' <summary>
    ''' Read by ArrayMonitors to decide whether the split-button strip takes up height.
    ''' </summary>
    Private m_IsFullScreen As Boolean


    ''' <summary>
    ''' When True, ArrayMonitors gives the selected window the whole area. It is toggled by
    ''' double-clicking a window.
    ''' </summary>
    Public Property MaxinumMonitorMode As Boolean


    Public ReadOnly Property Monitors As CtlMonitor()
        Get
            Return m_Monitors
        End Get
    End Property
    ''' <summary>
    ''' The setter relays out only when the value actually changes. Assigning the current count does
    ''' nothing.
    ''' </summary>
    Public Property MonitorCount As Integer
        Get
            Return m_MonitorCount
        End Get
        Set(value As Integer)
            If m_MonitorCount <> value Then
                m_MonitorCount = value

                ArrayMonitors()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Scans all 64 windows, not only the visible ones, and grows the array by one per hit. When
    ''' nothing is checked it returns Nothing rather than an empty array, so callers must test for
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property CheckedMonitors As CtlMonitor()
        Get
            Dim items As CtlMonitor() = Nothing
            For Each mon As CtlMonitor In m_Monitors
                If mon.Checked Then
                    If items Is Nothing Then
                        ReDim items(0)
                    Else
                        ' Grows the array by one: with 2 items, Length is 2, so the new upper
                        ' bound is 2 and there are 3 slots, and the next line fills the last one.
                        ReDim Preserve items(items.Length)
                    End If
                    items(items.Length - 1) = mon
                End If
            Next
            Return items
        End Get
    End Property
    ''' <summary>
    ''' The new window is flagged first and the old one is cleared only if the index differs.
    ''' Re-selecting the same window therefore leaves it flagged. Values outside 0 to 63 throw on
    ''' the array access.
    ''' </summary>
    Public Property SelectedMonitorIndex As Integer
        Get
            Return m_SelectedMonitorIndex
        End Get
        Set(value As Integer)
            m_Monitors(value).SetSelectedFlag(True)
            If Not SelectedMonitor Is Nothing Then
                If m_SelectedMonitorIndex <> value Then
                    SelectedMonitor.SetSelectedFlag(False)
                End If
            End If
            m_SelectedMonitorIndex = value


        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing only for a negative index. Any index of 0 or more is read from the array.
    ''' </summary>
    Public ReadOnly Property SelectedMonitor As CtlMonitor
        Get
            If m_SelectedMonitorIndex >= 0 Then
                Return m_Monitors(m_SelectedMonitorIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Counts every window whose PlayHandle is 0 or more, including hidden ones beyond
    ''' MonitorCount.
    ''' </summary>
    Public ReadOnly Property MonitorPreviewingCount As Integer
        Get
            Dim count As Integer = 0
            For Each mon As CtlMonitor In m_Monitors
                If mon.PlayHandle >= 0 Then
                    count = count + 1
                End If
            Next
            Return count
        End Get
    End Property
    Public ReadOnly Property MonitorRecordingCount As Integer
        Get
            Dim count As Integer = 0
            For Each mon As CtlMonitor In m_Monitors
                If mon.IsRecording Then
                    count = count + 1
                End If
            Next
            Return count
        End Get
    End Property
    ''' <summary>
    ''' Returns -1 when the combo's value is not numeric or reading it throws, so callers can tell
    ''' "no selection" from a real quality.
    ''' </summary>
    Public Property PreViewQuality As Integer
        Get
            Try
                If IsNumeric(CCboPreViewQuality.SelectedValue) Then
                    Return CInt(CCboPreViewQuality.SelectedValue)
                Else
                    Return -1
                End If

            Catch ex As Exception
                Return -1
            End Try
        End Get
        Set(value As Integer)
            CCboPreViewQuality.SelectedValue = CStr(value)
        End Set
    End Property

    Private m_CPUBusy As Boolean
    ''' <summary>
    ''' Only the first MonitorCount windows receive the new flag. In grid mode with more than one
    ''' window, each of them is also switched to SetIsMain(False) whatever the preview quality is.
    ''' </summary>
    Public Property CPUBusy As Boolean
        Get
            Return m_CPUBusy
        End Get
        Set(value As Boolean)
            If m_CPUBusy <> value Then
                m_CPUBusy = value
                For i As Integer = 0 To m_MonitorCount - 1
                    m_Monitors(i).CPUBusy = m_CPUBusy
                    If MaxinumMonitorMode = False AndAlso m_MonitorCount <> 1 Then
                        m_Monitors(i).SetIsMain(False)
                    End If
                Next
            End If
        End Set
    End Property
    Public Property ICamFeaturesChecked As Boolean
        Get
            Return ChkICamFeatures.Checked
        End Get
        Set(value As Boolean)
            ChkICamFeatures.Checked = value
        End Set
    End Property
    Public Property ICamFeaturesEnabled As Boolean
        Get
            Return ChkICamFeatures.Enabled
        End Get
        Set(value As Boolean)
            ChkICamFeatures.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Times InitializeComponent and Init separately and logs both when G_Log exists.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        Dim stopw As New Stopwatch
        stopw.Start()
        InitializeComponent()

        If Not G_Log Is Nothing Then
            G_Log.WriteLog("CtlMonitors.InitializeComponent elapsed:" & stopw.ElapsedMilliseconds & "ms")
        End If
        stopw.Restart()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Init()
        stopw.Stop()
        If Not G_Log Is Nothing Then
            G_Log.WriteLog(Name & ".Init elapsed:" & stopw.ElapsedMilliseconds & "ms")
        End If
    End Sub


    ''' <summary>
    ''' Language text is optional here. Without the "commons" unit the quality combo stays empty and
    ''' no saved quality is applied.
    ''' </summary>
    Private Sub Init()


        Dim lu_commons As GSLang.ClsLangUnit = Nothing
        If Not G_LangWK Is Nothing Then
            lu_commons = G_LangWK.GetUnit("commons")
        End If

        m_ConnectedMonitorLst = New ArrayList

        ' Layout is suspended while 64 child controls are added, then resumed at the end.
        Me.SuspendLayout()

        m_IsFullScreen = False

        'Init Monitors
        For i As Integer = 0 To &H3F '最大分割数是64
            ' Each window's index is fixed here and is the value later passed back in every event
            ' and used by ArrayMonitors to place it.
            m_Monitors(i) = New CtlMonitor
            m_Monitors(i).Init()
            m_Monitors(i).SetMonitorIndex(i)
            Me.Controls.Add(m_Monitors(i))
            ' Every window's events are wired to the same handlers, which tell windows apart by
            ' the index argument or the sender.
            AddHandler m_Monitors(i).Click, AddressOf CtlMonitor_Click
            AddHandler m_Monitors(i).DoubleClick, AddressOf CtlMonitor_DoubleClick
            AddHandler m_Monitors(i).MonitorResponseMsg, AddressOf CtlMonitor_MonitorResponseMsg
            AddHandler m_Monitors(i).MonitorConnected, AddressOf CtlMonitor_MonitorConnected
            AddHandler m_Monitors(i).MonitorDelayed, AddressOf CtlMonitor_MonitorDelayed
            AddHandler m_Monitors(i).MonitorClosed, AddressOf CtlMonitor_MonitorClosed
            AddHandler m_Monitors(i).MonitorStartRecording, AddressOf CtlMonitor_MonitorStartRecording
            AddHandler m_Monitors(i).MonitorStopRecording, AddressOf CtlMonitor_MonitorStopRecording
            AddHandler m_Monitors(i).MonitorStartPictureSaving, AddressOf CtlMonitor_MonitorStartPictureSaving
            AddHandler m_Monitors(i).MonitorStopPictureSaving, AddressOf CtlMonitor_MonitorStopPictureSaving
            AddHandler m_Monitors(i).MonitorOSDEditing, AddressOf CtlMonitor_MonitorOSDEditing
            AddHandler m_Monitors(i).MonitorOSDEditingCompleted, AddressOf CtlMonitor_MonitorOSDEditingCompleted
            AddHandler m_Monitors(i).MonitorOSDReLoaded, AddressOf CtlMonitor_MonitorOSDReLoaded
            AddHandler m_Monitors(i).MonitorRecSaveAsSettingUp, AddressOf CtlMonitor_MonitorRecSaveAsSettingUp
            AddHandler m_Monitors(i).MonitorRecSaveAsSettingUpCompleted, AddressOf CtlMonitor_MonitorRecSaveAsSettingUpCompleted
            AddHandler m_Monitors(i).MonitorPicHConfig, AddressOf CtlMonitor_MonitorPicHConfig
            AddHandler m_Monitors(i).MonitorPicHConfigCompleted, AddressOf CtlMonitor_MonitorPicHConfigCompleted
            AddHandler m_Monitors(i).AllMonitorsStartRecording, AddressOf CtlMonitor_AllMonitorsStartRecording
            AddHandler m_Monitors(i).AllMonitorsStopRecording, AddressOf CtlMonitor_AllMonitorsStopRecording
            AddHandler m_Monitors(i).AllMonitorsClose, AddressOf CtlMonitor_AllMonitorsClose
            AddHandler m_Monitors(i).AllMonitorsRecSaveAs, AddressOf CtlMonitor_AllMonitorsRecSaveAs
            AddHandler m_Monitors(i).AllMonitorsCapturePicture, AddressOf CtlMonitor_AllMonitorsCapturePicture
            AddHandler m_Monitors(i).CheckedMonitorStartRecording, AddressOf CtlMonitor_CheckedMonitorStartRecording
            AddHandler m_Monitors(i).CheckedMonitorStopRecording, AddressOf CtlMonitor_CheckedMonitorStopRecording
            AddHandler m_Monitors(i).CheckedMonitorClose, AddressOf CtlMonitor_CheckedMonitorClose
            AddHandler m_Monitors(i).CheckedMonitorRecSaveAs, AddressOf CtlMonitor_CheckedMonitorRecSaveAs
            AddHandler m_Monitors(i).CheckedMonitorCapturePicture, AddressOf CtlMonitor_CheckedMonitorCapturePicture
            AddHandler m_Monitors(i).MonitorPictureCapturedEvent, AddressOf CtlMonitor_MonitorPictureCapturedEvent
            AddHandler m_Monitors(i).MonitorRecordSavedEvent, AddressOf CtlMonitor_MonitorRecordSavedEvent
            AddHandler m_Monitors(i).MonitorPromptMsgEvent, AddressOf CtlMonitor_MonitorPromptMsgEvent

            AddHandler m_Monitors(i).SetFullScreenEvent, AddressOf CtlMonitor_SetFullScreenEvent
            AddHandler m_Monitors(i).PTZPresetEvent, AddressOf CtlMonitor_PTZPresetEvent
        Next

        'Init some controls
        CCboPreViewQuality.Items.Clear()
        If Not lu_commons Is Nothing Then
            ' Item values are the enum values converted with CStr. The PreViewQuality getter and
            ' SetLang rely on these strings.
            CCboPreViewQuality.AddItem(lu_commons.GetUnit("Smooth").GetText(), CStr(PreviewQualityEnum.Smooth), -1)
            CCboPreViewQuality.AddItem(lu_commons.GetUnit("HD").GetText(), CStr(PreviewQualityEnum.HD), -1)
            CCboPreViewQuality.AddItem(lu_commons.GetUnit("Automatic").GetText(), CStr(PreviewQualityEnum.Automatic), -1)
        End If
        If CCboPreViewQuality.Items.Count > 0 Then
            ' Restores the saved quality. If no item has that value, SelectedIndex stays -1 and
            ' the second item is chosen instead.
            CCboPreViewQuality.SelectedValue = CStr(G_Config.PreViewQuality)

            If CCboPreViewQuality.SelectedIndex = -1 Then
                CCboPreViewQuality.SelectedIndex = 1
            End If
        End If

        MaxinumMonitorMode = False

        Me.ResumeLayout()
    End Sub

    Public Delegate Sub CapturePictureDelegate(ByVal deviceid As Integer)

    '抓拍图片
    Public Sub CapturePicture(ByVal deviceid As Integer)
        Dim it As CtlMonitor
        Dim nWndIndexs As Object()
        ' ToArray takes a copy, so the connected list can change during the loop, for example when
        ' a window closes, without breaking the For Each.
        nWndIndexs = m_ConnectedMonitorLst.ToArray
        For Each nWndIndex As Integer In nWndIndexs
            it = m_Monitors(nWndIndex)
            If it.PlayHandle >= 0 Then
                If it.Device.DeviceID = deviceid Then
                    it.SavePicture()
                    Exit For
                End If
            End If
        Next

    End Sub

    Public Delegate Sub SaveRecordDelegate(ByVal deviceid As Integer)

    '保存视频
    Public Sub SaveRecord(ByVal deviceid As Integer)
        Dim it As CtlMonitor
        Dim nWndIndexs As Object()
        nWndIndexs = m_ConnectedMonitorLst.ToArray
        For Each nWndIndex As Integer In nWndIndexs
            it = m_Monitors(nWndIndex)
            If it.PlayHandle >= 0 Then
                If it.Device.DeviceID = deviceid Then
                    it.SaveRecord()
                    Exit For
                End If
            End If
        Next

    End Sub


    Public Delegate Sub StopRecordDelegate(ByVal deviceid As Integer)
    '停止视频
    Public Sub StopRecord(ByVal deviceid As Integer)
        Dim it As CtlMonitor
        Dim nWndIndexs As Object()
        nWndIndexs = m_ConnectedMonitorLst.ToArray
        For Each nWndIndex As Integer In nWndIndexs
            it = m_Monitors(nWndIndex)
            If it.PlayHandle >= 0 Then
                If it.Device.DeviceID = deviceid Then
                    it.StopRecord()
                    Exit For
                End If
            End If
        Next

    End Sub

    Public Delegate Sub PTZCustomPresetDelegate(ByVal deviceid As Integer, ByVal presetvalue As Integer)
    '设置预置位
    Public Sub PTZCustomPreset(ByVal deviceid As Integer, ByVal presetvalue As Integer)
        Dim it As CtlMonitor
        Dim nWndIndexs As Object()
        nWndIndexs = m_ConnectedMonitorLst.ToArray
        For Each nWndIndex As Integer In nWndIndexs
            it = m_Monitors(nWndIndex)
            If it.PlayHandle >= 0 Then
                If it.Device.DeviceID = deviceid Then
                    it.PTZCustomPreset(presetvalue)
                    Exit For
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Reloads OSD text on every previewing connected window showing the same device except the one
    ''' at index, which raised the reload. Unlike the lookups above, it does not stop at the first
    ''' match.
    ''' </summary>
    Public Sub LoadOSDInfo(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        Dim it As CtlMonitor
        Dim nWndIndexs As Object()
        nWndIndexs = m_ConnectedMonitorLst.ToArray
        For Each nWndIndex As Integer In nWndIndexs
            it = m_Monitors(nWndIndex)
            If it.PlayHandle >= 0 Then
                If it.Device.DeviceID = devInfo.DeviceID Then
                    If index <> it.MonitorIndex Then
                        it.LoadOSDInfo()
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The handler detaches itself from this window's Click while it runs, so Click events from the
    ''' same window are not handled here until the selection change and the MonitorSelected event
    ''' finish.
    ''' </summary>
    Private Sub CtlMonitor_Click(sender As Object, e As EventArgs)
        RemoveHandler (TryCast(sender, CtlMonitor)).Click, AddressOf CtlMonitor_Click
        SelectedMonitorIndex = DirectCast(sender, CtlMonitor).MonitorIndex

        RaiseEvent MonitorSelected(SelectedMonitorIndex)
        AddHandler (TryCast(sender, CtlMonitor)).Click, AddressOf CtlMonitor_Click
    End Sub

    Private Sub CtlMonitor_MonitorResponseMsg(ByVal index As Integer, ByVal msg As String)
        RaiseEvent MonitorResponseMsg(index, msg)
    End Sub

    ''' <summary>
    ''' Records the index before raising the event, so subscribers can already find this window
    ''' through the device lookups.
    ''' </summary>
    Private Sub CtlMonitor_MonitorConnected(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        If Not m_ConnectedMonitorLst.Contains(index) Then
            m_ConnectedMonitorLst.Add(index)
        End If
        RaiseEvent MonitorConnected(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorDelayed(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorDelayed(index, devInfo)
    End Sub

    ''' <summary>
    ''' The index is removed first, so device lookups made from MonitorClosed subscribers no longer
    ''' reach this window.
    ''' </summary>
    Private Sub CtlMonitor_MonitorClosed(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        If m_ConnectedMonitorLst.Contains(index) Then
            m_ConnectedMonitorLst.Remove(index)
        End If
        ' The window is hidden while MonitorClosed subscribers run and shown again afterwards.
        m_Monitors(index).Visible = False
        RaiseEvent MonitorClosed(index, devInfo)
        m_Monitors(index).Visible = True
    End Sub

    Private Sub CtlMonitor_MonitorStartRecording(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorStartRecording(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorStopRecording(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorStopRecording(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorStartPictureSaving(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorStartPictureSaving(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorStopPictureSaving(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorStopPictureSaving(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorOSDEditing(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorOSDEditing(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorOSDEditingCompleted(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorOSDEditingCompleted(index, devInfo)
    End Sub

    ''' <summary>
    ''' Window events may arrive off the UI thread. Invoke runs LoadOSDInfo synchronously on the
    ''' control's thread in that case.
    ''' </summary>
    Private Sub CtlMonitor_MonitorOSDReLoaded(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        If Me.InvokeRequired Then
            Me.Invoke(New LoadOSDInfoDelegate(AddressOf LoadOSDInfo), index, devInfo)
        Else
            LoadOSDInfo(index, devInfo)
        End If
    End Sub

    Private Sub CtlMonitor_MonitorRecSaveAsSettingUp(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorRecSaveAsSettingUp(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorRecSaveAsSettingUpCompleted(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorRecSaveAsSettingUpCompleted(index, devInfo)
    End Sub


    Private Sub CtlMonitor_MonitorPicHConfig(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorPicHConfig(index, devInfo)
    End Sub

    Private Sub CtlMonitor_MonitorPicHConfigCompleted(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        RaiseEvent MonitorPicHConfigCompleted(index, devInfo)
    End Sub

    ''' <summary>
    ''' Starts recording on every previewing window whose device ID is not already a key in
    ''' G_RecordingDevices. Hidden windows are included.
    ''' </summary>
    Private Sub CtlMonitor_AllMonitorsStartRecording()
        For Each mon As CtlMonitor In m_Monitors
            If mon.PlayHandle >= 0 Then
                If Not G_RecordingDevices.ContainsKey(mon.Device.DeviceID) Then
                    mon.SaveRecord()
                    ' DoEvents lets the UI process pending messages between windows, so it stays
                    ' responsive during a long batch.
                    Application.DoEvents()
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Only windows that are both previewing and recording are stopped.
    ''' </summary>
    Private Sub CtlMonitor_AllMonitorsStopRecording()
        For Each mon As CtlMonitor In m_Monitors
            If mon.PlayHandle >= 0 AndAlso mon.IsRecording Then
                mon.StopRecord()
                Application.DoEvents()
            End If
        Next
    End Sub

    Private Sub CtlMonitor_AllMonitorsClose()
        AllMonitorsClose()
    End Sub

    ''' <summary>
    ''' Each previewing window whose device is not in G_RecordingDevices records into its own
    ''' sub-folder under path.
    ''' </summary>
    Private Sub CtlMonitor_AllMonitorsRecSaveAs(ByVal path As String)
        For Each mon As CtlMonitor In m_Monitors
            If mon.PlayHandle >= 0 Then
                If Not G_RecordingDevices.ContainsKey(mon.Device.DeviceID) Then
                    ' Addition binds tighter than concatenation, so window index 2 gives
                    ' "Monitor_3", and path "C:\out" gives the file
                    ' "C:\out\Monitor_3\Monitor_3.mp4".
                    Dim recordDir = "Monitor_" & mon.MonitorIndex + 1
                    mon.SaveRecordAs(path & "\" & recordDir & "\" & recordDir & ".mp4")
                    Application.DoEvents()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The ids list makes this capture once per device. With windows 0 and 5 both on device 7, only
    ''' window 0 captures.
    ''' </summary>
    Private Sub CtlMonitor_AllMonitorsCapturePicture()
        Dim ids As New ArrayList
        For Each mon As CtlMonitor In m_Monitors
            If mon.PlayHandle >= 0 Then
                If Not ids.Contains(mon.Device.DeviceID) Then
                    ids.Add(mon.Device.DeviceID)
                    mon.SavePicture()
                    Application.DoEvents()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same rule as the all-windows version, limited to checked windows.
    ''' </summary>
    Private Sub CtlMonitor_CheckedMonitorStartRecording()
        For Each mon As CtlMonitor In m_Monitors
            If mon.Checked AndAlso mon.PlayHandle >= 0 Then
                If Not G_RecordingDevices.ContainsKey(mon.Device.DeviceID) Then
                    mon.SaveRecord()
                    Application.DoEvents()
                End If

            End If
        Next
    End Sub

    Private Sub CtlMonitor_CheckedMonitorStopRecording()
        For Each mon As CtlMonitor In m_Monitors
            If mon.Checked AndAlso mon.PlayHandle >= 0 AndAlso mon.IsRecording Then
                mon.StopRecord()
                Application.DoEvents()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stops preview on checked previewing windows. Unlike AllMonitorsClose, it does not record
    ''' anything into LastPreview.
    ''' </summary>
    Private Sub CtlMonitor_CheckedMonitorClose()
        For Each mon As CtlMonitor In m_Monitors
            If mon.Checked AndAlso mon.PlayHandle >= 0 Then
                mon.StopRealPlay()
                Application.DoEvents()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The file path is built as in CtlMonitor_AllMonitorsRecSaveAs, but only for checked windows.
    ''' </summary>
    Private Sub CtlMonitor_CheckedMonitorRecSaveAs(ByVal path As String)
        For Each mon As CtlMonitor In m_Monitors
            If mon.Checked AndAlso mon.PlayHandle >= 0 Then
                If Not G_RecordingDevices.ContainsKey(mon.Device.DeviceID) Then
                    Dim recordDir = "Monitor_" & mon.MonitorIndex + 1
                    mon.SaveRecordAs(path & "\" & recordDir & "\" & recordDir & ".mp4")
                    Application.DoEvents()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Captures once per device among the checked previewing windows.
    ''' </summary>
    Private Sub CtlMonitor_CheckedMonitorCapturePicture()
        Dim ids As New ArrayList
        For Each mon As CtlMonitor In m_Monitors
            If mon.Checked AndAlso mon.PlayHandle >= 0 Then
                If Not ids.Contains(mon.Device.DeviceID) Then
                    ids.Add(mon.Device.DeviceID)
                    mon.SavePicture()
                    Application.DoEvents()
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' The details of each window are read before StopRealPlay. One entry per previewing window is
    ''' appended in array order.
    ''' </summary>
    Public Sub AllMonitorsClose()
        Dim lastPreview As String = ""
        For Each mon As CtlMonitor In m_Monitors
            If mon.PlayHandle >= 0 Then
                ' Entry format is index,deviceID,streamType,displayBufNum,delayTime followed by a
                ' semicolon. Window 2 on device 7 with values 0, 1 and 0 gives "2,7,0,1,0;".
                lastPreview &= mon.MonitorIndex & "," & mon.Device.DeviceID & "," & mon.StreamType & "," & mon.Device.DisplayBufNum & "," & mon.DelayTime & ";"
                mon.StopRealPlay()
                Application.DoEvents()
            End If
        Next
        ' With AutoPreview off, the previously saved LastPreview is left as it was.
        If G_Config.AutoPreview Then
            G_Config.LastPreview = lastPreview
        End If
    End Sub

    ''' <summary>
    ''' Acts on previewing windows only, whether or not they are recording.
    ''' </summary>
    Public Sub AllMonitorsDeleteOldestRecord()
        '删除所有预览中监视器的最早录像
        For Each mon As CtlMonitor In m_Monitors
            If mon.PlayHandle >= 0 Then
                mon.DeleteOldestRecord()
                Application.DoEvents()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Acts on recording windows regardless of preview state.
    ''' </summary>
    Public Sub IsRecordingMonitorsDeleteOldestRecord()
        '删除所有录像中监视器的最早录像
        For Each mon As CtlMonitor In m_Monitors
            If mon.IsRecording Then
                mon.DeleteOldestRecord()
                Application.DoEvents()
            End If

        Next
    End Sub


    ''' <summary>
    ''' Double-click selects this window and toggles maximized mode. The handler is detached during
    ''' the work, as in CtlMonitor_Click.
    ''' </summary>
    Private Sub CtlMonitor_DoubleClick(sender As Object, e As EventArgs)
        RemoveHandler (TryCast(sender, CtlMonitor)).DoubleClick, AddressOf CtlMonitor_DoubleClick
        ' The old selection is cleared explicitly, because the setter below keeps the flag when
        ' the index is unchanged and the flag is set again after layout.
        SelectedMonitor.SetSelectedFlag(False)
        SelectedMonitorIndex = DirectCast(sender, CtlMonitor).MonitorIndex
        '最大化分割模式
        MaxinumMonitorMode = Not MaxinumMonitorMode
        ' The whole control is hidden while ArrayMonitors moves the windows and shown again
        ' afterwards.
        Me.Visible = False
        ArrayMonitors()
        Me.Visible = True
        SelectedMonitor.SetSelectedFlag(True)

        AddHandler (TryCast(sender, CtlMonitor)).DoubleClick, AddressOf CtlMonitor_DoubleClick
    End Sub

    Private Sub CtlMonitor_MonitorPictureCapturedEvent(ByVal picPath As String, ByVal msg As String)
        RaiseEvent MonitorPictureCapturedEvent(picPath, msg)
    End Sub

    Private Sub CtlMonitor_MonitorRecordSavedEvent(ByVal recFolder As String, ByVal msg As String)
        RaiseEvent MonitorRecordSavedEvent(recFolder, msg)
    End Sub

    Private Sub CtlMonitor_MonitorPromptMsgEvent(ByVal msg As String)
        RaiseEvent MonitorPromptMsgEvent(msg)
    End Sub

    ''' <summary>
    ''' Acts only on the selected window. The grid-wide changes happen when that window raises
    ''' SetFullScreenEvent.
    ''' </summary>
    Public Sub SetFullScreen(ByVal isFullScreen As Boolean)
        SelectedMonitor.SetFullScreen(isFullScreen)
    End Sub


    ''' <summary>
    ''' m_IsFullScreen is stored first because ArrayMonitors reads it to decide how much height to
    ''' use.
    ''' </summary>
    Private Sub CtlMonitor_SetFullScreenEvent(ByVal index As Integer, ByVal isFullScreen As Boolean)
        Me.m_IsFullScreen = isFullScreen
        '设置全屏状态
        For Each mon In m_Monitors
            mon.SetMenuFullScreenStatus(isFullScreen)
        Next

        BtnHideSplitMonitorsButton.Visible = Not isFullScreen
        ' Tag 1 is what BtnHideSplitMonitorsButton_Click writes when the panel is shown, so
        ' leaving full screen restores the panel only if the user had it open.
        If Not isFullScreen AndAlso IsNumeric(BtnHideSplitMonitorsButton.Tag) AndAlso CInt(BtnHideSplitMonitorsButton.Tag) = 1 Then
            PlSplitMonitorsButton.Visible = True
        Else
            PlSplitMonitorsButton.Visible = False
        End If
        ArrayMonitors()
        RaiseEvent SetFullScreenEvent(isFullScreen)
    End Sub

    Private Sub CtlMonitor_PTZPresetEvent(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal presetIndex As Integer, ByVal presetAction As CtlPTZ.PresetActionEnum, ByVal success As Boolean, ByVal errorMsg As String)
        RaiseEvent PTZPresetEvent(index, devInfo, presetIndex, presetAction, success, errorMsg)
    End Sub

    ''' <summary>
    ''' Always connects into the selected window. dev is passed on by reference, so changes made by
    ''' the window reach the caller.
    ''' </summary>
    Public Function ConnectRealPlay(ByRef dev As ClsDBDevices.DBDeviceInfo, ByVal channel As Integer, ByVal streamType As Integer) As Integer
        Return m_Monitors(SelectedMonitorIndex).ConnectRealPlay(dev, channel, streamType)
    End Function

    ''' <summary>
    ''' nWndIndex is a window index from 0 to 63, not a device ID.
    ''' </summary>
    Public Function StopRealPlay(ByVal nWndIndex As Integer) As Boolean
        Return m_Monitors(nWndIndex).StopRealPlay()
    End Function

    ''' <summary>
    ''' Computes the usable area, then either maximizes the selected window or hides windows beyond
    ''' MonitorCount and places the rest. Counts outside 1, 4, 6, 8, 9, 13, 16, 25, 36 and 64 match
    ''' no case and leave the visible windows where they were.
    ''' </summary>
    Public Sub ArrayMonitors()
        Dim monW As Integer
        Dim monH As Integer
        Dim monWH As Integer
        ' Three pixels are kept back from width and height as slack for the one-pixel gaps between
        ' cells.
        Dim tmpWidth As Integer = Me.Width - 3
        Dim tmpHeight As Integer
        If m_IsFullScreen Then
            tmpHeight = Me.Height - 3
        Else
            tmpHeight = Me.Height - BtnHideSplitMonitorsButton.Height - 3
        End If

        Me.SuspendLayout()

        PlSplitMonitors.Left = CInt((Me.Width - PlSplitMonitors.Width) / 2)
        ' The split-button panel takes height only outside full screen and while its Tag says it
        ' is open.
        If Not m_IsFullScreen AndAlso IsNumeric(BtnHideSplitMonitorsButton.Tag) AndAlso CInt(BtnHideSplitMonitorsButton.Tag) = 1 Then
            tmpHeight = tmpHeight - PlSplitMonitors.Height
        End If


        ' Maximized mode leaves the other windows visible and in place under the selected one.
        ' BringToFront keeps it on top, and the early exit skips the hiding loop.
        If MaxinumMonitorMode Then
            SelectedMonitor.SetIsMain(True)
            SelectedMonitor.SetBounds(0, 0, tmpWidth, tmpHeight)
            SelectedMonitor.BringToFront()
            Me.ResumeLayout()
            Exit Sub
        End If

        ' Hides every window from index MonitorCount up to 63. With count 4, windows 4 to 63 are
        ' hidden.
        For i = m_MonitorCount To &H3F
            m_Monitors(i).Visible = False
        Next

        For i As Integer = 0 To m_MonitorCount - 1
            ' Smooth quality gives every visible window SetIsMain(False), and any other value gives
            ' True. The single-window case below always uses True.
            If G_Config.PreViewQuality = PreviewQualityEnum.Smooth Then
                m_Monitors(i).SetIsMain(False)
            Else
                m_Monitors(i).SetIsMain(True)
            End If
        Next

        Select Case m_MonitorCount
            Case 1
                monW = tmpWidth
                monH = tmpHeight
                m_Monitors(0).SetIsMain(True)
                m_Monitors(0).SetBounds(0, 0, monW, monH)
                m_Monitors(0).Visible = True
            ' Square layouts: with count 9 and tmpWidth 800, monWH is 3 and monW is (800-3)\3 =
            ' 265. Column j starts at 265*j + j, so cells sit one pixel apart. Windows fill rows
            ' left to right.
            Case 4, 9, 16, 25, 36, 64
                monWH = CInt(System.Math.Sqrt(m_MonitorCount))
                monW = (tmpWidth - monWH) \ monWH
                monH = (tmpHeight - monWH) \ monWH
                For i As Integer = 0 To monWH - 1
                    For j As Integer = 0 To monWH - 1
                        m_Monitors(monWH * i + j).SetBounds(monW * j + j, monH * i + i, monW, monH)
                        m_Monitors(monWH * i + j).Visible = True
                    Next
                Next
            ' 3x3 cells: window 0 covers the top-left 2x2 block, windows 1 and 2 fill the right
            ' column of the top two rows, and windows 3 to 5 fill the bottom row.
            Case 6
                monW = tmpWidth \ 3
                monH = tmpHeight \ 3
                'Position 0
                m_Monitors(0).SetBounds(0, 0, monW * 2 + 1, monH * 2 + 1)
                m_Monitors(0).Visible = True
                For i As Integer = 1 To 2
                    m_Monitors(i).SetBounds(monW * 2 + 2, monH * (i - 1) + (i - 1), monW, monH)
                    m_Monitors(i).Visible = True
                Next
                For i As Integer = 3 To 5
                    m_Monitors(i).SetBounds(monW * (i - 3) + (i - 3), monH * 2 + 2, monW, monH)
                    m_Monitors(i).Visible = True
                Next
            ' 4x4 cells: window 0 covers the top-left 3x3 block, windows 1 to 3 fill the right
            ' column, and windows 4 to 7 fill the bottom row. The i-8 maps loop values 12 to 15
            ' onto those windows.
            Case 8
                monW = tmpWidth \ 4
                monH = tmpHeight \ 4
                'Position 0
                m_Monitors(0).SetBounds(0, 0, monW * 3 + 2, monH * 3 + 2)
                m_Monitors(0).Visible = True
                For i As Integer = 1 To 3
                    m_Monitors(i).SetBounds(monW * 3 + 3, monH * (i - 1) + (i - 1), monW, monH)
                    m_Monitors(i).Visible = True
                Next
                For i As Integer = 12 To 15
                    m_Monitors(i - 8).SetBounds(monW * (i - 12) + (i - 12), monH * 3 + 3, monW, monH)
                    m_Monitors(i - 8).Visible = True
                Next
            ' 4x4 cells around a 2x2 centre: windows 0 to 3 fill the top row, window 5 takes the
            ' centre block, windows 4, 6, 7 and 8 flank it, and windows 9 to 12 fill the bottom
            ' row through i-3.
            Case 13
                monW = tmpWidth \ 4
                monH = tmpHeight \ 4
                For i As Integer = 0 To 3
                    m_Monitors(i).SetBounds(monW * i + i, 0, monW, monH)
                    m_Monitors(i).Visible = True
                Next

                m_Monitors(4).SetBounds(0, monH + 1, monW, monH)
                m_Monitors(4).Visible = True
                System.Windows.Forms.Application.DoEvents()
                m_Monitors(5).SetBounds(monW + 1, monH + 1, monW * 2 + 1, monH * 2 + 1)
                m_Monitors(5).Visible = True
                m_Monitors(6).SetBounds(monW * 3 + 3, monH + 1, monW, monH)
                m_Monitors(6).Visible = True
                m_Monitors(7).SetBounds(0, monH * 2 + 2, monW, monH)
                m_Monitors(7).Visible = True
                m_Monitors(8).SetBounds(monW * 3 + 3, monH * 2 + 2, monW, monH)
                m_Monitors(8).Visible = True
                For i As Integer = 12 To 15
                    m_Monitors(i - 3).SetBounds(monW * (i - 12) + (i - 12), monH * 3 + 3, monW, monH)
                    m_Monitors(i - 3).Visible = True
                Next
        End Select

        Me.ResumeLayout()

        ' Pulls the selection back into range when the count shrinks. Selected window 10 with a
        ' new count of 4 becomes window 3.
        If SelectedMonitorIndex > (m_MonitorCount - 1) Then
            SelectedMonitorIndex = m_MonitorCount - 1
        End If
    End Sub

    Public Sub SetDevInfo(ByRef pDev As DEVICE_INFO)
        m_devInfo = pDev

    End Sub

    ''' <summary>
    ''' Relays out on resize only once a window count has been set.
    ''' </summary>
    Private Sub CtlMonitors_Resize(sender As Object, e As EventArgs)
        If m_MonitorCount > 0 Then
            Me.SuspendLayout()
            ArrayMonitors()
            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' The Resize handler is attached only through this method, so resizing does nothing until it
    ''' is called with True. Each call with True adds another subscription.
    ''' </summary>
    Public Sub SetHandlerEvent(isHandler As Boolean)
        If isHandler Then
            AddHandler Me.Resize, AddressOf CtlMonitors_Resize
        Else
            RemoveHandler Me.Resize, AddressOf CtlMonitors_Resize
        End If

    End Sub

    ''' <summary>
    ''' Requires G_LangWK and its "controls" and "commons" units, unlike Init, which tolerates a
    ''' missing language source.
    ''' </summary>
    Public Sub SetLang()
        Dim lu_main As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlmonitors")
        Dim lu_config As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlconfig")

        Dim lu_commons As GSLang.ClsLangUnit = G_LangWK.GetUnit("commons")
        CCboPreViewQuality.CaptionL = lu_config.GetUnit("GrpPreView").GetUnit("CCboPreViewQuality").GetText
        ChkICamFeatures.Text = lu_main.GetUnit("ChkICamFeatures").GetText()
        For Each mon In m_Monitors
            mon.SetLang()
        Next

        ' Items are found by the value strings "0", "1" and "2", so these must equal the CStr of
        ' the PreviewQualityEnum values added in Init.
        CCboPreViewQuality.SetItemText("0", lu_commons.GetUnit("Smooth").GetText())
        CCboPreViewQuality.SetItemText("1", lu_commons.GetUnit("HD").GetText())
        CCboPreViewQuality.SetItemText("2", lu_commons.GetUnit("Automatic").GetText())
    End Sub

    ''' <summary>
    ''' Sends GPS data once per device, to the first previewing window in array order showing it.
    ''' </summary>
    Public Sub UpdateGPSInfo(gpsInfo As NorsaLia.ClsGPS.GPSInfoStructure)
        Dim deviceIDs As New List(Of Integer)
        For Each it As CtlMonitor In m_Monitors
            If it.PlayHandle >= 0 Then
                If Not deviceIDs.Contains(it.Device.DeviceID) Then
                    deviceIDs.Add(it.Device.DeviceID)
                    it.UpdateGPSInfo(gpsInfo)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Toggles the split-button panel and stores its state in Tag (1 shown, 0 hidden), which
    ''' ArrayMonitors and the full-screen handler read.
    ''' </summary>
    Private Sub BtnHideSplitMonitorsButton_Click(sender As Object, e As EventArgs) Handles BtnHideSplitMonitorsButton.Click
        If PlSplitMonitorsButton.Visible Then
            PlSplitMonitorsButton.Visible = False
            BtnHideSplitMonitorsButton.Text = "▲"
            BtnHideSplitMonitorsButton.Tag = 0
        Else
            PlSplitMonitorsButton.Visible = True
            BtnHideSplitMonitorsButton.Text = "▼"
            BtnHideSplitMonitorsButton.Tag = 1
        End If
        ' Relays out because the panel's visibility changes the height available to the windows.
        ArrayMonitors()
    End Sub

    ''' <summary>
    ''' The count comes from the button's name: "PicMonitor16" becomes "16" and then 16, so every
    ''' handled button name must end in a valid count.
    ''' </summary>
    Private Sub PicMonitor1_Click(sender As Object, e As EventArgs) Handles PicMonitor64.Click, PicMonitor36.Click, PicMonitor25.Click, PicMonitor16.Click, PicMonitor13.Click, PicMonitor9.Click, PicMonitor8.Click, PicMonitor6.Click, PicMonitor4.Click, PicMonitor1.Click
        MonitorCount = CInt(Replace(TryCast(sender, CtlPicButton).Name, "PicMonitor", "", 1))
    End Sub

    ''' <summary>
    ''' The combo is disabled while the change is applied, and nothing happens unless the value
    ''' differs from G_Config.
    ''' </summary>
    Private Sub CCboPreViewQuality_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboPreViewQuality.SelectedIndexChanged
        With CCboPreViewQuality
            .Enabled = False
            If G_Config.PreViewQuality <> CInt(CCboPreViewQuality.SelectedValue) Then
                G_Config.PreViewQuality = CInt(CCboPreViewQuality.SelectedValue)
                For i As Integer = 0 To m_MonitorCount - 1
                    ' Main/sub stream selection is applied only in grid mode with more than one
                    ' window. A single or maximized window keeps the stream set by ArrayMonitors.
                    If MaxinumMonitorMode = False AndAlso m_MonitorCount <> 1 Then
                        If G_Config.PreViewQuality = PreviewQualityEnum.Smooth Then
                            m_Monitors(i).SetIsMain(False)
                        Else
                            m_Monitors(i).SetIsMain(True)
                        End If
                    End If
                Next
                ' The new quality is saved before PreViewQualityChangedEvent is raised, so
                ' subscribers see it already persisted in G_Config.
                G_Config.SaveConfig()
                RaiseEvent PreViewQualityChangedEvent(G_Config.PreViewQuality)
            End If

            .Enabled = True
        End With
    End Sub

    Private Sub ChkICamFeatures_CheckedChanged(sender As Object, e As EventArgs) Handles ChkICamFeatures.CheckedChanged
        RaiseEvent DisplayICamFeaturesEvent(ChkICamFeatures.Checked)
    End Sub

End Class

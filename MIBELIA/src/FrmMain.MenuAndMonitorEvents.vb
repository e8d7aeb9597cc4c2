' Routes events between the form's menu, monitor grid, configuration, device-discovery, user,
' about and local-playback controls, and runs a periodic housekeeping timer. A device chosen from
' the menu or from a monitor tile hides the previously selected device's feature form, then shows
' or hides the current one to match the grid's feature check box. PTZ commands fan out to the
' checked monitors, once per device. Each timer tick checks the window icon and title, clears
' stale status text, writes OSD and GPS logs at the configured interval and restarts idle
' background workers. Status text always passes through SetPromptMsg, and the full-screen handlers
' move a control onto the form and back, saving border style and window state between the two
' calls.
Option Compare Text

Imports System.Security.Cryptography
Imports MireRen
Imports GSCGI.SysCGI
Imports GSCGI.SysCGI.CGIGetAuxBuzzerStatusResult
Imports GSCGI.SysCGI.CGIGetAuxInputStatusResult
Imports GSCGI.SysCGI.CGIGetUserListResult
Imports SysAid

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub CtlMenus1_SavePointsDevicesEvent() Handles CtlMenus1.SavePointsDevicesEvent
    End Sub
    ''' <summary>
    ''' Device configuration is loaded only in DeviceConfig mode, and the PlayBack case adds
    ''' nothing. The local playback list and player are re-initialised for the new device in every
    ''' display mode, before the feature-form block runs.
    ''' </summary>
    Private Sub CtlMenus1_DeviceSelectedEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMenus1.DeviceSelectedEvent
        Select Case m_CurrentDispMode
            Case CtlMenus.ButtonClickEnum.DeviceConfig
                G_Log.WriteLog(devInfo.DeviceIP & " LoadDeviceConfig, LoginID=" & devInfo.LoginID)
                LoadDeviceConfig(devInfo)
            Case CtlMenus.ButtonClickEnum.PlayBack
        End Select

        CtlLocalPlayBackList1.Init(devInfo, G_Config.RecordFolder, G_Config.PictureFolder)
        CtlLocalPlayBack1.DevInfo = devInfo

        ' The block is entered when devInfo has both an ICam and a feature form, or when the
        ' menu's selected device has at least one Aid.
        If devInfo IsNot Nothing AndAlso ((devInfo.ICam IsNot Nothing AndAlso devInfo.ICAMFeatureForm IsNot Nothing) OrElse
            (CtlMenus1.SelectedDevice.Aids IsNot Nothing AndAlso CtlMenus1.SelectedDevice.Aids.Count > 0)) Then

            ' When a different device's feature form is still showing, it is hidden first so that
            ' only one such form is visible.
            If CtlMenus1.PreSelectedDevice IsNot Nothing AndAlso CtlMenus1.PreSelectedDevice.ICAMFeatureForm IsNot Nothing AndAlso CtlMenus1.PreSelectedDevice.ICAMFeatureForm.Visible Then
                ' Detaching the handler first keeps ICAMFeatureForm_VisibleChanged from reacting
                ' to this programmatic hide; attaching it again afterwards lets later visibility
                ' changes reach it.
                RemoveHandler CtlMenus1.PreSelectedDevice.ICAMFeatureForm.VisibleChanged, AddressOf ICAMFeatureForm_VisibleChanged
                CtlMenus1.PreSelectedDevice.ICAMFeatureForm.Visible = False
                AddHandler CtlMenus1.PreSelectedDevice.ICAMFeatureForm.VisibleChanged, AddressOf ICAMFeatureForm_VisibleChanged
            End If

            ' An IPC device with no Aids has nothing for the feature form to show, so the grid's
            ' feature toggle is disabled and the form is hidden.
            If devInfo Is Nothing OrElse (devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso devInfo.Aids.Count = 0) Then
                CtlMonitors1.ICamFeaturesEnabled = False
                If devInfo.ICAMFeatureForm.Visible Then devInfo.ICAMFeatureForm.Visible = False
            Else
                CtlMonitors1.ICamFeaturesEnabled = True
                If devInfo.ICAMFeatureForm IsNot Nothing Then
                    ' The form follows the grid's check box. For example, checked with the form
                    ' hidden shows the form and brings it to front, and nothing changes when the
                    ' two already match.
                    If devInfo.ICAMFeatureForm.Visible <> CtlMonitors1.ICamFeaturesChecked Then
                        devInfo.ICAMFeatureForm.Visible = CtlMonitors1.ICamFeaturesChecked
                        If devInfo.ICAMFeatureForm.Visible Then devInfo.ICAMFeatureForm.BringToFront()
                    End If
                    ' The form's connected flag is refreshed on every selection from whether the
                    ' device ID is currently a key of G_ConnectingDevices.
                    devInfo.ICAMFeatureForm.IsConnected = G_ConnectingDevices.ContainsKey(devInfo.DeviceID)
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' A live preview is started only outside the configuration and playback screens, using the
    ''' stream type the menu asked for.
    ''' </summary>
    Private Sub CtlMenus1_RealPreviewEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal streamType As Integer) Handles CtlMenus1.RealPreviewEvent
        Select Case m_CurrentDispMode

            Case CtlMenus.ButtonClickEnum.DeviceConfig
                '如果正在设置设备参数
                '不执行设备实况
            Case CtlMenus.ButtonClickEnum.PlayBack
                '如果在回放画面，则不执行实况
            Case Else
                G_Log.WriteLog(devInfo.DeviceIP & " MonitorPreview, LoginID=" & devInfo.LoginID)
                MonitorPreview(devInfo, streamType)
        End Select


    End Sub
    ''' <summary>
    ''' Delayed preview goes straight to the selected monitor in every display mode, unlike
    ''' RealPreviewEvent, which is filtered by m_CurrentDispMode.
    ''' </summary>
    Private Sub CtlMenus1_DelayPreviewEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal streamType As Integer, ByVal delayTime As Integer) Handles CtlMenus1.DelayPreviewEvent
        CtlMonitors1.SelectedMonitor.DelayPreview(devInfo, streamType, delayTime)
    End Sub

    ''' <summary>
    ''' After points are saved, both the menu and the storage-plan control reload their point lists
    ''' so that they show the same set.
    ''' </summary>
    Private Sub CtlMonitorPoints1_SavePointsDevicesEvent() Handles CtlMonitorPoints1.SavePointsDevicesEvent
        CtlMenus1.InitMonitorPoints()
        CtlStoragePlan1.InitMonitorPoints()
    End Sub

    ''' <summary>
    ''' Clicking a tile makes its device both the menu's selected device and its monitor device; an
    ''' empty tile sets both to Nothing.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorSelected(index As Integer) Handles CtlMonitors1.MonitorSelected
        CtlMenus1.SelectedDevice = CtlMonitors1.SelectedMonitor.Device
        CtlMenus1.SelectedMonitorDevice = CtlMonitors1.SelectedMonitor.Device

        ' Follows the same feature-form rules as CtlMenus1_DeviceSelectedEvent, but driven by the
        ' tile's device.
        If CtlMenus1.SelectedDevice IsNot Nothing AndAlso ((CtlMenus1.SelectedDevice.ICam IsNot Nothing AndAlso CtlMenus1.SelectedDevice.ICAMFeatureForm IsNot Nothing) OrElse
            (CtlMenus1.SelectedDevice.Aids IsNot Nothing AndAlso CtlMenus1.SelectedDevice.Aids.Count > 0)) Then

            If CtlMenus1.PreSelectedDevice IsNot Nothing AndAlso
                CtlMenus1.PreSelectedDevice.ICAMFeatureForm IsNot Nothing AndAlso
                CtlMenus1.PreSelectedDevice.ICAMFeatureForm.Visible Then
                RemoveHandler CtlMenus1.PreSelectedDevice.ICAMFeatureForm.VisibleChanged, AddressOf ICAMFeatureForm_VisibleChanged
                CtlMenus1.PreSelectedDevice.ICAMFeatureForm.Visible = False
                AddHandler CtlMenus1.PreSelectedDevice.ICAMFeatureForm.VisibleChanged, AddressOf ICAMFeatureForm_VisibleChanged
            End If

            If (CtlMonitors1.SelectedMonitor.Device Is Nothing OrElse CtlMenus1.SelectedDevice Is Nothing OrElse
                (CtlMenus1.SelectedDevice.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso
                 CtlMenus1.SelectedDevice.Aids.Count = 0)) Then

                CtlMonitors1.ICamFeaturesEnabled = False
                If CtlMenus1.SelectedDevice.ICAMFeatureForm IsNot Nothing Then
                    If CtlMenus1.SelectedDevice.ICAMFeatureForm.Visible Then
                        CtlMenus1.SelectedDevice.ICAMFeatureForm.Visible = False
                    End If
                End If
            Else
                ' A negative LoginID skips InitFeatureForm, so whatever feature form the device
                ' already holds is used as it is.
                If CtlMonitors1.SelectedMonitor.Device.LoginID >= 0 Then  '选中的设备已登录，则需要加载新的Form
                    G_FormMain.InitFeatureForm(CtlMonitors1.SelectedMonitor.Device)
                End If
                CtlMonitors1.ICamFeaturesEnabled = True
                If CtlMenus1.SelectedDevice.ICAMFeatureForm IsNot Nothing Then
                    ' On this path a form that becomes visible is not brought to front, unlike the
                    ' menu-selection path.
                    If CtlMenus1.SelectedDevice.ICAMFeatureForm.Visible <> CtlMonitors1.ICamFeaturesChecked Then
                        CtlMenus1.SelectedDevice.ICAMFeatureForm.Visible = CtlMonitors1.ICamFeaturesChecked
                    End If
                    CtlMenus1.SelectedDevice.ICAMFeatureForm.IsConnected = G_ConnectingDevices.ContainsKey(CtlMenus1.SelectedDevice.DeviceID)
                End If
            End If
        Else
            ' A device with neither a feature form nor Aids still hides the previous device's form
            ' and disables the toggle.
            If CtlMenus1.PreSelectedDevice IsNot Nothing AndAlso
                CtlMenus1.PreSelectedDevice.ICAMFeatureForm IsNot Nothing AndAlso
                CtlMenus1.PreSelectedDevice.ICAMFeatureForm.Visible Then
                RemoveHandler CtlMenus1.PreSelectedDevice.ICAMFeatureForm.VisibleChanged, AddressOf ICAMFeatureForm_VisibleChanged
                CtlMenus1.PreSelectedDevice.ICAMFeatureForm.Visible = False
                AddHandler CtlMenus1.PreSelectedDevice.ICAMFeatureForm.VisibleChanged, AddressOf ICAMFeatureForm_VisibleChanged
            End If
            CtlMonitors1.ICamFeaturesEnabled = False
        End If

        ' Only IPC tiles pass their play handle, stream type and delay to the menu. Any other
        ' tile, or an empty one, gets -1 as the play handle.
        If CtlMonitors1.SelectedMonitor.Device IsNot Nothing AndAlso
            CtlMonitors1.SelectedMonitor.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
            CtlMenus1.SelectedMonitorPlayHandle = CtlMonitors1.SelectedMonitor.PlayHandle
            CtlMenus1.SetStreamDealy(CtlMonitors1.SelectedMonitor.StreamType, CtlMonitors1.SelectedMonitor.DelayTime)
        Else
            CtlMenus1.SelectedMonitorPlayHandle = -1
        End If
    End Sub

    ''' <summary>
    ''' The GPS reader is started or stopped to match the setting just saved. The menu then reloads
    ''' its custom presets and language, and the preview quality is copied to the monitors before
    ''' message 020 is shown.
    ''' </summary>
    Private Sub CtlConfig1_OKButtonClicked() Handles CtlConfig1.OKButtonClicked
        Dim unitMain As GSLang.ClsLangUnit
        unitMain = G_LangWK.GetUnit("forms").GetUnit("FrmMain")

        If G_Config.GPSEnabled Then
            GPSStart()
        Else
            GPSStop()
        End If
        CtlMenus1.InitCustomPresets()
        CtlMenus1.SetLang()
        CtlMonitors1.PreViewQuality = G_Config.PreViewQuality

        SetPromptMsg(unitMain.GetUnit("msgs").GetUnit("020").GetText, Nothing)

    End Sub
    ''' <summary>
    ''' A discovered device is passed as it stands to the monitor-points control, which adds it to
    ''' the client.
    ''' </summary>
    Private Sub CtlSADPList1_AddDeviceToClientEvent(ByVal mac As String, ByVal ip As String, ByVal port As Integer, ByVal type As ClsDBDevices.DeviceTypeEnum, ByVal sn As String) Handles CtlSADPList1.AddDeviceToClientEvent
        CtlMonitorPoints1.AddDeviceToClient(mac, ip, port, type, sn)
    End Sub

    ''' <summary>
    ''' The message is the MAC address followed by text 017 when the change succeeded, or text 019
    ''' when it failed.
    ''' </summary>
    Private Sub CtlSADPList1_DeviceModifiedEvent(ByVal macAddress As String, ByVal devNetParam As ClsSADP.SADP_DEV_NET_PARAM, ByVal modifiedSuccess As Boolean) Handles CtlSADPList1.DeviceModifiedEvent
        Dim unitMain As GSLang.ClsLangUnit
        unitMain = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        Dim msg As String
        If modifiedSuccess Then
            msg = macAddress & unitMain.GetUnit("msgs").GetUnit("017").GetText
        Else
            msg = macAddress & unitMain.GetUnit("msgs").GetUnit("019").GetText
        End If
        SetPromptMsg(msg, Nothing)
    End Sub

    ''' <summary>
    ''' The picture path is stored as the label's Tag, so clicking the message opens it through
    ''' TsslblMsg_Click.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorPictureCapturedEvent(picPath As String, msg As String) Handles CtlMonitors1.MonitorPictureCapturedEvent
        SetPromptMsg(msg, picPath)
    End Sub
    ''' <summary>
    ''' The record folder becomes the label's Tag, so a click opens the folder.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorRecordSavedEvent(recFolder As String, msg As String) Handles CtlMonitors1.MonitorRecordSavedEvent
        SetPromptMsg(msg, recFolder)
    End Sub
    ''' <summary>
    ''' Text longer than 100 characters is cut. For example, a 130-character message shows its first
    ''' 100 characters plus "...", 103 in all.
    ''' </summary>
    Private Sub SetTsslblMsgText(text As String, tag As Object)
        If Len(text) > 100 Then
            TsslblMsg.Text = Mid(text, 1, 100) & "..."
        Else
            TsslblMsg.Text = text
        End If
        TsslblMsg.Tag = tag
    End Sub
    ''' <summary>
    ''' Calls from worker threads are marshalled to the UI thread with Invoke, which waits until the
    ''' label has been set; calls already on the UI thread set it directly.
    ''' </summary>
    Private Sub SetPromptMsg(text As String, tag As Object)
        If Me.InvokeRequired Then
            Me.Invoke(New SetTsslblMsgTextDelegate(AddressOf SetTsslblMsgText), New Object() {text, tag})
        Else
            SetTsslblMsgText(text, tag)
        End If
    End Sub

    ''' <summary>
    ''' Passes only when the hash of the form's Icon equals the hash of the icon read from the
    ''' window handle, and the title equals the license company name for the current language. The
    ''' result is returned and also kept in m_CheckCopyright.
    ''' </summary>
    Private Function CheckCopyright() As Boolean

        ' 获取系统图标和窗体图标
        Dim iconOnControl As Drawing.Icon = GetWindowIcon(Handle)

        ' 计算哈希值
        Dim hash1 = GetIconHash(Icon)
        Dim hash2 = GetIconHash(iconOnControl)

        If hash1 <> hash2 Then
            m_CheckCopyright = False
            Return False
        End If

        ' 判断窗体标题是否为公司名称
        If Text <> G_License.CompanyName(G_LangWK.CurrentLangID) Then
            m_CheckCopyright = False
            Return False
        End If

        m_CheckCopyright = True
        Return True
    End Function
    Private Sub TmrMain_Tick(sender As Object, e As EventArgs) Handles TmrMain.Tick
        Dim errorMsg As String

        ' The timer is stopped before the message box so that no further ticks run. The process
        ' ends only when SignOut returns True; otherwise the rest of this tick still runs with the
        ' timer stopped.
        If CheckCopyright() = False Then
            errorMsg = G_LangWK.GetUnit("msgs").GetUnit("00044").GetText
            TmrMain.Stop()
            errorMsg = Replace(errorMsg, "#x#", G_License.ProductName)
            SysMsgBox(errorMsg, MsgBoxStyle.Information, G_MSG_TITLE)
            If SignOut() Then
                End
            End If
        End If

        ' m_ShowMsgTimes counts ticks since the status text last changed, and
        ' TsslblMsg_TextChanged resets it. For example, after a new message, ticks 1 to 3 keep it,
        ' and tick 4 makes the count 4 and clears it.
        m_ShowMsgTimes += 1
        m_LogTimeInterval += 1
        If m_ShowMsgTimes > 3 Then
            SetPromptMsg(String.Empty, Nothing)
            m_ShowMsgTimes = 0
        End If

        ' Aid infos are read from an array built from the dictionary's values. Each is loaded into
        ' the selected device's feature form, but only while the menu is on MonitorPointsConfig.
        If m_AidInfos IsNot Nothing Then
            '更新Aids的状态
            For Each aidinfo In m_AidInfos.Values.ToArray
                '更新监视选中的设备的ICAMFeature的状态
                If CtlMenus1.SelectedMenu = CtlMenus.ButtonClickEnum.MonitorPointsConfig Then
                    If CtlMenus1.SelectedDevice IsNot Nothing Then
                        If CtlMenus1.SelectedDevice.ICAMFeatureForm IsNot Nothing Then
                            CtlMenus1.SelectedDevice.ICAMFeatureForm.LoadAidStatus(aidinfo)
                        End If
                    End If
                End If
            Next

        End If

        '如果开启了定时记录OSD的功能
        If (G_Config.OSDLog AndAlso m_LogTimeInterval >= G_Config.LogTimeInterval AndAlso m_OSDLog IsNot Nothing) Then
            ' Builds one line per connected device that has checked, non-empty OSD entries, such
            ' as "Cam1,T1(abc);T2(xyz);". Devices that have no such entries add nothing.
            Dim OSD As String = ""

            For Each dev In G_Devices.Devices
                If G_ConnectingDevices.ContainsKey(dev.DeviceID) AndAlso dev.OSDs IsNot Nothing Then
                    Dim singleOSD As String = ""

                    For Each osdInfo In dev.OSDs
                        If osdInfo.Checked AndAlso Not String.IsNullOrEmpty(osdInfo.PlainText) Then
                            singleOSD &= osdInfo.Token & "("
                            singleOSD &= osdInfo.PlainText & ");"
                        End If
                    Next

                    If Not String.IsNullOrEmpty(singleOSD) Then
                        singleOSD = dev.DeviceName + "," + singleOSD
                        OSD &= singleOSD & vbNewLine
                    End If

                End If
            Next


            If Not String.IsNullOrEmpty(OSD) Then
                ' The trailing newline is dropped and one is put in front, so the block starts on
                ' its own line and has no blank line at its end.
                OSD = vbNewLine & OSD.Substring(0, OSD.Length - vbNewLine.Length)
                m_OSDLog.WriteLog(OSD)
            End If
        End If

        ' GPS data is read only while the worker is idle, so the values shown come from its last
        ' finished run. A non-empty GCJ-02 latitude is taken as a usable fix.
        If G_Config.GPSEnabled AndAlso m_SerialPort1 IsNot Nothing AndAlso m_BWGPS IsNot Nothing AndAlso Not m_BWGPS.IsBusy Then
            If m_GPS IsNot Nothing Then
                If Not IsNothing(m_GPS.GPSInfo) Then
                    If Not String.IsNullOrEmpty(m_GPS.GPSInfo.LatitudeGCJ02) Then
                        ' The GPS log line holds latitude and longitude in WGS-84, GCJ-02 and
                        ' BD-09, plus altitude. It is written only on interval ticks.
                        If G_Config.GPSLog AndAlso m_LogTimeInterval >= G_Config.LogTimeInterval AndAlso m_GPSLog IsNot Nothing Then
                            m_GPSLog.WriteLog("WGS-84:" & m_GPS.GPSInfo.LatitudeWGS84 & " " & m_GPS.GPSInfo.LongitudeWGS84 & "; " _
                                                         & "GCJ-02:" & m_GPS.GPSInfo.LatitudeGCJ02 & " " & m_GPS.GPSInfo.LongitudeGCJ02 & "; " _
                                                         & "BD-09:" & m_GPS.GPSInfo.LatitudeBD09 & " " & m_GPS.GPSInfo.LongitudeBD09 & "; " _
                                                         & "Altitude:" & m_GPS.GPSInfo.Altitude)
                        End If
                        CtlConfig1.UpdateGPSInfo(m_GPS.GPSInfo)
                        CtlMonitors1.UpdateGPSInfo(m_GPS.GPSInfo)
                    End If
                End If
            End If
            ' The worker is restarted even when no fix was available, so polling goes on every
            ' idle tick.
            m_BWGPS.RunWorkerAsync()
        End If

        ' The interval counter is reset only after both the OSD and the GPS checks, so both logs
        ' see the same tick. For example, with LogTimeInterval 5, ticks 1 to 4 write nothing, and
        ' tick 5 writes both logs and resets the counter to 0.
        If m_LogTimeInterval >= G_Config.LogTimeInterval Then
            m_LogTimeInterval = 0
        End If

        ' The storage-plan worker is restarted whenever it has finished its previous run.
        If m_BwStoPlan IsNot Nothing AndAlso Not m_BwStoPlan.IsBusy Then
            m_BwStoPlan.RunWorkerAsync()
        End If

        ' Device status in the menu and in monitor points is refreshed only while the network
        ' worker is idle, that is, after its previous pass has finished.
        If m_BWNetwork IsNot Nothing AndAlso Not m_BWNetwork.IsBusy Then
            CtlMenus1.UpdateDevicesStatus()
            CtlMonitorPoints1.UpdateDevicesStatus()
            '设置好设备后，自动预览
            If m_PerformAutoPreview = 1 Then
                ' Moving the flag from 1 to 2 makes this block run once. The wait form is hidden
                ' and the main form re-enabled even when auto preview is off or another menu is
                ' selected.
                m_PerformAutoPreview = 2
                If G_Config.AutoPreview Then
                    If CtlMenus1.SelectedMenu = CtlMenus.ButtonClickEnum.MonitorPoints Then
                        G_Log.WriteLog("Start AutoPreview")
                        AutoPreview()
                        G_Log.WriteLog("AutoPreview Completed")
                    End If
                End If
                G_FormWait.Visible = False
                Me.Enabled = True
            End If

            ' The network worker is restarted only after G_IPCNetworkInitialized has been set.
            If G_IPCNetworkInitialized Then
                m_BWNetwork.RunWorkerAsync()
            End If

        End If

        '更新监视选中设备的ICAMFeature的状态
        If CtlMenus1.SelectedMenu = CtlMenus.ButtonClickEnum.MonitorPointsConfig Then
            If CtlMenus1.SelectedDevice IsNot Nothing Then
                If CtlMenus1.SelectedDevice.ICam IsNot Nothing Then '是智能设备
                    If CtlMenus1.SelectedDevice.ICAMFeatureForm IsNot Nothing Then
                        CtlMenus1.SelectedDevice.ICAMFeatureForm.UpdateAidsStatus()
                        If CtlMenus1.SelectedMenu = CtlMenus.ButtonClickEnum.MonitorPointsConfig AndAlso
                            CtlMenus1.SelectedDevice.ICAMFeatureForm.DeviceInfo IsNot Nothing AndAlso '已加载ICamFeature的DeviceInfo
                            CtlMenus1.SelectedDevice.ICam IsNot Nothing AndAlso
                            Not CtlMenus1.SelectedDevice.ICAMFeatureForm.IsBusy AndAlso
                            G_Devices.ContainsDeviceID(CtlMenus1.SelectedDevice.DeviceID) Then
                            Try
                                CtlMenus1.SelectedDevice.ICAMFeatureForm.DeviceInfo = G_Devices(CtlMenus1.SelectedDevice.DeviceID)
                                CtlMenus1.SelectedDevice.ICAMFeatureForm.GetAllAttriValue()
                            Catch ex As Exception
                                G_Log.WriteLog(ex.Message)
                            End Try
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' G_Config.LastPreview holds ";"-separated entries of monitor index, device ID, channel,
    ''' stream type and delay. For example, "0,12,1,0,0;1,12,2,1,30" gives monitor 0 a live preview
    ''' of channel 1 and monitor 1 a 30-unit delayed preview of channel 2.
    ''' </summary>
    Private Sub AutoPreview()
        Dim previews As String() = Split(G_Config.LastPreview, ";")
        ' Split on an empty string returns one empty element, so this test passes. That element
        ' then fails the five-field check and nothing is previewed.
        If previews.Length > 0 Then
            Me.SuspendLayout()
            For Each prev In previews
                Dim words As String() = Split(prev, ",")
                If words.Length = 5 Then
                    If IsNumeric(words(0)) AndAlso IsNumeric(words(1)) AndAlso IsNumeric(words(2)) AndAlso IsNumeric(words(3)) AndAlso IsNumeric(words(4)) Then
                        Dim monIndex = CInt(words(0))
                        Dim deviceId = CInt(words(1))
                        Dim channelNo = CInt(words(2))
                        Dim streamType = CInt(words(3))
                        Dim delay = CInt(words(4))
                        ' Unknown device IDs and devices that are not online are skipped, so their
                        ' monitor keeps whatever it shows.
                        If G_Devices.ContainsDeviceID(deviceId) AndAlso G_Devices(deviceId).DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online Then
                            CtlMonitors1.SelectedMonitorIndex = monIndex
                            CtlMenus1.SelectedDevice = G_Devices(deviceId)
                            If delay > 0 Then
                                CtlMenus1.DelayPreview(channelNo, delay)
                            Else
                                CtlMenus1.RealPreview(channelNo, streamType)
                            End If

                            ' Lets pending window messages run between previews so that each
                            ' started preview can update before the next monitor is selected.
                            Application.DoEvents()

                        End If

                    End If
                End If

            Next
            Me.ResumeLayout()
        End If

    End Sub
    ''' <summary>
    ''' Any new text restarts the display count, so each message gets the full period before
    ''' TmrMain_Tick clears it.
    ''' </summary>
    Private Sub TsslblMsg_TextChanged(sender As Object, e As EventArgs) Handles TsslblMsg.TextChanged
        m_ShowMsgTimes = 0
    End Sub

    Private Sub CtlLocalPlayBackList1_SelectedVideoFileEvent(ByVal videoFilePath As String) Handles CtlLocalPlayBackList1.SelectedVideoFileEvent
        ' Playback starts only when OpenFile reports success.
        If CtlLocalPlayBack1.OpenFile(videoFilePath) Then
            CtlLocalPlayBack1.LocalPlay()
        End If
    End Sub

    ''' <summary>
    ''' The picture opens in the same player control, along with its frame information string.
    ''' </summary>
    Private Sub CtlLocalPlayBackList1_SelectedPictureFileEvent(ByVal picFilePath As String, ByVal picFrameInfo As String) Handles CtlLocalPlayBackList1.SelectedPictureFileEvent
        CtlLocalPlayBack1.OpenPicture(picFilePath, picFrameInfo)
    End Sub

    ''' <summary>
    ''' Entering full screen moves the player from the splitter panel onto the form itself. The
    ''' border style and window state are saved for the exit call, which can restore them only if
    ''' this branch ran first.
    ''' </summary>
    Private Sub CtlLocalPlayBack1_SetFullScreenEvent(ByVal isFullScreen As Boolean) Handles CtlLocalPlayBack1.SetFullScreenEvent
        m_IsFullScreen = isFullScreen
        m_FullScreenControl = CtlLocalPlayBack1
        Me.SuspendLayout()
        If isFullScreen Then
            TabMain.Visible = False
            CtlMenus1.Visible = False
            SsMain.Visible = False
            If ScLocalPlayBack.Panel1.Controls.Contains(CtlLocalPlayBack1) Then
                ScLocalPlayBack.Panel1.Controls.Remove(CtlLocalPlayBack1)
            End If
            If Not Controls.Contains(CtlLocalPlayBack1) Then
                Controls.Add(CtlLocalPlayBack1)
            End If
            m_LastFormBorderStyle = FormBorderStyle
            m_LastFormWindowState = WindowState
            FormBorderStyle = FormBorderStyle.None
            ' Setting Normal before Maximized forces a real state change, so a window that was
            ' already maximized is maximized again without its border.
            WindowState = FormWindowState.Normal
            WindowState = FormWindowState.Maximized
        Else
            If Me.Controls.Contains(CtlLocalPlayBack1) Then
                Me.Controls.Remove(CtlLocalPlayBack1)
            End If
            If Not ScLocalPlayBack.Panel1.Controls.Contains(CtlLocalPlayBack1) Then
                ScLocalPlayBack.Panel1.Controls.Add(CtlLocalPlayBack1)
                ' After the player returns to the panel, the list is sent to the back of the
                ' z-order.
                CtlLocalPlayBackList1.SendToBack()
            End If
            TpLocalPlayBack.BringToFront()
            FormBorderStyle = m_LastFormBorderStyle
            WindowState = m_LastFormWindowState
        End If
        ' These lines repeat the hiding for entry and restore visibility on exit; the hide-menu
        ' button is handled only here.
        BtnHideMenu.Visible = Not isFullScreen
        TabMain.Visible = Not isFullScreen
        CtlMenus1.Visible = Not isFullScreen
        SsMain.Visible = Not isFullScreen
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Works like the playback full-screen handler, but moves the monitor grid between TpMonitors
    ''' and the form.
    ''' </summary>
    Private Sub CtlMonitors1_SetFullScreenEvent(ByVal isFullScreen As Boolean) Handles CtlMonitors1.SetFullScreenEvent
        m_IsFullScreen = isFullScreen
        m_FullScreenControl = CtlMonitors1
        Me.SuspendLayout()
        If isFullScreen Then
            TabMain.Visible = False
            CtlMenus1.Visible = False
            SsMain.Visible = False
            If TpMonitors.Controls.Contains(CtlMonitors1) Then
                TpMonitors.Controls.Remove(CtlMonitors1)
            End If
            If Not Controls.Contains(CtlMonitors1) Then
                Controls.Add(CtlMonitors1)
            End If
            m_LastFormBorderStyle = FormBorderStyle
            m_LastFormWindowState = WindowState
            FormBorderStyle = FormBorderStyle.None
            WindowState = FormWindowState.Normal
            WindowState = FormWindowState.Maximized
        Else
            If Me.Controls.Contains(CtlMonitors1) Then
                Me.Controls.Remove(CtlMonitors1)
            End If
            If Not TpMonitors.Controls.Contains(CtlMonitors1) Then
                TpMonitors.Controls.Add(CtlMonitors1)
                CtlMonitors1.BringToFront()
            End If
            FormBorderStyle = m_LastFormBorderStyle
            WindowState = m_LastFormWindowState
        End If
        BtnHideMenu.Visible = Not isFullScreen
        TabMain.Visible = Not isFullScreen
        CtlMenus1.Visible = Not isFullScreen
        SsMain.Visible = Not isFullScreen
        Me.ResumeLayout()
    End Sub

    Private Sub CtlMonitors1_PreViewQualityChangedEvent(ByVal quality As Integer) Handles CtlMonitors1.PreViewQualityChangedEvent
        ' Choosing Automatic quality sets the CPU threshold back to 0.8. Other qualities keep the
        ' current value.
        If quality = PreviewQualityEnum.Automatic Then
            m_CPUBusyThreshold = 0.8
        End If
        ' The chosen quality is mirrored into the configuration control so that both controls show
        ' the same value.
        CtlConfig1.PreViewQuality = quality

    End Sub

    ''' <summary>
    ''' The Tag holds a picture path or a record folder set through SetPromptMsg. Process.Start
    ''' opens it through the shell, and any failure is shown as the new status text.
    ''' </summary>
    Private Sub TsslblMsg_Click(sender As Object, e As EventArgs) Handles TsslblMsg.Click
        If TsslblMsg.Tag IsNot Nothing Then
            Try
                Process.Start(CStr(TsslblMsg.Tag))
            Catch ex As Exception
                SetPromptMsg(ex.Message, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With monitors checked, each playing IPC tile gets the preset, but only once per device ID.
    ''' For example, two tiles on the same camera send a single command. With none checked, only the
    ''' selected monitor gets it, and only if it is a playing IPC.
    ''' </summary>
    Private Sub CtlMenus1_PTZPresetEvent(ByVal presetIndex As Integer, ByVal presetAction As CtlPTZ.PresetActionEnum) Handles CtlMenus1.PTZPresetEvent

        If CtlMonitors1.CheckedMonitors IsNot Nothing AndAlso CtlMonitors1.CheckedMonitors.Length > 0 Then

            Dim devIds As New HashSet(Of Integer)

            For Each mon In CtlMonitors1.CheckedMonitors
                If mon.Device IsNot Nothing AndAlso mon.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso mon.PlayHandle >= 0 AndAlso Not devIds.Contains(mon.Device.DeviceID) Then
                    devIds.Add(mon.Device.DeviceID)
                    mon.PTZPreset(presetIndex, presetAction)
                End If
            Next
        Else
            If CtlMonitors1.SelectedMonitor.Device IsNot Nothing AndAlso
                CtlMonitors1.SelectedMonitor.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso CtlMonitors1.SelectedMonitor.PlayHandle >= 0 Then
                CtlMonitors1.SelectedMonitor.PTZPreset(presetIndex, presetAction)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same fan-out as the PTZ preset handler: once per device among the checked, playing
    ''' IPC tiles, or otherwise the selected monitor alone.
    ''' </summary>
    Private Sub CtlMenus1_PTZCustomPresetEvent(ByVal presetIndex As Integer) Handles CtlMenus1.PTZCustomPresetEvent

        If CtlMonitors1.CheckedMonitors IsNot Nothing AndAlso CtlMonitors1.CheckedMonitors.Length > 0 Then

            Dim devIds As New HashSet(Of Integer)

            For Each mon In CtlMonitors1.CheckedMonitors
                If mon.Device IsNot Nothing AndAlso mon.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso mon.PlayHandle >= 0 AndAlso Not devIds.Contains(mon.Device.DeviceID) Then
                    devIds.Add(mon.Device.DeviceID)
                    mon.PTZCustomPreset(presetIndex)
                End If
            Next
        Else
            If CtlMonitors1.SelectedMonitor.Device IsNot Nothing AndAlso
                CtlMonitors1.SelectedMonitor.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso CtlMonitors1.SelectedMonitor.PlayHandle >= 0 Then
                CtlMonitors1.SelectedMonitor.PTZCustomPreset(presetIndex)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Direction, stop and speed commands use the same once-per-device fan-out, so a camera open in
    ''' several checked tiles is not driven more than once.
    ''' </summary>
    Private Sub CtlMenus1_PTZControlEvent(ByVal ptzCmd As CtlPTZ.PTZCmdEnum, ByVal ptzStop As Boolean, ByVal ptzSpeed As Integer) Handles CtlMenus1.PTZControlEvent
        If CtlMonitors1.CheckedMonitors IsNot Nothing AndAlso CtlMonitors1.CheckedMonitors.Length > 0 Then

            Dim devIds As New HashSet(Of Integer)
            For Each mon In CtlMonitors1.CheckedMonitors
                If mon.Device IsNot Nothing AndAlso mon.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso mon.PlayHandle >= 0 AndAlso Not devIds.Contains(mon.Device.DeviceID) Then
                    devIds.Add(mon.Device.DeviceID)
                    mon.PTZControl(ptzCmd, ptzStop, ptzSpeed)
                End If
            Next
        Else
            If CtlMonitors1.SelectedMonitor.Device IsNot Nothing AndAlso
                CtlMonitors1.SelectedMonitor.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso CtlMonitors1.SelectedMonitor.PlayHandle >= 0 Then
                CtlMonitors1.SelectedMonitor.PTZControl(ptzCmd, ptzStop, ptzSpeed)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Does nothing when errorMsg is non-empty. Otherwise the display mode picks message 016, 017
    ''' or 018, the user list is updated or the user deleted, and the user-list tab is shown again.
    ''' </summary>
    Private Sub CtlUserInfo1_ButtonConfirmEvent(ByVal userinfo As ClsDBUsers.DBUserInfo, ByVal errorMsg As String) Handles CtlUserInfo1.ButtonConfirmEvent
        Dim unitMain As GSLang.ClsLangUnit
        unitMain = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        Dim msg As String = ""
        If String.IsNullOrEmpty(errorMsg) Then
            If CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Add Then

                msg = CtlUserInfo1.Username & " " & unitMain.GetUnit("msgs").GetUnit("016").GetText()
                CtlUsers1.UpdateUser(userinfo)
                SetTabUserManagerDisplay(TpUserList)
                m_CurrentDispMode = CtlMenus.ButtonClickEnum.UserMenus_UserList

            ElseIf CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Update Then

                msg = CtlUserInfo1.Username & " " & unitMain.GetUnit("msgs").GetUnit("017").GetText()
                CtlUsers1.UpdateUser(userinfo)
                SetTabUserManagerDisplay(TpUserList)
                m_CurrentDispMode = CtlMenus.ButtonClickEnum.UserMenus_UserList

            ElseIf CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Delete Then

                msg = CtlUserInfo1.Username & " " & unitMain.GetUnit("msgs").GetUnit("018").GetText()
                CtlUsers1.DeleteUser(userinfo)
                SetTabUserManagerDisplay(TpUserList)
                m_CurrentDispMode = CtlMenus.ButtonClickEnum.UserMenus_UserList

            End If
            SetPromptMsg(msg, Nothing)
        End If


    End Sub

    ''' <summary>
    ''' Cancel returns to the user list without changing any user.
    ''' </summary>
    Private Sub CtlUserInfo1_ButtonCancelEvent() Handles CtlUserInfo1.ButtonCancelEvent
        SetTabUserManagerDisplay(TpUserList)
        m_CurrentDispMode = CtlMenus.ButtonClickEnum.UserMenus_UserList
    End Sub

    ''' <summary>
    ''' TpAbout.Tag holds the display mode to return to; without a Tag the about page stays open.
    ''' </summary>
    Private Sub CtlAbout1_ButtonConfirmEvent() Handles CtlAbout1.ButtonConfirmEvent
        If TpAbout.Tag IsNot Nothing Then
            m_CurrentDispMode = CInt(TpAbout.Tag)
            SetDispMode(m_CurrentDispMode)
        End If
    End Sub

    Private Sub CtlMenus1_CPUUsageChanged(rate As Single) Handles CtlMenus1.CPUUsageChanged

        ' The threshold drops by 0.2 only when a rate above it arrives under Automatic quality while the
        ' monitors were not yet marked busy. For example, it goes 0.8 → 0.6 → 0.4 over successive
        ' busy transitions, which makes the busy state easier to reach.
        If rate > m_CPUBusyThreshold Then
            If G_Config.PreViewQuality = PreviewQualityEnum.Automatic AndAlso Not CtlMonitors1.CPUBusy Then
                If m_CPUBusyThreshold > 0 Then
                    m_CPUBusyThreshold -= 0.2
                End If


            End If
            ' CPUBusy is set for any rate above the threshold, whatever the quality mode; a rate
            ' at or below it clears the flag.
            CtlMonitors1.CPUBusy = True
        Else
            CtlMonitors1.CPUBusy = False

        End If

    End Sub
End Class

' Builds up and tears down the main window. Init creates the shared device dictionaries and
' initializes each child control in a fixed order, advancing the wait form's progress bar and
' logging each step's elapsed time; it then starts aid discovery and GPS if configured, and
' finally the main timer. Closing runs through SignOut, which asks the user, closes previews,
' waits for background workers, logs devices out, saves the config and closes the database;
' FormClosed then uninstalls NPF and waits for the log to drain. Menu clicks map to pages through
' SetDispMode, and the two tab helpers leave a single page in each tab control. Monitor events
' keep G_ConnectingDevices as a per-device count of open connections. With Option Compare Text,
' string comparisons such as the AidIP test are case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports MireRen.ModAppCtl
Imports GSLang
Imports NorsaLia.NetworkClient
Imports NorneTia.Cls_IniFile
Imports NorneTia.ClsLog
Imports NorneTia.ModUtility
Imports GSLicense
Imports System.Threading
Imports System.Web
Imports GSLang.ClsLangGSCore

Partial Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' Runs once at startup while the wait form is shown; Me.Enabled is set False first so the
    ''' window takes no input while the controls are being built.
    ''' </summary>
    Public Sub Init()
        Dim stpwth As New Stopwatch()
        ' While this is True, SignOut asks for confirmation and checks for open previews; when it
        ' is False, SignOut skips both.
        m_CheckCopyright = True
        Me.Enabled = False

        m_StoPlanActions0 = New Dictionary(Of Integer, ClsPlanActions.PlanActionInfo)
        m_StoPlanActions1 = New Dictionary(Of Integer, ClsPlanActions.PlanActionInfo)

        m_CurrentDispMode = CtlMenus.ButtonClickEnum.None
        m_IsFullScreen = False
        m_FullScreenControl = Nothing
        m_ShowMsgTimes = 0
        m_LogTimeInterval = 0
        m_CPUBusyThreshold = 0.6
        SetPromptMsg(String.Empty, Nothing)
        SetTitle()

        ' Maps a device ID to the number of monitors currently connected to it; the
        ' MonitorConnected, MonitorDelayed and MonitorClosed handlers below keep these counts up
        ' to date.
        G_ConnectingDevices = New Dictionary(Of Integer, Integer)
        G_RecordingDevices = New Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo)
        G_PictureSavingDevices = New Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo)
        G_DisDeviceInfos = New Dictionary(Of Integer, ClsDBDevices.DBDeviceInfo)

        G_OSDEditing = New Dictionary(Of Integer, Integer)

        G_RecSaveAsSettingUp = New Dictionary(Of Integer, Integer)
        G_PicHConfig = New Dictionary(Of Integer, Integer)
        '初始化菜单显示
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00013").GetText())

        ' Each step uses the same pattern: Restart the stopwatch, run the step, then log the
        ' elapsed milliseconds. Application.DoEvents between steps lets the wait form repaint its
        ' message and progress.
        stpwth.Start()
        CtlMenus1.Init()
        Application.DoEvents()
        G_Log.WriteLog("CtlMenus1.Init elapsed:" & stpwth.ElapsedMilliseconds & "ms")
        stpwth.Restart()
        CtlMenus1.StartTimer()
        stpwth.Stop()
        Application.DoEvents()
        G_Log.WriteLog("CtlMenus1.StartTime elapsed:" & stpwth.ElapsedMilliseconds & "ms")
        stpwth.Restart()
        CtlAbout1.Init()
        stpwth.Stop()
        G_Log.WriteLog("CtlAbout1.Init elapsed:" & stpwth.ElapsedMilliseconds & "ms")
        Application.DoEvents()
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00014").GetText())
        G_FormWait.ProgressValue += 5

        '初始化监控点分组管理
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00015").GetText())
        stpwth.Restart()
        CtlMonitorPoints1.Init()
        stpwth.Stop()
        G_Log.WriteLog("CtlMonitorPoints1.Init elapsed:" & stpwth.ElapsedMilliseconds & "ms")
        Application.DoEvents()
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00016").GetText())
        G_FormWait.ProgressValue += 5

        '初始化系统配置
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00017").GetText())
        stpwth.Restart()
        ' A failure in config initialization is logged with the method name, and End then
        ' terminates the process, so no later step runs. The storage plan step below is handled
        ' the same way.
        Try
            CtlConfig1.Init()
        Catch ex As Exception
            G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name & ex.Message)
            End
        End Try
        stpwth.Stop()
        G_Log.WriteLog("CtlConfig1.Init elapsed:" & stpwth.ElapsedMilliseconds & "ms")

        stpwth.Restart()
        Try
            CtlStoragePlan1.Init()
        Catch ex As Exception
            G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod().Name & ex.Message)
            End
        End Try
        stpwth.Stop()
        G_Log.WriteLog("CtlStoragePlan1.Init elapsed:" & stpwth.ElapsedMilliseconds & "ms")

        '初始化本地回放窗体
        Application.DoEvents()
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00018").GetText())
        G_FormWait.ProgressValue += 10

        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00019").GetText())
        stpwth.Restart()
        CtlLocalPlayBack1.Init()
        stpwth.Stop()
        G_Log.WriteLog("CtlVLCPlayer1.Init elapsed:" & stpwth.ElapsedMilliseconds & "ms")

        Application.DoEvents()
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00020").GetText())
        G_FormWait.ProgressValue += 10


        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00021").GetText())
        stpwth.Restart()
        ' The monitor count is restored from the config here; SignOut writes the current count
        ' back before saving, so the layout survives restarts.
        CtlMonitors1.MonitorCount = G_Config.MonitorCount
        stpwth.Stop()
        G_Log.WriteLog("CtlMonitors1.MonitorCount=" & G_Config.MonitorCount & " elapsed:" & stpwth.ElapsedMilliseconds & "ms")

        Application.DoEvents()
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00022").GetText())
        G_FormWait.ProgressValue += 10

        '初始化失物及相关信息
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00036").GetText())
        stpwth.Restart()
        ' InitAid catches its own exceptions and leaves m_Aid as Nothing on failure, so startup
        ' continues without aid discovery.
        InitAid()
        Application.DoEvents()
        G_FormWait.SetMsg(G_LangWK.GetUnit("msgs").GetUnit("00037").GetText())
        G_FormWait.ProgressValue += 10

        stpwth.Restart()
        SetLang()
        stpwth.Stop()
        G_Log.WriteLog("SetLang elapsed:" & stpwth.ElapsedMilliseconds & "ms")

        Application.DoEvents()
        G_FormWait.ProgressValue += 10

        '设置默认选择的菜单
        SetTabMainDisplay(TpMonitors)
        G_FormWait.ProgressValue += 10
        SetTabUserManagerDisplay(TpUserList)

        '显示进度
        G_FormWait.ProgressValue = 100

        ' OSD entries go to their own log, named "OSD", in the configured log folder.
        m_OSDLog = New NorneTia.ClsLog
        m_OSDLog.Init(G_Config.LogFolder, "OSD")
        If G_Config.GPSEnabled Then
            GPSStart()
        End If
        ' Both workers are only created here, not started; SignOut polls their IsBusy flags before
        ' shutting down.
        m_BwStoPlan = New BackgroundWorker
        m_BWNetwork = New BackgroundWorker
        m_PerformAutoPreview = 0
        ' The main timer is enabled last, so its ticks start only after every component above is
        ' initialized; SignOut and LogOff stop it first.
        TmrMain.Enabled = True
    End Sub

    ''' <summary>
    ''' 初始化失物寻找、驱动安装等工作
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitAid()
        ' Any failure, including a malformed AidIP, lands in the Catch, which logs it and sets
        ' m_Aid to Nothing; SignOut checks for Nothing before closing it.
        Try
            m_AidInfos = New Dictionary(Of String, SysAid.ClsAid.ClsAidInfo)
            m_Aid = New SysAid.ClsAid
            m_Aid.Init(G_LangWK)
            ' A configured AidIP replaces the host list entirely. IPAddress.Parse throws on text
            ' that is not an address, and that exception ends the setup through the Catch.
            If G_Config.AidIP <> "" Then
                ' The address chosen in Config is the only one bound. On a loopback address the
                ' frames go straight to that address, since a broadcast does not leave it.
                If Net.IPAddress.IsLoopback(Net.IPAddress.Parse(G_Config.AidIP)) Then m_Aid.TargetAddress = G_Config.AidIP
                m_Aid.AddUdpIP(G_Config.AidIP)
            Else
                ' Without a configured address, every entry of G_Host is registered as a UDP
                ' target.
                For Each ip As String In G_Host '添加udp广播地址
                    m_Aid.AddUdpIP(ip)
                Next
            End If
            ' Removing the handler before adding it keeps it attached only once if InitAid runs
            ' again; RemoveHandler on a handler that is not attached does nothing.
            RemoveHandler m_Aid.AidSoughtEvent, AddressOf m_Aid_AidSoughtEvent
            m_Aid.UdpAidSearch()
            AddHandler m_Aid.AidSoughtEvent, AddressOf m_Aid_AidSoughtEvent
        Catch ex As Exception
            G_Log.WriteLog(ex.Message)
            m_Aid = Nothing
        End Try
    End Sub

#Region "代码实现显示和隐藏tabPage"

    ''' <summary>
    ''' The title is the application title, a dash and the logged-in user's name; for example, title
    ''' "App" and user "admin" give "App-admin".
    ''' </summary>
    Public Sub SetTitle()
        Me.Text = G_MSG_TITLE & "-" & G_Users.CurrentLoginUser.Username
    End Sub

    Private Sub SetTabMainDisplay(ByVal tp As TabPage)
        ' SuspendLayout and ResumeLayout bracket the add, select and remove steps, so the form
        ' lays out once for the whole change instead of once per step.
        Me.SuspendLayout()
        ' Only tp stays in TabMain. It is added when absent and selected while the shown page is
        ' still there (under Mono a page inserted at the selected index is never shown), then every
        ' other page is removed, so exactly one page is shown.
        If Not TabMain.TabPages.Contains(tp) Then
            TabMain.TabPages.Add(tp)
        End If
        TabMain.SelectedTab = tp
        For Each tmp As TabPage In TabMain.TabPages.Cast(Of TabPage)().ToList() ' a copy: under Mono the collection enumerates live, and each removal skipped the next page
            If tmp IsNot tp Then
                If (TabMain.TabPages.Contains(tmp)) Then
                    TabMain.TabPages.Remove(tmp)
                End If
            End If
        Next
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Same single-page approach as SetTabMainDisplay, applied to TabUserManager. The copy made by
    ''' ToList lets pages be removed while looping, and only the pages present at that moment are
    ''' visited.
    ''' </summary>
    Private Sub SetTabUserManagerDisplay(ByVal tp As TabPage)
        Me.SuspendLayout()
        If Not TabUserManager.TabPages.Contains(tp) Then
            TabUserManager.TabPages.Add(tp)
        End If
        TabUserManager.SelectedTab = tp
        For Each tmp As TabPage In TabUserManager.TabPages.Cast(Of TabPage)().ToList()
            If tmp IsNot tp Then
                TabUserManager.TabPages.Remove(tmp)
            End If
        Next
        Me.ResumeLayout()
    End Sub

#End Region

#Region "窗体事件"
    ''' <summary>
    ''' Escape only acts while in full screen, and only the control recorded in m_FullScreenControl
    ''' is told to leave it. Other keys, or Escape outside full screen, are ignored.
    ''' </summary>
    Private Sub FrmMain_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape AndAlso m_IsFullScreen Then
            If m_FullScreenControl Is CtlLocalPlayBack1 Then
                CtlLocalPlayBack1.SetFullScreen(False)
            ElseIf m_FullScreenControl Is CtlMonitors1 Then
                CtlMonitors1.SetFullScreen(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling keeps the window open whenever the user declines a prompt in SignOut.
    ''' </summary>
    Private Sub FrmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not SignOut() Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the full shutdown sequence has run, and False when the user declines
    ''' either prompt, re-enabling the form in that case. It is called from FormClosing and from the
    ''' SignOut menu button, which then calls End.
    ''' </summary>
    Private Function SignOut() As Boolean
        Dim stpwth As New Stopwatch()
        Dim frmMainLang As ClsLangUnit
        Dim strMsg As String
        frmMainLang = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        ' The "#x#" placeholder in the localized text is replaced by the application name.
        strMsg = Replace(frmMainLang.GetUnit("msgs").GetUnit("000").GetText(), "#x#", G_APP_NAME)
        Me.Enabled = False
        ' OrElse short-circuits, so when m_CheckCopyright is False no dialog is shown, and the
        ' AndAlso on the next line skips the monitor check as well.
        If (Not m_CheckCopyright) OrElse SysMsgBox(strMsg, SysMsgBoxStyle.YesNo, G_MSG_TITLE) = SysMsgBoxResult.Yes Then
            If m_CheckCopyright AndAlso Not CheckAllMonitorsClosed() Then
                Me.Enabled = True
                Return False
            End If

            ' The main timer is stopped before the workers are waited on, so its ticks do not run
            ' during teardown.
            TmrMain.Enabled = False
            strMsg = Replace(frmMainLang.GetUnit("msgs").GetUnit("001").GetText(), "#x#", G_APP_NAME)
            G_FormWait.SetTitle(strMsg)
            G_FormWait.Visible = True

            '结束网络检测线程，结束语音对讲线程（在CtlMonitors1.AllMonitorsClose()的时候已经实现了
            stpwth.Restart()
            If Not m_BWNetwork Is Nothing Then
                ' This polls every 50 ms with no timeout. DoEvents keeps the UI responsive and
                ' lets worker completion events, which run on the UI thread, be processed
                ' meanwhile. The same loop shape is used for the aid, GPS and storage plan workers
                ' below.
                While (m_BWNetwork.IsBusy)
                    Thread.Sleep(50)
                    Application.DoEvents()
                End While
            End If

            G_Log.WriteLog("Waitting m_BWNetwork.IsBusy elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            '结束aid检测线程
            stpwth.Restart()
            If Not m_Aid Is Nothing Then
                ' The aid object is closed before its worker is waited on, and its queue is
                ' cleared only after that worker has stopped.
                m_Aid.Close()
            End If
            G_Log.WriteLog("m_Aid Close elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            stpwth.Restart()
            If Not m_BWAid Is Nothing Then
                While (m_BWAid.IsBusy)
                    Thread.Sleep(50)
                    Application.DoEvents()
                End While
            End If

            If Not m_QueAid Is Nothing Then
                m_QueAid.Clear()
            End If

            G_Log.WriteLog("Waitting m_BWAid.IsBusy elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            stpwth.Restart()
            If Not m_BWGPS Is Nothing Then
                While (m_BWGPS.IsBusy)
                    Thread.Sleep(50)
                    Application.DoEvents()
                End While
            End If

            G_Log.WriteLog("Waitting m_BWGPS.IsBusy elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            stpwth.Restart()
            If Not m_BwStoPlan Is Nothing Then
                While (m_BwStoPlan.IsBusy)
                    Thread.Sleep(50)
                    Application.DoEvents()
                End While
            End If
            G_Log.WriteLog("Waitting m_BwStoPlan.IsBusy elapsed:" & stpwth.ElapsedMilliseconds & "ms")
            stpwth.Restart()
            Call AddUserAct(5, G_Users.CurrentLoginUser.UserID, G_Users.CurrentLoginUser.Username, G_Users.CurrentLoginUser.Password) '退出系统时记录用户操作

            GPSStop()
            G_Log.WriteLog("GPSStop elapsed:" & stpwth.ElapsedMilliseconds & "ms")
            G_FormWait.SetMsg(G_LangWK.GetUnit("forms").GetUnit("FrmMain").GetUnit("msgs").GetUnit("002").GetText())
            stpwth.Restart()
            ' The lock keeps G_Devices from being changed by other threads while it is enumerated.
            ' A LoginID below zero means the device is not logged in, so it is skipped; IPC
            ' devices are logged out through HCNet, and ICAM or CNICAM devices are closed.
            SyncLock G_Devices
                For Each devInfo As ClsDBDevices.DBDeviceInfo In G_Devices.Devices
                    If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso devInfo.LoginID >= 0 Then
                        ClsHCNet.NET_DVR_Logout(devInfo.LoginID)
                    ElseIf (devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM) AndAlso devInfo.LoginID >= 0 Then
                        devInfo.ICam.CloseICam()
                    End If
                Next
            End SyncLock
            G_Log.WriteLog("G_Devices Logout or Close elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            stpwth.Restart()
            ' This runs after the logout loop, so every NET_DVR_Logout call above happens before
            ' the SDK is disposed.
            DisposeHCNetSDK()
            G_Log.WriteLog("DisposeHCNetSDK elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            '关闭vlc播放器，释放内存
            stpwth.Restart()
            CtlLocalPlayBack1.LocalStop()
            G_FormWait.SetMsg(G_LangWK.GetUnit("forms").GetUnit("FrmMain").GetUnit("msgs").GetUnit("003").GetText())
            G_FormWait.Visible = False
            G_Log.WriteLog("CtlLocalPlayBack1.LocalStop elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            '保存全局配置信息
            stpwth.Restart()
            ' The current monitor count is copied into the config just before saving, so the next
            ' Init restores it.
            G_Config.MonitorCount = Me.CtlMonitors1.MonitorCount
            G_Config.SaveConfig()
            G_Log.WriteLog("G_Config.SaveConfig elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            '关闭数据库
            stpwth.Restart()
            ' The database is closed last, after the user-action record and the config save above.
            G_DBWorker.CloseDB()
            G_Log.WriteLog("G_DBWorker.CloseDB elapsed:" & stpwth.ElapsedMilliseconds & "ms")

            stpwth.Stop()
            stpwth = Nothing

            Return True
        Else
            Me.Enabled = True
            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' With open previews, the user sees a prompt with the preview count in place of "#x#". Yes
    ''' closes all previews and returns True; No returns False, which cancels SignOut. With no
    ''' previews, G_Config.LastPreview is cleared and True is returned without a prompt.
    ''' </summary>
    Private Function CheckAllMonitorsClosed() As Boolean
        If Me.CtlMonitors1.MonitorPreviewingCount > 0 Then
            Dim msg As String
            msg = Replace(G_LangWK.GetUnit("forms").GetUnit("FrmMain").GetUnit("msgs").GetUnit("004").GetText(), "#x#", Me.CtlMonitors1.MonitorPreviewingCount)
            If SysMsgBox(msg, SysMsgBoxStyle.YesNo, G_MSG_TITLE) = SysMsgBoxResult.Yes Then
                Dim stpwth As New Stopwatch
                stpwth.Start()
                G_FormWait.SetTitle(G_LangWK.GetUnit("forms").GetUnit("FrmMain").GetUnit("msgs").GetUnit("005").GetText())
                Me.CtlMonitors1.AllMonitorsClose()
                stpwth.Stop()
                G_Log.WriteLog("CheckAllMonitorsClosed elapsed:" & stpwth.ElapsedMilliseconds & "ms")
                Return True
            Else
                Return False
            End If
        Else
            G_Config.LastPreview = "" '删除预览的摄像头id
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs after FormClosing has allowed the close. It uninstalls NPF and logs the time, then
    ''' polls G_Log until it is no longer busy, so that last entry is written before the process
    ''' exits.
    ''' </summary>
    Private Sub FrmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim stpwth As New Stopwatch()

        stpwth.Restart()
        UninstallNPF()
        G_Log.WriteLog("UninstallNPF elapsed:" & stpwth.ElapsedMilliseconds & "ms")
        stpwth.Stop()
        stpwth = Nothing
        If Not G_Log Is Nothing Then
            While G_Log.IsBusy()
                Thread.Sleep(50)
                Application.DoEvents()
            End While
        End If
    End Sub

    ''' <summary>
    ''' The device config control and its tab page are created once and reused on later calls. The
    ''' page caption is taken from the menu button's text when it is first built.
    ''' </summary>
    Private Sub LoadDeviceConfig(ByRef devInfo As ClsDBDevices.DBDeviceInfo)
        If m_CtlDeviceConfig Is Nothing Then
            m_CtlDeviceConfig = New CtlDeviceConfig With {.Dock = DockStyle.Fill}
            m_CtlDeviceConfig.Init()
            m_CtlDeviceConfig.SetLang()
            m_TpDeviceConfig = New TabPage(CtlMenus1.BtnDeviceConfig.Text)
            m_TpDeviceConfig.Controls.Add(m_CtlDeviceConfig)
        End If
        ' A device not logged in yet is logged in as the tree does; on a failure its stored record
        ' is still shown.
        If devInfo.LoginID < 0 Then
            Dim errorMsg As String = ""
            ' HCLoginDevice returns a negative value on failure and fills errorMsg, which is
            ' shown; the flow continues either way.
            If HCLoginDevice(devInfo, errorMsg) < 0 Then SysMsgBox(errorMsg, SysMsgBoxStyle.Information, G_MSG_TITLE)
        End If
        m_CtlDeviceConfig.Device = devInfo
        ' LoginID is read after the login attempt, so it stays negative if the login failed.
        m_CtlDeviceConfig.LoginID = devInfo.LoginID
        SetTabMainDisplay(m_TpDeviceConfig)
    End Sub

    ''' <summary>
    ''' Cancelling the device config re-enables the menu control and returns TabMain to the monitors
    ''' page.
    ''' </summary>
    Private Sub m_CtlDeviceConfig_CancelEvent() Handles m_CtlDeviceConfig.CancelEvent
        CtlMenus1.Enabled = True
        SetTabMainDisplay(TpMonitors)
    End Sub

    ''' <summary>
    ''' Toggles preview on the selected monitor. If that monitor is empty or not playing (PlayHandle
    ''' -1), the device is connected. If it already shows the same device, playback is only stopped.
    ''' If it shows another device, that one is stopped and the new one connected.
    ''' </summary>
    Private Sub MonitorPreview(ByRef devInfo As ClsDBDevices.DBDeviceInfo, streamType As Integer)
        If (IsNothing(CtlMonitors1.SelectedMonitor.Device) OrElse CtlMonitors1.SelectedMonitor.PlayHandle = -1) Then
            '当前显示控件为空，或者没有播放，则播放播放当前选择的设备
            CtlMonitors1.ConnectRealPlay(devInfo, devInfo.Channel, streamType)
        Else
            If CtlMonitors1.SelectedMonitor.Device.DeviceID = devInfo.DeviceID Then
                CtlMonitors1.SelectedMonitor.StopRealPlay()
            Else
                CtlMonitors1.SelectedMonitor.StopRealPlay()
                CtlMonitors1.ConnectRealPlay(devInfo, devInfo.Channel, streamType)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The monitor's message goes to the prompt area with an empty second argument.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorResponseMsg(ByVal index As Integer, ByVal msg As String) Handles CtlMonitors1.MonitorResponseMsg
        SetPromptMsg(msg, "")
    End Sub

    ''' <summary>
    ''' Points the menu control at the newly connected monitor's device, handle, stream type and
    ''' delay. It then increments the device's connection count; the first connection adds the key
    ''' with 1, so two monitors on one device give a count of 2.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorConnected(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorConnected
        Dim lang As ClsLangUnit
        '更新菜单相关计数
        lang = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        CtlMenus1.SelectedDevice = devInfo
        CtlMenus1.SelectedMonitorDevice = devInfo
        CtlMenus1.SelectedMonitorPlayHandle = CtlMonitors1.Monitors(index).PlayHandle
        CtlMenus1.SetStreamDealy(CtlMonitors1.Monitors(index).StreamType, CtlMonitors1.Monitors(index).DelayTime)
        If G_ConnectingDevices.ContainsKey(devInfo.DeviceID) Then
            G_ConnectingDevices.Item(devInfo.DeviceID) += 1
        Else
            G_ConnectingDevices.Add(devInfo.DeviceID, 1)
        End If
        InsertRespMsg(G_LangWK.GetUnit("commons").GetUnit("video").GetText, devInfo.DeviceName, devInfo.Channel, devInfo.UserName, lang.GetUnit("msgs").GetUnit("008").GetText())

    End Sub

    ''' <summary>
    ''' Does the same menu update and count increment as MonitorConnected, and also rebuilds the
    ''' device's ICAM feature form and reloads its device info.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorDelayed(ByVal index As Integer, devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorDelayed
        Dim lang As ClsLangUnit
        '更新菜单相关计数
        lang = G_LangWK.GetUnit("forms").GetUnit("FrmMain")

        CtlMenus1.SelectedDevice = devInfo
        CtlMenus1.SelectedMonitorDevice = devInfo
        CtlMenus1.SelectedMonitorPlayHandle = CtlMonitors1.Monitors(index).PlayHandle
        CtlMenus1.SetStreamDealy(CtlMonitors1.Monitors(index).StreamType, CtlMonitors1.Monitors(index).DelayTime)
        '更新ICAM对话框
        InitFeatureForm(devInfo)
        devInfo.ICAMFeatureForm.DeviceInfo = devInfo
        devInfo.ICAMFeatureForm.InitDeviceInfo()
        If G_ConnectingDevices.ContainsKey(devInfo.DeviceID) Then
            G_ConnectingDevices.Item(devInfo.DeviceID) += 1
        Else
            G_ConnectingDevices.Add(devInfo.DeviceID, 1)
        End If
        InsertRespMsg(G_LangWK.GetUnit("commons").GetUnit("video").GetText, devInfo.DeviceName, devInfo.Channel, devInfo.UserName, lang.GetUnit("msgs").GetUnit("021").GetText())

    End Sub

    ''' <summary>
    ''' Decrements the device's count and removes the key once it reaches zero, so a missing key
    ''' means no open monitors; for example, 2 goes to 1 and then 1 to 0, which removes the key. A
    ''' device ID with no entry leaves the dictionary unchanged.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorClosed(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorClosed
        If G_ConnectingDevices.ContainsKey(devInfo.DeviceID) Then
            G_ConnectingDevices.Item(devInfo.DeviceID) -= 1
            If G_ConnectingDevices.Item(devInfo.DeviceID) <= 0 Then
                G_ConnectingDevices.Remove(devInfo.DeviceID)
            End If
        End If
        ' ICAM and CNICAM devices are also closed and removed from the menu control's monitor
        ' state.
        If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            devInfo.ICam.CloseICam()
            CtlMenus1.CloseMonitor(index, devInfo)

        End If
        InsertRespMsg(G_LangWK.GetUnit("commons").GetUnit("video").GetText, devInfo.DeviceName, devInfo.Channel, devInfo.UserName, G_LangWK.GetUnit("commons").GetUnit("disconnect").GetText)
        ' The menu's selected device is cleared only if it is the device that was just
        ' disconnected.
        If Not IsNothing(CtlMenus1.SelectedDevice) AndAlso CtlMenus1.SelectedDevice.DeviceID = devInfo.DeviceID Then
            CtlMenus1.SelectedDevice = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Clicking the button for the current mode does nothing. LogOff and SignOut are handled here
    ''' and return early, so the display mode does not change for them. Every other button becomes
    ''' the new mode.
    ''' </summary>
    Private Sub CtlMenus1_ButtonClickedEvent(ByVal button As CtlMenus.ButtonClickEnum) Handles CtlMenus1.ButtonClickedEvent
        Dim lang As ClsLangUnit
        lang = G_LangWK.GetUnit("forms").GetUnit("FrmMain")

        If m_CurrentDispMode = button Then
            Exit Sub
        End If

        If button = CtlMenus.ButtonClickEnum.LogOff Then
            Dim msg As String
            msg = lang.GetUnit("msgs").GetUnit("006").GetText()
            ' After confirmation, the timer stays stopped while previews and playback are closed
            ' and LogOff runs. The auto-preview counter is then reset before the timer restarts.
            If SysMsgBox(msg, SysMsgBoxStyle.YesNo, G_MSG_TITLE) = SysMsgBoxResult.Yes Then
                Me.TmrMain.Stop()
                CtlMonitors1.AllMonitorsClose()
                CtlLocalPlayBack1.LocalStop()
                Call LogOff()
                m_PerformAutoPreview = 0
                Me.TmrMain.Start()
            End If
            Exit Sub
        ElseIf button = CtlMenus.ButtonClickEnum.SignOut Then
            If SignOut() Then
                End
            Else
                Exit Sub
            End If
        End If
        '更新菜单
        TpAbout.Tag = m_CurrentDispMode
        m_CurrentDispMode = button
        SetDispMode(m_CurrentDispMode)

    End Sub

    ''' <summary>
    ''' Maps a menu button to the page it shows. ImageTool, DeviceConfig and UserMenus_UserList
    ''' leave the current page unchanged, and any button not listed falls back to the monitors page.
    ''' </summary>
    Private Sub SetDispMode(ByVal button As CtlMenus.ButtonClickEnum)
        Dim lang As ClsLangUnit
        Dim langTabMain As ClsLangUnit

        lang = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        langTabMain = lang.GetUnit("TabMain")
        Select Case button
            Case CtlMenus.ButtonClickEnum.System
                SetTabMainDisplay(TpClientConfig)
            Case CtlMenus.ButtonClickEnum.SystemMenus_MonitorPoints
                SetTabMainDisplay(TpMonitorPoints)
            Case CtlMenus.ButtonClickEnum.SystemMenus_ClientConfig
                SetTabMainDisplay(TpClientConfig)

            Case CtlMenus.ButtonClickEnum.PlayBack
                SetTabMainDisplay(TpLocalPlayBack)
                ' The selected device is bound to playback only while playback has no device yet;
                ' later visits keep the first device bound.
                If CtlLocalPlayBack1.DevInfo Is Nothing Then
                    If Not CtlMenus1.SelectedDevice Is Nothing Then
                        CtlLocalPlayBackList1.Init(CtlMenus1.SelectedDevice, G_Config.RecordFolder, G_Config.PictureFolder)
                        CtlLocalPlayBack1.DevInfo = CtlMenus1.SelectedDevice
                    End If
                End If
            Case CtlMenus.ButtonClickEnum.ImageTool

            Case CtlMenus.ButtonClickEnum.DeviceConfig

            Case CtlMenus.ButtonClickEnum.DeviceSearch
                SetTabMainDisplay(TpDeviceSearch)
            Case CtlMenus.ButtonClickEnum.UserManager
                SetTabMainDisplay(TpUserManager)
                SetTabUserManagerDisplay(TpUserList)
                CtlUsers1.LoadUsers()
            Case CtlMenus.ButtonClickEnum.UserMenus_UserList

            ' Adding a user clears the name and both password fields before the page is shown.
            Case CtlMenus.ButtonClickEnum.UserMenus_UserAdd
                TpUserInfo.Text = langTabMain.GetUnit("TpUserManager").GetUnit("TpUserInfo").GetUnit("adduser").GetText()
                CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Add
                CtlUserInfo1.Username = ""
                CtlUserInfo1.Password = ""
                CtlUserInfo1.Password1 = ""
                SetTabUserManagerDisplay(TpUserInfo)
            Case CtlMenus.ButtonClickEnum.UserMenus_UserUpdate
                TpUserInfo.Text = langTabMain.GetUnit("TpUserManager").GetUnit("TpUserInfo").GetUnit("modifyuser").GetText()
                ' With no user selected (an ID below zero), the info page opens in Normal mode;
                ' otherwise it loads the selected user's record in Update mode. The delete case
                ' below follows the same rule with Delete mode.
                If CtlUsers1.CurrentSelectedUserID < 0 Then
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Normal
                Else
                    Dim dbUserInfo As ClsDBUsers.DBUserInfo
                    dbUserInfo = CtlUsers1.CurrentSelectedUserInfo
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Update
                    CtlUserInfo1.UserInfo = dbUserInfo
                End If
                SetTabUserManagerDisplay(TpUserInfo)
            Case CtlMenus.ButtonClickEnum.UserMenus_UserDelete
                TpUserInfo.Text = langTabMain.GetUnit("TpUserManager").GetUnit("TpUserInfo").GetUnit("deleteuser").GetText()
                If CtlUsers1.CurrentSelectedUserID < 0 Then
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Normal
                Else
                    Dim userInfo As ClsDBUsers.DBUserInfo
                    userInfo = CtlUsers1.CurrentSelectedUserInfo
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Delete
                    CtlUserInfo1.UserInfo = userInfo
                End If
                SetTabUserManagerDisplay(TpUserInfo)
            Case CtlMenus.ButtonClickEnum.About
                SetTabMainDisplay(TpAbout)
            Case CtlMenus.ButtonClickEnum.StoragePlan
                SetTabMainDisplay(TpStoPlans)
            Case Else
                SetTabMainDisplay(TpMonitors)
        End Select
    End Sub

End Class

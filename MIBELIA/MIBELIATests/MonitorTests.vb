Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Xml
Imports Xunit
Imports MIBELIA

''' <summary>
''' The live view's jobs in the main window, on a network camera of the SDK stand-in: the tile opens
''' as the device tree opens it (CtlMonitors.ConnectRealPlay), the PTZ pad, the OSD editor, recording,
''' rotate and talk act on it; a delayed tile and the network pass; the camera's configuration page;
''' a storage plan and the plan scheduler acting on the tile. The stand-in's devices file is a temp
''' copy (it writes presets, rotate, OSD texts and settings back).
''' The window is the super user's, whose menu also has "Device config".
''' </summary>
Public Class MonitorTests
    Implements IDisposable

    Private ReadOnly m_Dir As String = StartedGlobals.Make()
    Private ReadOnly m_Devices As String = Path.Combine(m_Dir, "devices.xml")
    Private ReadOnly m_Frm As FrmMain
    Private ReadOnly m_Dev As New ClsDBDevices.DBDeviceInfo With {
        .DeviceID = 1, .DeviceName = "Gate PTZ", .DeviceType = ClsDBDevices.DeviceTypeEnum.IPC, .DeviceIP = "127.0.0.1",
        .DevicePort = 8000, .UserName = "admin", .Password = "admin12345", .Channel = 1, .DisplayBufNum = 1}

    Public Sub New()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.xml"), m_Devices)
        UseDevicesFile(m_Devices)
        m_Frm = MainWindowTests.NewMainWindow(superUser:=True)
        m_Frm.TmrMain.Stop()
        Assert.Equal(1, InitHCNetSDK())
        Assert.True(HCLoginDevice(m_Dev) >= 0)
    End Sub

    ''' <summary>The stand-in reads its devices file once; it is pointed at another and read again.</summary>
    Private Shared Sub UseDevicesFile(file As String)
        Environment.SetEnvironmentVariable("NETCAMSDK_DEVICES", file)
        GetType(ClsHCNet).BaseType.Assembly.GetType("MIBELIA.SimDevices").
            GetField("m_Devices", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each mon In m_Frm.CtlMonitors1.Monitors
            If mon.PlayHandle >= 0 Then mon.StopRealPlay()
        Next
        ClsHCNet.NET_DVR_Logout(m_Dev.LoginID)
        DisposeHCNetSDK()
        If m_Dev.ICAMFeatureForm IsNot Nothing Then m_Dev.ICAMFeatureForm.Dispose()
        m_Frm.Dispose()
        UseDevicesFile(Nothing)
        GrantingLicense.Grant(False)
        G_FormWait.Dispose()
        G_FormLogin.Dispose()
        StartedGlobals.Drop(m_Dir)
    End Sub

    Private Shared Function Pump(cond As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(20)
        Do Until cond()
            If Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    Private Function OpenTile() As CtlMonitor
        Assert.True(m_Frm.CtlMonitors1.ConnectRealPlay(m_Dev, 1, 0) >= 0)
        WaitForThePTZPad()
        Return m_Frm.CtlMonitors1.SelectedMonitor
    End Function

    ''' <summary>A tile chosen makes the PTZ pad ask the device for its abilities off the UI thread;
    ''' xunit waits for that worker's end, so a test waits for it too.</summary>
    Private Sub WaitForThePTZPad()
        Dim worker = CType(GetType(CtlPTZ).GetField("_m_InitPresetBW", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m_Frm.CtlMenus1.CtlPTZ1), ComponentModel.BackgroundWorker)
        Assert.True(Pump(Function() Not worker.IsBusy))
    End Sub

    ''' <summary>Preset rows of the PTZ pad: go to 2, set 5 there, clear 3 (set and clear ask first).</summary>
    <Fact>
    Public Sub PTZPresetsGoToSetAndClearOnTheDevice()
        OpenTile()
        Dim ptz As CtlPTZ = m_Frm.CtlMenus1.CtlPTZ1
        Using dialogs As New Dialogs()
            For Each act In {(1, ptz.PicGotoPresetSet), (4, ptz.PicSetPresetSet), (2, ptz.PicClearPresetSet)}
                ptz.PlPresetButton.Tag = act.Item1
                MainWindowTests.Click(act.Item2)
            Next
            Assert.Equal(2, dialogs.Boxes.Count)
        End Using
        Dim doc As New XmlDocument()
        doc.Load(m_Devices)
        Dim preset = Function(no As Integer) CType(doc.SelectSingleNode("//device[@name='Gate PTZ']/preset[@no='" & no & "']"), XmlElement)
        Assert.NotNull(preset(5))
        Assert.Equal({"90.0", "20.0", "4.0"}, {"pan", "tilt", "zoom"}.Select(Function(a) preset(5).GetAttribute(a)))
        Assert.Null(preset(3))
        Assert.NotNull(preset(1))
    End Sub

    ''' <summary>The playback page's search for the camera, up to now.</summary>
    Private Function SearchPlayback() As CtlLocalPlayBackList
        Dim list = m_Frm.CtlLocalPlayBackList1
        list.Init(m_Dev, G_Config.RecordFolder, G_Config.PictureFolder)
        list.CDtEndDate.Value = Now.AddMinutes(1) ' the page's end time is when it was made
        MainWindowTests.Click(list.BtnSearch)
        Return list
    End Function

    ''' <summary>A snapshot of the tile, found by the playback page's search and opened in its viewer.</summary>
    <Fact>
    Public Sub ASnapshotOpensInThePlaybackViewer()
        MainWindowTests.Click(OpenTile().LblPicture)
        WaitForThePTZPad()
        Dim list = SearchPlayback()
        Assert.Equal(1, list.CDgvPictures.Rows.Count)
        ' A start later in the day than the end still searches the end's day.
        list.CDtStartDate.Value = Now.AddDays(-1).AddMinutes(2)
        MainWindowTests.Click(list.BtnSearch)
        Assert.Equal(1, list.CDgvPictures.Rows.Count)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(list.CDgvPictures, {New DataGridViewCellEventArgs(0, 0)})
        Dim viewer = CType(GetType(CtlLocalPlayBack).GetField("_PicLocalPlayer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m_Frm.CtlLocalPlayBack1), PictureBox)
        Assert.NotNull(viewer.Image)
        ' The snapshot's catalogue holds size 0, read from the file; deleted since, it is still listed.
        File.Delete(CStr(list.CDgvPictures.Rows(0).Cells(list.colPicPath.Name).Value))
        MainWindowTests.Click(list.BtnSearch)
        Assert.Equal({"0BYTE"}, list.CDgvPictures.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(list.colPicSize.Name).Value)))
    End Sub

    ''' <summary>A new plan on the storage plan page (every day, as Add makes it) takes a snapshot
    ''' action every 5 s through the action dialog.</summary>
    <Fact>
    Public Sub ANewEveryDayPlanTakesAnAction()
        G_Points.Add("Gate", New ClsDBPoints.DBPointInfo With {.PointID = 1, .PointName = "Gate"})
        m_Dev.PointID = 1
        G_Devices.Add(m_Dev)
        Dim page As CtlStoragePlan = m_Frm.CtlStoragePlan1
        page.InitMonitorPoints()
        page.CtlMonitorPoints1.SelectedDevice = m_Dev
        MainWindowTests.Click(page.BtnPlanAdd)
        Using dialogs As New Dialogs()
            dialogs.When(Of FrmPlanActionInfo)(Sub(f)
                                                   f.CtlPlanActionInfo1.CDtActInterval.Value = NorneTia.ClsUtility.HHmmss2Date("000005")
                                                   MainWindowTests.Click(f.CtlPlanActionInfo1.BtnOK)
                                               End Sub)
            MainWindowTests.Click(page.BtnActionAdd0)
        End Using
        Assert.Equal("5", page.CDgvActions0.Rows.Cast(Of DataGridViewRow)().Single().Cells("ActionInterval").Value)
        Dim plan = G_Plans(m_Dev.DeviceID).Single()
        Assert.Equal({5}, plan(plan.PlanType).Single().PlanActions(0).Select(Function(a) a.ActionInterval))
    End Sub

    ''' <summary>The plan worker that TmrMain starts each tick, driven here pass by pass, on the viewed
    ''' camera's enabled every-day plan: a snapshot each second for 2 s, and a recording that stops at
    ''' its window's end, renamed and catalogued; the playback page's search lists both. The tile's
    ''' record timer (loop mode) ticks between a pass's end and its report, as it may in the program.</summary>
    <Fact>
    Public Sub ScheduledSnapshotsAndRecordingAreListedByPlayback()
        Dim tile As CtlMonitor = OpenTile()
        Dim start As Date = Now, recEnd As Date = start.AddSeconds(3)
        Dim planid As Integer = G_Plans.GetNewPlanID()
        G_Plans.AddPlan(planid, New ClsPlans.PlanInfo With {.PlanID = planid, .PlanName = "Gate", .PlanType = ClsPlans.PlanTypeEnum.Day, .PlanEnabled = 1, .DeviceID = m_Dev.DeviceID})
        Dim day As New ClsPlanDates.PlanDateInfo With {.PlanDateID = G_Plans.PlanDates.GetNewPlanDateID(), .PlanID = planid, .PlanDate = "00000000", .PlanDateStatus = 111}
        G_Plans.PlanDates.AddPlanDateInfo(day)
        For Each act In {(0, recEnd.AddSeconds(-1), 1), (1, recEnd, 0)}
            G_Plans.PlanDates.Actions.AddAction(New ClsPlanActions.PlanActionInfo With {.PlanDateID = day.PlanDateID, .ActionType = act.Item1,
                .ActionStartTime = Format(start, "HHmmss"), .ActionEndTime = Format(act.Item2, "HHmmss"), .ActionInterval = act.Item3, .ActionOrder = ""})
        Next
        Dim worker = CType(GetType(FrmMain).GetField("_m_BwStoPlan", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m_Frm), ComponentModel.BackgroundWorker)
        Do
            ' The pass ends on its thread; its report waits for this one, and the tick comes first.
            worker.RunWorkerAsync()
            Threading.Thread.Sleep(100)
            If tile.IsRecording Then GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tile.TmrRecord, {EventArgs.Empty})
            Threading.Thread.Sleep(100)
            Assert.True(Pump(Function() Not worker.IsBusy))
        Loop Until Now > recEnd.AddSeconds(2)
        Assert.False(tile.IsRecording)
        Dim list = SearchPlayback()
        Assert.Equal(1, list.CDgvVideos.Rows.Count)
        Assert.InRange(list.CDgvPictures.Rows.Count, 2, 3)
        ' The clip plays in the viewer; stepping back past its first frame leaves it there.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(list.CDgvVideos, {New DataGridViewCellEventArgs(0, 0)})
        Dim player As CtlLocalPlayBack = m_Frm.CtlLocalPlayBack1
        Dim port = CInt(GetType(CtlLocalPlayBack).GetField("m_PlayerPort", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(player))
        MainWindowTests.Click(player.PicRewind)
        For i = 0UI To ClsPlayCtrl.PlayM4_GetCurrentFrameNum(port)
            MainWindowTests.Click(player.PicRewind)
        Next
        Assert.Equal(0UI, ClsPlayCtrl.PlayM4_GetCurrentFrameNum(port))
    End Sub

    ''' <summary>Low disk space with overwrite on: the recording tile deletes its oldest clip, passing
    ''' over an older day whose only clip went before and left the camera's folder without a catalogue;
    ''' the camera on channel 1, then the NVR's channel 2, each in its own channel's folder.</summary>
    <Fact>
    Public Sub LowDiskSpaceDeletesTheRecordingTilesOldestClip()
        Dim nvr As New ClsDBDevices.DBDeviceInfo With {.DeviceID = 2, .DeviceName = "Yard NVR", .DeviceType = ClsDBDevices.DeviceTypeEnum.IPC,
            .DeviceIP = "127.0.0.2", .DevicePort = 8000, .UserName = "admin", .Password = "nvr12345", .DisplayBufNum = 1}
        Assert.True(HCLoginDevice(nvr) >= 0)
        Try
            For Each play In {(m_Dev, 1), (nvr, 2)}
                Assert.True(m_Frm.CtlMonitors1.ConnectRealPlay(play.Item1, play.Item2, 0) >= 0)
                WaitForThePTZPad()
                Dim tile As CtlMonitor = m_Frm.CtlMonitors1.SelectedMonitor
                MainWindowTests.Click(tile.LblRecord)
                Assert.True(tile.IsRecording)
                Dim camFolder As String = String.Format("{0}_{1}_{2}", play.Item1.DeviceIP, play.Item1.DevicePort, play.Item2)
                Directory.CreateDirectory(Path.Combine(G_Config.RecordFolder, "20000101", camFolder))
                Dim clip As String = Path.Combine(G_Config.RecordFolder, "20000102", camFolder, "old.mp4")
                Directory.CreateDirectory(Path.GetDirectoryName(clip))
                File.WriteAllText(clip, "")
                ClsRecords.AddRecInfo("old", "20000102", "20000102080000000", "20000102080100000", 60, 0, clip)
                G_Config.RecordOverwrite = 1
                GetType(FrmMain).GetMethod("CtlMenus1_FreeDiskSizeAlertEvent", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_Frm, {0L})
                Assert.False(File.Exists(clip))
                MainWindowTests.Click(tile.LblRecord)
            Next
        Finally
            ClsHCNet.NET_DVR_Logout(nvr.LoginID)
        End Try
    End Sub

    ''' <summary>The camera's web side (stand-in) on a free loopback port; the device takes it as its CGI.</summary>
    Private Function StartCGICamera() As CameraServer.ClsCameraServer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim camera As New CameraServer.ClsCameraServer("127.0.0.1", port, "admin", "Cam-12345")
        m_Dev.CGI = New SysCGI.ClsCGI(camera.Host, "admin", "Cam-12345")
        Return camera
    End Function

    ''' <summary>The OSD editor on a CGI camera: saved untouched, every text keeps its place.</summary>
    <Fact>
    Public Sub CGIOSDSaveKeepsThePositions()
        Using camera As CameraServer.ClsCameraServer = StartCGICamera()
            Dim tile As CtlMonitor = OpenTile()
            tile.Size = New Size(704, 576)
            Dim before = New SysCGI.ClsCGI(camera.Host, "admin", "Cam-12345").Param.OSD.OSDs.Values.Select(Function(o) o.Token & "@" & o.Pos.X & "," & o.Pos.Y).ToList()
            Dim reloaded As Boolean = False
            AddHandler tile.MonitorOSDReLoaded, Sub(i, d) reloaded = True
            MainWindowTests.Click(tile.LblOSDInfo)
            MainWindowTests.Click(tile.BtnOSDInfoOK)
            Assert.True(Pump(Function() reloaded))
            Dim after = New SysCGI.ClsCGI(camera.Host, "admin", "Cam-12345").Param.OSD.OSDs.Values.Select(Function(o) o.Token & "@" & o.Pos.X & "," & o.Pos.Y).ToList()
            Assert.Equal(before, after)
        End Using
    End Sub

    ''' <summary>A GPS position, as the receiver's NMEA text gives it, reaches the previewing CGI camera's
    ''' OSD texts: with latitude set to none ("-1,2,3") longitude and altitude are written; "1,1,3"
    ''' puts latitude and longitude together in TEXT1; "1,2,3" writes all three.</summary>
    <Fact>
    Public Sub GPSPositionReachesTheCGICameraOSD()
        Dim gps As New NorsaLia.ClsGPS
        gps.ParseGPSInfo("$GPGGA,064036.289,4836.5375,N,00740.9373,E,1,04,3.2,200.2,M,,,,0000*0E" & vbCrLf)
        Using camera As CameraServer.ClsCameraServer = StartCGICamera()
            Dim tile As CtlMonitor = OpenTile()
            Dim texts = Function(gpsOSD As String)
                            G_Config.GPSOSD = gpsOSD
                            m_Frm.CtlMonitors1.UpdateGPSInfo(gps.GPSInfo)
                            Dim worker = CType(GetType(CtlMonitor).GetField("_m_SetGPSOSDBW", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tile), ComponentModel.BackgroundWorker)
                            Assert.True(Pump(Function() Not worker.IsBusy))
                            Dim osds = New SysCGI.ClsCGI(camera.Host, "admin", "Cam-12345").Param.OSD.OSDs
                            Return {osds("TEXT1").Cont, osds("TEXT2").Cont, osds("TEXT3").Cont}
                        End Function
            Dim lat As String = gps.GPSInfo.LatitudeWGS84, lng As String = gps.GPSInfo.LongitudeWGS84, alt As String = gps.GPSInfo.Altitude
            Assert.Equal({"Gate 1", lng, alt}, texts("-1,2,3"))
            Assert.Equal({lat & " " & lng, lng, alt}, texts("1,1,3"))
            Assert.Equal({lat, lng, alt}, texts("1,2,3"))
        End Using
    End Sub

    ''' <summary>The network pass with Preload on, on a camera whose web side gives no ONVIF or CGI
    ''' login (the NVR has none): it logs the camera in and completes.</summary>
    <Fact>
    Public Sub NetworkPassWithPreloadTakesACameraWithoutAWebLogin()
        G_Config.Preload = True
        Dim nvr As New ClsDBDevices.DBDeviceInfo With {.DeviceID = G_Devices.GetNewDeviceID(), .DeviceName = "Yard NVR", .DeviceType = ClsDBDevices.DeviceTypeEnum.IPC,
            .DeviceIP = "127.0.0.2", .DevicePort = 8000, .UserName = "admin", .Password = "nvr12345", .LoginID = -1}
        Assert.True(G_Devices.Add(nvr))
        Dim checked = DeviceNetworkCheck().Single(Function(d) d.DeviceID = nvr.DeviceID)
        Assert.Equal(ClsDBDevices.DeviceStatusEnum.Online, checked.DeviceStatus)
        Assert.True(checked.LoginID >= 0)
        Assert.Null(checked.OSDs)
        ClsHCNet.NET_DVR_Logout(checked.LoginID)
    End Sub

    ''' <summary>A delayed tile (1 s) opened on the shown main window before any network pass: the
    ''' tile's feature window is made, and its worker waits out each packet's delay without keeping a
    ''' processor busy.</summary>
    <Fact>
    Public Sub DelayedTileBeforeThePassWaitsOutItsDelayIdly()
        Dim tile As CtlMonitor = m_Frm.CtlMonitors1.SelectedMonitor
        m_Frm.Show()
        Dim delayed As Boolean = False
        AddHandler m_Frm.CtlMonitors1.MonitorDelayed, Sub(i, d) delayed = True
        Assert.True(tile.DelayPreview(m_Dev, 0, 1))
        Assert.True(Pump(Function() delayed))
        Assert.NotNull(m_Dev.ICAMFeatureForm)
        ' The worker starts the player on this thread; then this thread rests while the process's
        ' processor time is taken.
        Dim playing As Date = Now.AddSeconds(1.5)
        Assert.True(Pump(Function() Now > playing))
        Dim cpu As TimeSpan = Process.GetCurrentProcess().TotalProcessorTime
        Threading.Thread.Sleep(1000)
        Assert.InRange((Process.GetCurrentProcess().TotalProcessorTime - cpu).TotalMilliseconds, 0, 500)
        ' The worker ends once the tile stops; its end is reported on this thread.
        Dim worker = CType(GetType(CtlMonitor).GetField("_m_BWDelayPreview", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tile), ComponentModel.BackgroundWorker)
        tile.StopRealPlay()
        Assert.True(Pump(Function() Not worker.IsBusy))
    End Sub

    ''' <summary>Delayed views (1 s) of the camera on two tiles both play, and so does a delayed view
    ''' opened again on a tile that was closed: the frame its player shows moves on. The camera has its
    ''' web side, so a tile reads its OSD while the stream's header comes.</summary>
    <Fact>
    Public Sub TwoDelayedTilesAndADelayedViewReopenedOnATilePlay()
        Using camera As CameraServer.ClsCameraServer = StartCGICamera()
            m_Frm.Show()
            Dim tiles As CtlMonitor() = {m_Frm.CtlMonitors1.Monitors(0), m_Frm.CtlMonitors1.Monitors(1)}
            Dim portOf = Function(tile As CtlMonitor) CInt(GetType(CtlMonitor).GetField("m_PlayerPort", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tile))
            Dim frameOf = Function(tile As CtlMonitor) ClsPlayCtrl.PlayM4_GetCurrentFrameNum(portOf(tile))
            Dim delayed = Function(tile As CtlMonitor)
                              Dim shown As UInteger = frameOf(tile)
                              Assert.True(tile.DelayPreview(m_Dev, 0, 1))
                              Return Pump(Function() frameOf(tile) > shown)
                          End Function
            Assert.True(delayed(tiles(0)))
            Assert.True(delayed(tiles(1)))
            ' Closed and opened again while the closed view's worker is inside PlayM4_InputData: the
            ' test holds the tile's player port meanwhile (a frame is 100 ms).
            SyncLock CType(GetType(ClsPlayCtrl).BaseType.GetField("m_Ports", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Array).GetValue(portOf(tiles(0)))
                Threading.Thread.Sleep(300)
                tiles(0).StopRealPlay()
                Assert.True(tiles(0).DelayPreview(m_Dev, 0, 1))
            End SyncLock
            Assert.True(Pump(Function() frameOf(tiles(0)) > 0))
            For Each tile In tiles
                Dim worker = CType(GetType(CtlMonitor).GetField("_m_BWDelayPreview", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tile), ComponentModel.BackgroundWorker)
                tile.StopRealPlay()
                Assert.True(Pump(Function() Not worker.IsBusy))
            Next
        End Using
    End Sub

    ''' <summary>Record "save as" for all tiles, the camera on tile 1 and Lobby on tile 4: each clip is
    ''' &lt;chosen&gt;\Monitor_N\Monitor_N.mp4, listed in its own folder's catalogue.</summary>
    <Fact>
    Public Sub RecordSaveAsForAllTilesPutsEachClipInItsOwnFolder()
        Dim lobby As New ClsDBDevices.DBDeviceInfo With {.DeviceID = 2, .DeviceName = "Lobby", .DeviceType = ClsDBDevices.DeviceTypeEnum.IPC, .DeviceIP = "127.0.0.1",
            .DevicePort = 8001, .UserName = "admin", .Password = "lobby2024", .Channel = 1, .DisplayBufNum = 1}
        Assert.True(HCLoginDevice(lobby) >= 0)
        Dim tile As CtlMonitor = OpenTile()
        m_Frm.CtlMonitors1.SelectedMonitorIndex = 3
        Assert.True(m_Frm.CtlMonitors1.ConnectRealPlay(lobby, 1, 0) >= 0)
        WaitForThePTZPad()
        tile.Size = New Size(704, 576)
        tile.TsmiRecordSaveAsAll.PerformClick()
        tile.CTxtRecSaveAs.Text = "yard"
        MainWindowTests.Click(tile.BtnRecSaveAsOK)
        Threading.Thread.Sleep(500)
        tile.TsmiStopRecordAll.PerformClick()
        For Each clip In {"Monitor_1", "Monitor_4"}
            Dim folder As String = Path.Combine(G_Config.RecordSaveAs, "yard", clip)
            Assert.True(File.Exists(Path.Combine(folder, clip & ".mp4")))
            Assert.All(File.ReadAllLines(Path.Combine(folder, clip & ".dat")), Sub(l) Assert.EndsWith(clip & ".mp4|", l))
        Next
        ClsHCNet.NET_DVR_Logout(lobby.LoginID)
    End Sub

    ''' <summary>Record "save as" on a tile: the clip is the name entered (&lt;name&gt;\&lt;name&gt;.mp4, in the
    ''' folder's catalogue), so the same name again asks to overwrite; the catalogue lists clips only.</summary>
    <Fact>
    Public Sub RecordSaveAsNamesTheClip()
        Dim tile As CtlMonitor = OpenTile()
        tile.Size = New Size(704, 576)
        Dim folder As String = Path.Combine(G_Config.RecordSaveAs, "gate")
        Dim saveAs = Sub()
                         MainWindowTests.Click(tile.LblRecordSaveAs)
                         tile.CTxtRecSaveAs.Text = "gate"
                         MainWindowTests.Click(tile.BtnRecSaveAsOK)
                         Threading.Thread.Sleep(500)
                         MainWindowTests.Click(tile.LblRecord)
                         Assert.True(File.Exists(Path.Combine(folder, "gate.mp4")))
                     End Sub
        Using dialogs As New Dialogs()
            saveAs()
            saveAs()
            Assert.Single(dialogs.Boxes)
        End Using
        Assert.All(File.ReadAllLines(Path.Combine(folder, "gate.dat")), Sub(l) Assert.EndsWith("gate.mp4|", l))
    End Sub

    ''' <summary>Rotate (with corridor mode) and an OSD text from a tile reach the camera through the
    ''' tile's own login, here not the first session of the SDK.</summary>
    <Fact>
    Public Sub RotateAndOSDTextReachTheCamera()
        ' A new session for the camera: the tile's login is then not the SDK's first one (0).
        ClsHCNet.NET_DVR_Logout(m_Dev.LoginID)
        Assert.True(HCLoginDevice(m_Dev) > 0)
        Dim tile As CtlMonitor = OpenTile()
        tile.SetRotate()
        tile.SetOSDText(1, "Yard side", 16, 64)
        Dim doc As New XmlDocument()
        doc.Load(m_Devices)
        Dim dev = CType(doc.SelectSingleNode("//device[@name='Gate PTZ']"), XmlElement)
        Assert.Equal({"90", "1"}, {dev.GetAttribute("rotate"), dev.GetAttribute("corridor")})
        Assert.Equal("Yard side", dev.SelectSingleNode("osd[@no='1']").InnerText)
    End Sub

    ''' <summary>"Device config", then the camera picked in the menu's tree, not logged in yet: its page shows
    ''' what the camera holds; Apply sends a new name (in Chinese) and HTTP port, Refresh reads them
    ''' back, Exit returns to the live view.</summary>
    <Fact>
    Public Sub DeviceConfigShowsAndAppliesTheCamerasSettings()
        ClsHCNet.NET_DVR_Logout(m_Dev.LoginID)
        m_Dev.LoginID = -1
        Dim yard As New ClsDBPoints.DBPointInfo With {.PointID = G_Points.GetNewPointID(), .PointName = "Yard"}
        G_Points.Add(yard.PointName, yard)
        m_Dev.PointID = yard.PointID
        G_Devices.Add(m_Dev)
        m_Frm.CtlMenus1.InitMonitorPoints()
        MainWindowTests.Click(m_Frm.CtlMenus1.BtnDeviceConfig)
        Dim tree = m_Frm.CtlMenus1.CtlMonitorPoints1.TvMonitorPoints
        tree.SelectedNode = tree.Nodes.Find("Device_Gate PTZ", True).Single()

        Dim cfg = CType(m_Frm.TabMain.TabPages.Cast(Of TabPage)().Single().Controls(0), CtlDeviceConfig)
        Dim info = cfg.CtlDeviceInfo1, net = cfg.CtlDeviceNetwork1.GrpNetwork
        Dim box = Function(parent As Control, name As String) parent.Controls.Find(name, True).First()
        Dim shown = Function(boxes As Control()) boxes.Select(Function(c) c.Text.TrimEnd(ChrW(0)))
        Assert.Equal({"Gate PTZ", "Gate PTZ", "SIMPTZ422520240115AAWR000001", "SIM-PTZ-4225", "V5.7.3 Build 20240115", "127.0.0.1", "8080"},
                     shown({box(info.TpDeviceLocal, "CTxtDevName"), box(info.TpDeviceInfo, "CTxtDevName"), box(info.TpDeviceInfo, "CTxtDevSerialNumber"), box(info.TpTemp, "CTxtDevType"),
                            box(info.TpTemp, "CTxtDevMasterVersion"), box(net, "CTxtDevIPv4Address"), box(net, "CTxtHTTPPort")}))
        Assert.InRange(cfg.CtlDeviceDateTime1.CDtLocalDateTime.Value, Now.AddMinutes(-1), Now.AddMinutes(1))

        box(info.TpDeviceInfo, "CTxtDevName").Text = "大门摄像机"
        box(net, "CTxtHTTPPort").Text = "8090"
        Using dialogs As New Dialogs()
            MainWindowTests.Click(cfg.BtnApply)
            Assert.Equal(2, dialogs.Boxes.Count)
        End Using
        Dim doc As New XmlDocument()
        doc.Load(m_Devices)
        Dim dev = CType(doc.SelectSingleNode("//device[@serial='SIMPTZ422520240115AAWR000001']"), XmlElement)
        Assert.Equal({"大门摄像机", "8090"}, {dev.GetAttribute("name"), dev.GetAttribute("httpPort")})
        ' The name read back, and applied again, stays as it was entered.
        For Each pass In {1, 2}
            box(info.TpDeviceInfo, "CTxtDevName").Text = ""
            MainWindowTests.Click(cfg.BtnRefresh)
            Assert.Equal({"大门摄像机"}, shown({box(info.TpDeviceInfo, "CTxtDevName")}))
            If pass = 1 Then
                Using dialogs As New Dialogs()
                    MainWindowTests.Click(cfg.BtnApply)
                End Using
            End If
        Next

        ' The XML tab sends a request body with Chinese text in it whole: the device takes its time.
        Dim xml = cfg.CtlDeviceXML1
        xml.CTxtCmd.Text = "PUT /ISAPI/System/time"
        xml.CTxtInputXML.Text = "<Time><timeMode>manual</timeMode><!-- 北京时间 --><localTime>" & Now.ToString("yyyy-MM-dd'T'HH:mm:sszzz") & "</localTime></Time>"
        Using dialogs As New Dialogs()
            MainWindowTests.Click(xml.Controls.Find("BtnXML", True).Single())
        End Using
        Assert.Contains("<statusCode>1</statusCode>", xml.CTxtStatusXML.Text)

        MainWindowTests.Click(cfg.BtnExit)
        Assert.Equal({m_Frm.TpMonitors}, m_Frm.TabMain.TabPages.Cast(Of TabPage)())
    End Sub

    ''' <summary>The live tree's menu on the logged-in NVR (4 channels): Main stream → channel 3 plays
    ''' channel 3 on the tile, then Sub stream → channel 2 plays channel 2; the single-channel camera's
    ''' menu has no channel items.</summary>
    <Fact>
    Public Sub NVRChannelsPlayFromTheLiveTreesMenu()
        Dim yard As New ClsDBPoints.DBPointInfo With {.PointID = G_Points.GetNewPointID(), .PointName = "Yard"}
        G_Points.Add(yard.PointName, yard)
        m_Dev.PointID = yard.PointID
        G_Devices.Add(m_Dev)
        Dim nvr As New ClsDBDevices.DBDeviceInfo With {.DeviceID = G_Devices.GetNewDeviceID(), .DeviceName = "Yard NVR", .DeviceType = ClsDBDevices.DeviceTypeEnum.IPC,
            .DeviceIP = "127.0.0.2", .DevicePort = 8000, .UserName = "admin", .Password = "nvr12345", .PointID = yard.PointID, .DisplayBufNum = 1}
        G_Devices.Add(nvr)
        Assert.True(HCLoginDevice(nvr) >= 0)
        m_Frm.CtlMenus1.InitMonitorPoints()
        Dim points = m_Frm.CtlMenus1.CtlMonitorPoints1
        ' A right click on the device's node opens the menu; then its stream items' channel lists.
        Dim channels = Function(name As String)
                           Dim node = points.TvMonitorPoints.Nodes.Find("Device_" & name, True).Single()
                           GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                               Invoke(points.TvMonitorPoints, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Right, 1, 0, 0)})
                           points.CmsMonitorPoints.Close()
                           Return {points.TsmiRealM, points.TsmiRealS}.Select(Function(s) s.DropDownItems.Cast(Of ToolStripItem)().ToArray()).ToArray()
                       End Function
        ' The tile's stream, and the channel of the stand-in's live session that it plays.
        Dim playing = Function()
                          Dim tile As CtlMonitor = m_Frm.CtlMonitors1.SelectedMonitor
                          Dim session = CType(GetType(ClsHCNet).BaseType.GetField("m_Sessions", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), IDictionary)(tile.PlayHandle)
                          Return (tile.StreamType, CInt(session.GetType().GetField("Channel", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(session)))
                      End Function
        Try
            Assert.Empty(channels("Gate PTZ")(0))
            channels("Yard NVR")(0)(2).PerformClick()
            Assert.Equal((0, 3), playing())
            channels("Yard NVR")(1)(1).PerformClick()
            Assert.Equal((1, 2), playing())
        Finally
            ClsHCNet.NET_DVR_Logout(nvr.LoginID)
        End Try
    End Sub

    ''' <summary>Two-way talk on the SDK's first sessions (stream and talk handle 0, as after a start):
    ''' Talk starts, and stops again.</summary>
    <Fact>
    Public Sub TalkStartsAndStopsOnFirstSessions()
        ' The stand-in counts its handles from 0 through the whole run; here they begin again.
        For Each counter In {"m_NextPlay", "m_NextTalk"}
            GetType(ClsHCNet).BaseType.GetField(counter, BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, 0)
        Next
        Dim tile As CtlMonitor = OpenTile()
        Assert.Equal(0, tile.PlayHandle)
        Dim talk = CType(GetType(CtlMonitor).GetField("_TsmiTalk", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(tile), ToolStripMenuItem)
        talk.PerformClick()
        Assert.True(talk.Checked)
        talk.PerformClick()
        Assert.False(talk.Checked)
    End Sub

    ''' <summary>The camera's configuration page with PPPoE on: a user name applied, then a shorter one;
    ''' the camera holds the shorter one as entered.</summary>
    <Fact>
    Public Sub DeviceConfigAppliesAShorterPPPoEUserAsEntered()
        Using cfg As New CtlDeviceConfig(), dialogs As New Dialogs()
            cfg.Init()
            cfg.LoginID = m_Dev.LoginID
            cfg.CtlDeviceNetwork1.ChkPPPoE.Checked = True
            For Each user In {"dialup-yard", "gate"}
                cfg.CtlDeviceNetwork1.Controls.Find("CTxtPPPoEUserID", True).First().Text = user
                MainWindowTests.Click(cfg.BtnApply)
            Next
        End Using
        Dim doc As New XmlDocument()
        doc.Load(m_Devices)
        Assert.Equal("gate", CType(doc.SelectSingleNode("//device[@name='Gate PTZ']"), XmlElement).GetAttribute("pppoeUser"))
    End Sub

End Class

Imports System.Collections.Concurrent
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports AidBox
Imports Mono.Data.Sqlite
Imports SysAid
Imports Xunit

''' <summary>A licence that grants every key: for these tests only.</summary>
Friend Class GrantingLicense
    Inherits GSLicense.ClsLicense
    Public Sub New()
        MyBase.New("")
    End Sub
    ''' <summary>
    ''' Grants every key regardless of the empty text given to the base class.
    ''' </summary>
    Public Overrides ReadOnly Property IsAuthorization(key As String) As Boolean
        Get
            Return True
        End Get
    End Property
End Class

''' <summary>
''' One aid box stand-in on 127.0.0.1 and the program's ClsAid bound to 127.0.0.1 and sending
''' there. The language file is empty, so GSLang answers each reply text with its unit's name.
''' </summary>
Public Class AidLoopback
    Implements IDisposable

    ''' <summary>
    ''' Upper-case form of the box's address; the box itself is built with the lower-case form, and
    ''' the tests expect ClsAid to report this one.
    ''' </summary>
    Public Const MAC As String = "02:00:00:00:A1:01"
    Public Const IP As String = "127.0.0.1"
    Public ReadOnly Server As ClsAidBoxServer
    Public ReadOnly Aid As New ClsAid
    Public ReadOnly LangWK As GSLang.ClsLangWorker
    ''' <summary>
    ''' ClsAid's handlers run on pool threads, so a concurrent queue collects them. Each entry is
    ''' "kind|fields", and Expect matches whole entries.
    ''' </summary>
    Public ReadOnly Events As New ConcurrentQueue(Of String)
    ''' <summary>
    ''' Replaced by every parsed status frame; Status polls it instead of queuing frames.
    ''' </summary>
    Public LastInfo As ClsAid.ClsAidInfo

    Public Sub New()
        ' Must come before AddUdpIP below; without a granting licence that call raises error 9, as
        ' the licence test shows.
        SetUdpLicense(New GrantingLicense)
        ' CtlAids' grid columns check MireRen's.
        MireRen.ModAppCtl.G_License = New GrantingLicense
        LangWK = New GSLang.ClsLangWorker(EmptyLangDb())
        Server = New ClsAidBoxServer(IP, {New ClsAidBox(New Dictionary(Of String, String) From {
            {"mac", "02:00:00:00:a1:01"}, {"temperature", "23.5"}, {"heading", "12.5"}})}, 200)
        Aid.Init(LangWK)
        Aid.TargetAddress = IP
        ' Only MAC, IP, mask and port go into the entry; gateway and DNS are dropped, which is why
        ' "sought" entries have four fields.
        AddHandler Aid.AidSoughtEvent, Sub(m, i, mask, gateway, dns, port) Events.Enqueue(String.Join("|", "sought", m, i, mask, port))
        AddHandler Aid.AidResponseParsedEvent, Sub(ByRef m As String, ByRef i As String, ByRef msg As String) Events.Enqueue("resp|" & m & "|" & msg)
        AddHandler Aid.AidUpgradeProgressEvent, Sub(m, i, total, progress, msg) Events.Enqueue("progress|" & progress & "/" & total)
        AddHandler Aid.AidUpgradeResultEvent, Sub(m, i, result, msg) Events.Enqueue("result|" & result)
        AddHandler Aid.AidExceptionEvent, Sub(code, msg) Events.Enqueue("error|" & code & "|" & msg)
        AddHandler Aid.AidInfoParsedEvent, Sub(info) LastInfo = info
        ' Replies are raised on pool threads rather than through a window's message loop.
        Dim context As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(Nothing)
        Aid.AddUdpIP(IP)
        ' Restoring the captured context leaves the test thread as it was for any later code.
        SynchronizationContext.SetSynchronizationContext(context)
    End Sub

    Public ReadOnly Property Box As ClsAidBox
        Get
            ' The server was built with exactly one box, so index 0 is it.
            Return Server.Boxes(0)
        End Get
    End Property

    ''' <summary>ClsUdp checks NorsaLia's licence holder.</summary>
    Public Shared Sub SetUdpLicense(license As GSLicense.ClsLicense)
        NorsaLia.ModNetwork.G_License = license
    End Sub

    Private Shared Function EmptyLangDb() As String
        ' A fresh file name per fixture keeps concurrent or earlier runs from sharing a language
        ' database.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "sysaid-" & Guid.NewGuid().ToString("N") & ".db")
        SqliteConnection.CreateFile(path)
        Using conn As New SqliteConnection("Data Source=" & path & ";Version=3")
            conn.Open()
            ' One language row exists so a language can be chosen, while texts stays empty so no
            ' lookup finds a translation.
            Using cmd As New SqliteCommand("CREATE TABLE langs (lang_id INTEGER PRIMARY KEY, lang_desc TEXT); CREATE TABLE texts (lang_id INTEGER, unit_path TEXT, text TEXT); INSERT INTO langs VALUES (1, 'English');", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return path
    End Function

    ''' <summary>
    ''' Called from the test class constructor, which xUnit runs once per test, so entries and
    ''' frames from an earlier test cannot satisfy the next one.
    ''' </summary>
    Public Sub Reset()
        Dim item As String = Nothing
        While Events.TryDequeue(item)
        End While
        LastInfo = Nothing
    End Sub

    ''' <summary>
    ''' Polls every 20 ms for up to 5 seconds. DoEvents runs queued window messages, such as
    ''' BeginInvoke calls and control events, between checks, and one last check runs after the
    ''' deadline.
    ''' </summary>
    Public Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(5)
        While Date.Now < deadline
            If condition() Then Return True
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    Public Sub Expect(item As String)
        ' On failure the message lists every distinct entry received, to show what came instead.
        Assert.True(WaitFor(Function() Events.Contains(item)), item & " not among: " & String.Join(", ", Events.Distinct))
    End Sub

    ''' <summary>The first status frame from the box that meets the condition.</summary>
    Public Function Status(condition As Func(Of ClsAid.ClsAidInfo, Boolean)) As ClsAid.ClsAidInfo
        ' info captures the LastInfo that passed, because LastInfo may be replaced before Status
        ' returns.
        Dim info As ClsAid.ClsAidInfo = Nothing
        Assert.True(WaitFor(Function()
                                info = LastInfo
                                Return info IsNot Nothing AndAlso condition(info)
                            End Function), "no such status from the box")
        Return info
    End Function

    ''' <summary>The aid panel as the camera's feature window hosts it: its set-ups go to ClsAid.</summary>
    Public Function NewPanel() As CtlAid
        Dim ctl As New CtlAid With {.MAC = MAC, .IP = IP}
        ctl.Init(LangWK)
        ctl.SetLang()
        ' Wiring set-ups to UdpSend makes clicks on the panel reach the box as they would from the
        ' feature window.
        AddHandler ctl.AidSetUpEvent, Sub(m, i, cmd, data) Aid.UdpSend(m, i, cmd, data)
        Return ctl
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ClsAid is closed before the server it talks to.
        Aid.Close()
        Server.Dispose()
    End Sub

End Class

' One class: the tests share the box, ClsAid's ports and NorsaLia's licence holder.
Public Class SysAidJobTests
    Implements IClassFixture(Of AidLoopback)

    Private Const MAC As String = AidLoopback.MAC
    Private Const IP As String = AidLoopback.IP
    Private ReadOnly F As AidLoopback

    ''' <summary>
    ''' The fixture is shared by every test in the class; only its queue and last frame are cleared
    ''' per test, while the box keeps state between tests.
    ''' </summary>
    Public Sub New(fixture As AidLoopback)
        F = fixture
        F.Reset()
    End Sub

    Private Shared Sub Raise(target As Control, method As String, e As EventArgs)
        ' Control's On* methods are protected, so reflection calls them on the instance to fire
        ' the same handlers a real click, leave or mouse press would.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    Private Shared Sub Click(target As Control)
        Raise(target, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Left button, one click, at (5, 5), no wheel delta.
    ''' </summary>
    Private Shared ReadOnly Mouse As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)

    ''' <summary>Types text into a box's text field and leaves it, as a user does.</summary>
    Private Shared Sub TypeIn(box As Control, text As String)
        Dim field As Control = box
        While Not TypeOf field Is TextBox
            ' Descends through the first child that is a TextBox or has children until a TextBox
            ' is reached; a box without either makes First throw.
            field = field.Controls.Cast(Of Control).First(Function(c) TypeOf c Is TextBox OrElse c.Controls.Count > 0)
        End While
        field.Text = text
        ' Firing OnLeave runs whatever the control does when focus leaves the field, as typing and
        ' tabbing away would.
        Raise(field, "OnLeave", EventArgs.Empty)
    End Sub

    Private Shared Function Light(manualBrightness As Byte) As Byte()
        ' Same layout as the UV test: type 0, control mode 0, the given manual brightness at byte
        ' 2, and 50 at bytes 3 and 6 for the auto and timed brightness.
        Return {0, 0, manualBrightness, 50, 0, 0, 50, 0, 0, 0, 0}
    End Function

    ''' <summary>A firmware file: "_JYZF_" header with the data length and package count, its CRC-16, then the data.</summary>
    Private Shared Function Firmware(data As Byte()) As Byte()
        ' The array holds 128 header bytes plus the data.
        Dim file(127 + data.Length) As Byte
        Text.Encoding.ASCII.GetBytes("_JYZF_").CopyTo(file, 0)
        ' Ceiling division into 128-byte packages; 300 bytes give (300 + 127) \ 128 = 3.
        Dim packages As Integer = (data.Length + 127) \ 128
        For i As Integer = 0 To 3
            ' Length and package count are stored big-endian in bytes 32–35 and 36–39: i = 0 puts
            ' the lowest byte at 35 and 39.
            file(35 - i) = CByte((data.Length >> (8 * i)) And &HFF)
            file(39 - i) = CByte((packages >> (8 * i)) And &HFF)
        Next
        Dim crc As UInt16 = ModAid.GetAidVerify(file.Take(126).ToArray)
        ' The CRC covers bytes 0–125 and is stored high byte first in 126 and 127.
        file(126) = CByte(crc >> 8)
        file(127) = CByte(crc And &HFF)
        data.CopyTo(file, 128)
        Return file
    End Function

    <Fact>
    Public Sub Search_FindsTheBoxOnLoopback_UnderTheUpperCaseMacTheDatabaseKeeps()
        F.Aid.UdpAidSearch()
        F.Expect("sought|" & MAC & "|127.0.0.1|255.0.0.0|17166")
    End Sub

    <Fact>
    Public Sub Verify_TheBoxAnswersTheChallenge()
        F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_VERIFY, Nothing)
        F.Expect("resp|" & MAC & "|NET_CMD_VERIFY - true")
    End Sub

    <Fact>
    Public Sub Light_SetUpFromThePanel_ChangesTheBox()
        ' The panel is disposed right after the click; the reply is awaited afterwards, since the
        ' command left on the click.
        Using ctl = F.NewPanel()
            With ctl.CtlLight1
                .CCboLightType.SelectedValue = "1"
                .CCboLightMode.SelectedValue = "0"
                .CSTxtBrightness.Value = 80
                Click(.BtnSetUp)
            End With
        End Using
        F.Expect("resp|" & MAC & "|NET_CMD_LEDPARAMETER_SET - 0")
        ' Waiting on the typed brightness picks the frame sent after the set-up, and its light
        ' type and control mode must match the combo values "1" and "0".
        Dim info = F.Status(Function(i) i.LightInfo.ManualBrightness = 80)
        Assert.Equal(1, info.LightInfo.LightMode)
        Assert.Equal(0, info.LightInfo.ControlMode)
    End Sub

    <Fact>
    Public Sub Light_PeriodicSetUp_LeavesTheEventBrightness()
        ' Sets the box first so the loaded status carries 50 as its event brightness, the value
        ' the panel must fall back to.
        F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_LEDPARAMETER_SET, Light(71))
        Dim info = F.Status(Function(i) i.LightInfo.ManualBrightness = 71)
        Using ctl = F.NewPanel()
            ctl.LoadStatus(info)
            With ctl.CtlLight1
                .CCboLightType.SelectedValue = "1"
                .CCboLightMode.SelectedValue = "3"
                .CSTxtBrightness.Value = 30
                Click(.BtnSetUp)
                ' The event mode then shows, and sends back, the box's event brightness.
                .CCboLightMode.SelectedValue = "2"
                Assert.Equal(50L, .CSTxtBrightness.Value)
                Click(.BtnSetUp)
            End With
        End Using
        ' The 30 typed for the periodic mode must not reach TimeBrightness; the box still holds
        ' the 50 from Light.
        Assert.Equal(50, F.Status(Function(i) i.LightInfo.ControlMode = 2).LightInfo.TimeBrightness)
    End Sub

    ''' <summary>A UV light (type 4) at 30/35/45 beside a white light at 70/60/50: read into the panel,
    ''' each of its manual, auto and timed modes shows its own brightness, and Set sends those back.</summary>
    <Fact>
    Public Sub Light_UvModes_ShowAndResendTheUvBrightness()
        ' A white light goes first so its 70/60/50 are present and must not leak into the UV
        ' fields.
        F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_LEDPARAMETER_SET, New Byte() {1, 0, 70, 60, 0, 0, 50, 0, 0, 0, 0})
        For Each mode As Byte In {0, 1, 2}
            F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_LEDPARAMETER_SET, New Byte() {4, mode, 30, 35, 0, 0, 45, 0, 0, 0, 0})
            Dim info = F.Status(Function(i) i.LightInfo.LightMode = 4 AndAlso i.LightInfo.ControlMode = mode)
            Using ctl = F.NewPanel()
                ctl.LoadStatus(info)
                ' The mode indexes the expected values: manual 30, auto 35, timed 45.
                Assert.Equal({30L, 35L, 45L}(mode), ctl.CtlLight1.CSTxtBrightness.Value)
                ' Clearing before the click means the Expect below can only match the reply to
                ' this set-up.
                F.Reset()
                Click(ctl.CtlLight1.BtnSetUp)
            End Using
            F.Expect("resp|" & MAC & "|NET_CMD_LEDPARAMETER_SET - 0")
            F.Reset()
            ' After the second Reset, LastInfo is empty, so any frame found is one sent after the
            ' set-up.
            Dim uv = F.Status(Function(i) True).LightInfo
            Assert.Equal({30, 35, 45}, {uv.UvManualBrightness, uv.UvAutoBrightness, uv.UvTimeBrightness})
        Next
    End Sub

    <Fact>
    Public Sub Colour_ModeEffectAndBrightness_ChangeTheBox()
        Using ctl = F.NewPanel()
            With ctl.CtlColor1
                Click(.RdbBlue)
                ' Leaving the field is what sends the RGB brightness, so both the colour model and
                ' the RGB replies are expected.
                TypeIn(.CSTxtRGBBrightness, "40")
                F.Expect("resp|" & MAC & "|NET_CMD_COLOUR_MODEL - 0")
                F.Expect("resp|" & MAC & "|NET_CMD_COLOUR_RGB - 0")
                F.Status(Function(i) i.ColorInfo.ColorMode = ClsAid.COLOUR_MODEL_BLUE AndAlso i.ColorInfo.RGBBrightness = 40)
                ' The effect mode sends the effect shown, then each effect chosen.
                .CCboColorMode.SelectedValue = ClsAid.g_ColorMode_RGBEffect
                F.Status(Function(i) i.ColorInfo.ColorMode = ClsAid.COLOUR_MODEL_BREATHLAMP)
                .CCboRGBEffect.SelectedValue = ClsAid.g_CmdSelect_RGBEect_FullColorScroll
                F.Status(Function(i) i.ColorInfo.ColorMode = ClsAid.COLOUR_MODEL_ALLROLL)
            End With
        End Using
    End Sub

    <Fact>
    Public Sub Colour_ControlWayAndTimes_ComeBackIntoTheRightBoxes()
        Using ctl = F.NewPanel()
            With ctl.CtlColor1
                .CCboColorControl.SelectedValue = ClsAid.g_ColorControl_TimeControl
                .CSTxtEnableTimeH.Value = 6
                .CSTxtEnableTimeM.Value = 30
                .CSTxtDisableTimeH.Value = 18
                .CSTxtDisableTimeM.Value = 45
                Click(.BtnSetUp)
            End With
        End Using
        F.Expect("resp|" & MAC & "|NET_CMD_COLOUR_TIME - 0")
        ' Waiting on both the control way and the last minute value ensures the whole time set-up
        ' has arrived.
        Dim info = F.Status(Function(i) i.ColorInfo.ColorControl = 3 AndAlso i.ColorInfo.DisableTimeM = 45)
        ' A fresh panel shows that the values come back from the box's frame, not from the first
        ' panel's fields.
        Using ctl = F.NewPanel()
            ctl.CtlColor1.LoadColorInfo(info.ColorInfo)
            Assert.Equal("3", ctl.CtlColor1.CCboColorControl.SelectedValue)
            Assert.Equal({6L, 30L, 18L, 45L}, {ctl.CtlColor1.CSTxtEnableTimeH.Value, ctl.CtlColor1.CSTxtEnableTimeM.Value, ctl.CtlColor1.CSTxtDisableTimeH.Value, ctl.CtlColor1.CSTxtDisableTimeM.Value})
        End Using
    End Sub

    <Fact>
    Public Sub Capture_LoopSyncInMicroseconds_RunsOnTheBoxUntilStopped()
        Using ctl = F.NewPanel()
            With ctl.CtlCapture1
                ' Index 1 of each combo picks the control mode reported as 1 and the time unit
                ' reported as 1.
                .CCboControlMode.SelectedIndex = 1
                .CCboCapTimeUnit.SelectedIndex = 1
                .CTxtEnableLoop.Text = "1000"
                .CTxtLoopDuration.Text = "250"
                Click(.BtnSetUp)
                Dim info = F.Status(Function(i) i.CaptureInfo.ControlMode = 1 AndAlso i.CaptureInfo.LoopEnableMS = 1000)
                Assert.Equal(250, info.CaptureInfo.LoopDisableMS)
                Assert.Equal(1, info.ExtendInfo.CapTimeUnit)
                Assert.True(F.Box.CaptureRunning)
                Click(.BtnStop)
                ' The stop button alone must end the capture loop that the set-up started.
                Assert.True(F.WaitFor(Function() Not F.Box.CaptureRunning))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub Wiper_TimedContinuousAndSingle()
        Using ctl = F.NewPanel()
            With ctl.CtlWiper1
                ' Hours above 255 take both bytes.
                .CCboWiperMode.SelectedIndex = 2
                .CSTxtWiperTimeH.Value = 300
                .CSTxtWiperTimeM.Value = 15
                .CCboWiperTimes.SelectedValue = "3"
                Click(.BtnSetUp)
                ' 300 hours does not fit in one byte, so the box reporting 300 shows both bytes
                ' were sent and read back.
                Dim info = F.Status(Function(i) i.WiperInfo.WiperStatus = 2 AndAlso i.WiperInfo.WiperTimeH = 300)
                Assert.Equal({15, 3}, {CInt(info.WiperInfo.WiperTimeM), info.WiperInfo.WiperTimes})
                .CCboWiperMode.SelectedIndex = 1
                Click(.BtnSetUp)
                F.Status(Function(i) i.WiperInfo.WiperStatus = 1)
                Click(.BtnWiperStop)
                F.Status(Function(i) i.WiperInfo.WiperStatus = 0)
                .CCboWiperMode.SelectedIndex = 0
                ' The count is taken before the click so exactly one more wipe can be asserted.
                Dim wipes As Integer = F.Box.SingleWipes
                Click(.BtnSetUp)
                Assert.True(F.WaitFor(Function() F.Box.SingleWipes = wipes + 1))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub Lens_PressMovesAndReleaseStops_StepLevelIsSet()
        Using ctl = F.NewPanel()
            With ctl.CtlShot1
                .CCboShotGroup.SelectedIndex = 1
                .CCboShotRoad.SelectedIndex = 1
                Raise(.BtnZoomAdd, "OnMouseDown", Mouse)
                Assert.True(F.WaitFor(Function() F.Box.LensMoving = ClsAid.NET_CMD_ZOOM_ADD))
                ' Index 1 in the group and channel combos must arrive as group 1 and channel 1.
                Assert.Equal({1, 1}, {CInt(F.Box.LensGroup), CInt(F.Box.LensChannel)})
                F.Expect("resp|" & MAC & "|NET_CMD_ZOOM_ADD - 0")
                Raise(.BtnZoomAdd, "OnMouseUp", Mouse)
                ' Movement lasts only while the button is held; mouse-up must bring LensMoving
                ' back to 0.
                Assert.True(F.WaitFor(Function() F.Box.LensMoving = 0))
                .CCboShotGrade.SelectedIndex = 2
                Click(.BtnSetUp)
                ' Step grade index 2 arrives at the box as step level 3.
                Assert.True(F.WaitFor(Function() F.Box.LensStep = 3))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub PanTilt_MovesWhileHeldStopsAndResets()
        Using ctl = F.NewPanel()
            With ctl.CtlPTZ1
                .TbPTZSpeed.Value = 60
                Raise(.BtnPTZLeft, "OnMouseDown", Mouse)
                ' The left button must arrive as direction 2 with the slider's speed of 60.
                Assert.True(F.WaitFor(Function() F.Box.PtzMoving AndAlso F.Box.PtzDirection = 2 AndAlso F.Box.PtzSpeed = 60))
                Raise(.BtnPTZLeft, "OnMouseUp", Mouse)
                Assert.True(F.WaitFor(Function() Not F.Box.PtzMoving))
                Click(.BtnPTZReset)
                F.Expect("resp|" & MAC & "|NET_CMD_CLOUD_HOMING - 0")
            End With
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndRestoreDefaults_FromTheStatusPanel_AndARestartBringsBackWhatWasSaved()
        F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_LEDPARAMETER_SET, Light(70))
        F.Status(Function(i) i.LightInfo.ManualBrightness = 70)
        Using ctl = F.NewPanel()
            ' Saves the box while its manual brightness is 70, so the restart at the end must
            ' bring back 70.
            Click(ctl.CtlStatus1.BtnSave)
            F.Expect("resp|" & MAC & "|NET_CMD_SET_SYSTEM - 0")
            F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_LEDPARAMETER_SET, Light(20))
            Dim before = F.Status(Function(i) i.LightInfo.ManualBrightness = 20)
            ctl.LoadStatus(before)
            Click(ctl.CtlStatus1.BtnDefaultSetting)
            F.Expect("resp|" & MAC & "|NET_CMD_RECOVER_DEFAULT - 0")
            ' 50 is the box's default manual brightness after a restore.
            F.Status(Function(i) i.LightInfo.ManualBrightness = 50)
            ' The main window hands the panels the last status it has, first the one from before
            ' the restore; the light panel comes to show the box's default.
            ctl.LoadStatus(before)
            Assert.True(F.WaitFor(Function()
                                      ctl.LoadStatus(F.LastInfo)
                                      Return ctl.CtlLight1.CSTxtBrightness.Value = 50
                                  End Function))
        End Using
        ' After a restart the box must come back with the saved 70, not the restored default.
        F.Aid.AidRestart(MAC, IP)
        F.Status(Function(i) i.LightInfo.ManualBrightness = 70)
    End Sub

    <Fact>
    Public Sub Status_FrameIsShownByTheStatusPanel()
        Dim info = F.Status(Function(i) True)
        Using ctl = F.NewPanel()
            ctl.LoadStatus(info)
            With ctl.CtlStatus1
                ' A heading with a fraction is shown, not thrown on.
                Assert.Equal("12.5", .CTxtHeadingAngle.Text)
                Assert.Equal("23.5", .CTxtDeviceTemp.Text)
                ' Readings the box lacks come as its markers and show N/A.
                Assert.Equal({"N/A", "N/A", "N/A"}, {.CTxtHumidity.Text, .CTxtBarotrauma.Text, .CTxtDeviceLeak.Text})
            End With
        End Using
    End Sub

    <Fact>
    Public Sub NetworkChange_TheBoxIsFoundAgainAtItsNewAddress()
        ' Arguments are the box's current address, then the new address, mask and gateway.
        F.Aid.AidNetworkModify(MAC, IP, "127.0.0.2", "255.255.0.0", "127.0.0.1")
        Assert.True(F.WaitFor(Function() F.Box.IP = "127.0.0.2"))
        F.Aid.UdpAidSearch()
        F.Expect("sought|" & MAC & "|127.0.0.2|255.255.0.0|17166")
        ' Moves the box back so later tests find it at 127.0.0.1.
        F.Aid.AidNetworkModify(MAC, "127.0.0.2", IP, "255.0.0.0", IP)
        Assert.True(F.WaitFor(Function() F.Box.IP = IP))
    End Sub

    <Fact>
    Public Sub AidList_HostedByACaller_FindsVerifiesSavesRestoresReaddressesAndRestartsTheBox()
        Using form As New Form, ctl As New CtlAids
            form.Controls.Add(ctl)
            ctl.Init(F.LangWK)
            ctl.SetLang()
            ' Showing the form gives the list a window handle, which BeginInvoke below needs.
            form.Show()
            AddHandler ctl.AidSearchEvent, Sub() F.Aid.UdpAidSearch()
            AddHandler ctl.AidVerifyEvent, Sub(m, i) F.Aid.UdpSend(m, i, ClsAid.NET_CMD_VERIFY, Nothing)
            AddHandler ctl.AidSaveParameterEvent, Sub(m, i) F.Aid.UdpSend(m, i, ClsAid.NET_CMD_SET_SYSTEM, Nothing)
            AddHandler ctl.AidRecoverDefaultEvent, Sub(m, i) F.Aid.UdpSend(m, i, ClsAid.NET_CMD_RECOVER_DEFAULT, Nothing)
            AddHandler ctl.AidNetworkModifyEvent, Sub(m, i, newIP, mask, gateway) F.Aid.AidNetworkModify(m, i, newIP, mask, gateway)
            AddHandler ctl.AidRestartEvent, Sub(m, i) F.Aid.AidRestart(m, i)
            ' Replies come on pool threads: the caller hands them to the list's thread.
            Dim sought As ClsAid.AidSoughtEventEventHandler = Sub(m, i, mask, gateway, dns, port) ctl.BeginInvoke(New CtlAids.AddAidToGridDelegate(AddressOf ctl.AddAidToGrid), m, i, mask, gateway, port)
            AddHandler F.Aid.AidSoughtEvent, sought
            Try
                Click(ctl.BtnAidSearch)
                ' Waits until the search result row is selected and verification is enabled before
                ' going on.
                Assert.True(F.WaitFor(Function() ctl.SelectedMac = MAC AndAlso ctl.BtnVerify.Enabled))
                Click(ctl.BtnVerify)
                F.Expect("resp|" & MAC & "|NET_CMD_VERIFY - true")
                Click(ctl.BtnSave)
                F.Expect("resp|" & MAC & "|NET_CMD_SET_SYSTEM - 0")
                Click(ctl.BtnDefaultSetting)
                F.Expect("resp|" & MAC & "|NET_CMD_RECOVER_DEFAULT - 0")
                ' The row deselected while the address is edited: OK goes back to the list.
                Click(ctl.BtnNetworkModify)
                ' With no row selected, OK must return to the list instead of sending a change.
                ctl.CDgvAids.ClearSelection()
                Click(ctl.BtnNetworkOk)
                Assert.True(ctl.PlSelect.Visible)
                ctl.CDgvAids.Rows(0).Selected = True
                Click(ctl.BtnNetworkModify)
                ctl.CTxtIP.Text = "127.0.0.2"
                Click(ctl.BtnNetworkOk)
                Assert.True(F.WaitFor(Function() F.Box.IP = "127.0.0.2"))
                Click(ctl.BtnAidSearch)
                Assert.True(F.WaitFor(Function() ctl.SelectedIP = "127.0.0.2" AndAlso ctl.BtnAidRestart.Enabled))
                ' The count is read before the click so exactly one more restart can be asserted.
                Dim restarts As Integer = F.Box.Restarts
                Click(ctl.BtnAidRestart)
                Assert.True(F.WaitFor(Function() F.Box.Restarts = restarts + 1))
            Finally
                RemoveHandler F.Aid.AidSoughtEvent, sought
                ' The cleanup always runs: the handler is removed, the list's timer is stopped and
                ' the box is moved back, so a failure here cannot break later tests.
                ctl.StopTimer()
                F.Aid.AidNetworkModify(MAC, "127.0.0.2", IP, "255.0.0.0", IP)
                F.WaitFor(Function() F.Box.IP = IP)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Upgrade_RunsToTheEndWithItsProgress()
        ' 300 bytes make 3 packages of 128; the values run 0–250 and repeat.
        Dim data As Byte() = Enumerable.Range(0, 300).Select(Function(n) CByte(n Mod 251)).ToArray
        F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_UPGRADE_RESET, Firmware(data))
        F.Expect("result|0")
        Assert.Equal(data, F.Box.Firmware)
        ' The only distinct progress entries expected are 256/300 and 300/300.
        Assert.Equal({"progress|256/300", "progress|300/300"}, F.Events.Where(Function(e) e.StartsWith("progress|")).Distinct)
        ' Nothing is sent past the last package.
        Assert.DoesNotContain(F.Events, Function(e) e.StartsWith("error|"))
        ' A file whose header CRC ends in a zero byte goes through as well.
        data = Enumerable.Range(1, 5000).Select(Function(n) New Byte(n - 1) {}).First(Function(d) ModAid.GetAidVerify(Firmware(d).Take(126).ToArray) Mod 256 = 0)
        F.Reset()
        F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_UPGRADE_RESET, Firmware(data))
        F.Expect("result|0")
        Assert.Equal(data, F.Box.Firmware)
    End Sub

    <Fact>
    Public Sub Crc16_IsTheModbusOne_AndAHeaderWithAWrongCrcEndsTheUpgrade()
        ' 0x4B37 is the CRC-16/MODBUS check value for "123456789".
        Assert.Equal(&H4B37US, ModAid.GetAidVerify(Text.Encoding.ASCII.GetBytes("123456789")))
        Dim file As Byte() = Firmware(New Byte(199) {})
        ' Flipping one bit of the stored CRC's low byte makes the header check fail before any
        ' package is sent.
        file(127) = file(127) Xor CByte(1)
        F.Aid.UdpSend(MAC, IP, ClsAid.NET_CMD_UPGRADE_RESET, file)
        F.Expect("resp|" & MAC & "|NET_CMD_UPGRADE_CHECK - 3")
        F.Expect("result|1")
        Assert.DoesNotContain(F.Events, Function(e) e.StartsWith("progress|"))
    End Sub

    <Fact>
    Public Sub Frames_WithABadSumOrHeadAreDropped()
        ' The box's own reply to a search, taken directly from Handle, serves as a known-good
        ' frame.
        Dim good As Byte() = F.Box.Handle(ClsAid.NET_CMD_SEEK_EQUIPMENT, Nothing)(0)
        Dim badSum As Byte() = CType(good.Clone, Byte())
        ' The last byte is changed in badSum and byte 1 in badHead; each must be dropped.
        badSum(badSum.Length - 1) = badSum(badSum.Length - 1) Xor CByte(1)
        Dim badHead As Byte() = CType(good.Clone, Byte())
        badHead(1) = 0
        Using udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            For Each frame As Byte() In {badSum, badHead, good}
                ' Frames go straight to ClsAid's listening port from an ephemeral loopback port,
                ' without the box.
                udp.Send(frame, frame.Length, New IPEndPoint(IPAddress.Loopback, ClsAid.UDP_LISTEN_PORT))
            Next
        End Using
        F.Expect("sought|" & MAC & "|127.0.0.1|255.0.0.0|17166")
        ' Only the good frame may produce a "sought" entry.
        Assert.Single(F.Events.Where(Function(e) e.StartsWith("sought|")))
    End Sub

    <Fact>
    Public Sub Licence_WithoutItClsUdpRefusesAndAidTrafficCannotStart()
        ' A base licence built from empty text grants nothing here, unlike GrantingLicense.
        AidLoopback.SetUdpLicense(New GSLicense.ClsLicense(""))
        Try
            Dim errors As New List(Of String)
            Dim aid As New ClsAid
            AddHandler aid.AidExceptionEvent, Sub(code, msg) errors.Add(code & "|" & msg)
            aid.AddUdpIP(IP)
            ' Error code 9 with "Unauthorized!" is the only event expected from AddUdpIP.
            Assert.Equal({"9|Unauthorized!"}, errors)
        Finally
            ' The shared licence holder is restored for the tests that follow.
            AidLoopback.SetUdpLicense(New GrantingLicense)
        End Try
    End Sub

End Class

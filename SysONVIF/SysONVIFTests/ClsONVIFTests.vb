Imports System.Net
Imports System.Net.Sockets
Imports CameraServer
Imports SysONVIF
Imports SysONVIF.MediaConf
Imports Xunit

''' <summary>
''' ClsONVIF as ModMain.DeviceNetworkCheck makes it, against the camera stand-in (stubs/CameraServer,
''' device.xml) on a free loopback port.
''' </summary>
Public Class ClsONVIFTests
    ''' <summary>
    ''' The credentials the camera server is started with. RefusedOrUnreachableGivesNoData keeps
    ''' USER but sends another password, so only the password decides whether the login is refused.
    ''' </summary>
    Private Const USER As String = "admin"
    Private Const PASSWORD As String = "Cam-12345"

    ''' <summary>
    ''' Binding to port 0 makes the OS pick an unused loopback port, which is read back and
    ''' released. Each camera server gets its own port, and the same call gives an address where
    ''' nothing listens.
    ''' </summary>
    Friend Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    ''' <summary>
    ''' Every test starts its own server and disposes it through Using, so OSDs created, changed or
    ''' deleted in one test are not seen by another.
    ''' </summary>
    Private Shared Function StartCamera() As ClsCameraServer
        Return New ClsCameraServer("127.0.0.1", FreePort(), USER, PASSWORD)
    End Function

    <Fact>
    Public Sub LoginReadsDeviceInformation()
        ' The ClsONVIF constructor logs in and does all the reads, so the test only reads
        ' properties and makes no further calls.
        Using camera As ClsCameraServer = StartCamera()
            Dim dm As ClsDeviceManagement = New ClsONVIF(camera.Host, USER, PASSWORD).DeviceManagement
            Assert.Equal("Loopback", dm.DeviceInformation.Manufacturer)
            Assert.Equal("LB-IPC-2M", dm.DeviceInformation.Model)
            Assert.Equal("V5.5.0 build 200101", dm.DeviceInformation.FirmwareVersion)
            Assert.Equal("LB2M20200101AAWR000000001", dm.DeviceInformation.SerialNumber)
            Assert.Equal("LB-IPC-2M", dm.HostnameInformation.Name)
        End Using
    End Sub

    <Fact>
    Public Sub LoginReadsDateAndTime()
        Using camera As ClsCameraServer = StartCamera()
            ' Both clocks are checked against the test machine within one minute either way. This
            ' shows the server reports its current time rather than a fixed value.
            Dim clock As ClsDeviceManagement.SystemDateAndTimeStructure = New ClsONVIF(camera.Host, USER, PASSWORD).DeviceManagement.SystemDateAndTime
            Assert.InRange(clock.UTCDateTime, DateTime.UtcNow.AddMinutes(-1), DateTime.UtcNow.AddMinutes(1))
            Assert.InRange(clock.LocalDateTime, DateTime.Now.AddMinutes(-1), DateTime.Now.AddMinutes(1))
            ' The time zone is compared as the raw text the device sends, so the client does no
            ' conversion on it.
            Assert.Equal("CST-8:00:00", clock.TimeZone)
        End Using
    End Sub

    ' Each network call goes with its own SOAP action; the stand-in refuses a mismatched one.
    <Fact>
    Public Sub LoginReadsNetworkSettings()
        Using camera As ClsCameraServer = StartCamera()
            Dim dm As ClsDeviceManagement = New ClsONVIF(camera.Host, USER, PASSWORD).DeviceManagement
            Assert.Equal("127.0.0.53", dm.DNSInformation.DNSManual.IPv4Address)
            Assert.Equal("127.0.0.1", dm.NetworkGateway.IPv4Address)
            Assert.Equal("127.0.0.1", dm.NetworkInterfaces.IPv4.Address)
            Assert.Equal(8, dm.NetworkInterfaces.IPv4.PrefixLength)
            ' The hardware address keeps the device's lower-case form. It is not rewritten into
            ' the upper-case text that ModAid.GetMacFormat produces.
            Assert.Equal("02:00:7f:00:00:01", dm.NetworkInterfaces.Info.HwAddress)
            Assert.True(dm.NetworkInterfaces.Link.AdminSettings.AutoNegotiation)
            ' NetworkProtocols is keyed by protocol name, so "RTSP" must match the name exactly as
            ' the device reports it.
            Assert.Equal(554, dm.NetworkProtocols("RTSP").Port)
        End Using
    End Sub

    ' The OSD options need the video source configuration token that GetProfiles reads from
    ' the media service.
    <Fact>
    Public Sub ReadsOSDsAndOptions()
        Using camera As ClsCameraServer = StartCamera()
            ' Reaching OSD means the media constructor has already run GetOSDOptions and then
            ' GetOSDs.
            Dim osd As ClsOSD = New ClsONVIF(camera.Host, USER, PASSWORD).MediaConf.OSD
            Assert.Equal(6, osd.OSDOptions.MaximumNumberOfOSDs.Total)
            Assert.Equal(4, osd.OSDOptions.MaximumNumberOfOSDs.PlainText)
            Assert.Equal(1, osd.OSDOptions.MaximumNumberOfOSDs.DateAndTime)
            Assert.Contains("yyyy-MM-dd", osd.OSDOptions.TextOption.DateFormats)
            Assert.Contains("HH:mm:ss", osd.OSDOptions.TextOption.TimeFormats)

            ' OSDs is keyed by token, so the two entries are found by "OSD_Text1" and
            ' "OSD_DateTime".
            Assert.Equal(2, osd.OSDs.Count)
            Dim text As ClsOSD.OSDStructure = osd.OSDs("OSD_Text1")
            Assert.Equal("Text", text.Type)
            Assert.Equal("Plain", text.TextString.Type)
            Assert.Equal("Gate 1", text.TextString.PlainText)
            ' Positions are parsed with the invariant culture, so "-0.95" reads as minus 0.95 even
            ' under a locale that uses a decimal comma.
            Assert.Equal(-0.95D, text.Position.Pos.X)
            Assert.Equal(16D, text.TextString.FontColor.X)
            Assert.Equal("yyyy-MM-dd", osd.OSDs("OSD_DateTime").TextString.DateFormat)
        End Using
    End Sub

    ' As CtlMonitor saves a new text OSD.
    <Fact>
    Public Sub CreateOSDAddsIt()
        Using camera As ClsCameraServer = StartCamera()
            Dim osd As ClsOSD = New ClsONVIF(camera.Host, USER, PASSWORD).MediaConf.OSD
            Dim created As New ClsOSD.OSDStructure
            created.Token = "DORTELINOsd_001"
            created.Type = "Text"
            created.Position.Type = "Custom"
            created.Position.Pos.X = 0.25D
            created.Position.Pos.Y = -0.5D
            created.TextString.Type = "Plain"
            created.TextString.FontSize = 32
            created.TextString.FontColor.X = 16
            ' The '<' and '&' check that OSDXml escapes the text. Unescaped, the request would not
            ' be well-formed XML and the device would refuse it.
            created.TextString.PlainText = "Dock <2> & yard"

            Assert.True(osd.CreateOSD(created))
            ' CreateOSD does not touch OSDs, so GetOSDs must run before the new OSD can be looked
            ' up.
            osd.GetOSDs()
            ' The OSD is found under the token the client chose, so the device keeps the token it
            ' was given.
            Dim read As ClsOSD.OSDStructure = osd.OSDs("DORTELINOsd_001")
            Assert.Equal("Dock <2> & yard", read.TextString.PlainText)
            Assert.Equal(0.25D, read.Position.Pos.X)
            Assert.Equal(-0.5D, read.Position.Pos.Y)
            Assert.Equal(32, read.TextString.FontSize)
        End Using
    End Sub

    <Fact>
    Public Sub SetOSDChangesIt()
        Using camera As ClsCameraServer = StartCamera()
            Dim osd As ClsOSD = New ClsONVIF(camera.Host, USER, PASSWORD).MediaConf.OSD
            ' OSDStructure is a value type, so this is a copy. Editing it leaves osd.OSDs
            ' unchanged until the device is re-read.
            Dim changed As ClsOSD.OSDStructure = osd.OSDs("OSD_Text1")
            changed.TextString.PlainText = "Gate 2"
            changed.Position.Pos.Y = 0.5D

            Assert.True(osd.SetOSD(changed))
            ' After the re-read, the values come from the device's answer, not from the local
            ' copy.
            osd.GetOSDs()
            Assert.Equal("Gate 2", osd.OSDs("OSD_Text1").TextString.PlainText)
            Assert.Equal(0.5D, osd.OSDs("OSD_Text1").Position.Pos.Y)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteOSDRemovesIt()
        Using camera As ClsCameraServer = StartCamera()
            Dim osd As ClsOSD = New ClsONVIF(camera.Host, USER, PASSWORD).MediaConf.OSD

            Assert.True(osd.DeleteOSD(osd.OSDs("OSD_Text1")))
            osd.GetOSDs()
            Assert.False(osd.OSDs.ContainsKey("OSD_Text1"))
            ' The second delete gets a fault with no DeleteOSDResponse, so Invoke returns Nothing
            ' and DeleteOSD returns False.
            Assert.False(osd.DeleteOSD(New ClsOSD.OSDStructure With {.Token = "OSD_Text1"}))
        End Using
    End Sub

    ' A refused digest or an address nobody answers on gives an object with no device data and no
    ' OSDs (OSDs Nothing), which DeviceNetworkCheck reads as "no ONVIF OSDs".
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub RefusedOrUnreachableGivesNoData(ByVal cameraUp As Boolean)
        ' The server is started in both cases so Using has something to dispose. When cameraUp is
        ' False, the host is a second free port where nothing listens.
        Using camera As ClsCameraServer = StartCamera()
            Dim host As String = If(cameraUp, camera.Host, "127.0.0.1:" & FreePort())
            Dim onvif As New ClsONVIF(host, USER, "wrong-password")
            Assert.Null(onvif.DeviceManagement.DeviceInformation.Manufacturer)
            Assert.Null(onvif.DeviceManagement.HostnameInformation.Name)
            ' GetOSDs only assigns the dictionary after a response arrives, so it stays Nothing
            ' here.
            Assert.Null(onvif.MediaConf.OSD.OSDs)
            ' Without a login the device still tells its clock.
            Assert.Equal(cameraUp, onvif.DeviceManagement.SystemDateAndTime.UTCDateTime.Year > 2000)
        End Using
    End Sub
End Class

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports NorsaLia
Imports Xunit

''' <summary>A licence that grants every key: for these tests only.</summary>
Friend Class GrantingLicense
    Inherits GSLicense.ClsLicense
    Public Sub New()
        ' The base is built with an empty string, a licence that grants nothing on its own.
        MyBase.New("")
    End Sub
    ''' <summary>
    ''' Every key is granted, so the licence checks in NorsaLia's constructors pass.
    ''' </summary>
    Public Overrides ReadOnly Property IsAuthorization(key As String) As Boolean
        Get
            Return True
        End Get
    End Property
End Class

''' <summary>
''' Runs posted work on pool threads, as a caller without a window does, and keeps what it throws:
''' there that ends the process (this test host's legacy policy would let it pass unseen).
''' </summary>
Friend Class PoolContext
    Inherits Threading.SynchronizationContext
    ''' <summary>
    ''' Collects what posted callbacks throw, so a test can assert that none failed.
    ''' </summary>
    Public ReadOnly Thrown As New Concurrent.ConcurrentQueue(Of Exception)
    Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
        Threading.ThreadPool.QueueUserWorkItem(Sub()
                                                   ' Installing this context on the pool thread makes
                                                   ' further posts from inside the callback go through
                                                   ' it too.
                                                   SetSynchronizationContext(Me)
                                                   Try
                                                       d(state)
                                                   Catch ex As Exception
                                                       Thrown.Enqueue(ex)
                                                   End Try
                                               End Sub)
    End Sub
End Class

' One class: the tests share NorsaLia's licence holder, so they must not run side by side.
Public Class NorsaLiaJobTests

    <Fact>
    Public Sub ClsGPS_ParsesNmeaPiecesIntoPositions()
        Dim gps As New ClsGPS
        ' GGA gives altitude and satellites, RMC the date; the GGA sentence arrives in two pieces.
        gps.ParseGPSInfo("$GPGGA,064036.289,4836.5375,N,00740.9373,E,1,04,3.2,200.2,M,,,,0000*0E" & vbCrLf & "$GPRMC,0640")
        ' GGA gives satellites 04 and altitude 200.2. The "$GPRMC,0640" fragment after the line
        ' break is held until the next call.
        Assert.Equal(4, gps.GPSInfo.SatsUsed)
        Assert.Equal(200.2D, gps.GPSInfo.Altitude)
        ' 4836.5375 is 48° and 36.5375'. 0.5375' × 60 = 32.25", so the result is 48°36'32.2500"N.
        Assert.Equal("48°36'32.2500""N", gps.GPSInfo.LatitudeWGS84)
        ' 00740.9373 is 7° and 40.9373'. 0.9373' × 60 = 56.238", so the result is 7°40'56.2380"E.
        Assert.Equal("7°40'56.2380""E", gps.GPSInfo.LongitudeWGS84)
        ' Outside China GCJ-02 and WGS-84 are the same; BD-09 is always offset.
        Assert.Equal(gps.GPSInfo.LatitudeWGS84, gps.GPSInfo.LatitudeGCJ02)
        Assert.NotEqual(gps.GPSInfo.LatitudeGCJ02, gps.GPSInfo.LatitudeBD09)
        ' This piece completes the held "$GPRMC,0640" fragment. The checksum covers the whole
        ' joined sentence body, not just this piece.
        gps.ParseGPSInfo("36.289,A,4836.5375,N,00740.9373,E,0.00,0.00,251226,,,A*" & Checksum("GPRMC,064036.289,A,4836.5375,N,00740.9373,E,0.00,0.00,251226,,,A") & vbCrLf)
        ' The RMC date field (ddmmyy) and the time field combine into DT.
        Assert.Equal("20261225064036", gps.GPSInfo.DT.yyyyMMddHHmmss)
    End Sub

    <Fact>
    Public Sub ClsGPS_AppliesTheChinaOffsetAndDropsBadSentences()
        Dim gps As New ClsGPS
        ' A wrong checksum, a void RMC and a GGA without a fix change nothing.
        gps.ParseGPSInfo("$GPGGA,064036.289,3954.0000,N,11623.0000,E,1,04,3.2,50.0,M,,,,0000*00" & vbCrLf)
        gps.ParseGPSInfo("$GNRMC,064036.289,V,3954.0000,N,11623.0000,E,0.00,0.00,251226,,,N*" & Checksum("GNRMC,064036.289,V,3954.0000,N,11623.0000,E,0.00,0.00,251226,,,N") & vbCrLf)
        gps.ParseGPSInfo("$BDGGA,064036.289,3954.0000,N,11623.0000,E,0,04,3.2,50.0,M,,,,0000*" & Checksum("BDGGA,064036.289,3954.0000,N,11623.0000,E,0,04,3.2,50.0,M,,,,0000") & vbCrLf)
        ' None of the three sentences set a position, so GCJ-02 is still unset.
        Assert.Null(gps.GPSInfo.LatitudeGCJ02)
        ' The GN talker and south/west hemispheres are accepted. This sentence ends with a bare
        ' line feed.
        Dim body As String = "GNGGA,064036.289,3954.0000,S,11623.0000,W,1,07,3.2,50.0,M,,,,0000"
        gps.ParseGPSInfo("$" & body & "*" & Checksum(body) & vbLf)
        Assert.Equal(7, gps.GPSInfo.SatsUsed)
        Assert.EndsWith("S", gps.GPSInfo.LatitudeWGS84)
        Assert.EndsWith("W", gps.GPSInfo.LongitudeWGS84)
        ' 3954.0000 is 39° and 54.0000', which is 39°54'0.0000"N.
        body = "GNGGA,064036.289,3954.0000,N,11623.0000,E,1,07,3.2,50.0,M,,,,0000"
        gps.ParseGPSInfo("$" & body & "*" & Checksum(body) & vbLf)
        ' Beijing: GCJ-02 is shifted from WGS-84 by some hundreds of metres.
        Assert.Equal("39°54'0.0000""N", gps.GPSInfo.LatitudeWGS84)
        Assert.NotEqual(gps.GPSInfo.LatitudeWGS84, gps.GPSInfo.LatitudeGCJ02)
        ' The shift stays north and under one arc minute here, so the degrees and minutes are
        ' unchanged.
        Assert.StartsWith("39°54'", gps.GPSInfo.LatitudeGCJ02)
    End Sub

    <Fact>
    Public Sub ClsSocket_ReceivesMessagesAndFilesFromAClient_ServesAgainAfterAStop_AndTheLicenceRefusesOtherwise()
        ' A licence built from an empty string grants nothing, so both constructors throw
        ' "Unauthorized!".
        G_License = New GSLicense.ClsLicense("")
        Assert.Equal("Unauthorized!", Assert.Throws(Of Exception)(Function() New ClsUdp()).Message)
        Assert.Equal("Unauthorized!", Assert.Throws(Of Exception)(Function() New ClsSocket()).Message)

        G_License = New GrantingLicense
        Dim context As New PoolContext
        ' Installed before the server is built, so any work the server posts runs on pool threads,
        ' and what it throws is kept for the check at the end.
        Threading.SynchronizationContext.SetSynchronizationContext(context)
        Dim port As Integer = FreePort()
        Dim server As New ClsSocket("127.0.0.1", port)
        Dim messages As New Concurrent.ConcurrentQueue(Of String)
        Dim files As New Concurrent.ConcurrentQueue(Of String)
        ' The handlers must match the events' ByRef signature. They record the sender's IP with
        ' each message.
        AddHandler server.ReceivedMsgEvent, Sub(ByRef s As ClsSocketClient, ip As String, p As Integer, msg As String) messages.Enqueue(ip & "|" & msg)
        AddHandler server.ReceivedFileEvent, Sub(ByRef s As ClsSocketClient, ip As String, p As Integer, buffer As Byte(), name As String) files.Enqueue(name & "|" & Text.Encoding.UTF8.GetString(buffer))
        server.Start()
        Try
            Dim client As New ClsSocketClient
            client.MyBaseSocket.Connect(New IPEndPoint(IPAddress.Loopback, port))
            ' The line break inside shows the text arrives as one message, not split into lines.
            Assert.True(client.Send(StringToBytes("hello" & vbCrLf & "world")))
            Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
            ' The received buffer is decoded as UTF-8 and compared character for character with
            ' this content.
            IO.File.WriteAllText(file, New String("x"c, 20000))
            Assert.True(client.SendFile(file))
            ' Both queues are filled by event handlers on other threads, so the test waits for
            ' both.
            WaitFor(Function() messages.Count > 0 AndAlso files.Count > 0)
            Assert.Equal("127.0.0.1|hello" & vbCrLf & "world", messages.First())
            Assert.Equal(IO.Path.GetFileName(file) & "|" & New String("x"c, 20000), files.First())
            client.Close()
            ' Stopped, the server leaves the process running; started again, it serves on the same port.
            server.Abort()
            server.Start()
            client = New ClsSocketClient
            client.MyBaseSocket.Connect(New IPEndPoint(IPAddress.Loopback, port))
            Assert.True(client.Send(StringToBytes("again")))
            WaitFor(Function() messages.Count > 1)
            Assert.Equal("127.0.0.1|again", messages.Last())
            client.Close()
            ' Nothing may have thrown in work the server posted during the whole exchange.
            Assert.Empty(context.Thrown)
        Finally
            ' Runs even if an assertion fails, so the port is released. In the normal path this
            ' stops the restarted server.
            server.Abort()
        End Try
    End Sub

    <Fact>
    Public Sub ClsTcpClient_LogsInAndGetsAStringAnswered()
        G_License = New GrantingLicense
        ' Port 0 lets the system choose a free port, which is read back from LocalEndpoint.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' "sys" is the login text, answered with the key "KEY-1". Any other text is echoed back
        ' with "ECHO:".
        Dim server = Threading.Tasks.Task.Run(Sub() ServeFramedTcp(listener, Function(data) If(data = "sys", "KEY-1", "ECHO:" & data)))
        Try
            Dim key As String = "sys"
            ' The constructor logs in at once. key goes in as "sys" and comes back holding the
            ' server's answer.
            Dim client As New ClsTcpClient("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port, ModNetwork.TcpClientModeEnum.Read, "XX", key)
            Assert.Equal("KEY-1", key)
            Dim reply As String = ""
            client.SendString("hello camera", reply)
            Assert.Equal("ECHO:hello camera", reply)
            client.Close()
            ' The server task ends only after Receive returns 0, which shows the client's Close
            ' reached the peer.
            Assert.True(server.Wait(5000))
        Finally
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ClsTcpClient_APeerThatClosesInsteadOfAnsweringEndsTheExchangeWithAnError()
        G_License = New GrantingLicense
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' The peer has no answer for the text: it closes where the answer's first unit belongs.
        Dim server = Threading.Tasks.Task.Run(Sub() ServeFramedTcp(listener, Function(data) If(data = "sys", "KEY-1", Nothing)))
        Try
            Dim client As New ClsTcpClient("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port, ModNetwork.TcpClientModeEnum.Read, "XX", "sys")
            ' The exchange runs on a task so Wait can bound it to 5 s. Its SocketException comes
            ' out wrapped in an AggregateException.
            Dim exchange = Threading.Tasks.Task.Run(Sub() client.SendString("hello camera"))
            Assert.IsType(Of SocketException)(Assert.Throws(Of AggregateException)(Function() exchange.Wait(5000)).InnerException)
            ' Closed, the client refuses to send.
            client.Close()
            Assert.ThrowsAny(Of Exception)(Sub() client.SendString("again"))
        Finally
            listener.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' The peer of ClsTcpClient's framed exchange for one connection: acknowledges start, units and end,
    ''' then sends back answer(the text sent) in one unit. Its frames are 1024 bytes, step code at 16.
    ''' </summary>
    Private Shared Sub ServeFramedTcp(listener As TcpListener, answer As Func(Of String, String))
        ' Serves exactly one connection, then closes it.
        Using s As Socket = listener.AcceptSocket()
            Dim frame(1023) As Byte
            Dim data As String = ""
            Dim answered As Boolean = False
            While s.Receive(frame) > 0
                ' The whole 1024-byte buffer is decoded, trailing zeros included. That is why the
                ' payload is trimmed and the buffer cleared.
                Dim received As String = Text.Encoding.UTF8.GetString(frame)
                ' Chars 16–17 hold the step code. The header is single-byte ASCII, so char offsets
                ' equal byte offsets.
                Select Case received.Substring(16, 2)
                    ' Code 05 starts a new exchange, so the collected text and the answered flag
                    ' reset. Login and each later text are therefore answered once each.
                    Case "05" : data = "" : answered = False : s.Send(TcpFrame("06", ""))
                    Case "02" : s.Send(TcpFrame("06", ""))
                    ' A 00 unit carries payload from offset 30. Units are joined until the end
                    ' code arrives.
                    Case "00" : data &= received.Substring(30).TrimEnd(ChrW(0)) : s.Send(TcpFrame("06", ""))
                    ' On the client's end code (04), the peer sends 05 to open its reply, unless
                    ' it has already answered.
                    Case "04" : If Not answered Then s.Send(TcpFrame("05", ""))
                    Case "06"
                        ' The first ack of the reply gets 02 plus the answer unit. Any later ack
                        ' gets the end code 04.
                        If answered Then
                            s.Send(TcpFrame("04", ""))
                        Else
                            answered = True
                            s.Send(TcpFrame("02", ""))
                            s.Send(TcpFrame("00", answer(data)))
                        End If
                End Select
                ' Clearing stops a shorter next frame from carrying old bytes in its tail.
                Array.Clear(frame, 0, frame.Length)
            End While
        End Using
    End Sub

    Private Shared Function TcpFrame(code As String, payload As String) As Byte()
        Dim frame(1023) As Byte
        ' "XX" padded with "0" to 16 chars, then the two-char code. Bytes 18–29 stay zero. "XX"
        ' matches the client's constructor argument.
        Text.Encoding.UTF8.GetBytes("XX".PadRight(16, "0"c) & code).CopyTo(frame, 0)
        ' The payload must fit in bytes 30–1023, or CopyTo throws.
        Text.Encoding.UTF8.GetBytes(payload).CopyTo(frame, 30)
        Return frame
    End Function

    <Fact>
    Public Sub ClsHttp_GetAndPostSendTheCallersUserAgentContentTypeAndHeaders()
        ' The listener needs a concrete port, so FreePort supplies one.
        Dim host As String = "127.0.0.1:" & FreePort()
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://" & host & "/")
        listener.Start()
        ' The server answers with what it received.
        Dim server = Threading.Tasks.Task.Run(
            Sub()
                ' Three requests, one for each call below.
                For i As Integer = 1 To 3
                    Dim c As HttpListenerContext = listener.GetContext()
                    ' The reply is method|user agent|content type|Authorization. A missing header
                    ' concatenates as empty.
                    Dim body As Byte() = Text.Encoding.UTF8.GetBytes(c.Request.HttpMethod & "|" & c.Request.UserAgent & "|" & c.Request.ContentType & "|" & c.Request.Headers("Authorization"))
                    c.Response.OutputStream.Write(body, 0, body.Length)
                    c.Response.Close()
                Next
            End Sub)
        Try
            ' As SysCGI's OSD calls it: one header collection for both requests.
            Dim headers As New WebHeaderCollection
            ' The header value is only echoed back and compared as it stands.
            headers.Add("Authorization", "Basic dXNlcjpwYXNz")
            Dim http As New ClsHttp
            Assert.Equal("GET|IPC_CGI|text/html|Basic dXNlcjpwYXNz", http.HttpGet("http://" & host & "/cgi-bin/param.cgi?action=list", "IPC_CGI", host, "text/html", headers))
            Assert.Equal("POST|IPC_CGI|text/html|Basic dXNlcjpwYXNz", http.HttpPost("http://" & host & "/cgi-bin/param.cgi?action=update", "IPC_CGI", host, "text/html", headers, "a=1"))
            ' Without a header collection, the request still goes out with its user agent and content type.
            Assert.Equal("GET|IPC_CGI|text/html|", http.HttpGet("http://" & host & "/cgi-bin/param.cgi?action=list", "IPC_CGI", host, "text/html", Nothing))
        Finally
            listener.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' The NMEA checksum is the XOR of every character between "$" and "*", written as two
    ''' uppercase hex digits.
    ''' </summary>
    Private Shared Function Checksum(body As String) As String
        Dim sum As Integer = 0
        For Each c As Char In body
            sum = sum Xor AscW(c)
        Next
        Return sum.ToString("X2")
    End Function

    ''' <summary>
    ''' The listener binds port 0 to get a free port, then releases it. The port is only known to be
    ''' free at that moment.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>
    ''' Polls every 50 ms for up to 10 s and returns quietly on timeout. The assertions that follow
    ''' then report the failure.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < until
            Threading.Thread.Sleep(50)
        End While
    End Sub

End Class

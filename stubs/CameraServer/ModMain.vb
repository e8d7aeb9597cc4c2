' Command line of the camera stand-in (see ClsCameraServer.vb, which says what it stands in for):
'   mono CameraServer.exe <loopback address> <port> <user> <password> [device file]
' It serves until the process is stopped.
Imports System.Threading

Module ModMain
    Sub Main(ByVal args As String())
        If args.Length < 4 Then
            Console.Error.WriteLine("usage: CameraServer.exe <loopback address> <port> <user> <password> [device.xml]")
            Environment.Exit(2)
        End If
        Using server As New ClsCameraServer(args(0), CInt(args(1)), args(2), args(3), If(args.Length > 4, args(4), Nothing))
            Console.WriteLine("Camera stand-in on http://{0}/ (ONVIF /onvif/device_service, CGI /cgi-bin/)", server.Host)
            Thread.Sleep(Timeout.Infinite)
        End Using
    End Sub
End Module

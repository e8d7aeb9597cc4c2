' Stand-in for Windows' service control program sc.exe (the Service Control Manager's command line),
' which NorneTia.ClsUtility.SCQueryState/SCStop/SCDelete run as "sc" and the driver installer
' stand-in (stubs/DriverInstaller) runs to register what it installs. It keeps the installed
' services in services.txt beside itself (one a line: name, type, state, binPath, display name,
' marked for deletion; tab-separated) and answers as sc does, in CRLF lines:
'   sc query <name>                       SERVICE_NAME / TYPE / STATE lines, or FAILED 1060
'   sc create <name> binPath= <path> [type= kernel|filesys|own|share] [DisplayName= <text>]
'   sc start <name> | sc stop <name> | sc delete <name>
' A service starts and stops at once (no pending states). Deleting a running service marks it, and
' it goes when it stops, as on Windows. The exit code is 0 or the Windows error number (mod 256 on Linux).
Imports System.IO
Imports System.Threading

Module ModSc
    Private Const ERROR_SERVICE_ALREADY_RUNNING As Integer = 1056, ERROR_SERVICE_DOES_NOT_EXIST As Integer = 1060,
        ERROR_SERVICE_NOT_ACTIVE As Integer = 1062, ERROR_SERVICE_MARKED_FOR_DELETE As Integer = 1072,
        ERROR_SERVICE_EXISTS As Integer = 1073, ERROR_INVALID_COMMAND_LINE As Integer = 1639
    Private Const STOPPED As Integer = 1, RUNNING As Integer = 4

    Private Class Service
        Public Name As String, Type As Integer, State As Integer, BinPath As String, DisplayName As String, Marked As Boolean
    End Class

    Function Main(ByVal args As String()) As Integer
        Console.Out.NewLine = vbCrLf
        If args.Length < 2 Then
            Console.WriteLine("USAGE:")
            Console.WriteLine("        sc <command> [service name] <option1> <option2>...")
            Console.WriteLine("        Commands: query, create, start, stop, delete")
            Return If(args.Length = 0, 0, ERROR_INVALID_COMMAND_LINE)
        End If
        Using file As FileStream = OpenState()
            Dim services As List(Of Service) = ReadState(file)
            Dim command As String = args(0).ToLowerInvariant()
            Dim svc As Service = services.Find(Function(s) String.Equals(s.Name, args(1), StringComparison.OrdinalIgnoreCase))
            Select Case command
                Case "query"
                    If svc Is Nothing Then Return Failed("EnumQueryServicesStatus:OpenService", ERROR_SERVICE_DOES_NOT_EXIST)
                    PrintStatus(svc)
                    Return 0
                Case "create"
                    If svc IsNot Nothing Then Return Failed("CreateService", ERROR_SERVICE_EXISTS)
                    svc = New Service With {.Name = args(1), .Type = &H10, .State = STOPPED, .BinPath = "", .DisplayName = args(1)}
                    For i As Integer = 2 To args.Length - 2 Step 2
                        Select Case args(i).ToLowerInvariant()
                            Case "binpath=" : svc.BinPath = args(i + 1)
                            Case "displayname=" : svc.DisplayName = args(i + 1)
                            Case "type="
                                Select Case args(i + 1).ToLowerInvariant()
                                    Case "kernel" : svc.Type = 1
                                    Case "filesys" : svc.Type = 2
                                    Case "share" : svc.Type = &H20
                                    Case Else : svc.Type = &H10
                                End Select
                        End Select
                    Next
                    If svc.BinPath = "" Then Return Failed("CreateService", ERROR_INVALID_COMMAND_LINE)
                    services.Add(svc)
                    Console.WriteLine("[SC] CreateService SUCCESS")
                Case "start"
                    If svc Is Nothing Then Return Failed("StartService: OpenService", ERROR_SERVICE_DOES_NOT_EXIST)
                    If svc.Marked Then Return Failed("StartService", ERROR_SERVICE_MARKED_FOR_DELETE)
                    If svc.State = RUNNING Then Return Failed("StartService", ERROR_SERVICE_ALREADY_RUNNING)
                    svc.State = RUNNING
                    PrintStatus(svc)
                Case "stop"
                    If svc Is Nothing Then Return Failed("OpenService", ERROR_SERVICE_DOES_NOT_EXIST)
                    If svc.State <> RUNNING Then Return Failed("ControlService", ERROR_SERVICE_NOT_ACTIVE)
                    svc.State = STOPPED
                    PrintStatus(svc)
                    If svc.Marked Then services.Remove(svc)
                Case "delete"
                    If svc Is Nothing Then Return Failed("OpenService", ERROR_SERVICE_DOES_NOT_EXIST)
                    If svc.Marked Then Return Failed("DeleteService", ERROR_SERVICE_MARKED_FOR_DELETE)
                    If svc.State = RUNNING Then svc.Marked = True Else services.Remove(svc)
                    Console.WriteLine("[SC] DeleteService SUCCESS")
                Case Else
                    Console.WriteLine("[SC] Unknown command: " & args(0))
                    Return ERROR_INVALID_COMMAND_LINE
            End Select
            WriteState(file, services)
            Return 0
        End Using
    End Function

    Private Function Failed(ByVal operation As String, ByVal code As Integer) As Integer
        Console.WriteLine("[SC] {0} FAILED {1}:", operation, code)
        Console.WriteLine()
        Console.WriteLine(New ComponentModel.Win32Exception(code).Message)
        Console.WriteLine()
        Return code
    End Function

    Private Sub PrintStatus(ByVal svc As Service)
        Dim typeName As String = If(svc.Type = 1, "KERNEL_DRIVER", If(svc.Type = 2, "FILE_SYSTEM_DRIVER", If(svc.Type = &H20, "WIN32_SHARE_PROCESS", "WIN32_OWN_PROCESS")))
        Console.WriteLine()
        Console.WriteLine("SERVICE_NAME: " & svc.Name)
        Console.WriteLine("        TYPE               : {0:X}  {1}", svc.Type, typeName)
        Console.WriteLine("        STATE              : {0}  {1}", svc.State, If(svc.State = RUNNING, "RUNNING", "STOPPED"))
        Console.WriteLine("        WIN32_EXIT_CODE    : 0  (0x0)")
        Console.WriteLine()
    End Sub

    ' The state file is held exclusively while one sc runs, so two installers running at once do
    ' not lose each other's services.
    Private Function OpenState() As FileStream
        Dim path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "services.txt")
        For attempt As Integer = 1 To 100
            Try
                Return New FileStream(path, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
            Catch ex As IOException When attempt < 100
                Thread.Sleep(50)
            End Try
        Next
        Return Nothing
    End Function

    Private Function ReadState(ByVal file As FileStream) As List(Of Service)
        Dim services As New List(Of Service)
        Dim reader As New StreamReader(file)
        Do
            Dim line As String = reader.ReadLine()
            If line Is Nothing Then Exit Do
            Dim f As String() = line.Split(vbTab(0))
            If f.Length < 6 Then Continue Do
            services.Add(New Service With {.Name = f(0), .Type = CInt(f(1)), .State = CInt(f(2)), .BinPath = f(3), .DisplayName = f(4), .Marked = f(5) = "1"})
        Loop
        Return services
    End Function

    Private Sub WriteState(ByVal file As FileStream, ByVal services As List(Of Service))
        file.SetLength(0)
        Dim writer As New StreamWriter(file)
        For Each s As Service In services
            writer.WriteLine(String.Join(vbTab, s.Name, s.Type, s.State, s.BinPath, s.DisplayName, If(s.Marked, "1", "0")))
        Next
        writer.Flush()
    End Sub
End Module

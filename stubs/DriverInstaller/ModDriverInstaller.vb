' Stand-in for the two driver installers that ModMain starts (elevated, "runas") beside the program:
'   SadpSDK\NpfDetectApp.exe     installs the NPF packet-capture driver, service "npf"
'   Setup\Installer.exe "0 a"    installs the GigE camera filter driver, service "MvGigeLWF"
' The build copies this one program under both names; its own file name says which driver it
' installs (its arguments are not read). There is no driver to load: it registers the driver as a
' kernel service and starts it through "sc" (the sc stand-in on PATH, stubs/Sc), as an installer
' does through the Service Control Manager, so the program's next SCQueryState finds it running.
' A driver that sc already knows is only started if stopped. Exit code 0, or sc's failing code.
Module ModDriverInstaller
    Function Main() As Integer
        ' Under Mono the path may hold the backslashes the program started it with.
        Dim path As String = Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c)
        Dim folder As String = IO.Path.GetDirectoryName(path)
        Dim service As String, driverFile As String
        Select Case IO.Path.GetFileNameWithoutExtension(path).ToLowerInvariant()
            Case "npfdetectapp" : service = "npf" : driverFile = "npf.sys"
            Case "installer" : service = "MvGigeLWF" : driverFile = "MvGigeLWF.sys"
            Case Else
                Console.WriteLine("Unknown installer: " & IO.Path.GetFileName(path))
                Return 1
        End Select
        Dim status As String = ""
        If Sc(status, "query", service) <> 0 Then
            Dim code As Integer = Sc(status, "create", service, "binPath=", IO.Path.Combine(folder, driverFile), "type=", "kernel")
            If code <> 0 Then Return code
        ElseIf status.Contains(" RUNNING") Then
            Return 0
        End If
        Return Sc(status, "start", service)
    End Function

    Private Function Sc(ByRef output As String, ParamArray args As String()) As Integer
        Dim psi As New ProcessStartInfo("sc", String.Join(" ", Array.ConvertAll(args, Function(a) """" & a & """")))
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p As Process = Process.Start(psi)
            output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module

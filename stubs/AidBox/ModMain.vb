' Command line of the aid box stand-in (see ClsAidBox.vb, which says what it stands in for):
'   mono AidBox.exe [aidboxes.cfg]
' It serves the boxes of the file on its loopback address until the process is stopped.
Imports System.Threading

Module ModMain
    Sub Main(ByVal args As String())
        Dim path As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "aidboxes.cfg"))
        Using server As ClsAidBoxServer = ClsAidBoxServer.FromFile(path)
            For Each box As ClsAidBox In server.Boxes
                Console.WriteLine("Aid box {0} at {1}", box.MAC, box.IP)
            Next
            Thread.Sleep(Timeout.Infinite)
        End Using
    End Sub
End Module

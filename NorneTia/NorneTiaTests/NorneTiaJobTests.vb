Imports System.IO
Imports NorneTia
Imports Xunit

Public Class NorneTiaJobTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own unique temporary
    ''' folder.
    ''' </summary>
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "NorneTiaTests_" & Guid.NewGuid().ToString("N"))

    <Fact>
    Public Sub ClsLog_WritesQueuedLinesToItsFile()
        Dim log As New ClsLog
        ' The log file is this folder plus the name with ".log", as the path below expects.
        log.Init(m_Dir, "app")
        log.WriteLog("first")
        log.WriteLog("second")
        Dim file As String = Path.Combine(m_Dir, "app.log")
        Dim waited As Integer = 0
        ' The lines are written after WriteLog returns. The loop polls every 50 ms, up to 5 s,
        ' until the log is idle and its file exists.
        While (log.IsBusy OrElse Not IO.File.Exists(file)) AndAlso waited < 5000
            Threading.Thread.Sleep(50)
            waited += 50
        End While
        ' A plain read could fail while the log still holds the file open for writing.
        Dim text As String = ReadShared(file)
        Assert.Contains("first", text)
        Assert.Contains("second", text)
    End Sub

    <Fact>
    Public Sub ClsGZip_ArchivesAFolderAndRestoresIt()
        Dim src As String = Path.Combine(m_Dir, "src")
        WriteToFile(Path.Combine(src, "dt_config.json"), "{""a"":1}")
        WriteToFile(Path.Combine(src, "sub", "dt_points.json"), "[]")
        Dim archive As String = Path.Combine(m_Dir, "config.bak")
        ClsGZip.Compress(src, archive)
        ' An archive that exists is replaced, not appended to.
        ClsGZip.Compress(src, archive)
        Dim dest As String = Path.Combine(m_Dir, "dest")
        ' The destination folder is made before restoring.
        CreateDirectory(dest)
        ClsGZip.DeCompress(archive, dest)
        Assert.Equal("{""a"":1}", ReadFromFile(Path.Combine(dest, "dt_config.json")))
        Assert.Equal("[]", ReadFromFile(Path.Combine(dest, "sub", "dt_points.json")))
        ' DeleteDirectory removes the folder and everything under it, then returns True.
        Assert.True(DeleteDirectory(dest))
        Assert.False(ExistsDirectory(dest))
    End Sub

    <Fact>
    Public Sub ClsXML_CreatesAltersAndLoadsAFile()
        Dim xml As New ClsXML(m_Dir)
        Dim file As String = Path.Combine(m_Dir, "cfg.xml")
        Assert.True(xml.SaveXML(file, "<cfg><item><name>a</name><port>1</port></item></cfg>"))
        ' Field names and new values are parallel arrays, here one port set to 8000 under cfg.
        xml.AlterXML(file, "cfg", {"port"}, {"8000"})
        Dim text As String = xml.LoadXML(file)
        Assert.Contains("<port>8000</port>", text)
        Assert.Contains("<name>a</name>", text)
        ' A file that does not exist loads as Nothing.
        Assert.Null(xml.LoadXML(Path.Combine(m_Dir, "missing.xml")))
    End Sub

    Private Shared Function ReadShared(file As String) As String
        ' FileShare.ReadWrite lets this read go on while another handle still has the file open
        ' for writing.
        Using s As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using r As New StreamReader(s)
                Return r.ReadToEnd()
            End Using
        End Using
    End Function

End Class

Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Packs a folder into one compressed file and restores it.
''' </summary>
Public Class ClsGZip

    Public Shared Sub Compress(srcFolder As String, archiveFile As String)
        ' ZipFile.CreateFromDirectory throws if the target exists, so an old archive is deleted
        ' first.
        If File.Exists(archiveFile) Then File.Delete(archiveFile)
        ZipFile.CreateFromDirectory(srcFolder, archiveFile)
    End Sub

    Public Shared Sub DeCompress(archiveFile As String, destFolder As String)
        Using archive As ZipArchive = ZipFile.OpenRead(archiveFile)
            For Each entry As ZipArchiveEntry In archive.Entries
                Dim target As String = Path.Combine(destFolder, entry.FullName)
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                ' An entry with an empty Name is a folder, so only its directory is created. Files
                ' overwrite what is there.
                If entry.Name <> "" Then entry.ExtractToFile(target, True)
            Next
        End Using
    End Sub

End Class

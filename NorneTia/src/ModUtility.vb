Imports System.IO
Imports System.Xml

''' <summary>
''' File, folder, disk and XML helpers shared by every part.
''' </summary>
Public Module ModUtility

    Public Function ExistsDirectory(path As String) As Boolean
        Return Directory.Exists(path)
    End Function

    Public Function CreateDirectory(path As String) As Boolean
        Try
            Directory.CreateDirectory(path)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ExistsFile(path As String) As Boolean
        Return File.Exists(path)
    End Function

    Public Function DeleteFile(path As String) As Boolean
        Try
            If File.Exists(path) Then File.Delete(path)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DeleteDirectory(path As String) As Boolean
        Try
            If Directory.Exists(path) Then Directory.Delete(path, True)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ReadFromFile(path As String) As String
        Return File.ReadAllText(path, Text.Encoding.UTF8)
    End Function

    Public Sub WriteToFile(path As String, text As String)
        Dim folder As String = IO.Path.GetDirectoryName(path)
        If Not String.IsNullOrEmpty(folder) Then CreateDirectory(folder)
        File.WriteAllText(path, text, New Text.UTF8Encoding(False))
    End Sub

    ''' <summary>Size in bytes of the drive that holds <paramref name="drive"/> ("D:", "C:\", "/").</summary>
    Public Function GetTotalDiskSize(drive As String) As Long
        Return GetDrive(drive).TotalSize
    End Function

    Public Function GetFreeDiskSize(drive As String) As Long
        Return GetDrive(drive).AvailableFreeSpace
    End Function

    Public Function GetUsedDiskSpace(drive As String) As Long
        Dim info As DriveInfo = GetDrive(drive)
        Return info.TotalSize - info.AvailableFreeSpace
    End Function

    Private Function GetDrive(drive As String) As DriveInfo
        Dim full As String = Path.GetFullPath(If(drive.EndsWith(":"), drive & "\", drive))
        ' The drive whose root is the longest prefix of the path holds it.
        Dim best As DriveInfo = Nothing
        For Each info As DriveInfo In DriveInfo.GetDrives()
            If full.StartsWith(info.Name, StringComparison.OrdinalIgnoreCase) AndAlso
               (best Is Nothing OrElse info.Name.Length > best.Name.Length) Then best = info
        Next
        Return If(best, New DriveInfo(full))
    End Function

    ''' <summary>Size as text with its unit ("1.50GB").</summary>
    Public Function StrFormatByteSize64(size As Long) As String
        Return ClsUtility.FormatBytes(size)
    End Function

    ''' <summary>
    ''' Inner text of the first element named <paramref name="name"/> among the nodes, searched
    ''' depth-first through their descendants unless <paramref name="topLevelOnly"/>; "" when absent.
    ''' </summary>
    Public Function GetNodeText(nodes As XmlNodeList, name As String, topLevelOnly As Boolean) As String
        For Each node As XmlNode In nodes
            If node.NodeType = XmlNodeType.Element AndAlso node.LocalName = name Then Return node.InnerText
            If Not topLevelOnly AndAlso node.HasChildNodes Then
                Dim text As String = GetNodeText(node.ChildNodes, name, False)
                If text <> "" Then Return text
            End If
        Next
        Return ""
    End Function

End Module

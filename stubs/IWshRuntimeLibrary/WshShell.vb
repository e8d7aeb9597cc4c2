' Stand-in for the Windows Script Host shell object (IWshRuntimeLibrary.WshShell, wshom.ocx) and its
' shortcuts (IWshShortcut), which CtlMonitor.InitDrivers uses to put a link to each recording disk's
' folder into the video folder. Only the members it calls. Linux has no .lnk files: Save writes, at
' the path given (the ".lnk" name kept), a freedesktop link entry (Type=Link) that names the target,
' description, icon and working folder.
Public Interface IWshShortcut
    Property TargetPath As String
    Property Description As String
    Property IconLocation As String
    Property WorkingDirectory As String
    Sub Save()
End Interface

Public Class WshShell
    Public Function CreateShortcut(ByVal PathLink As String) As Object
        Return New WshShortcut(PathLink)
    End Function
End Class

Friend Class WshShortcut
    Implements IWshShortcut

    Private ReadOnly m_Path As String

    Public Sub New(ByVal pathLink As String)
        m_Path = pathLink
    End Sub

    Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
    Public Property Description As String = "" Implements IWshShortcut.Description
    Public Property IconLocation As String = "" Implements IWshShortcut.IconLocation
    Public Property WorkingDirectory As String = "" Implements IWshShortcut.WorkingDirectory

    Public Sub Save() Implements IWshShortcut.Save
        Dim name As String = m_Path.Substring(m_Path.LastIndexOfAny({"\"c, "/"c}) + 1)
        If name.EndsWith(".lnk", StringComparison.OrdinalIgnoreCase) Then name = name.Substring(0, name.Length - 4)
        IO.File.WriteAllLines(m_Path, {"[Desktop Entry]", "Type=Link", "Name=" & name, "Comment=" & Description,
                                       "URL=" & TargetPath, "Icon=" & IconLocation, "Path=" & WorkingDirectory})
    End Sub
End Class

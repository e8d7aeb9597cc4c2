' Stand-in for the Windows Firewall's COM objects HNetCfg.FwMgr and HNetCfg.FwAuthorizedApplication
' (hnetcfg.dll, reached through the NetFwTypeLib interop), which CtlSADPList.AllowToPassFW creates
' with CreateObject to let the program through the firewall. Only the members it calls:
' LocalPolicy.CurrentProfile.AuthorizedApplications (enumerate, Add) and an application's Name,
' ProcessImageFileName and Enabled. The list of authorized applications is kept in firewall.txt
' beside this assembly (one a line: image file, name, enabled 1/0; tab-separated). Add replaces an
' entry for the same image file (compared ignoring case), as the firewall keys them by path.
Imports System.IO
Imports System.Runtime.InteropServices

Public Interface INetFwMgr
    ReadOnly Property LocalPolicy As INetFwPolicy
End Interface

Public Interface INetFwPolicy
    ReadOnly Property CurrentProfile As INetFwProfile
End Interface

Public Interface INetFwProfile
    ReadOnly Property AuthorizedApplications As INetFwAuthorizedApplications
End Interface

Public Interface INetFwAuthorizedApplications
    Inherits IEnumerable
    Sub Add(ByVal app As INetFwAuthorizedApplication)
End Interface

Public Interface INetFwAuthorizedApplication
    Property Name As String
    Property ProcessImageFileName As String
    Property Enabled As Boolean
End Interface

<ProgId("HNetCfg.FwMgr")>
Public Class NetFwMgr
    Implements INetFwMgr, INetFwPolicy, INetFwProfile

    Public ReadOnly Property LocalPolicy As INetFwPolicy Implements INetFwMgr.LocalPolicy
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property CurrentProfile As INetFwProfile Implements INetFwPolicy.CurrentProfile
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property AuthorizedApplications As INetFwAuthorizedApplications Implements INetFwProfile.AuthorizedApplications
        Get
            Return New AuthorizedApplications()
        End Get
    End Property
End Class

<ProgId("HNetCfg.FwAuthorizedApplication")>
Public Class NetFwAuthorizedApplication
    Implements INetFwAuthorizedApplication

    Public Property Name As String = "" Implements INetFwAuthorizedApplication.Name
    Public Property ProcessImageFileName As String = "" Implements INetFwAuthorizedApplication.ProcessImageFileName
    Public Property Enabled As Boolean = True Implements INetFwAuthorizedApplication.Enabled
End Class

Friend Class AuthorizedApplications
    Implements INetFwAuthorizedApplications

    Private Shared ReadOnly StatePath As String = Path.Combine(Path.GetDirectoryName(GetType(NetFwMgr).Assembly.Location), "firewall.txt")

    Private Shared Function Load() As List(Of INetFwAuthorizedApplication)
        Dim apps As New List(Of INetFwAuthorizedApplication)
        If File.Exists(StatePath) Then
            For Each line As String In File.ReadAllLines(StatePath)
                Dim f As String() = line.Split(vbTab(0))
                If f.Length = 3 Then apps.Add(New NetFwAuthorizedApplication With {.ProcessImageFileName = f(0), .Name = f(1), .Enabled = f(2) = "1"})
            Next
        End If
        Return apps
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Load().GetEnumerator()
    End Function

    Public Sub Add(ByVal app As INetFwAuthorizedApplication) Implements INetFwAuthorizedApplications.Add
        If String.IsNullOrEmpty(app.ProcessImageFileName) Then Throw New ArgumentException("ProcessImageFileName is empty", NameOf(app))
        Dim apps As List(Of INetFwAuthorizedApplication) = Load()
        apps.RemoveAll(Function(a) String.Equals(a.ProcessImageFileName, app.ProcessImageFileName, StringComparison.OrdinalIgnoreCase))
        apps.Add(app)
        File.WriteAllLines(StatePath, apps.ConvertAll(Function(a) String.Join(vbTab, a.ProcessImageFileName, a.Name, If(a.Enabled, "1", "0"))))
    End Sub
End Class

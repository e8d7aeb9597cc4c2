Imports Xunit

' WinForms and the program's shared holders (G_Config, G_Users, the licences): one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>A licence that grants every key: for these tests only.</summary>
Friend Class GrantingLicense
    Inherits GSLicense.ClsLicense
    Public Sub New()
        MyBase.New("")
    End Sub
    Public Overrides ReadOnly Property IsAuthorization(key As String) As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>Puts a granting licence into every holder, or the stand-in's refusing one back.</summary>
    Public Shared Sub Grant(granted As Boolean)
        Dim license As GSLicense.ClsLicense = If(granted, New GrantingLicense, New GSLicense.ClsLicense(""))
        MireRen.ModAppCtl.G_License = license
        GSXml.ModXml.G_License = license
        NorsaLia.ModNetwork.G_License = license
        SysAid.ModAid.G_License = license
    End Sub
End Class

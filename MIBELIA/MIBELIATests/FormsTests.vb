Imports System.Reflection
Imports Xunit
Imports MIBELIA

''' <summary>Every form and control of the program constructs: its designer code, resources and texts.</summary>
Public Class FormsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder, released in Dispose.
    ''' </summary>
    Private ReadOnly m_Dir As String = StartedGlobals.Make()

    Public Sub New()
        ' The globals Main sets before the main window is built.
        G_License = New GSLicense.ClsLicense("")
        ' Each test starts with new collections in every holder listed here.
        G_Users = New ClsDBUsers()
        G_Presets = New ClsDBPresets()
        G_OSDs = New ClsDBOSDs()
        G_Points = New ClsDBPoints()
        G_Devices = New ClsDBDevices()
        G_Aids = New ClsDBAids()
        G_Plans = New ClsPlans()
        G_ICamFeatures = New ClsDBICamFeatures()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Putting refusing licences back keeps a granted licence from carrying over into the next
        ' test.
        GrantingLicense.Grant(False)
        StartedGlobals.Drop(m_Dir)
    End Sub

    <Fact>
    Public Sub EveryFormAndControlConstructs()
        ' All licence checks pass, so construction does not stop at one.
        GrantingLicense.Grant(True)
        Dim failures As New List(Of String)
        ' Only concrete forms and controls with a public parameterless constructor are kept, since
        ' Activator.CreateInstance needs one.
        Dim types = GetType(FrmMain).Assembly.GetTypes().Where(Function(x) Not x.IsAbstract AndAlso (GetType(Form).IsAssignableFrom(x) OrElse GetType(UserControl).IsAssignableFrom(x)) AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing).ToList()
        ' These two checks catch a filter that selects nothing.
        Assert.Contains(GetType(FrmMain), types)
        Assert.Contains(GetType(CtlConfig), types)
        For Each t In types
            Try
                ' Each instance is disposed at once, so its window handles are freed before the
                ' next is built.
                CType(Activator.CreateInstance(t), IDisposable).Dispose()
            Catch ex As TargetInvocationException
                ' Activator wraps a constructor's exception in TargetInvocationException, so
                ' InnerException holds the real error; failures are gathered so one run reports
                ' every type.
                failures.Add(t.Name & ": " & ex.InnerException.ToString())
            End Try
        Next
        Assert.True(failures.Count = 0, String.Join(vbLf, failures))
    End Sub

    <Fact>
    Public Sub TheMainWindowRefusesWithoutTheLicence()
        GrantingLicense.Grant(False)
        ' Record.Exception returns what the constructor threw, and its text must contain the
        ' refusal.
        Dim ex = Record.Exception(Function() New FrmMain())
        Assert.Contains("Unauthorized!", ex.ToString())
    End Sub

End Class

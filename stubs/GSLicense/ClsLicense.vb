' Stand-in for the maker's licence library (GSLicense), which cannot be had here.
' Its checks always refuse: IsAuthorization answers False for every key, and no key, setting
' or file changes that. Product details come plainly from the entry assembly's attributes
' and are empty where there are none; the languages are those the program ships in lang.db.
Imports System.Reflection

Public Class ClsLicense

    Private ReadOnly m_Key As String

    Public Sub New(key As String)
        m_Key = key
    End Sub

    Public Overridable ReadOnly Property IsAuthorization(key As String) As Boolean
        Get
            Return False
        End Get
    End Property

    Private Shared Function GetAttribute(Of T As Attribute)() As T
        Dim asm As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
        Return CType(Attribute.GetCustomAttribute(asm, GetType(T)), T)
    End Function

    Public ReadOnly Property ProductName As String
        Get
            Dim attr = GetAttribute(Of AssemblyProductAttribute)()
            Return If(attr Is Nothing, "", attr.Product)
        End Get
    End Property

    Public ReadOnly Property CompanyName(langId As Integer) As String
        Get
            Dim attr = GetAttribute(Of AssemblyCompanyAttribute)()
            Return If(attr Is Nothing, "", attr.Company)
        End Get
    End Property

    Public ReadOnly Property Copyright(langId As Integer) As String
        Get
            Dim attr = GetAttribute(Of AssemblyCopyrightAttribute)()
            Return If(attr Is Nothing, "", attr.Copyright)
        End Get
    End Property

    ' No assembly attribute holds these: they stay empty.
    Public ReadOnly Property HomePage(langId As Integer) As String
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property Phone As String = ""
    Public ReadOnly Property Email As String = ""

    Public ReadOnly Property PhoneVisible As Boolean
        Get
            Return Phone <> ""
        End Get
    End Property

    Public ReadOnly Property EmailVisible As Boolean
        Get
            Return Email <> ""
        End Get
    End Property

    Public ReadOnly Property HomePageVisible As Boolean
        Get
            Return HomePage(0) <> ""
        End Get
    End Property

    Public ReadOnly Property ProductLogo As System.Drawing.Image = Nothing

    ' The languages the program ships: those in lang.db beside it (Data\lang.db), none without it.
    Public ReadOnly Property LangList As List(Of Integer)
        Get
            Dim langDb As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "lang.db")
            If Not IO.File.Exists(langDb) Then Return New List(Of Integer)
            Return New GSLang.ClsLangWorker(langDb).GetLangs().Select(Function(l) l.LangID).ToList()
        End Get
    End Property

End Class

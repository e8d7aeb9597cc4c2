' Stand-in for the maker's language library (GSLang): one unit in lang.db's tree of texts.
' A unit that lang.db lacks still answers: its children are units too (so a chain of GetUnit
' never ends in Nothing), and its text is the caller's default, or else the unit's own name.
Public Class ClsLangUnit

    Private ReadOnly m_Worker As ClsLangWorker
    Private ReadOnly m_Path As String
    Private ReadOnly m_Exists As Boolean

    Friend Sub New(worker As ClsLangWorker, unitPath As String, exists As Boolean)
        m_Worker = worker
        m_Path = unitPath
        m_Exists = exists
    End Sub

    Public ReadOnly Property UnitName As String
        Get
            Dim p As Integer = m_Path.LastIndexOf(ClsLangWorker.PATH_SEP, StringComparison.Ordinal)
            Return If(p < 0, m_Path, m_Path.Substring(p + 1))
        End Get
    End Property

    Public Function GetUnit(name As String) As ClsLangUnit
        Return m_Worker.MakeUnit(m_Path, name)
    End Function

    ' Numbered units (presets, error codes, stream types) are named by the number's digits.
    Public Function GetUnit(number As Long) As ClsLangUnit
        Return m_Worker.MakeUnit(m_Path, number.ToString(Globalization.CultureInfo.InvariantCulture))
    End Function

    Public Function GetUnits() As List(Of ClsLangUnit)
        Dim list As New List(Of ClsLangUnit)
        For Each childPath In m_Worker.ChildPaths(m_Path)
            list.Add(New ClsLangUnit(m_Worker, childPath, True))
        Next
        Return list
    End Function

    Public Function ContainsUnitName(name As String) As Boolean
        Return m_Exists AndAlso m_Worker.HasUnit(m_Path & ClsLangWorker.PATH_SEP & name)
    End Function

    Public Function GetText() As String
        Return GetText(UnitName)
    End Function

    Public Function GetText(defaultText As String) As String
        Return If(m_Worker.FindText(m_Path), defaultText)
    End Function

End Class

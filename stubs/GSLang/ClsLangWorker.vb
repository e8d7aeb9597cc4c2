' Stand-in for the maker's language library (GSLang), which cannot be had here.
' Reads lang.db (SQLite) whole when made:
'   langs(lang_id INTEGER PRIMARY KEY, lang_desc TEXT)
'   texts(lang_id INTEGER, unit_path TEXT, text TEXT, PRIMARY KEY(lang_id, unit_path))
' unit_path is the chain of unit names joined by "/" (e.g. "controls/CtlAbout/LblVersionText").
' Names are compared without regard to case. A text missing in the current language is taken
' from the first language (lowest lang_id, English); a unit missing from lang.db still answers
' (see ClsLangUnit.GetText).
Imports Mono.Data.Sqlite

Public Class ClsLangWorker

    Friend Const PATH_SEP As String = "/"

    Private ReadOnly m_Langs As New List(Of ClsLang)
    ' lang_id -> (unit path -> text)
    Private ReadOnly m_Texts As New Dictionary(Of Integer, Dictionary(Of String, String))
    ' unit path -> the path as lang.db spells it (every path and every prefix of one)
    Private ReadOnly m_Units As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ' unit path -> child paths, in lang.db's order
    Private ReadOnly m_Children As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

    Public Property CurrentLangID As Integer

    Public Sub New(path As String)
        If IO.Path.DirectorySeparatorChar <> "\"c Then path = path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("lang.db not found", path)
        Using conn As New SqliteConnection("Data Source=" & path & ";Version=3;Read Only=True")
            conn.Open()
            Using cmd As New SqliteCommand("SELECT lang_id, lang_desc FROM langs ORDER BY lang_id", conn)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        m_Langs.Add(New ClsLang With {.LangID = CInt(rd.GetInt64(0)), .LangDesc = If(rd.IsDBNull(1), "", rd.GetString(1))})
                    End While
                End Using
            End Using
            Using cmd As New SqliteCommand("SELECT lang_id, unit_path, text FROM texts ORDER BY rowid", conn)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        Dim langId As Integer = CInt(rd.GetInt64(0))
                        Dim unitPath As String = rd.GetString(1)
                        AddUnit(unitPath)
                        If Not m_Texts.ContainsKey(langId) Then m_Texts(langId) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        m_Texts(langId)(unitPath) = If(rd.IsDBNull(2), "", rd.GetString(2))
                    End While
                End Using
            End Using
        End Using
        If m_Langs.Count > 0 Then CurrentLangID = m_Langs(0).LangID
    End Sub

    ' Registers a path and all its prefixes, keeping the order in which children first appear.
    Private Sub AddUnit(unitPath As String)
        If m_Units.ContainsKey(unitPath) Then Return
        m_Units(unitPath) = unitPath
        Dim p As Integer = unitPath.LastIndexOf(PATH_SEP, StringComparison.Ordinal)
        Dim parent As String = If(p < 0, "", unitPath.Substring(0, p))
        If p >= 0 Then AddUnit(parent)
        If Not m_Children.ContainsKey(parent) Then m_Children(parent) = New List(Of String)
        m_Children(parent).Add(unitPath)
    End Sub

    Public Function GetUnit(name As String) As ClsLangUnit
        Return MakeUnit("", name)
    End Function

    Public Function GetLangs() As List(Of ClsLang)
        Return New List(Of ClsLang)(m_Langs)
    End Function

    Friend Function MakeUnit(parentPath As String, name As String) As ClsLangUnit
        If name Is Nothing Then name = ""
        Dim unitPath As String = If(parentPath = "", name, parentPath & PATH_SEP & name)
        Dim known As String = Nothing
        If m_Units.TryGetValue(unitPath, known) Then unitPath = known
        Return New ClsLangUnit(Me, unitPath, known IsNot Nothing)
    End Function

    Friend Function HasUnit(unitPath As String) As Boolean
        Return m_Units.ContainsKey(unitPath)
    End Function

    Friend Function ChildPaths(unitPath As String) As List(Of String)
        Dim list As List(Of String) = Nothing
        If m_Children.TryGetValue(unitPath, list) Then Return list
        Return New List(Of String)
    End Function

    ' The text in the current language, else in the first language, else Nothing.
    Friend Function FindText(unitPath As String) As String
        Dim texts As Dictionary(Of String, String) = Nothing
        Dim text As String = Nothing
        If m_Texts.TryGetValue(CurrentLangID, texts) AndAlso texts.TryGetValue(unitPath, text) Then Return text
        If m_Langs.Count > 0 AndAlso m_Texts.TryGetValue(m_Langs(0).LangID, texts) AndAlso texts.TryGetValue(unitPath, text) Then Return text
        Return Nothing
    End Function

End Class

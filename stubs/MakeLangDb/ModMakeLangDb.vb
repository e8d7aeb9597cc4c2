' Build tool (not part of the program): turns the language texts, kept as a tab-separated text
' file, into lang.db, the SQLite file that GSLang.ClsLangWorker reads.
'   MakeLangDb <texts.tsv> <lang.db>
' texts.tsv: lines starting with "#" and blank lines are skipped. The first other line names
' the languages: "unit_path<TAB><id>:<description><TAB>...". Every further line is
' "<unit path><TAB><text in language 1><TAB>...", the unit path being the unit names joined by
' "/". An empty cell writes no text (GSLang then falls back to the first language); a cell
' holding just \e writes an empty text. In a text, \n is a line break, \t a tab and \\ a
' backslash.
Imports Mono.Data.Sqlite

Module ModMakeLangDb

    Function Main(args As String()) As Integer
        If args.Length <> 2 Then
            Console.Error.WriteLine("usage: MakeLangDb <texts.tsv> <lang.db>")
            Return 2
        End If
        Dim lines As String() = IO.File.ReadAllLines(args(0), Text.Encoding.UTF8)
        Dim langIds As New List(Of Integer)
        Dim tmp As String = args(1) & ".tmp"
        If IO.File.Exists(tmp) Then IO.File.Delete(tmp)
        SqliteConnection.CreateFile(tmp)
        Using conn As New SqliteConnection("Data Source=" & tmp & ";Version=3")
            conn.Open()
            Using cmd As New SqliteCommand("CREATE TABLE langs (lang_id INTEGER NOT NULL PRIMARY KEY, lang_desc TEXT NOT NULL);" &
                                           "CREATE TABLE texts (lang_id INTEGER NOT NULL, unit_path TEXT NOT NULL COLLATE NOCASE, text TEXT NOT NULL, PRIMARY KEY (lang_id, unit_path));", conn)
                cmd.ExecuteNonQuery()
            End Using
            Using tr = conn.BeginTransaction()
                For n As Integer = 0 To lines.Length - 1
                    Dim line As String = lines(n).TrimEnd(ChrW(13))
                    If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
                    Dim cells As String() = line.Split(ControlChars.Tab)
                    If langIds.Count = 0 Then
                        For i As Integer = 1 To cells.Length - 1
                            Dim p As Integer = cells(i).IndexOf(":"c)
                            langIds.Add(CInt(cells(i).Substring(0, p)))
                            Insert(conn, tr, "INSERT INTO langs (lang_id, lang_desc) VALUES (@a, @b)", langIds(i - 1), cells(i).Substring(p + 1))
                        Next
                        Continue For
                    End If
                    If cells.Length > langIds.Count + 1 Then Throw New FormatException($"{args(0)} line {n + 1}: more cells than languages")
                    For i As Integer = 1 To cells.Length - 1
                        If cells(i) = "" Then Continue For
                        Insert(conn, tr, "INSERT INTO texts (lang_id, unit_path, text) VALUES (@a, @b, @c)", langIds(i - 1), cells(0).Trim(), Unescape(cells(i)))
                    Next
                Next
                tr.Commit()
            End Using
        End Using
        If IO.File.Exists(args(1)) Then IO.File.Delete(args(1))
        IO.File.Move(tmp, args(1))
        Return 0
    End Function

    Private Sub Insert(conn As SqliteConnection, tr As SqliteTransaction, sql As String, ParamArray values As Object())
        Using cmd As New SqliteCommand(sql, conn, tr)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@" & ChrW(AscW("a"c) + i), values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Unescape(s As String) As String
        Dim sb As New Text.StringBuilder
        Dim i As Integer = 0
        While i < s.Length
            If s(i) = "\"c AndAlso i + 1 < s.Length Then
                Select Case s(i + 1)
                    Case "n"c : sb.Append(vbCrLf) : i += 2 : Continue While
                    Case "t"c : sb.Append(vbTab) : i += 2 : Continue While
                    Case "\"c : sb.Append("\"c) : i += 2 : Continue While
                    Case "e"c : i += 2 : Continue While
                End Select
            End If
            sb.Append(s(i))
            i += 1
        End While
        Return sb.ToString()
    End Function

End Module

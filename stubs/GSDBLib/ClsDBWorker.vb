' Stand-in for the maker's database library (GSDBLib), which cannot be had here.
' A plain SQLite worker on Mono.Data.Sqlite over one database file (data.db). Statements it
' builds itself take every value as a parameter; table and column names come from the
' DataTable and are quoted. Row methods answer False on a database error; table methods throw.
Imports Mono.Data.Sqlite

Public Class ClsDBWorker

    Private m_Conn As SqliteConnection
    Private ReadOnly m_Lock As New Object

    Public Sub New()
    End Sub

    Public Sub New(path As String)
        ConnectionDB(path)
    End Sub

    ' The program passes Windows paths ("...\Data\data.db"); the native library needs this
    ' system's separator.
    Private Shared Function LocalPath(path As String) As String
        If IO.Path.DirectorySeparatorChar <> "\"c Then Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        Return path
    End Function

    Private Shared Function Quote(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    ' Makes an empty database file (and its folder).
    Public Sub CreateDB(path As String)
        path = LocalPath(path)
        Dim dir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
        If Not IO.Directory.Exists(dir) Then IO.Directory.CreateDirectory(dir)
        SqliteConnection.CreateFile(path)
    End Sub

    Public Sub ConnectionDB(path As String)
        SyncLock m_Lock
            CloseDB()
            m_Conn = New SqliteConnection("Data Source=" & LocalPath(path) & ";Version=3")
            m_Conn.Open()
        End SyncLock
    End Sub

    Public Sub CloseDB()
        SyncLock m_Lock
            If m_Conn IsNot Nothing Then
                m_Conn.Close()
                m_Conn.Dispose()
                m_Conn = Nothing
            End If
        End SyncLock
    End Sub

    ' Runs a whole script (one or more statements).
    Public Function ExecuteNonQuery(sql As String) As Integer
        SyncLock m_Lock
            Using cmd As New SqliteCommand(sql, m_Conn)
                Return cmd.ExecuteNonQuery()
            End Using
        End SyncLock
    End Function

    ' Tables(0) holds the result, with its columns also when no row matches.
    Public Function GetDataSet(sql As String) As DataSet
        SyncLock m_Lock
            Dim ds As New DataSet
            Using da As New SqliteDataAdapter(sql, m_Conn)
                da.Fill(ds)
            End Using
            Return ds
        End SyncLock
    End Function

    Public Sub TruncateTable(tableName As String)
        ExecuteNonQuery("DELETE FROM " & Quote(tableName))
    End Sub

    ' Inserts every row of dt (but deleted ones) into the table named dt.TableName.
    Public Sub InsertTable(dt As DataTable)
        SyncLock m_Lock
            Using tr = m_Conn.BeginTransaction()
                For Each dr As DataRow In dt.Rows
                    If dr.RowState <> DataRowState.Deleted Then RunInsert(dr, tr)
                Next
                tr.Commit()
            End Using
        End SyncLock
    End Sub

    ' Applies dt's deleted, changed and added rows to the table named dt.TableName, matching
    ' rows by dt.PrimaryKey (by every column where it has none), then accepts the changes.
    Public Sub UpdateTable(dt As DataTable)
        SyncLock m_Lock
            Using tr = m_Conn.BeginTransaction()
                For Each state In {DataRowState.Deleted, DataRowState.Modified, DataRowState.Added}
                    For Each dr As DataRow In dt.Rows
                        If dr.RowState <> state Then Continue For
                        Select Case state
                            Case DataRowState.Deleted : RunDelete(dr, tr)
                            Case DataRowState.Modified : RunUpdate(dr, tr)
                            Case DataRowState.Added : RunInsert(dr, tr)
                        End Select
                    Next
                Next
                tr.Commit()
            End Using
            dt.AcceptChanges()
        End SyncLock
    End Sub

    ' The row may be detached or belong to another table of the same name and columns.
    Public Function InsertRow(dr As DataRow) As Boolean
        Return RunRow(dr, AddressOf RunInsert)
    End Function

    Public Function UpdateRow(dr As DataRow) As Boolean
        Return RunRow(dr, AddressOf RunUpdate)
    End Function

    Public Function DeleteRow(dr As DataRow) As Boolean
        Return RunRow(dr, AddressOf RunDelete)
    End Function

    Private Function RunRow(dr As DataRow, action As Func(Of DataRow, SqliteTransaction, Integer)) As Boolean
        Try
            SyncLock m_Lock
                Return action(dr, Nothing) > 0
            End SyncLock
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function RunInsert(dr As DataRow, tr As SqliteTransaction) As Integer
        Dim cols = dr.Table.Columns.Cast(Of DataColumn)().ToList()
        Using cmd As New SqliteCommand("", m_Conn, tr)
            Dim names As New List(Of String), marks As New List(Of String)
            For Each c In cols
                names.Add(Quote(c.ColumnName))
                marks.Add(AddParam(cmd, dr(c)))
            Next
            cmd.CommandText = "INSERT INTO " & Quote(dr.Table.TableName) & " (" & String.Join(",", names) & ") VALUES (" & String.Join(",", marks) & ")"
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Function RunUpdate(dr As DataRow, tr As SqliteTransaction) As Integer
        Using cmd As New SqliteCommand("", m_Conn, tr)
            Dim sets As New List(Of String)
            For Each c As DataColumn In dr.Table.Columns
                sets.Add(Quote(c.ColumnName) & "=" & AddParam(cmd, dr(c)))
            Next
            cmd.CommandText = "UPDATE " & Quote(dr.Table.TableName) & " SET " & String.Join(",", sets) & WhereKey(dr, cmd)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Function RunDelete(dr As DataRow, tr As SqliteTransaction) As Integer
        Using cmd As New SqliteCommand("", m_Conn, tr)
            cmd.CommandText = "DELETE FROM " & Quote(dr.Table.TableName) & WhereKey(dr, cmd)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ' " WHERE key=@p..." on the row's stored key values (its original ones where it has them).
    Private Function WhereKey(dr As DataRow, cmd As SqliteCommand) As String
        Dim keys As IEnumerable(Of DataColumn) = dr.Table.PrimaryKey
        If keys.Count = 0 Then keys = dr.Table.Columns.Cast(Of DataColumn)()
        Dim ver As DataRowVersion = If(dr.HasVersion(DataRowVersion.Original), DataRowVersion.Original, DataRowVersion.Default)
        Dim conds As New List(Of String)
        For Each c In keys
            Dim v As Object = dr(c, ver)
            If v Is DBNull.Value Then
                conds.Add(Quote(c.ColumnName) & " IS NULL")
            Else
                conds.Add(Quote(c.ColumnName) & "=" & AddParam(cmd, v))
            End If
        Next
        Return " WHERE " & String.Join(" AND ", conds)
    End Function

    Private Shared Function AddParam(cmd As SqliteCommand, value As Object) As String
        Dim name As String = "@p" & cmd.Parameters.Count
        cmd.Parameters.Add(New SqliteParameter(name, If(value, DBNull.Value)))
        Return name
    End Function

End Class

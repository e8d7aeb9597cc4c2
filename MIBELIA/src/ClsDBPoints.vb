' Keeps an in-memory copy of the dt_points table, where each row holds an id, a name and a parent
' id, loaded through ModMain.G_DBWorker. Callers read, add, rename and remove points by name, and
' SavePoints writes the changes back. A removed row is copied into a second table with the same
' schema, so its id stays reserved and its delete can be sent on save. Each lookup builds new
' DBPointInfo objects from the rows, so editing a returned object changes nothing until it is
' assigned back through the indexer.
Imports GSDBLib
Imports NorneTia

Public Class ClsDBPoints
    ''' <summary>
    ''' Member names match the column names exactly, because every column access uses the member's
    ''' ToString().
    ''' </summary>
    Enum PointDataColumnsEnum
        point_id
        point_name
        parent_point_id
    End Enum
    Public Class DBPointInfo
        Public PointID As Integer
        Public PointName As String
        Public ParentPointID As Integer
    End Class
    ''' <summary>
    ''' The working table, keyed on point_id so that adding a duplicate id raises a constraint
    ''' error.
    ''' </summary>
    Dim m_PointsDT As DataTable
    ''' <summary>
    ''' Rows removed since the last save or load; it is cloned from the working table, so it has the
    ''' same columns and key.
    ''' </summary>
    Dim m_PointsDTDelete As DataTable
    Public Sub New()
        Init()
    End Sub

    Private Sub Init()
        LoadPoints()
    End Sub
    Private Sub LoadPoints()
        Dim columns(0) As DataColumn
        m_PointsDT = ModMain.G_DBWorker.GetDataSet("select * from dt_points").Tables(0)
        m_PointsDT.TableName = "dt_points"
        columns(0) = m_PointsDT.Columns(PointDataColumnsEnum.point_id.ToString())
        m_PointsDT.PrimaryKey = columns

        ' Cloning resets the pending-delete list to empty on every load, including after a
        ' restore.
        m_PointsDTDelete = m_PointsDT.Clone()
    End Sub

    Public ReadOnly Property Points() As Dictionary(Of String, DBPointInfo).ValueCollection
        Get
            ' Keyed by name, so two rows with the same name would make Add throw here.
            Dim pointsdict As New Dictionary(Of String, DBPointInfo)
            If m_PointsDT IsNot Nothing Then
                For Each row As DataRow In m_PointsDT.Rows
                    Dim pointidstr As String = row(PointDataColumnsEnum.point_id.ToString())
                    Dim pointnamestr As String = row(PointDataColumnsEnum.point_name.ToString())
                    Dim parentpointidstr As String = row(PointDataColumnsEnum.parent_point_id.ToString())
                    Dim point As New DBPointInfo
                    point.PointID = pointidstr
                    point.PointName = pointnamestr
                    point.ParentPointID = parentpointidstr
                    pointsdict.Add(pointnamestr, point)
                Next
            End If
            Return pointsdict.Values
        End Get
    End Property
    Public Property Points(pointname As String) As DBPointInfo
        Get
            ' Single quotes are doubled so the filter expression still parses; for example,
            ' O'Brien becomes 'O''Brien'.
            Dim rows() As DataRow = m_PointsDT.Select("point_name='" & Replace(pointname, "'", "''") & "'")
            If rows.Count > 0 Then
                Dim pointidstr As String = rows(0)(PointDataColumnsEnum.point_id.ToString())
                Dim parentpointidstr As String = rows(0)(PointDataColumnsEnum.parent_point_id.ToString())
                Dim point As New DBPointInfo
                point.PointID = pointidstr
                point.PointName = pointname
                point.ParentPointID = parentpointidstr
                Return point
            End If
            Return Nothing
        End Get
        Set(value As DBPointInfo)
            ' Only an existing row is changed: a name that is not found does nothing, and point_id
            ' is never rewritten even if value.PointID differs.
            Dim rows() As DataRow = m_PointsDT.Select("point_name='" & Replace(pointname, "'", "''") & "'")
            If rows.Count > 0 Then
                Dim pointidstr As String = rows(0)(PointDataColumnsEnum.point_id.ToString())
                Dim parentpointidstr As String = rows(0)(PointDataColumnsEnum.parent_point_id.ToString())

                rows(0)(PointDataColumnsEnum.point_name.ToString()) = value.PointName
                rows(0)(PointDataColumnsEnum.parent_point_id.ToString()) = value.ParentPointID
            End If
        End Set
    End Property

    ''' <summary>Default indexer: Points(pointname).</summary>
    Default Public Property Item(pointname As String) As DBPointInfo
        Get
            Return Points(pointname)
        End Get
        Set(ByVal value As DBPointInfo)
            Points(pointname) = value
        End Set
    End Property
    Public ReadOnly Property PointName(ByVal pointid As Integer) As String
        Get
            Dim rows() As DataRow = m_PointsDT.Select("point_id=" & pointid)
            If rows.Count > 0 Then
                Return rows(0)(PointDataColumnsEnum.point_name.ToString())
            End If
            ' An empty string means the id was not found.
            Return String.Empty
        End Get
    End Property
    Public Function GetSubPoints(ByVal parentpointid As Integer) As Dictionary(Of String, DBPointInfo).ValueCollection
        Dim subpoints As New Dictionary(Of String, DBPointInfo)
        Dim filters() As DataRow = m_PointsDT.Select("parent_point_id=" & parentpointid)
        For Each row As DataRow In filters
            Dim pointidstr As String = row(PointDataColumnsEnum.point_id.ToString())
            Dim pointnamestr As String = row(PointDataColumnsEnum.point_name.ToString())
            Dim point As New DBPointInfo
            point.PointID = pointidstr
            point.PointName = pointnamestr
            ' ParentPointID is taken from the argument, which equals the row's value because of
            ' the filter.
            point.ParentPointID = parentpointid
            subpoints.Add(pointnamestr, point)
        Next
        Return subpoints.Values
    End Function
    Public Function ContainsPointName(ByVal pointname As String) As Boolean
        Dim rows() As DataRow = m_PointsDT.Select("point_name='" & Replace(pointname, "'", "''") & "'")
        If rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function
    Public Function ContainsPointID(ByVal pointid As Integer) As Boolean
        Dim rows() As DataRow = m_PointsDT.Select("point_id=" & pointid)
        If rows.Count > 0 Then
            Return True
        End If
        ' Ids of points removed but not yet saved still count as taken, so GetNewPointID will not
        ' reuse them before the delete reaches the database.
        rows = m_PointsDTDelete.Select("point_id=" & pointid)
        If rows.Count > 0 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns the smallest free id, found by a linear scan; with ids 1, 2 and 4 present, the
    ''' result is 3.
    ''' </summary>
    Public Function GetNewPointID() As Integer
        Dim newid As Integer = 1
        While True
            If Not ContainsPointID(newid) Then
                Exit While
            End If
            newid = newid + 1
        End While
        Return newid
    End Function

    Public Function Add(pointname As String, point As DBPointInfo) As Boolean
        ' The duplicate check uses the pointname argument, but the stored name comes from
        ' point.PointName.
        Dim rows() As DataRow = m_PointsDT.Select("point_name='" & Replace(pointname, "'", "''") & "'")
        If rows.Count > 0 Then
            Return False
        End If
        Dim newrow As DataRow = m_PointsDT.NewRow()
        newrow(PointDataColumnsEnum.point_id.ToString()) = point.PointID
        ' The row is added with only its key set; a duplicate id raises a constraint error here,
        ' before the other columns are filled.
        m_PointsDT.Rows.Add(newrow)

        newrow(PointDataColumnsEnum.point_name.ToString()) = point.PointName
        newrow(PointDataColumnsEnum.parent_point_id.ToString()) = point.ParentPointID

        Return True
    End Function

    Public Sub Remove(pointname As String)
        ' The name must exist, because Points(pointname) returns Nothing for an unknown name.
        Dim pointid As Integer = Points(pointname).PointID
        Dim rows() As DataRow = m_PointsDT.Select("point_id=" & pointid)
        If rows.Count > 0 Then
            Dim rows_delete() As DataRow = m_PointsDTDelete.Select("point_id=" & pointid)
            ' The row is copied into the delete table only once, even if the same id is removed
            ' again after being re-added.
            If rows_delete.Count <= 0 Then
                m_PointsDTDelete.Rows.Add(rows(0).ItemArray)
            End If
            m_PointsDT.Rows.Remove(rows(0))
        End If
    End Sub

    Public Function SavePoints() As Boolean
        Try
            ' Points is built from m_PointsDT itself, so this loop writes each row's own values
            ' back into it.
            For Each point As DBPointInfo In Points
                Dim rows() As DataRow = m_PointsDT.Select("point_id=" & point.PointID)
                Dim row As DataRow
                If rows.Count > 0 Then
                    row = rows(0)
                Else
                    row = m_PointsDT.NewRow()
                    row(PointDataColumnsEnum.point_id.ToString()) = point.PointID
                    m_PointsDT.Rows.Add(row)
                End If

                row(PointDataColumnsEnum.point_name.ToString()) = point.PointName
                row(PointDataColumnsEnum.parent_point_id.ToString()) = point.ParentPointID
            Next

            ' Deletes are sent before the update of the remaining rows, and the list is cleared so
            ' that they are not sent again.
            For Each row As DataRow In m_PointsDTDelete.Rows
                ModMain.G_DBWorker.DeleteRow(row)
            Next
            m_PointsDTDelete.Rows.Clear()

            ModMain.G_DBWorker.UpdateTable(m_PointsDT)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Function BackupPoints(backDir As String) As Boolean
        Dim str As String = DataTableToJson(m_PointsDT)
        ' The file is named after the table, so the result is backDir\dt_points.json.
        WriteToFile(backDir + "\" + m_PointsDT.TableName + ".json", str)
        Return True
    End Function
    Function RestorePoints(backFile As String) As Boolean
        Try
            Dim jsonstr As String = ReadFromFile(backFile)
            Dim dt As DataTable = JsonToDataTable(jsonstr)

            ' The database rows are replaced first, and LoadPoints then refreshes both in-memory
            ' tables from the database.
            ModMain.ReplaceTableRows(m_PointsDT.TableName, dt)
            LoadPoints()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

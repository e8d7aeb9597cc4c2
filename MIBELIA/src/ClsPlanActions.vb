' Keeps an in-memory copy of the dt_plan_acts table, keyed by plan date id, action type and start
' time, so callers can read, add, rekey and remove plan actions and then write them back in one
' step. Each PlanActions overload copies rows into new PlanActionInfo objects, so callers get
' values rather than live rows. Edits change only the working table. Rows that are removed or
' rekeyed have their values copied into a second table of the same shape, and SavePlanActions
' deletes those from the database before pushing the remaining changes. A restore replaces the
' database rows and then reloads both tables, so unsaved edits are lost.
Option Compare Text

Imports System.Collections.ObjectModel
Imports GSDBLib.ModDBLib

Public Class ClsPlanActions
    ''' <summary>
    ''' Working copy of the table; its added, modified and deleted rows are what SavePlanActions
    ''' passes to UpdateTable.
    ''' </summary>
    Private m_PlanActionsDT As DataTable
    ''' <summary>
    ''' Queue of original row values for actions removed or rekeyed, with the same columns and key
    ''' as m_PlanActionsDT; SavePlanActions deletes each one from the database and then empties it.
    ''' </summary>
    Private m_PlanActionsDTDelete As DataTable

    ''' <summary>
    ''' Member names are the database column names, and every column lookup uses ToString on a
    ''' member, so renaming a member changes which column is read.
    ''' </summary>
    Private Enum PlanActionColumnsEnum
        plan_date_id
        act_type
        act_start_time
        act_end_time
        act_interval
        act_order
    End Enum

    Public Class PlanActionInfo
        Public Property PlanDateID As Integer
        Public Property ActionType As Integer
        Public Property ActionStartTime As String
        Public Property ActionEndTime As String
        Public Property ActionInterval As Integer
        Public Property ActionOrder As String
        Public Property ActionLastTime As DateTime
    End Class

    Public Sub New()
        Call Init()
    End Sub

    Private Sub Init()
        Call LoadPlanActions()
    End Sub
    ''' <summary>
    ''' Runs from the constructor and again after a restore; rebuilding both tables drops any
    ''' pending edits and queued deletes.
    ''' </summary>
    Private Sub LoadPlanActions()
        Dim pks(2) As DataColumn
        Dim sql As String = "select * from dt_plan_acts order by plan_date_id asc,act_start_time asc,act_type asc"
        Me.m_PlanActionsDT = ModMain.G_DBWorker.GetDataSet(sql).Tables(0)
        Me.m_PlanActionsDT.TableName = "dt_plan_acts"
        ' With this three-column key, Rows.Add rejects a second row that has the same plan date
        ' id, action type and start time.
        pks(0) = Me.m_PlanActionsDT.Columns(PlanActionColumnsEnum.plan_date_id.ToString)
        pks(1) = Me.m_PlanActionsDT.Columns(PlanActionColumnsEnum.act_type.ToString)
        pks(2) = Me.m_PlanActionsDT.Columns(PlanActionColumnsEnum.act_start_time.ToString)
        Me.m_PlanActionsDT.PrimaryKey = pks

        ' Clone copies the columns and primary key but no rows, so the delete queue starts empty
        ' and accepts ItemArray copies of working rows.
        Me.m_PlanActionsDTDelete = Me.m_PlanActionsDT.Clone
    End Sub

    Public ReadOnly Property PlanActions As Collection(Of PlanActionInfo)
        Get
            If (Me.m_PlanActionsDT IsNot Nothing) Then
                Dim rslt As New Collection(Of PlanActionInfo)
                For Each dr As DataRow In Me.m_PlanActionsDT.Rows
                    ' Rows deleted by RemoveAction or UpdateAction stay in the table until saved,
                    ' and reading their fields would throw, so they are skipped.
                    If (dr.RowState = DataRowState.Deleted) Then
                        Continue For
                    End If
                    Dim plan_date_id As Integer = CInt(dr(PlanActionColumnsEnum.plan_date_id.ToString))
                    Dim act_type As Integer = CInt(dr(PlanActionColumnsEnum.act_type.ToString))
                    Dim act_start_time As String = CStr(dr(PlanActionColumnsEnum.act_start_time.ToString))
                    Dim act_end_time As String = CStr(dr(PlanActionColumnsEnum.act_end_time.ToString))
                    Dim act_interval As Integer = CInt(dr(PlanActionColumnsEnum.act_interval.ToString))
                    Dim act_order As String = CStr(dr(PlanActionColumnsEnum.act_order.ToString))
                    Dim act As New PlanActionInfo
                    act.PlanDateID = plan_date_id
                    act.ActionType = act_type
                    act.ActionStartTime = act_start_time
                    act.ActionEndTime = act_end_time
                    act.ActionInterval = act_interval
                    act.ActionOrder = act_order
                    rslt.Add(act)
                Next
                Return rslt
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter returns Nothing when no current row has this key. The setter writes only end
    ''' time, interval and order to the matching row, ignores the key fields of value, and does
    ''' nothing when no row matches; changing a key goes through UpdateAction instead.
    ''' </summary>
    Public Property PlanActions(ByVal plan_date_id As Integer, ByVal act_type As Integer, ByVal act_start_time As String) As PlanActionInfo
        Get
            Dim dra() As DataRow = Me.GetActionRows(plan_date_id, act_type, act_start_time)
            If (dra.Length > 0) Then
                Dim act_end_time As String = CStr(dra(0)(PlanActionColumnsEnum.act_end_time.ToString))
                Dim act_interval As Integer = CInt(dra(0)(PlanActionColumnsEnum.act_interval.ToString))
                Dim act_order As String = CStr(dra(0)(PlanActionColumnsEnum.act_order.ToString))
                Dim act As New PlanActionInfo
                act.PlanDateID = plan_date_id
                act.ActionType = act_type
                act.ActionStartTime = act_start_time
                act.ActionEndTime = act_end_time
                act.ActionInterval = act_interval
                act.ActionOrder = act_order
                Return act
            Else
                Return Nothing
            End If
        End Get
        Set(value As PlanActionInfo)
            Dim dra() As DataRow = Me.GetActionRows(plan_date_id, act_type, act_start_time)
            If (dra.Length > 0) Then
                dra(0)(PlanActionColumnsEnum.act_end_time.ToString) = value.ActionEndTime
                dra(0)(PlanActionColumnsEnum.act_interval.ToString) = value.ActionInterval
                dra(0)(PlanActionColumnsEnum.act_order.ToString) = value.ActionOrder
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns one plan date's actions ordered by start time, as GetActionRows sorts them; an
    ''' unknown id gives an empty collection, not Nothing.
    ''' </summary>
    Public ReadOnly Property PlanActions(ByVal plandateid As Integer) As Collection(Of PlanActionInfo)
        Get
            Dim dra() As DataRow = Me.GetActionRows(plandateid)
            Dim rslt As New Collection(Of PlanActionInfo)
            For Each dr As DataRow In dra
                Dim act_type As Integer = CInt(dr(PlanActionColumnsEnum.act_type.ToString))
                Dim act_start_time As String = CStr(dr(PlanActionColumnsEnum.act_start_time.ToString))
                Dim act_end_time As String = CStr(dr(PlanActionColumnsEnum.act_end_time.ToString))
                Dim act_interval As Integer = CInt(dr(PlanActionColumnsEnum.act_interval.ToString))
                Dim act_order As String = CStr(dr(PlanActionColumnsEnum.act_order.ToString))
                Dim act As New PlanActionInfo
                act.PlanDateID = plandateid
                act.ActionType = act_type
                act.ActionStartTime = act_start_time
                act.ActionEndTime = act_end_time
                act.ActionInterval = act_interval
                act.ActionOrder = act_order
                rslt.Add(act)
            Next
            Return rslt
        End Get
    End Property

    ''' <summary>
    ''' Like the single-id overload but narrowed to one action type, with results still ordered by
    ''' start time.
    ''' </summary>
    Public ReadOnly Property PlanActions(ByVal plan_date_id As Integer, ByVal act_type As Integer) As Collection(Of PlanActionInfo)
        Get
            Dim dra() As DataRow = Me.GetActionRows(plan_date_id, act_type)
            Dim rslt As New Collection(Of PlanActionInfo)
            Dim idx As Integer = 0
            For Each dr As DataRow In dra
                Dim act_start_time As String = CStr(dr(PlanActionColumnsEnum.act_start_time.ToString))
                Dim act_end_time As String = CStr(dr(PlanActionColumnsEnum.act_end_time.ToString))
                Dim act_interval As Integer = CInt(dr(PlanActionColumnsEnum.act_interval.ToString))
                Dim act_order As String = CStr(dr(PlanActionColumnsEnum.act_order.ToString))
                Dim act As New PlanActionInfo
                act.PlanDateID = plan_date_id
                act.ActionType = act_type
                act.ActionStartTime = act_start_time
                act.ActionEndTime = act_end_time
                act.ActionInterval = act_interval
                act.ActionOrder = act_order
                rslt.Add(act)
            Next
            Return rslt
        End Get
    End Property
    ''' <summary>
    ''' A value of -1 or an empty string means "no filter on this column", so action type -1 or an
    ''' empty start time can't be matched exactly. Example: (5, 2) gives the filter plan_date_id=5
    ''' and act_type=2. DataTable.Select returns only current rows, so deleted rows are never found,
    ''' which lets a deleted key be reused.
    ''' </summary>
    Private Function GetActionRows(ByVal plan_date_id As Integer,
                                   Optional ByVal act_type As Integer = -1,
                                   Optional ByVal act_start_time As String = "") As DataRow()
        Dim strsort As String = "act_start_time asc"
        Dim strfilter As String = "plan_date_id=" & CStr(plan_date_id)
        If (act_type <> -1) Then
            strfilter &= " and act_type=" & CStr(act_type)
        End If
        If (act_start_time <> "") Then
            strfilter &= " and act_start_time='" & act_start_time & "'"
        End If

        Return Me.m_PlanActionsDT.Select(strfilter, strsort)
    End Function

    Public Function AddAction(ByVal act As PlanActionInfo) As Boolean
        Dim dra() As DataRow = Me.GetActionRows(act.PlanDateID, act.ActionType, act.ActionStartTime)
        If (dra.Length > 0) Then
            Return False
        End If

        ' The key columns are set before Rows.Add because the primary-key check runs when the row
        ' is added; the other fields are written once the row is in the table.
        Dim dr As DataRow = Me.m_PlanActionsDT.NewRow
        dr(PlanActionColumnsEnum.plan_date_id.ToString) = act.PlanDateID
        dr(PlanActionColumnsEnum.act_type.ToString) = act.ActionType
        dr(PlanActionColumnsEnum.act_start_time.ToString) = act.ActionStartTime
        Me.m_PlanActionsDT.Rows.Add(dr)
        dr(PlanActionColumnsEnum.act_end_time.ToString) = act.ActionEndTime
        dr(PlanActionColumnsEnum.act_interval.ToString) = act.ActionInterval
        dr(PlanActionColumnsEnum.act_order.ToString) = act.ActionOrder
        Return True
    End Function

    ''' <summary>
    ''' Moves the action at the old key to act's key and values by deleting the old row and adding a
    ''' new one, even when the key is unchanged. Returns False if the old key has no current row, or
    ''' if the key changes to one already in use.
    ''' </summary>
    Public Function UpdateAction(ByVal plan_date_id As Integer, ByVal act_type As Integer, ByVal act_start_time As String, ByVal act As PlanActionInfo) As Boolean
        Dim dra() As DataRow = Me.GetActionRows(plan_date_id, act_type, act_start_time)
        If (dra.Count > 0) Then
            ' Under Option Compare Text this start-time comparison ignores case, so a change only
            ' in letter case counts as the same key.
            If ((act.PlanDateID <> plan_date_id OrElse act.ActionType <> act_type OrElse act.ActionStartTime <> act_start_time) AndAlso Me.ContainsPlanAction(act.PlanDateID, act.ActionType, act.ActionStartTime)) Then
                Return False
            End If
            ' The check keeps one queued copy per key, for example when the same key is updated
            ' twice before a save.
            Dim odra() As DataRow = Me.m_PlanActionsDTDelete.Select("plan_date_id=" & CStr(plan_date_id) & " and act_type=" & CStr(act_type) & " and act_start_time='" & act_start_time & "'")
            If (odra.Count <= 0) Then
                Me.m_PlanActionsDTDelete.Rows.Add(dra(0).ItemArray)
            End If
            ' Delete marks a loaded row Deleted and removes a row added since loading outright;
            ' either way GetActionRows stops finding it, so AddAction below can reuse the same
            ' key.
            dra(0).Delete()
            Call Me.AddAction(act)
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Queues the row's values for deletion on save and removes it from current rows; does nothing
    ''' when no current row has the key.
    ''' </summary>
    Public Sub RemoveAction(ByVal plan_date_id As Integer, ByVal act_type As Integer, ByVal act_start_time As String)
        Dim dra() As DataRow = Me.GetActionRows(plan_date_id, act_type, act_start_time)
        If (dra.Count > 0) Then
            Dim odra() As DataRow = Me.m_PlanActionsDTDelete.Select("plan_date_id=" & CStr(plan_date_id) & " and act_type=" & CStr(act_type) & " and act_start_time='" & act_start_time & "'")
            If (odra.Count <= 0) Then
                Me.m_PlanActionsDTDelete.Rows.Add(dra(0).ItemArray)
            End If
            dra(0).Delete()
        End If
    End Sub
    Public Function ContainsPlanAction(ByVal plan_date_id As Integer,
                                       ByVal act_type As Integer,
                                       ByVal act_start_time As String) As Boolean
        Dim dra() As DataRow = Me.GetActionRows(plan_date_id, act_type, act_start_time)
        If (dra.Count > 0) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns True when another action of the same date and type overlaps the range
    ''' new_act_start_time to new_act_end_time. The row whose start time equals act_start_time is
    ''' left out, so an action being edited does not clash with itself; an empty act_start_time
    ''' leaves none out. Times are compared as numbers, so a non-numeric new time makes CLng throw.
    ''' </summary>
    Public Function ContainsPlanAction(ByVal plan_date_id As Integer,
                                       ByVal act_type As Integer,
                                       ByVal act_start_time As String,
                                       ByVal new_act_start_time As String,
                                       ByVal new_act_end_time As String) As Boolean
        Dim strfilter As String = "plan_date_id=" & CStr(plan_date_id)
        strfilter &= " and act_type=" & CStr(act_type)
        If (act_start_time <> "") Then
            strfilter &= " and act_start_time<>'" & act_start_time & "'"
        End If
        ' "1=2" is a false seed so that each overlap condition can be appended with "or".
        strfilter &= " and (1=2"
        ' Example: an existing 0800–1000 and a new 0900–1100 match this first clause, since
        ' 800<=900 and 1000>900. A new 1000–1200 matches no clause, so ranges that only touch at
        ' an end do not count as overlapping.
        strfilter &= " or (convert(act_start_time,System.Int32)<=" & CLng(new_act_start_time) & " and convert(act_end_time,System.Int32)>" & CLng(new_act_start_time) & ")"
        strfilter &= " or (convert(act_start_time,System.Int32)<" & CLng(new_act_end_time) & " and convert(act_end_time,System.Int32)>=" & CLng(new_act_end_time) & ")"
        strfilter &= " or (convert(act_start_time,System.Int32)>=" & CLng(new_act_start_time) & " and convert(act_start_time,System.Int32)<" & CLng(new_act_end_time) & ")"
        strfilter &= " or (convert(act_end_time,System.Int32)>" & CLng(new_act_start_time) & " and convert(act_end_time,System.Int32)<=" & CLng(new_act_end_time) & ")"
        strfilter &= " )"

        Dim dra() As DataRow = Me.m_PlanActionsDT.Select(strfilter)
        If (dra.Length > 0) Then
            Return True
        End If
        Return False
    End Function
    Public Function SavePlanActions() As Boolean
        ' PlanActions is a snapshot of current rows, so each row is found again by key and has its
        ' end time, interval and order written back before the database calls.
        For Each act As PlanActionInfo In Me.PlanActions
            Dim f_dras() As DataRow = Me.m_PlanActionsDT.Select("plan_date_id=" & CStr(act.PlanDateID) & " and act_type=" & CStr(act.ActionType) & " and act_start_time='" & act.ActionStartTime & "'")
            Dim dr As DataRow
            If (f_dras.Count > 0) Then
                dr = f_dras(0)
            Else
                dr = Me.m_PlanActionsDT.NewRow
                dr(PlanActionColumnsEnum.plan_date_id.ToString) = act.PlanDateID
                dr(PlanActionColumnsEnum.act_type.ToString) = act.ActionType
                dr(PlanActionColumnsEnum.act_start_time.ToString) = act.ActionStartTime
                Me.m_PlanActionsDT.Rows.Add(dr)
            End If

            dr(PlanActionColumnsEnum.act_end_time.ToString) = act.ActionEndTime
            dr(PlanActionColumnsEnum.act_interval.ToString) = act.ActionInterval
            dr(PlanActionColumnsEnum.act_order.ToString) = act.ActionOrder
        Next

        Try
            For Each dr As DataRow In Me.m_PlanActionsDTDelete.Rows
                ModMain.G_DBWorker.DeleteRow(dr)
            Next
            ' The queue is cleared only after every delete has run. If DeleteRow throws, the queue
            ' stays whole and False is returned; if UpdateTable throws, the queue is already
            ' empty.
            Me.m_PlanActionsDTDelete.Rows.Clear()
            ModMain.G_DBWorker.UpdateTable(Me.m_PlanActionsDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the whole working table as JSON to backDir\dt_plan_acts.json, the name coming from
    ''' the TableName set on load, and returns True unless WriteToFile throws.
    ''' </summary>
    Public Function BackupPlanActions(ByVal backDir As String) As Boolean
        Dim backstr As String = DataTableToJson(Me.m_PlanActionsDT)
        Call NorneTia.ModUtility.WriteToFile(backDir & "\" & Me.m_PlanActionsDT.TableName & ".json", backstr)
        Return True
    End Function

    ''' <summary>
    ''' Returns False if reading, parsing or replacing throws; on success the working table is
    ''' rebuilt from the database.
    ''' </summary>
    Public Function RestorePlanActions(ByVal backFile As String) As Boolean
        Try
            Dim backstr As String = NorneTia.ModUtility.ReadFromFile(backFile)
            Dim dt As DataTable = JsonToDataTable(backstr)
            ' The table is truncated before the insert. If the insert throws, the database table
            ' gets its old rows back while the in-memory table is unchanged, and False is returned.
            dt.TableName = Me.m_PlanActionsDT.TableName
            ModMain.ReplaceTableRows(Me.m_PlanActionsDT.TableName, dt)
            ' Reloading rebuilds the key and empties the delete queue, so edits made before the
            ' restore are gone.
            Call Me.LoadPlanActions()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

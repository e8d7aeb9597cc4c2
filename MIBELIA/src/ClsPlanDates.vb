' Keeps the plan dates from the dt_plan_dates database table in an in-memory DataTable keyed on
' plan_date_id, and hands out PlanDateInfo copies built from its rows. Add, update and remove work
' on that table only. A removed row's values are parked in a second table with the same schema
' until SavePlanDates deletes them in the database and then writes the main table back. The plan
' actions for each date sit in one shared ClsPlanActions, reached through PlanDateInfo and the
' Actions and PlanActions properties, and saved before the dates. Backup and restore move the
' dates through a JSON file.
Imports System.Collections.ObjectModel

Public Class ClsPlanDates

    Public Enum PDDataColumnsEnum
        plan_date_id
        plan_id
        plan_date
        plan_date_status
    End Enum

    ''' <summary>
    ''' A snapshot of one row: changing its fields changes nothing in the table until it is passed
    ''' to AddPlanDateInfo or UpdatePlanDateInfo. Its action methods look up the shared action store
    ''' by PlanDateID.
    ''' </summary>
    Public Class PlanDateInfo
        Public PlanDateID As Integer
        Public PlanID As Integer
        Public PlanDate As String
        Public PlanDateStatus As Integer
        Public Function PlanActions() As Collection(Of ClsPlanActions.PlanActionInfo)

            Return m_PlanActions.PlanActions(Me.PlanDateID)
        End Function
        Public Function PlanActions(acttype As Integer) As Collection(Of ClsPlanActions.PlanActionInfo)

            Return m_PlanActions.PlanActions(Me.PlanDateID, acttype)
        End Function
        Public Function ContainsPlanAction(act_type As Integer, act_start_time As String, new_act_start_time As String, new_act_end_time As String) As Boolean

            Return m_PlanActions.ContainsPlanAction(PlanDateID, act_type, act_start_time, new_act_start_time, new_act_end_time)
        End Function
    End Class

    Private m_PlanDatesDT As DataTable
    Private m_PlanDatesDTDelete As DataTable

    ''' <summary>
    ''' Shared, so each PlanDateInfo and each ClsPlanDates instance use the store made by the most
    ''' recent constructor; building another ClsPlanDates replaces it for all of them.
    ''' </summary>
    Private Shared m_PlanActions As ClsPlanActions

    Public Sub New()

        Init()
    End Sub
    Private Sub Init()

        m_PlanActions = New ClsPlanActions
        LoadPlans()
    End Sub
    Private Sub LoadPlans()

        Dim pk(0) As DataColumn

        m_PlanDatesDT = G_DBWorker.GetDataSet("select * from dt_plan_dates").Tables(0)
        m_PlanDatesDT.TableName = "dt_plan_dates"

        ' The primary key makes Rows.Add reject a second row with the same plan_date_id, and it
        ' carries over to the copy made by Clone.
        pk(0) = m_PlanDatesDT.Columns(PDDataColumnsEnum.plan_date_id.ToString)
        m_PlanDatesDT.PrimaryKey = pk

        ' Clone copies columns and key but no rows, so rows taken from the main table can be added
        ' here unchanged.
        m_PlanDatesDTDelete = m_PlanDatesDT.Clone
    End Sub
    Public ReadOnly Property PlanDates() As Collection(Of PlanDateInfo)
        Get
            Dim pdl As New Collection(Of PlanDateInfo)
            Dim pd As PlanDateInfo
            Dim plan_id As Integer
            Dim plan_date As String
            Dim plan_date_id As Integer
            Dim plan_date_status As Integer

            ' Rows come back in the table's own order; use the planid overload for a date-sorted
            ' list.
            For Each dr As DataRow In m_PlanDatesDT.Rows

                plan_id = dr.Item(PDDataColumnsEnum.plan_id.ToString)
                plan_date = dr.Item(PDDataColumnsEnum.plan_date.ToString)
                plan_date_id = dr.Item(PDDataColumnsEnum.plan_date_id.ToString)
                plan_date_status = dr.Item(PDDataColumnsEnum.plan_date_status.ToString)

                pd = New PlanDateInfo
                pd.PlanID = plan_id
                pd.PlanDate = plan_date
                pd.PlanDateID = plan_date_id
                pd.PlanDateStatus = plan_date_status

                pdl.Add(pd)
            Next

            Return pdl
        End Get
    End Property
    Public ReadOnly Property PlanDates(planid As Integer) As Collection(Of PlanDateInfo)
        Get
            ' For planid 3 the filter is "plan_id=3", and the rows are sorted by plan_date
            ' according to that column's data type.
            Dim rows() As DataRow = m_PlanDatesDT.Select("plan_id=" & planid, "plan_date asc")
            Dim pdl As New Collection(Of PlanDateInfo)
            Dim pd As PlanDateInfo
            Dim plan_date As String
            Dim plan_date_id As Integer
            Dim plan_date_status As Integer

            For Each dr As DataRow In rows

                plan_date = dr.Item(PDDataColumnsEnum.plan_date.ToString)
                plan_date_id = dr.Item(PDDataColumnsEnum.plan_date_id.ToString)
                plan_date_status = dr.Item(PDDataColumnsEnum.plan_date_status.ToString)

                pd = New PlanDateInfo
                pd.PlanDateID = plan_date_id
                pd.PlanID = planid
                pd.PlanDate = plan_date
                pd.PlanDateStatus = plan_date_status

                pdl.Add(pd)
            Next

            Return pdl
        End Get
    End Property

    ''' <summary>Default indexer: PlanDates(planid).</summary>
    Default Public ReadOnly Property Item(planid As Integer) As Collection(Of PlanDateInfo)
        Get
            Return PlanDates(planid)
        End Get
    End Property
    Public ReadOnly Property Actions() As ClsPlanActions
        Get
            Return m_PlanActions
        End Get
    End Property
    Public ReadOnly Property PlanActions(plan_date_id As Integer) As Collection(Of ClsPlanActions.PlanActionInfo)
        Get
            Return Actions.PlanActions(plan_date_id)
        End Get
    End Property
    Public ReadOnly Property PlanActions(plan_date_id As Integer, action_type As Integer) As Collection(Of ClsPlanActions.PlanActionInfo)
        Get
            Return Actions.PlanActions(plan_date_id, action_type)
        End Get
    End Property
    Public Function GetPlanDateInfo(plandateid As Integer) As PlanDateInfo

        ' With plan_date_id as primary key this finds at most one row; no row returns Nothing.
        Dim rows() As DataRow = m_PlanDatesDT.Select("plan_date_id=" & plandateid)

        If rows.Length > 0 Then

            Dim planid As Integer = rows(0).Item(PDDataColumnsEnum.plan_id.ToString)
            Dim plandate As String = rows(0).Item(PDDataColumnsEnum.plan_date.ToString)
            Dim plandatestatus As Integer = rows(0).Item(PDDataColumnsEnum.plan_date_status.ToString)

            Dim pd As New PlanDateInfo

            pd.PlanID = planid
            pd.PlanDate = plandate
            pd.PlanDateID = plandateid
            pd.PlanDateStatus = plandatestatus

            Return pd
        Else
            Return Nothing
        End If
    End Function
    Public Function GetPlanDateInfo(planid As Integer, plandate As String) As PlanDateInfo

        ' plan_date is matched as a quoted literal, so plandate must be written in the same form
        ' as the stored value; if several rows match, the first is used.
        Dim rows() As DataRow = m_PlanDatesDT.Select("plan_id=" & planid & " and plan_date='" & plandate & "'")

        If rows.Length > 0 Then

            Dim plandateid As Integer = rows(0).Item(PDDataColumnsEnum.plan_date_id.ToString)
            Dim plandatestatus As Integer = rows(0).Item(PDDataColumnsEnum.plan_date_status.ToString)

            Dim pd As New PlanDateInfo

            pd.PlanID = planid
            pd.PlanDate = plandate
            pd.PlanDateID = plandateid
            pd.PlanDateStatus = plandatestatus

            Return pd
        Else
            Return Nothing
        End If
    End Function
    Public Function ContainsPlanDate(planid As Integer, plandate As String) As Boolean
        Dim rows() As DataRow = m_PlanDatesDT.Select("plan_id=" & planid & " and plan_date='" & plandate & "'")
        If rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function ContainsOtherPlanDate(planid As Integer, plandateid As Integer, plandate As String) As Boolean
        ' Leaves out the row plandateid itself, so keeping a row's own unchanged date reports
        ' False, while a second row of the same plan already on that date reports True.
        Dim rows() As DataRow = m_PlanDatesDT.Select("plan_id=" & planid & " and plan_date_id<>" & plandateid & " and plan_date='" & plandate & "'")
        If rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function ContainsPlanDateID(plandateid As Integer) As Boolean
        Dim rows() As DataRow = m_PlanDatesDT.Select("plan_date_id=" & plandateid)
        If rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' <para>Maakt een unieke PlanDateId.</para>
    ''' </summary>
    ''' <returns>Een niet in gebruik zijnde ID als integer.</returns>
    Public Function GetNewPlanDateID() As Integer
        Dim i As Integer
        i = 0
        ' Returns the lowest free ID by counting up from 0: with IDs 0, 1 and 3 in the table it
        ' returns 2. An ID removed by RemovePlanDateInfo no longer counts as in use here, even
        ' before SavePlanDates runs.
        Do While ContainsPlanDateID(i)
            i = i + 1
        Loop
        Return i
    End Function
    Public Function AddPlanDateInfo(pd As PlanDateInfo) As Boolean

        ' A duplicate ID returns False and leaves the table unchanged.
        If ContainsPlanDateID(pd.PlanDateID) Then
            Return False
        Else
            Dim dr As DataRow = m_PlanDatesDT.NewRow
            ' The key is set before Rows.Add so the row enters the keyed table with its ID; the
            ' other columns are filled in afterwards on the attached row.
            dr.Item(PDDataColumnsEnum.plan_date_id.ToString) = pd.PlanDateID
            m_PlanDatesDT.Rows.Add(dr)
            dr.Item(PDDataColumnsEnum.plan_id.ToString) = pd.PlanID
            dr.Item(PDDataColumnsEnum.plan_date.ToString) = pd.PlanDate
            dr.Item(PDDataColumnsEnum.plan_date_status.ToString) = pd.PlanDateStatus
            Return True
        End If
    End Function
    Public Function UpdatePlanDateInfo(pd As PlanDateInfo) As Boolean

        If ContainsPlanDateID(pd.PlanDateID) Then
            Dim rows() As DataRow = m_PlanDatesDT.Select("plan_date_id=" & pd.PlanDateID)
            ' Only the date and status are written; pd.PlanID is ignored, so a date cannot be
            ' moved to another plan this way.
            rows(0).Item(PDDataColumnsEnum.plan_date.ToString) = pd.PlanDate
            rows(0).Item(PDDataColumnsEnum.plan_date_status.ToString) = pd.PlanDateStatus
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub RemovePlanDateInfo(plandateid As Integer)

        Dim rows() As DataRow = m_PlanDatesDT.Select("plan_date_id=" & plandateid)

        If rows.Count > 0 Then

            ' The date's actions are removed first so none are left pointing at a plan_date_id
            ' that no longer exists.
            For Each action As ClsPlanActions.PlanActionInfo In m_PlanActions.PlanActions(plandateid)
                m_PlanActions.RemoveAction(plandateid, action.ActionType, action.ActionStartTime)
            Next

            ' The check stops a second copy with the same key going into the pending-delete table,
            ' where the cloned primary key would reject it.
            If m_PlanDatesDTDelete.Select("plan_date_id=" & plandateid).Count <= 0 Then
                m_PlanDatesDTDelete.Rows.Add(rows(0).ItemArray)
            End If

            ' Rows.Remove takes the row out of the table entirely instead of marking it deleted,
            ' so the database delete has to come from the pending-delete table.
            m_PlanDatesDT.Rows.Remove(rows(0))
        End If

    End Sub

    Public Function SavePlanDates() As Boolean
        Try

            ' Actions are saved before any plan date row is deleted or written.
            m_PlanActions.SavePlanActions()

            ' objecten niet meer voorhanden
            For Each dr As DataRow In m_PlanDatesDTDelete.Rows
                G_DBWorker.DeleteRow(dr)
            Next
            ' The pending list is cleared only after every DeleteRow call has succeeded; an
            ' exception skips this and returns False, leaving the list for the next save.
            m_PlanDatesDTDelete.Rows.Clear()

            G_DBWorker.UpdateTable(m_PlanDatesDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function BackupPlanDates(backDir As String) As Boolean

        ' Writes the current in-memory rows, unsaved edits included, to
        ' backDir\dt_plan_dates.json. There is no Try here, so a write failure surfaces as an
        ' exception and not as False.
        Dim j As String = GSDBLib.ModDBLib.DataTableToJson(m_PlanDatesDT)
        NorneTia.ModUtility.WriteToFile(backDir & "\" & m_PlanDatesDT.TableName & ".json", j)

        Return True
    End Function
    Public Function RestorePlanDates(backFile As String) As Boolean
        Try
            Dim j As String = NorneTia.ModUtility.ReadFromFile(backFile)
            Dim dt As DataTable = GSDBLib.ModDBLib.JsonToDataTable(j)

            ' The table is picked by name, so the backup must have been taken from dt_plan_dates.
            ReplaceTableRows(m_PlanDatesDT.TableName, dt)

            ' Reloading from the database drops any unsaved in-memory changes and starts a new,
            ' empty pending-delete table; the shared action store is not reloaded.
            LoadPlans()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

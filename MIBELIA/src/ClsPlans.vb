' Holds the plans table in memory, lets callers query, add, update and remove plans, and writes
' changes back through G_DBWorker. Live rows sit in m_PlansDT, and removed rows are copied into
' m_PlansDTDelete. That lets SavePlans delete them explicitly and stops ContainsPlanID from
' reusing their IDs before a save. Plan dates belong to a Shared ClsPlanDates that each new
' ClsPlans replaces, and PlanInfo objects read their dates from it. Queries return fresh PlanInfo
' copies, so edits reach the table only through AddPlan or UpdatePlan, and reach the database only
' after SavePlans.
Imports System.Collections.ObjectModel
Imports GSDBLib
Imports GSDBLib.ModDBLib
Imports NorneTia
Imports NorneTia.ModUtility

Public Class ClsPlans
    Private m_PlansDT As DataTable
    ''' <summary>
    ''' Same schema as m_PlansDT. It holds copies of removed rows until SavePlans deletes them from
    ''' the database and clears it.
    ''' </summary>
    Private m_PlansDTDelete As DataTable

    ''' <summary>
    ''' Shared across all instances, so constructing another ClsPlans swaps the dates seen by every
    ''' existing ClsPlans and PlanInfo.
    ''' </summary>
    Private Shared m_PlanDates As ClsPlanDates
    Public Sub New()
        Init()
    End Sub

    Private Sub Init()
        ' The plan dates are created before the plans are loaded. RemovePlan and
        ' PlanInfo.PlanDates both rely on this field.
        m_PlanDates = New ClsPlanDates()
        LoadPlans()
    End Sub

    ''' <summary>
    ''' Member names are used through ToString as column names, so each name must match a column in
    ''' dt_plans.
    ''' </summary>
    Public Enum PlanDataColumnEnum
        plan_id = 0
        plan_name = 1
        plan_type = 2
        plan_enabled = 3
        device_id = 4
    End Enum

    Public Enum PlanTypeEnum
        Day = 0
        Week = 1
        Other = 2
    End Enum
    Private Sub LoadPlans()
        Const sql As String = "select * from dt_plans"
        Dim key(0) As DataColumn
        m_PlansDT = G_DBWorker.GetDataSet(sql).Tables(0)
        m_PlansDT.TableName = "dt_plans"
        ' The primary key on plan_id makes the table reject a second row with the same ID.
        key(0) = m_PlansDT.Columns(PlanDataColumnEnum.plan_id.ToString())
        m_PlansDT.PrimaryKey = key
        ' Clone copies the schema and table name but no rows. Each reload therefore also discards
        ' any pending deletions.
        m_PlansDTDelete = m_PlansDT.Clone()
    End Sub
    Public ReadOnly Property Plans As Collection(Of PlanInfo)
        Get
            Dim items = New Collection(Of PlanInfo)()
            ' Builds new PlanInfo objects on every read. Changing one does not change the row.
            For Each dr As DataRow In m_PlansDT.Rows
                Dim planid As Integer = dr(PlanDataColumnEnum.plan_id.ToString())
                Dim planname As String = dr(PlanDataColumnEnum.plan_name.ToString())
                Dim plantype As PlanTypeEnum = dr(PlanDataColumnEnum.plan_type.ToString())
                Dim planenabled As Integer = dr(PlanDataColumnEnum.plan_enabled.ToString())
                Dim deviceid As Integer = dr(PlanDataColumnEnum.device_id.ToString())
                Dim pi As New PlanInfo() With {.PlanID = planid, .PlanName = planname, .PlanType = plantype, .PlanEnabled = planenabled, .DeviceID = deviceid}
                items.Add(pi)
            Next
            Return items
        End Get
    End Property
    Public ReadOnly Property Plans(ByVal deviceid As Integer) As Collection(Of PlanInfo)
        Get
            ' Filters with a DataTable expression, so only rows of the given device are returned.
            ' A device with no plans gives an empty collection.
            Dim drArr As DataRow() = m_PlansDT.Select("device_id=" & CStr(deviceid))
            Dim items = New Collection(Of PlanInfo)()
            For Each dr As DataRow In drArr
                Dim planid As Integer = dr(PlanDataColumnEnum.plan_id.ToString())
                Dim planname As String = dr(PlanDataColumnEnum.plan_name.ToString())
                Dim plantype As PlanTypeEnum = dr(PlanDataColumnEnum.plan_type.ToString())
                Dim planenabled As Integer = dr(PlanDataColumnEnum.plan_enabled.ToString())
                ' DeviceID comes from the argument rather than the row, which is equal here
                ' because of the filter.
                Dim pi As New PlanInfo() With {.PlanID = planid, .PlanName = planname, .PlanType = plantype, .PlanEnabled = planenabled, .DeviceID = deviceid}
                items.Add(pi)
            Next
            Return items
        End Get
    End Property

    ''' <summary>Default indexer: Plans(deviceid).</summary>
    Default Public ReadOnly Property Item(deviceid As Integer) As Collection(Of PlanInfo)
        Get
            Return Plans(deviceid)
        End Get
    End Property
    Public ReadOnly Property PlanDates As ClsPlanDates
        Get
            Return m_PlanDates
        End Get
    End Property
    Public ReadOnly Property PlanDates(ByVal planid As Integer) As Collection(Of ClsPlanDates.PlanDateInfo)
        Get
            ' Delegates to the ClsPlanDates indexer for that plan ID.
            Return m_PlanDates(planid)
        End Get
    End Property
    Public Function GetPlanName(ByVal planid As Integer) As String
        Dim drarr As DataRow() = m_PlansDT.Select($"plan_id={planid}")
        ' A missing ID yields an empty string rather than Nothing.
        If drarr.Count > 0 Then Return drarr(0)(PlanDataColumnEnum.plan_name.ToString())
        Return String.Empty
    End Function
    Public Function GetPlanInfo(ByVal planid As Integer) As PlanInfo
        Dim drArr As DataRow() = m_PlansDT.Select($"plan_id={CStr(planid)}")
        If drArr.Length > 0 Then
            Dim name As String = drArr(0)(PlanDataColumnEnum.plan_name.ToString())
            Dim type As PlanTypeEnum = CType(drArr(0)(PlanDataColumnEnum.plan_type.ToString()), PlanTypeEnum)
            Dim enabled As Integer = drArr(0)(PlanDataColumnEnum.plan_enabled.ToString())
            Dim deviceid As Integer = drArr(0)(PlanDataColumnEnum.device_id.ToString())
            Return New PlanInfo() With {.PlanID = planid, .PlanName = name, .PlanType = type, .PlanEnabled = enabled, .DeviceID = deviceid}
        Else
            Return Nothing
        End If
    End Function
    Public Function GetPlanInfo(ByVal deviceid As Integer, ByVal enabled As Boolean) As PlanInfo
        ' IIf maps True to 1 and False to 0 to match the stored flag. If several plans of the
        ' device match, only the first row Select returns is used.
        Dim drArr As DataRow() = m_PlansDT.Select($"device_id={CStr(deviceid)} and plan_enabled={IIf(enabled, 1, 0)}")
        If drArr.Length > 0 Then
            Dim planid As Integer = drArr(0)(PlanDataColumnEnum.plan_id.ToString())
            Dim planname As String = drArr(0)(PlanDataColumnEnum.plan_name.ToString())
            Dim plantype As PlanTypeEnum = CType(drArr(0)(PlanDataColumnEnum.plan_type.ToString()), PlanTypeEnum)
            Dim planenabled As Integer = drArr(0)(PlanDataColumnEnum.plan_enabled.ToString())
            Return New PlanInfo() With {.PlanID = planid, .PlanName = planname, .PlanType = plantype, .PlanEnabled = planenabled, .DeviceID = deviceid}
        Else
            Return Nothing
        End If
    End Function
    Public Function ContainsPlanName(ByVal deviceid As Integer, ByVal planname As String) As Boolean
        ' Single quotes are doubled so that a name such as it's becomes 'it''s' inside the filter
        ' string.
        Dim drArr As DataRow() = m_PlansDT.Select($"device_id={CStr(deviceid)} and plan_name='{Replace(planname, "'", "''")}'")
        If drArr.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function ContainsPlanName(ByVal deviceid As Integer, ByVal planname As String, ByVal planid As Integer) As Boolean
        ' The extra plan_id condition excludes the plan being edited, so renaming a plan to its
        ' own name does not count as a clash.
        Dim drArr As DataRow() = m_PlansDT.Select($"device_id={CStr(deviceid)} and plan_name='{Replace(planname, "'", "''")}' and plan_id<>{CStr(planid)}")
        If drArr.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function ContainsPlanID(ByVal planid As Integer) As Boolean
        Dim drArr As DataRow() = m_PlansDT.Select($"plan_id={CStr(planid)}")
        If drArr.Count > 0 Then
            Return True
        Else
            ' IDs of plans removed but not yet saved still count as taken, so a new plan cannot
            ' reuse one before its delete row is written.
            If m_PlansDTDelete.Select($"plan_id={CStr(planid)}").Count > 0 Then
                Return True
            End If
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns the smallest free ID counting from 0. With live IDs 0, 1 and 3 and ID 2 pending
    ''' deletion, IDs 0 to 3 are all taken, so it returns 4.
    ''' </summary>
    Public Function GetNewPlanID() As Integer
        Dim planid As Integer = 0
        Do While ContainsPlanID(planid)
            planid += 1
        Loop
        Return planid
    End Function
    Public Function AddPlan(ByVal planid As Integer, ByVal plan As PlanInfo) As Boolean
        ' The planid argument is stored, not plan.PlanID. The call fails if that ID is live or
        ' pending deletion.
        If ContainsPlanID(planid) Then Return False
        Dim dr As DataRow = m_PlansDT.NewRow()
        dr(PlanDataColumnEnum.plan_id.ToString()) = planid
        ' The row is attached with only its key set, and the remaining columns are filled
        ' afterwards on the attached row.
        m_PlansDT.Rows.Add(dr)
        dr(PlanDataColumnEnum.plan_name.ToString()) = plan.PlanName
        dr(PlanDataColumnEnum.plan_type.ToString()) = plan.PlanType
        dr(PlanDataColumnEnum.plan_enabled.ToString()) = plan.PlanEnabled
        dr(PlanDataColumnEnum.device_id.ToString()) = plan.DeviceID
        Return True
    End Function
    Public Function UpdatePlan(ByVal plan As PlanInfo) As Boolean
        ' plan_id is the lookup key and is never changed here. A removed plan has no row.
        Dim drArr As DataRow() = m_PlansDT.Select($"plan_id={CStr(plan.PlanID)}")
        If drArr.Length > 0 Then
            drArr(0)(PlanDataColumnEnum.plan_name.ToString()) = plan.PlanName
            drArr(0)(PlanDataColumnEnum.plan_type.ToString()) = plan.PlanType
            drArr(0)(PlanDataColumnEnum.plan_enabled.ToString()) = plan.PlanEnabled
            ' Changing DeviceID here moves the plan to another device in the device filters.
            drArr(0)(PlanDataColumnEnum.device_id.ToString()) = plan.DeviceID
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub RemovePlan(ByVal planid As Integer)
        Dim drArr As DataRow() = m_PlansDT.Select($"plan_id={CStr(planid)}")
        If drArr.Count > 0 Then
            ' The dates of the plan are removed through ClsPlanDates first, so they are dropped
            ' together with the plan.
            For Each plandate As ClsPlanDates.PlanDateInfo In m_PlanDates(planid)
                m_PlanDates.RemovePlanDateInfo(plandate.PlanDateID)
            Next
            ' A plan ID already queued is not copied twice. ItemArray copies the values into a new
            ' row of the delete table.
            If m_PlansDTDelete.Select($"plan_id={CStr(planid)}").Count <= 0 Then m_PlansDTDelete.Rows.Add(drArr(0).ItemArray)
            ' Rows.Remove takes the row out of the table entirely, so UpdateTable would never see
            ' it. That is why the copy above carries the delete.
            m_PlansDT.Rows.Remove(drArr(0))
        End If
    End Sub
    Public Function SavePlans() As Boolean
        Try
            ' Dates are saved before plan rows are deleted or updated.
            m_PlanDates.SavePlanDates()
            For Each dr As DataRow In m_PlansDTDelete.Rows
                G_DBWorker.DeleteRow(dr)
            Next
            ' This is reached only when every DeleteRow call returned. An exception earlier leaves
            ' the queue intact and returns False.
            m_PlansDTDelete.Rows.Clear()
            G_DBWorker.UpdateTable(m_PlansDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function BackupPlans(ByVal backDir As String) As Boolean
        Dim strJson As String = DataTableToJson(m_PlansDT)
        ' The file name comes from the table name, giving dt_plans.json inside backDir.
        WriteToFile(backDir & "\" & m_PlansDT.TableName & ".json", strJson)
        Return True
    End Function
    Public Function RestorePlans(ByVal backFile As String) As Boolean
        Try
            Dim strJson As String = ReadFromFile(backFile)
            Dim rcDT As DataTable = JsonToDataTable(strJson)
            ' ReplaceTableRows loads the restored rows into the database table of the same name.
            ReplaceTableRows(m_PlansDT.TableName, rcDT)
            ' The in-memory table is swapped only after the insert succeeds. If the insert
            ' fails, the database table gets its old rows back and m_PlansDT keeps its old rows.
            LoadPlans()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Plain data holder returned by the ClsPlans queries. Its date properties read the Shared
    ''' dates of the most recently constructed ClsPlans.
    ''' </summary>
    Public Class PlanInfo
        Public Property PlanID As Integer
        Public Property PlanName As String
        Public Property PlanType As ClsPlans.PlanTypeEnum
        Public Property PlanEnabled As Integer
        Public Property DeviceID As Integer
        Public ReadOnly Property PlanDates As Collection(Of ClsPlanDates.PlanDateInfo)
            Get
                ' Looks up dates by the current PlanID, so the result follows any later change to
                ' that property.
                Return m_PlanDates(PlanID)
            End Get
        End Property
        Public ReadOnly Property PlanDates(plantype As ClsPlans.PlanTypeEnum) As Collection(Of ClsPlanDates.PlanDateInfo)
            Get
                Dim result As New Collection(Of ClsPlanDates.PlanDateInfo)()
                ' Day matches PlanDate 0, Week matches 1 to 7 (Monday to Sunday), Other matches values above 7.
                For Each pd As ClsPlanDates.PlanDateInfo In Me.PlanDates
                    Select Case plantype
                        Case ClsPlans.PlanTypeEnum.Other
                            ' A negative PlanDate matches none of the three types. For example,
                            ' PlanDate 3 appears only under Week, and 10 only under Other.
                            If CLng(pd.PlanDate) > 7 Then result.Add(pd)
                        Case ClsPlans.PlanTypeEnum.Day
                            If CLng(pd.PlanDate) = 0 Then result.Add(pd)
                        Case ClsPlans.PlanTypeEnum.Week
                            If CLng(pd.PlanDate) > 0 AndAlso CLng(pd.PlanDate) <= 7 Then result.Add(pd)
                    End Select
                Next
                Return result
            End Get
        End Property

        ''' <summary>Default indexer: PlanDates(plantype).</summary>
        Default Public ReadOnly Property Item(plantype As ClsPlans.PlanTypeEnum) As Collection(Of ClsPlanDates.PlanDateInfo)
            Get
                Return PlanDates(plantype)
            End Get
        End Property
        Public Function GetPlanDateInfo(ByVal plandateid As Integer) As ClsPlanDates.PlanDateInfo
            ' Looks up the date ID across all plans and does not check that the date belongs to
            ' this plan.
            Return m_PlanDates.GetPlanDateInfo(plandateid)
        End Function
    End Class
End Class

' Edits per-device storage plans in three linked levels: a plan grid for the device picked in
' CtlMonitorPoints1, a plan-date grid whose rows depend on the selected plan's type, and two
' action grids (action type 0 and 1) for the selected plan date. Picking a device calls LoadPlans,
' whose selection handler calls LoadPlanDates, which calls LoadPlanActions, so each level is
' rebuilt from the level above it. Changes go to the shared G_Plans store, usually under SyncLock
' G_Plans, through its Update/Add/Remove methods followed by a Save call. Grid rows keep their
' backing info object in Tag, and handlers are detached with RemoveHandler around programmatic
' changes so that filling grids or setting check boxes does not re-enter the edit handlers. Init
' must run before SetLang, because SetLang reads the PlanType column's DataTable and sets the date
' headers that LoadPlanDates uses.
Option Compare Text
Imports MIBELIA.ClsPlans
Imports MireRen.ModAppCtl
Imports MireRen

''' <summary>
''' The control keeps only the two localized date-column headers as its own state; plan data lives
''' in G_Plans and in the Tag of each grid row.
''' </summary>
Public Class CtlStoragePlan

#Region "变量"
    ''' <summary>
    ''' Member names become column Names through ToString and are the keys for every cell lookup and
    ''' for the header units in SetLang, so renaming a member renames the column; the enum order
    ''' does not set the column order, which InitPlanGrid decides.
    ''' </summary>
    Private Enum PlanColumnEnum
        PlanID
        PlanName
        PlanType
        PlanEnabled
        DeviceID
    End Enum
    ''' <summary>
    ''' Same naming rule as PlanColumnEnum; InitPlanDatesGrid adds the columns as PlanDateID,
    ''' PlanID, PlanDateStatus, PlanDate.
    ''' </summary>
    Private Enum PlanDateColumnEnum
        PlanDateID
        PlanID
        PlanDate
        PlanDateStatus
    End Enum
    ''' <summary>
    ''' ActionType has no column of its own; the action type is known from which of the two action
    ''' grids a row is in.
    ''' </summary>
    Private Enum ActionColumnEnum
        ActionType
        ActionStartTime
        ActionEndTime
        ActionInterval
        ActionOrder
    End Enum

    ''' <summary>
    ''' Header text for the date column when a Week plan is shown; it stays unset until SetLang
    ''' runs.
    ''' </summary>
    Private m_StrPlanDateWeek As String
    ''' <summary>
    ''' Header text for the date column when an Other plan is shown, also set by SetLang.
    ''' </summary>
    Private m_StrPlanDateOther As String
#End Region

#Region "初始化"

    ''' <summary>
    ''' Sizes the button panels, hides and collapses the date area until LoadPlanDates shows it for
    ''' a Week or Other plan, then builds the grid columns; both action grids get identical columns,
    ''' so the handlers can share code.
    ''' </summary>
    Public Sub Init()
        BtnPlanAdd.Width = PlPlanButton.Width / 2
        ' The add button takes half of what the select-all box leaves, e.g. panel 200 and box 40
        ' give a button width of 80.
        BtnPlanDateAdd.Width = (PlPlanDateButton.Width - ChkPlanDatesSelectAll.Width) / 2
        BtnActionAdd0.Width = PlActionButton0.Width / 2
        PlPlanDateButton.Visible = False
        ScPlanDates.Panel1Collapsed = True
        Me.InitMonitorPoints()
        Me.InitPlanGrid()
        Me.InitPlanDatesGrid()
        Me.InitActionsGrid(CDgvActions0)
        Me.InitActionsGrid(CDgvActions1)
    End Sub
    ''' <summary>
    ''' The device tree is used only for choosing a device here, so its video stream is switched
    ''' off.
    ''' </summary>
    Public Sub InitMonitorPoints()
        CtlMonitorPoints1.Init()
        CtlMonitorPoints1.ShowVideoStream = False
    End Sub

    '初始化布防计划列表
    Private Sub InitPlanGrid()
        'Plan Type
        Dim dt As New DataTable
        ' Text/value pairs feed the PlanType combo; the values "0", "1" and "2" are the ones
        ' SetLang maps to the Day, Week and Other texts.
        dt.Columns.Add("text")
        dt.Columns.Add("value")
        dt.Rows.Add({"每天", "0"})
        dt.Rows.Add({"每周", "1"})
        dt.Rows.Add({"其他", "2"})

        Dim column As MireRen.DataGridViewColumnEx
        Dim dgvc As DataGridViewCheckBoxColumn
        With CDgvPlans
            .RowHeadersVisible = False          '设置第一行按钮不可编辑
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect   '设置选择行模式为按行选择
            .MultiSelect = False                '设置不可多选
            .Columns.Clear()
            column = New MireRen.DataGridViewColumnEx
            ' The hidden PlanID column is where the handlers read the plan key, rather than from
            ' the row Tag.
            column.Name = PlanColumnEnum.PlanID.ToString
            column.HeaderText = PlanColumnEnum.PlanID.ToString
            column.Visible = False
            .Columns.Add(column)
            column = New MireRen.DataGridViewColumnEx
            column.Name = PlanColumnEnum.DeviceID.ToString
            column.HeaderText = PlanColumnEnum.DeviceID.ToString
            column.Visible = False
            .Columns.Add(column)
            ' Enabled check box; UpdatePlanEnabled keeps at most one checked row in the list.
            dgvc = New DataGridViewCheckBoxColumn
            dgvc.Name = PlanColumnEnum.PlanEnabled.ToString
            dgvc.HeaderText = ""
            dgvc.SortMode = DataGridViewColumnSortMode.NotSortable
            dgvc.ReadOnly = False  '设置可编辑
            dgvc.Width = 20
            .Columns.Add(dgvc)
            ' Plan names are edited in place; the editor is opened by DisplayInput on double-click
            ' or right after a plan is added.
            column = New MireRen.DataGridViewColumnEx
            column.Name = PlanColumnEnum.PlanName.ToString
            column.HeaderText = "计划名称"
            column.AllowEdit = True
            column.AllowDisplayInput = True
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            column.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.InputText
            column.TextFormat = ModAppCtl.TextFormatEnum.Normal
            .Columns.Add(column)
            ' Combo column bound to dt; after a pick, the chosen value arrives in cell.Tag, which
            ' CDgvPlans_CellInputCompleted reads as the new plan type.
            column = New MireRen.DataGridViewColumnEx
            column.Name = PlanColumnEnum.PlanType.ToString
            column.HeaderText = "类型"
            column.AllowEdit = True
            column.AllowDisplayInput = True
            column.InputMode = MireRen.DataGridViewColumnEx.InputModeEnum.InputCombo
            column.TextFormat = ModAppCtl.TextFormatEnum.Normal
            column.Width = 40
            column.DataTable = dt
            .Columns.Add(column)
        End With
    End Sub

    '初始化布防日期列表
    Private Sub InitPlanDatesGrid()
        ' Builds the date grid; its check column mirrors the ones digit of PlanDateStatus, and its
        ' date column is editable only for Other plans (see CDgvPlanDates_CellDoubleClick).
        With CDgvPlanDates
            .RowHeadersVisible = False          '设置第一行按钮不可编辑
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect   '设置选择行模式为按行选择
            .MultiSelect = False                '设置不可多选
            ' Column resizing is locked so the fixed 20-pixel check column keeps its width.
            .AllowUserToResizeColumns = False
            .Columns.Clear()
            Dim column As MireRen.DataGridViewColumnEx
            column = New MireRen.DataGridViewColumnEx
            column.Name = PlanDateColumnEnum.PlanDateID.ToString
            column.HeaderText = PlanDateColumnEnum.PlanDateID.ToString
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.Visible = False
            .Columns.Add(column)
            column = New MireRen.DataGridViewColumnEx
            column.Name = PlanDateColumnEnum.PlanID.ToString
            column.HeaderText = PlanDateColumnEnum.PlanID.ToString
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.Visible = False
            .Columns.Add(column)
            Dim dgvc As DataGridViewCheckBoxColumn
            ' Checked means the ones digit of PlanDateStatus is non-zero; the tens and hundreds
            ' digits are kept by the screenshot and record boxes.
            dgvc = New DataGridViewCheckBoxColumn
            dgvc.Name = PlanDateColumnEnum.PlanDateStatus.ToString
            dgvc.HeaderText = ""
            dgvc.SortMode = DataGridViewColumnSortMode.NotSortable
            dgvc.ReadOnly = False  '设置可编辑
            dgvc.Width = 20
            .Columns.Add(dgvc)
            column = New MireRen.DataGridViewColumnEx
            ' The header set here is replaced on each load with m_StrPlanDateWeek or
            ' m_StrPlanDateOther, depending on plan type.
            column.Name = PlanDateColumnEnum.PlanDate.ToString
            column.HeaderText = PlanDateColumnEnum.PlanDate.ToString
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.AllowEdit = True
            column.AllowDisplayInput = True
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' A date picker is used; the picked value is read back through CDate(cell.Value) in
            ' CDgvPlanDates_CellInputCompleted.
            column.InputMode = DataGridViewColumnEx.InputModeEnum.InputDatePicker
            column.TextFormat = ModAppCtl.TextFormatEnum.Normal
            .Columns.Add(column)

        End With
    End Sub

    '初始化布防动作列表
    Private Sub InitActionsGrid(ByVal cdgv As MireRen.CtlDataGridViewEx)
        ' All four columns are read-only in the grid; actions are changed through
        ' FrmPlanActionInfo on double-click or through the add button.
        With cdgv
            .RowHeadersVisible = False          '设置第一行按钮不可编辑
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect   '设置选择行模式为按行选择
            .MultiSelect = False                '设置不可多选
            .Columns.Clear()
            Dim column As MireRen.DataGridViewColumnEx
            column = New MireRen.DataGridViewColumnEx
            column.Name = ActionColumnEnum.ActionStartTime.ToString
            column.HeaderText = "开始"
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.AllowEdit = False
            column.AllowDisplayInput = False
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            column.TextFormat = ModAppCtl.TextFormatEnum.Normal
            .Columns.Add(column)
            column = New MireRen.DataGridViewColumnEx
            column.Name = ActionColumnEnum.ActionEndTime.ToString
            column.HeaderText = "结束"
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.AllowEdit = False
            column.AllowDisplayInput = False
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            column.TextFormat = ModAppCtl.TextFormatEnum.Normal
            .Columns.Add(column)
            column = New MireRen.DataGridViewColumnEx
            column.Name = ActionColumnEnum.ActionInterval.ToString
            column.HeaderText = "时间间隔(s)"
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.AllowEdit = False
            column.AllowDisplayInput = False
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            column.InputMode = DataGridViewColumnEx.InputModeEnum.InputText
            ' Interval and order cells use an integer text format, yet LoadPlanActions fills the
            ' order cell with preset texts from ActionOrderToDesc.
            column.TextFormat = ModAppCtl.TextFormatEnum.Integer
            .Columns.Add(column)
            column = New MireRen.DataGridViewColumnEx
            column.Name = ActionColumnEnum.ActionOrder.ToString
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            column.HeaderText = "指令"
            column.AllowEdit = False
            column.AllowDisplayInput = False
            column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            column.InputMode = DataGridViewColumnEx.InputModeEnum.InputText
            column.TextFormat = ModAppCtl.TextFormatEnum.Integer
            .Columns.Add(column)
            ' Edit flags are also cleared at grid level so that no input editor opens on click.
            cdgv.AllowEdit = False
            cdgv.AllowDisplayInput = False
        End With
    End Sub
#End Region

#Region "布防计划"
    '加载布防计划列表
    Private Sub LoadPlans(ByVal deviceid As Integer)
        ' The handlers are detached while rows are cleared and refilled; otherwise each new row
        ' could trigger a date reload and each enabled cell write could reach UpdatePlanEnabled
        ' and save.
        RemoveHandler CDgvPlans.SelectionChanged, AddressOf CDgvPlans_SelectionChanged
        RemoveHandler CDgvPlans.CellValueChanged, AddressOf CDgvPlans_CellValueChanged
        CDgvPlans.ClearSelection()
        ' Child grids are cleared first, so stale dates or actions of the previous device never
        ' stay on screen.
        CDgvActions0.Rows.Clear()
        CDgvActions1.Rows.Clear()
        CDgvPlanDates.Rows.Clear()
        CDgvPlans.Rows.Clear()
        SyncLock G_Plans
            ' G_Plans.Item(deviceid) yields the plans of this device only; each becomes one row.
            For Each planinfo As ClsPlans.PlanInfo In G_Plans.Item(deviceid)
                Dim dgvr As DataGridViewRow = CDgvPlans.AddNewRow
                dgvr.Cells(PlanColumnEnum.PlanID.ToString).Value = planinfo.PlanID
                dgvr.Cells(PlanColumnEnum.PlanName.ToString).Value = planinfo.PlanName
                dgvr.Cells(PlanColumnEnum.PlanType.ToString).Value = planinfo.PlanType
                ' Only the stored value 1 gives a checked box; any other value shows unchecked.
                dgvr.Cells(PlanColumnEnum.PlanEnabled.ToString).Value = IIf(planinfo.PlanEnabled = 1, True, False)
                dgvr.Cells(PlanColumnEnum.DeviceID.ToString).Value = planinfo.DeviceID
                ' The Tag keeps the PlanInfo object, which UpdatePlanEnabled and the date handlers
                ' read back.
                dgvr.Tag = planinfo
            Next
        End SyncLock

        ' The selection handler is still detached, so it is called by hand to load dates for
        ' whichever row is selected; it exits at once if none is.
        If CDgvPlans.Rows.Count > 0 Then
            CDgvPlans_SelectionChanged(CDgvPlans, New EventArgs)
        End If
        AddHandler CDgvPlans.SelectionChanged, AddressOf CDgvPlans_SelectionChanged
        AddHandler CDgvPlans.CellValueChanged, AddressOf CDgvPlans_CellValueChanged
    End Sub
    '加载布防日期列表
    Private Sub LoadPlanDates(ByVal plantype As Integer)
        RemoveHandler CDgvPlanDates.SelectionChanged, AddressOf CDgvPlanDates_SelectionChanged
        RemoveHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged
        If CDgvPlans.SelectedRows.Count > 0 Then
            Dim dgvr As DataGridViewRow = CDgvPlans.SelectedRows(0)
            Dim planid As Integer = dgvr.Cells(PlanColumnEnum.PlanID.ToString).Value
            CDgvActions0.Rows.Clear()
            CDgvActions1.Rows.Clear()
            CDgvPlanDates.Rows.Clear()
            Select Case plantype
                ' A Day plan uses a single date record keyed "00000000"; it is created with status
                ' 111 and saved on first view, so simply opening a Day plan can write to the
                ' store.
                Case PlanTypeEnum.Day '每天
                    ScPlanDates.Panel1Collapsed = True

                    Dim pland As ClsPlanDates.PlanDateInfo
                    SyncLock G_Plans
                        If G_Plans.PlanDates.ContainsPlanDate(planid, "00000000") Then
                            pland = G_Plans.PlanDates.GetPlanDateInfo(planid, "00000000")
                        Else
                            pland = New ClsPlanDates.PlanDateInfo
                            pland.PlanDateID = G_Plans.PlanDates.GetNewPlanDateID
                            pland.PlanID = planid
                            pland.PlanDate = "00000000"
                            ' 111 sets all three digits: ones (date on), tens (screenshot, as
                            ' SetPlanDateStatus reads it) and hundreds (record).
                            pland.PlanDateStatus = 111
                            G_Plans.PlanDates.AddPlanDateInfo(pland)
                            G_Plans.PlanDates.SavePlanDates()
                        End If
                    End SyncLock
                    ' The single row is still added to the collapsed date grid, and selected, because
                    ' the action lists read the plan date from that grid's selected row.
                    Dim dgvr2 As DataGridViewRow = CDgvPlanDates.AddNewRow
                    dgvr2.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value = pland.PlanDateID
                    dgvr2.Cells(PlanDateColumnEnum.PlanDate.ToString).Tag = pland.PlanDate
                    ' GetWeekString(0) returns "", so the Day row shows an empty date cell.
                    dgvr2.Cells(PlanDateColumnEnum.PlanDate.ToString).Value = GetWeekString(CType(pland.PlanDate, Integer))
                    ' e.g. status 110 gives 110 Mod 10 = 0, so unchecked; 111 gives 1, so checked.
                    dgvr2.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value = (pland.PlanDateStatus Mod 10 <> 0)
                    dgvr2.Tag = pland
                    dgvr2.Selected = True
                    LoadPlanActions()
                ' A Week plan always shows exactly seven rows, one per weekday, so the add and
                ' delete buttons are hidden.
                Case ClsPlans.PlanTypeEnum.Week '每周
                    ScPlanDates.Panel1Collapsed = False
                    PlPlanDateButton.Visible = True
                    BtnPlanDateAdd.Visible = False
                    BtnPlanDateDelte.Visible = False
                    CDgvPlanDates.Columns(PlanDateColumnEnum.PlanDate.ToString).HeaderText = m_StrPlanDateWeek
                    For day As Integer = 1 To 7
                        Dim pland As ClsPlanDates.PlanDateInfo
                        ' PadLeft builds the weekday key, e.g. day 3 becomes "00000003", which
                        ' converts back to 3 and shows the Wednesday text.
                        Dim strday As String = CStr(day).PadLeft(8, "0"c)
                        SyncLock G_Plans
                            If G_Plans.PlanDates.ContainsPlanDate(planid, strday) Then
                                pland = G_Plans.PlanDates.GetPlanDateInfo(planid, strday)
                            Else
                                pland = New ClsPlanDates.PlanDateInfo
                                pland.PlanDateID = G_Plans.PlanDates.GetNewPlanDateID
                                pland.PlanID = planid
                                pland.PlanDate = strday
                                pland.PlanDateStatus = 111
                                G_Plans.PlanDates.AddPlanDateInfo(pland)
                                G_Plans.PlanDates.SavePlanDates()
                            End If
                        End SyncLock
                        Dim dgvr2 As DataGridViewRow = CDgvPlanDates.AddNewRow
                        dgvr2.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value = pland.PlanDateID
                        dgvr2.Cells(PlanDateColumnEnum.PlanDate.ToString).Tag = pland.PlanDate
                        dgvr2.Cells(PlanDateColumnEnum.PlanDate.ToString).Value = GetWeekString(CType(pland.PlanDate, Integer))
                        dgvr2.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value = (pland.PlanDateStatus Mod 10 <> 0)
                        dgvr2.Tag = pland
                    Next
                    ' The select-all box is synced to the seven rows; LoadPlanActions then fills
                    ' actions only if a date row is selected.
                    PlanDateCheckedStat()
                    LoadPlanActions()

                ' Other plans list real dates; the add and delete buttons are shown so the user
                ' manages the set.
                Case ClsPlans.PlanTypeEnum.Other '其他
                    ScPlanDates.Panel1Collapsed = False
                    PlPlanDateButton.Visible = True
                    BtnPlanDateAdd.Visible = True
                    BtnPlanDateDelte.Visible = True
                    CDgvPlanDates.Columns(PlanDateColumnEnum.PlanDate.ToString).HeaderText = m_StrPlanDateOther
                    SyncLock G_Plans
                        For Each plan As ClsPlanDates.PlanDateInfo In G_Plans.PlanDates(planid)
                            ' Keys up to 7 ("00000000" to "00000007") belong to the Day and Week
                            ' layouts; they are skipped so records left from an earlier plan type
                            ' do not appear as dates.
                            If CLng(plan.PlanDate) <= 7 Then Continue For
                            Dim dgvr2 As DataGridViewRow = CDgvPlanDates.AddNewRow
                            dgvr2.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value = plan.PlanDateID
                            ' Tag keeps the Date value and Value shows it as yyyy/MM/dd text.
                            dgvr2.Cells(PlanDateColumnEnum.PlanDate.ToString).Tag = NorneTia.ClsUtility.yyyyMMdd2Date(plan.PlanDate)
                            dgvr2.Cells(PlanDateColumnEnum.PlanDate.ToString).Value = Format(NorneTia.ClsUtility.yyyyMMdd2Date(plan.PlanDate), "yyyy/MM/dd")
                            dgvr2.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value = (plan.PlanDateStatus Mod 10 <> 0)
                            dgvr2.Tag = plan
                        Next
                    End SyncLock
                    PlanDateCheckedStat()
                    LoadPlanActions()
            End Select
        End If
        ' Handlers come back only after the grid is fully built, so filling rows did not trigger
        ' action reloads or status saves.
        AddHandler CDgvPlanDates.SelectionChanged, AddressOf CDgvPlanDates_SelectionChanged
        AddHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged
    End Sub

    '检查布防日期选中状态
    Private Sub PlanDateCheckedStat()
        Dim checkednum As Integer = 0
        For Each r As DataGridViewRow In CDgvPlanDates.Rows
            If CType(r.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value, Boolean) Then
                checkednum += 1
            End If
        Next
        ' Detached so that setting the box here does not run
        ' ChkPlanDatesSelectAll_CheckStateChanged and overwrite every row.
        RemoveHandler ChkPlanDatesSelectAll.CheckStateChanged, AddressOf ChkPlanDatesSelectAll_CheckStateChanged
        If checkednum = 0 Then
            ChkPlanDatesSelectAll.CheckState = CheckState.Unchecked
        ElseIf checkednum = CDgvPlanDates.Rows.Count Then
            ChkPlanDatesSelectAll.CheckState = CheckState.Checked
        Else
            ChkPlanDatesSelectAll.CheckState = CheckState.Indeterminate
        End If
        AddHandler ChkPlanDatesSelectAll.CheckStateChanged, AddressOf ChkPlanDatesSelectAll_CheckStateChanged

    End Sub
    ''' <summary>
    ''' Maps 1 to 7 onto Monday to Sunday language texts; any other value, including the Day key 0,
    ''' gives "".
    ''' </summary>
    Private Function GetWeekString(ByVal week As Integer) As String
        Select Case week
            Case 1
                Return G_LangWK.GetUnit("commons").GetUnit("week").GetUnit("mon").GetText
            Case 2
                Return G_LangWK.GetUnit("commons").GetUnit("week").GetUnit("tue").GetText
            Case 3
                Return G_LangWK.GetUnit("commons").GetUnit("week").GetUnit("wed").GetText
            Case 4
                Return G_LangWK.GetUnit("commons").GetUnit("week").GetUnit("thur").GetText
            Case 5
                Return G_LangWK.GetUnit("commons").GetUnit("week").GetUnit("fri").GetText
            Case 6
                Return G_LangWK.GetUnit("commons").GetUnit("week").GetUnit("sat").GetText
            Case 7
                Return G_LangWK.GetUnit("commons").GetUnit("week").GetUnit("sun").GetText
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Rebuilds both action grids for the selected date row: grid 0 from the action list of type 0
    ''' and grid 1 from the list of type 1, in the order the store returns them.
    ''' </summary>
    Private Sub LoadPlanActions()
        CDgvActions0.Rows.Clear()
        CDgvActions1.Rows.Clear()
        ' With no date row selected, both grids are left empty.
        If CDgvPlanDates.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = CDgvPlanDates.SelectedRows(0)
        Dim pland As ClsPlanDates.PlanDateInfo = dgvr.Tag
        ' SetPlanDateStatus runs first so the panels, the screenshot and record boxes and the
        ' buttons match this date before its rows appear.
        SetPlanDateStatus(pland.PlanDateStatus)
        SyncLock G_Plans
            For Each plana As ClsPlanActions.PlanActionInfo In G_Plans.PlanDates.PlanActions(pland.PlanDateID, 0)
                Dim dgvr1 As DataGridViewRow = CDgvActions0.AddNewRow
                ' Times are stored as HHmmss strings and shown through HHmmss2TimeDisplay.
                dgvr1.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(plana.ActionStartTime)
                dgvr1.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(plana.ActionEndTime)
                dgvr1.Cells(ActionColumnEnum.ActionInterval.ToString).Value = plana.ActionInterval
                dgvr1.Cells(ActionColumnEnum.ActionOrder.ToString).Value = ActionOrderToDesc(plana.ActionOrder)
                ' The Tag holds the PlanActionInfo that the edit and delete handlers pass to the
                ' store.
                dgvr1.Tag = plana
            Next
            For Each plana As ClsPlanActions.PlanActionInfo In G_Plans.PlanDates.PlanActions(pland.PlanDateID, 1)
                Dim dgvr1 As DataGridViewRow = CDgvActions1.AddNewRow
                dgvr1.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(plana.ActionStartTime)
                dgvr1.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(plana.ActionEndTime)
                dgvr1.Cells(ActionColumnEnum.ActionInterval.ToString).Value = plana.ActionInterval
                dgvr1.Cells(ActionColumnEnum.ActionOrder.ToString).Value = ActionOrderToDesc(plana.ActionOrder)
                dgvr1.Tag = plana
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' This method has no Handles clause here; it decides which action grid it serves from the
    ''' cell's grid name and keeps the rows covering the day by adding filler rows (interval -1,
    ''' empty order) wherever an edited time opens a gap.
    ''' </summary>
    Private Sub CDgvActions0_CellInputCompleted(ByVal cell As System.Windows.Forms.DataGridViewCell, ByVal cancelled As Boolean, ByVal changed As Boolean)

        If cell Is Nothing Then Exit Sub
        Dim cdgv As MireRen.CtlDataGridViewEx
        Dim acttype As Integer
        ' Grid 0 maps to action type 0 and any other grid to type 1, matching the PlanActions
        ' lists that LoadPlanActions loaded.
        If cell.DataGridView.Name = CDgvActions0.Name Then
            cdgv = CDgvActions0
            acttype = 0
        Else
            cdgv = CDgvActions1
            acttype = 1
        End If

        If CDgvPlanDates.SelectedRows.Count <= 0 Then Exit Sub
        If changed AndAlso Not cancelled Then
            If cell Is Nothing Then Exit Sub
            If cell.RowIndex < 0 Then Exit Sub
            Dim dgvrpd As DataGridViewRow = CDgvPlanDates.SelectedRows(0)
            Dim dgvr As DataGridViewRow = cdgv.Rows(cell.RowIndex)

            Dim plandateid As Integer = dgvrpd.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value
            Dim paction As ClsPlanActions.PlanActionInfo = dgvr.Tag
            ' The old start time is kept because UpdateAction finds the record by plan date, type
            ' and start time, so a changed start needs the old key to locate it.
            Dim oldstarttime As String = paction.ActionStartTime
            Select Case cdgv.Columns(cell.ColumnIndex).Name
                Case ActionColumnEnum.ActionStartTime.ToString '开始
                    ' cell.Tag holds the picked Date; e.g. 08:30:00 becomes "083000".
                    paction.ActionStartTime = Format(CType(cell.Tag, Date), "HHmmss")
                    ' First row: its start is kept at midnight unless the new start leaves room
                    ' for a filler row before it.
                    If cell.RowIndex = 0 Then '第一行
                        ' The strings are compared as numbers; e.g. end "120000" and start
                        ' "115930" differ by 70, which is under 100, so the start snaps back to
                        ' "000000".
                        If CLng(paction.ActionEndTime) - CLng(paction.ActionStartTime) < 100 OrElse CLng(paction.ActionStartTime) < 100 Then
                            dgvr.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = "00:00:00"
                            paction.ActionStartTime = "000000"
                        Else
                            SyncLock G_Plans
                                G_Plans.PlanDates.Actions.UpdateAction(paction.PlanDateID, paction.ActionType, oldstarttime, paction)
                                ' e.g. start moved to "080000" on a row ending "120000": the row
                                ' is updated and a filler 00:00:00 to 08:00:00 is inserted above
                                ' it.
                                Dim dgvrn As DataGridViewRow = cdgv.InsertNewRow(0)
                                dgvrn.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = "00:00:00"
                                dgvrn.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction.ActionStartTime)
                                dgvrn.Cells(ActionColumnEnum.ActionInterval.ToString).Value = "-1"
                                dgvrn.Cells(ActionColumnEnum.ActionOrder.ToString).Value = "-1"
                                Dim paction1 As New ClsPlanActions.PlanActionInfo
                                paction1.PlanDateID = plandateid
                                paction1.ActionType = acttype
                                paction1.ActionStartTime = "000000"
                                paction1.ActionEndTime = paction.ActionStartTime
                                paction1.ActionInterval = -1
                                paction1.ActionOrder = ""
                                dgvrn.Tag = paction1
                                G_Plans.PlanDates.Actions.AddAction(paction1)
                            End SyncLock
                        End If
                    Else
                        ' Later rows: the previous row is the neighbour whose end bounds the gap.
                        Dim dgvr0 As DataGridViewRow = cdgv.Rows(cell.RowIndex - 1)
                        Dim paction0 As ClsPlanActions.PlanActionInfo = dgvr0.Tag
                        If (CLng(paction.ActionEndTime) - CLng(paction.ActionStartTime) < 100 OrElse CLng(paction.ActionStartTime) - CLng(paction0.ActionStartTime) < 100) Then
                            ' On a too-small gap the start snaps to the previous row's end, so the
                            ' two rows touch.
                            dgvr.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction0.ActionEndTime)
                            paction.ActionStartTime = paction0.ActionEndTime
                        Else
                            SyncLock G_Plans
                                G_Plans.PlanDates.Actions.UpdateAction(paction.PlanDateID, paction.ActionType, oldstarttime, paction)
                                ' The filler goes at the edited row's index, i.e. between the
                                ' previous row and the edited one, spanning the previous end to
                                ' the new start.
                                Dim dgvrn As DataGridViewRow = cdgv.InsertNewRow(dgvr.Index)
                                dgvrn.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction0.ActionEndTime)
                                dgvrn.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction.ActionStartTime)
                                dgvrn.Cells(ActionColumnEnum.ActionInterval.ToString).Value = "-1"
                                dgvrn.Cells(ActionColumnEnum.ActionOrder.ToString).Value = "-1"
                                Dim paction1 As New ClsPlanActions.PlanActionInfo
                                paction1.PlanDateID = plandateid
                                paction1.ActionType = acttype
                                paction1.ActionStartTime = paction0.ActionEndTime
                                paction1.ActionEndTime = paction.ActionStartTime
                                paction1.ActionInterval = -1
                                paction1.ActionOrder = ""
                                dgvrn.Tag = paction1
                                G_Plans.PlanDates.Actions.AddAction(paction1)
                            End SyncLock
                        End If
                    End If

                ' End-time edits mirror the start case, using the next row or 23:59:59 as the
                ' bound.
                Case ActionColumnEnum.ActionEndTime.ToString '结束
                    paction.ActionEndTime = Format(CType(cell.Tag, Date), "HHmmss")
                    If cell.RowIndex = cdgv.Rows.Count - 1 Then '最后一行
                        ' e.g. end "235930" is 29 below "235959", so the end snaps to 23:59:59 and
                        ' no filler is added.
                        If CLng(paction.ActionEndTime) - CLng(paction.ActionStartTime) < 100 OrElse CLng("235959") - CLng(paction.ActionEndTime) < 100 Then
                            dgvr.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = "23:59:59"
                            paction.ActionEndTime = "235959"
                        Else
                            SyncLock G_Plans
                                G_Plans.PlanDates.Actions.UpdateAction(paction.PlanDateID, paction.ActionType, oldstarttime, paction)
                                ' e.g. end moved to "180000": the row is updated and a filler
                                ' 18:00:00 to 23:59:59 is appended.
                                Dim dgvrn As DataGridViewRow = cdgv.AddNewRow
                                dgvrn.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction.ActionEndTime)
                                dgvrn.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = "23:59:59"
                                dgvrn.Cells(ActionColumnEnum.ActionInterval.ToString).Value = "-1"
                                dgvrn.Cells(ActionColumnEnum.ActionOrder.ToString).Value = "-1"
                                Dim paction1 As New ClsPlanActions.PlanActionInfo
                                paction1.PlanDateID = plandateid
                                paction1.ActionType = acttype
                                paction1.ActionStartTime = paction.ActionEndTime
                                paction1.ActionEndTime = "235959"
                                paction1.ActionInterval = -1
                                paction1.ActionOrder = ""
                                dgvrn.Tag = paction1
                                G_Plans.PlanDates.Actions.AddAction(paction1)
                            End SyncLock
                        End If
                    Else
                        Dim dgvr0 As DataGridViewRow = cdgv.Rows(cell.RowIndex + 1)
                        Dim paction0 As ClsPlanActions.PlanActionInfo = dgvr0.Tag
                        If (CLng(paction.ActionEndTime) - CLng(paction.ActionStartTime) < 100 OrElse CLng(paction0.ActionStartTime) - CLng(paction.ActionEndTime) < 100) Then
                            ' On a too-small gap the end snaps to the next row's start, so the
                            ' rows touch.
                            dgvr.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction0.ActionStartTime)
                            paction.ActionEndTime = paction0.ActionStartTime
                        Else
                            SyncLock G_Plans
                                G_Plans.PlanDates.Actions.UpdateAction(paction.PlanDateID, paction.ActionType, oldstarttime, paction)
                                ' The filler goes just below the edited row, spanning the new end
                                ' to the next row's start.
                                Dim dgvrn As DataGridViewRow = cdgv.InsertNewRow(dgvr.Index + 1)
                                dgvrn.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction.ActionEndTime)
                                dgvrn.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(paction0.ActionStartTime)
                                dgvrn.Cells(ActionColumnEnum.ActionInterval.ToString).Value = "-1"
                                dgvrn.Cells(ActionColumnEnum.ActionOrder.ToString).Value = "-1"
                                Dim paction1 As New ClsPlanActions.PlanActionInfo
                                paction1.PlanDateID = plandateid
                                paction1.ActionType = acttype
                                paction1.ActionStartTime = paction.ActionEndTime
                                paction1.ActionEndTime = paction0.ActionStartTime
                                paction1.ActionInterval = -1
                                paction1.ActionOrder = ""
                                dgvrn.Tag = paction1
                                G_Plans.PlanDates.Actions.AddAction(paction1)
                            End SyncLock
                        End If
                    End If
                ' Interval and order edits change no times, so the old start key is still the
                ' current one.
                Case ActionColumnEnum.ActionInterval.ToString '设定间隔
                    paction.ActionInterval = CType(cell.Value, Integer)
                    G_Plans.PlanDates.Actions.UpdateAction(paction.PlanDateID, paction.ActionType, oldstarttime, paction)
                Case ActionColumnEnum.ActionOrder.ToString '指令
                    paction.ActionOrder = cell.Value
                    G_Plans.PlanDates.Actions.UpdateAction(paction.PlanDateID, paction.ActionType, oldstarttime, paction)
            End Select
            ' One save after the Select Case covers every branch, including the snap-back branches
            ' that only changed the row object.
            G_Plans.PlanDates.Actions.SavePlanActions()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the add button at half the panel width whenever the panel resizes.
    ''' </summary>
    Private Sub PlPlanButton_SizeChanged(sender As Object, e As EventArgs) Handles PlPlanButton.SizeChanged
        BtnPlanAdd.Width = PlPlanButton.Width / 2
    End Sub
    Private Sub PlPlanDateButton_Resize(sender As Object, e As EventArgs) Handles PlPlanDateButton.Resize
        BtnPlanDateAdd.Width = (PlPlanDateButton.Width - ChkPlanDatesSelectAll.Width) / 2
    End Sub
    Private Sub PlActionButton0_Resize(sender As Object, e As EventArgs) Handles PlActionButton0.Resize
        ' The add button takes half of the width the screenshot box leaves; the next handler does
        ' the same with the record box.
        BtnActionAdd0.Width = (PlActionButton0.Width - ChkScreenshot.Width) / 2
    End Sub
    Private Sub PlActionButton1_Resize(sender As Object, e As EventArgs) Handles PlActionButton1.Resize
        BtnActionAdd1.Width = (PlActionButton1.Width - ChkRecord.Width) / 2
    End Sub


    ''' <summary>
    ''' Adds a Day-type, disabled plan to the device picked in the tree and opens its name for
    ''' editing; with no device picked it only disables the right-hand panel.
    ''' </summary>
    Private Sub BtnPlanAdd_Click(sender As Object, e As EventArgs) Handles BtnPlanAdd.Click
        Dim devInfo As ClsDBDevices.DBDeviceInfo = CtlMonitorPoints1.SelectedDevice
        If Not IsNothing(devInfo) Then
            Dim plan As New PlanInfo
            Dim dgvr As DataGridViewRow
            Dim planname As String = "Storage Plan"
            Dim newplanid As Integer
            Dim planindex As Integer = 0
            SyncLock G_Plans
                newplanid = G_Plans.GetNewPlanID
                ' Finds the first free name for this device, e.g. with "Storage Plan" and "Storage
                ' Plan1" taken the loop stops at "Storage Plan2".
                While G_Plans.ContainsPlanName(devInfo.DeviceID, planname)
                    planindex += 1
                    planname = "Storage Plan" & planindex
                End While
                plan.PlanID = newplanid
                plan.PlanName = planname
                plan.PlanType = PlanTypeEnum.Day
                plan.PlanEnabled = 0
                plan.DeviceID = devInfo.DeviceID
                ' The row is added only if the store accepts the plan; SavePlans runs either way.
                If G_Plans.AddPlan(newplanid, plan) Then
                    dgvr = CDgvPlans.AddNewRow
                    dgvr.Cells(PlanColumnEnum.PlanID.ToString).Value = CStr(newplanid)
                    dgvr.Cells(PlanColumnEnum.PlanName.ToString).Value = planname
                    dgvr.Cells(PlanColumnEnum.PlanType.ToString).Value = CStr(plan.PlanType)
                    dgvr.Cells(PlanColumnEnum.DeviceID.ToString).Value = CStr(plan.DeviceID)
                    dgvr.Tag = plan
                    ' Selecting the row fires the attached selection handler, which loads the new
                    ' plan's dates; the nested SyncLock G_Plans it takes does not block, because
                    ' Monitor locks are re-entrant on the same thread.
                    dgvr.Selected = True
                    CDgvPlans.AllowEdit = True
                    CDgvPlans.AllowDisplayInput = True
                    ' Opens the name editor right away so the user can rename the default name;
                    ' the result comes back through CDgvPlans_CellInputCompleted.
                    CDgvPlans.DisplayInput(dgvr.Index, CDgvPlans.Columns(PlanColumnEnum.PlanName.ToString).Index, False)

                End If
                G_Plans.SavePlans()
            End SyncLock
            ScMonitorPoints.Panel2.Enabled = True
        Else
            ScMonitorPoints.Panel2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Asks before deleting the selected plan; message unit "001" has its "#x#" placeholder
    ''' replaced with the plan name.
    ''' </summary>
    Private Sub BtnPlanDelete_Click(sender As Object, e As EventArgs) Handles BtnPlanDelete.Click
        If CDgvPlans.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = CDgvPlans.SelectedRows(0)
        Dim planid As Integer = dgvr.Cells(PlanColumnEnum.PlanID.ToString).Value
        SyncLock G_Plans
            If Not G_Plans.ContainsPlanID(planid) Then Exit Sub
            Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlStoragePlan").GetUnit("msgs").GetUnit("001").GetText()
            msg = Replace(msg, "#x#", dgvr.Cells(PlanColumnEnum.PlanName.ToString).Value)
            If SysMsgBox(msg, SysMsgBoxStyle.YesNo, G_MSG_TITLE) = SysMsgBoxResult.Yes Then
                G_Plans.RemovePlan(planid)
                G_Plans.SavePlans()
                CDgvPlans.Rows.Remove(dgvr)

                ' When the last plan is removed no selection change reloads the child grids, so
                ' they are cleared here.
                If CDgvPlans.Rows.Count <= 0 Then
                    CDgvActions0.Rows.Clear()
                    CDgvActions1.Rows.Clear()
                    CDgvPlanDates.Rows.Clear()
                End If
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Clicking the type cell turns editing on so its combo can open; CDgvPlans_CellInputCompleted
    ''' turns it off again.
    ''' </summary>
    Private Sub CDgvPlans_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPlans.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If CDgvPlans.Columns(e.ColumnIndex).Name = PlanColumnEnum.PlanType.ToString Then
            CDgvPlans.AllowEdit = True
            CDgvPlans.AllowDisplayInput = True

        ElseIf CDgvPlanDates.Columns(e.ColumnIndex).Name = PlanDateColumnEnum.PlanDateStatus.ToString Then
            Dim dgvcc As DataGridViewCheckBoxCell = CDgvPlans.Rows(e.RowIndex).Cells(e.ColumnIndex)
            dgvcc.Value = Not CType(dgvcc.Value, Boolean)
            PlanDateCheckedStat()
        End If
    End Sub

    ''' <summary>
    ''' A double-click opens the input editor only on the name column.
    ''' </summary>
    Private Sub CDgvPlans_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPlans.CellDoubleClick
        If CDgvPlans.Columns(e.ColumnIndex).Name = PlanColumnEnum.PlanName.ToString Then
            CDgvPlans.AllowEdit = True
            CDgvPlans.AllowDisplayInput = True
            CDgvPlans.DisplayInput(e.RowIndex, e.ColumnIndex, False)
        End If
    End Sub

    ''' <summary>
    ''' Finishes an in-place edit of a plan's name or type, checking it against the store copy from
    ''' GetPlanInfo rather than the row Tag.
    ''' </summary>
    Private Sub CDgvPlans_CellInputCompleted(ByVal cell As System.Windows.Forms.DataGridViewCell, ByVal cancelled As Boolean, ByVal changed As Boolean) Handles CDgvPlans.CellInputCompleted
        Dim dgvr As DataGridViewRow = CDgvPlans.Rows(cell.RowIndex)
        Dim deviceid As Integer = dgvr.Cells(PlanColumnEnum.DeviceID.ToString).Value
        Dim planid As Integer = dgvr.Cells(PlanColumnEnum.PlanID.ToString).Value
        SyncLock G_Plans
            Dim plan As ClsPlans.PlanInfo = G_Plans.GetPlanInfo(planid)
            If CDgvPlans.Columns(cell.ColumnIndex).Name = PlanColumnEnum.PlanName.ToString Then
                Dim newplanname As String = cell.Value
                ' Option Compare Text makes this comparison case-insensitive, so renaming "plan a"
                ' to "Plan A" counts as no change and is not saved.
                If newplanname <> plan.PlanName Then
                    Dim msg As String
                    ' Duplicate check within the same device, leaving out the plan being renamed.
                    If Not cancelled AndAlso G_Plans.ContainsPlanName(deviceid, newplanname, planid) Then
                        msg = G_LangWK.GetUnit("controls").GetUnit("CtlStoragePlan").GetUnit("msgs").GetUnit("000").GetText()
                        SysMsgBox(msg, SysMsgBoxStyle.OkOnly, G_MSG_TITLE)
                        dgvr.Cells(PlanColumnEnum.PlanName.ToString).Value = plan.PlanName
                        CDgvPlans.AllowEdit = True
                        CDgvPlans.AllowDisplayInput = True
                        ' After the duplicate warning the old name is restored and the editor
                        ' reopened, so the user must choose again or cancel.
                        CDgvPlans.DisplayInput(cell.RowIndex, cell.ColumnIndex, False)
                    Else
                        CDgvPlans.AllowEdit = False
                        CDgvPlans.AllowDisplayInput = False
                        plan.PlanName = newplanname
                        G_Plans.UpdatePlan(plan)
                        G_Plans.SavePlans()
                        dgvr.Tag = plan
                    End If
                Else
                    CDgvPlans.AllowEdit = False
                    CDgvPlans.AllowDisplayInput = False
                End If
            ElseIf CDgvPlans.Columns(cell.ColumnIndex).Name = PlanColumnEnum.PlanType.ToString Then
                ' For the combo column cell.Tag holds the chosen value, e.g. "1" for Week.
                Dim newplantype As Integer = cell.Tag
                If newplantype <> plan.PlanType Then
                    CDgvPlans.AllowEdit = False
                    CDgvPlans.AllowDisplayInput = False
                    plan.PlanType = newplantype
                    G_Plans.UpdatePlan(plan)
                    G_Plans.SavePlans()
                    dgvr.Tag = plan
                    ' Changing the type rebuilds the date grid at once in the new layout, which
                    ' may create the Day or Week records.
                    LoadPlanDates(newplantype)
                Else
                    CDgvPlans.AllowEdit = False
                    CDgvPlans.AllowDisplayInput = False
                End If
            End If
        End SyncLock

    End Sub
    Private Sub CDgvPlans_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPlans.CellValueChanged
        ' Detached for the duration because UpdatePlanEnabled writes False into other rows'
        ' enabled cells, which would re-enter this handler.
        RemoveHandler CDgvPlans.CellValueChanged, AddressOf CDgvPlans_CellValueChanged
        If CDgvPlans.Columns(e.ColumnIndex).Name = PlanColumnEnum.PlanEnabled.ToString Then
            UpdatePlanEnabled()
        End If
        AddHandler CDgvPlans.CellValueChanged, AddressOf CDgvPlans_CellValueChanged
    End Sub
    ''' <summary>
    ''' Saves the enabled state of the selected plan and, when it is turned on, turns off every
    ''' other enabled plan in the list.
    ''' </summary>
    Private Sub UpdatePlanEnabled()
        If CDgvPlans.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = CDgvPlans.SelectedRows(0)
        Dim pland As ClsPlans.PlanInfo = CType(dgvr.Tag, ClsPlans.PlanInfo)
        ' e.g. a checked box gives 1 and an unchecked one 0, the values PlanInfo stores.
        Dim planenabled As Integer = IIf(CBool(dgvr.Cells(PlanColumnEnum.PlanEnabled.ToString).Value), 1, 0)
        SyncLock G_Plans
            If pland.PlanEnabled <> planenabled Then '状态发生变化
                pland.PlanEnabled = planenabled
                G_Plans.UpdatePlan(pland)
                G_Plans.SavePlans()
                dgvr.Tag = pland
            End If
            If planenabled = 1 Then
                '单位通道只能存在一列计划 将除自身外的计划同组其他计划都设为false
                For Each drow As DataGridViewRow In CDgvPlans.Rows
                    If drow.Index <> dgvr.Index Then
                        Dim plan1 As ClsPlans.PlanInfo = CType(drow.Tag, ClsPlans.PlanInfo)
                        If plan1.PlanEnabled = 1 Then
                            drow.Cells(PlanColumnEnum.PlanEnabled.ToString).Value = False
                            plan1.PlanEnabled = 0
                            G_Plans.UpdatePlan(plan1)
                            G_Plans.SavePlans()
                        End If
                    End If
                Next
            End If
        End SyncLock
    End Sub
#End Region

#Region "布防日期"

    ''' <summary>
    ''' A status click toggles the check box in code; the value change then reaches
    ''' CDgvPlanDates_CellValueChanged, which saves it and refreshes the select-all box.
    ''' </summary>
    Private Sub CDgvPlanDates_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPlanDates.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If CDgvPlanDates.Columns(e.ColumnIndex).Name = PlanDateColumnEnum.PlanDate.ToString Then

        ElseIf CDgvPlanDates.Columns(e.ColumnIndex).Name = PlanDateColumnEnum.PlanDateStatus.ToString Then
            ' The select-all handler is detached around the toggle so the click cannot cascade
            ' into a change of every row.
            RemoveHandler ChkPlanDatesSelectAll.CheckStateChanged, AddressOf ChkPlanDatesSelectAll_CheckStateChanged
            If CDgvPlans.SelectedRows.Count > 0 Then
                Dim dgvcc As DataGridViewCheckBoxCell = CDgvPlanDates.Rows(e.RowIndex).Cells(e.ColumnIndex)
                dgvcc.Value = Not CType(dgvcc.Value, Boolean)
            End If
            AddHandler ChkPlanDatesSelectAll.CheckStateChanged, AddressOf ChkPlanDatesSelectAll_CheckStateChanged
        End If
    End Sub

    ''' <summary>
    ''' Date editing is allowed only for Other plans; Day and Week keys are fixed, so their rows
    ''' stay read-only.
    ''' </summary>
    Private Sub CDgvPlanDates_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPlanDates.CellDoubleClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If CDgvPlanDates.Columns(e.ColumnIndex).Name = PlanDateColumnEnum.PlanDate.ToString Then
            CDgvPlanDates.AllowEdit = False
            CDgvPlanDates.AllowDisplayInput = False
            If CDgvPlans.SelectedRows.Count > 0 Then
                Dim dgvrp As DataGridViewRow = CDgvPlans.SelectedRows(0)
                Dim pland As ClsPlans.PlanInfo = dgvrp.Tag
                If pland.PlanType = ClsPlans.PlanTypeEnum.Other Then
                    CDgvPlanDates.AllowEdit = True
                    CDgvPlanDates.AllowDisplayInput = True
                    CDgvPlanDates.DisplayInput(e.RowIndex, e.ColumnIndex, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A status change is saved and the select-all box updated; date changes are handled in
    ''' CDgvPlanDates_CellInputCompleted instead.
    ''' </summary>
    Private Sub CDgvPlanDates_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPlanDates.CellValueChanged
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        If CDgvPlanDates.Columns(e.ColumnIndex).Name = PlanDateColumnEnum.PlanDate.ToString Then

        ElseIf CDgvPlanDates.Columns(e.ColumnIndex).Name = PlanDateColumnEnum.PlanDateStatus.ToString Then
            Dim dgvr As DataGridViewRow = CDgvPlanDates.Rows(e.RowIndex)
            UpdatePlanDateStatus(dgvr, True)
            PlanDateCheckedStat()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the three-digit status from the stored tens and hundreds digits plus the row's
    ''' check box, and writes it only when the value changed.
    ''' </summary>
    Private Sub UpdatePlanDateStatus(ByVal gridrow As DataGridViewRow, ByVal saveplandates As Boolean)
        Dim pland As ClsPlanDates.PlanDateInfo = gridrow.Tag
        If pland IsNot Nothing Then
            Dim newstatus As Integer = 0
            ' The tens digit survives when status Mod 100 exceeds 1, e.g. 111 gives 11, so +10;
            ' 101 gives 1, so no screenshot digit.
            If pland.PlanDateStatus Mod 100 > 1 Then newstatus += 10
            If pland.PlanDateStatus \ 100 = 1 Then newstatus += 100
            ' e.g. stored 110 with the box checked gives 10 + 100 + 1 = 111, which differs and is
            ' saved.
            If CBool(gridrow.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value) Then newstatus += 1
            If pland.PlanDateStatus <> newstatus Then
                pland.PlanDateStatus = newstatus
                SyncLock G_Plans
                    G_Plans.PlanDates.UpdatePlanDateInfo(pland)
                    ' saveplandates False lets the select-all handler batch one SavePlanDates
                    ' after updating many rows.
                    If saveplandates Then G_Plans.PlanDates.SavePlanDates()
                End SyncLock
                ' The action panels are refreshed from this row's status, which the select-all
                ' handler corrects afterwards to the selected row.
                SetPlanDateStatus(pland.PlanDateStatus)
                gridrow.Tag = pland
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows a status value on the action area: ones digit 1 enables both action panels, tens digit
    ''' checks the screenshot box (grid 0 buttons), hundreds digit checks the record box (grid 1
    ''' buttons).
    ''' </summary>
    Private Sub SetPlanDateStatus(ByVal plandatestatus As Integer)
        PlActionButton0.Enabled = (plandatestatus Mod 10 = 1)
        PlActionButton1.Enabled = (plandatestatus Mod 10 = 1)
        ' Both boxes share one handler; it is detached so loading a status does not write it
        ' straight back.
        RemoveHandler ChkScreenshot.CheckedChanged, AddressOf ChkScreenshot_CheckedChanged
        RemoveHandler ChkRecord.CheckedChanged, AddressOf ChkScreenshot_CheckedChanged
        ' e.g. 101: Mod 100 is 1, so screenshot unchecked; 101 \ 100 is 1, so record checked; Mod
        ' 10 is 1, so the panels are enabled.
        ChkScreenshot.Checked = (plandatestatus Mod 100 > 1)
        ChkRecord.Checked = (plandatestatus \ 100 > 0)
        AddHandler ChkScreenshot.CheckedChanged, AddressOf ChkScreenshot_CheckedChanged
        AddHandler ChkRecord.CheckedChanged, AddressOf ChkScreenshot_CheckedChanged

        BtnActionAdd0.Enabled = ChkScreenshot.Checked
        BtnActionDelete0.Enabled = ChkScreenshot.Checked
        BtnActionAdd1.Enabled = ChkRecord.Checked
        BtnActionDelete1.Enabled = ChkRecord.Checked
    End Sub

    ''' <summary>
    ''' Keeps at least one of the two boxes checked, then writes both into the selected date's
    ''' status.
    ''' </summary>
    Private Sub ChkScreenshot_CheckedChanged(sender As Object, e As EventArgs) Handles ChkRecord.CheckedChanged, _
       ChkScreenshot.CheckedChanged
        Dim chk As CheckBox = CType(sender, CheckBox)
        ' If the user clears the last checked box it is set back on, with the handler detached so
        ' no second pass runs.
        If Not chk.Checked AndAlso Not ChkScreenshot.Checked AndAlso Not ChkRecord.Checked Then
            RemoveHandler chk.CheckedChanged, AddressOf ChkScreenshot_CheckedChanged
            chk.Checked = True
            AddHandler chk.CheckedChanged, AddressOf ChkScreenshot_CheckedChanged
        End If
        If CDgvPlanDates.SelectedRows.Count > 0 Then
            Dim dgvr As DataGridViewRow = CDgvPlanDates.SelectedRows(0)
            Dim pland As ClsPlanDates.PlanDateInfo = CType(dgvr.Tag, ClsPlanDates.PlanDateInfo)
            ' Only tens and hundreds are set here; UpdatePlanDateStatus adds the ones digit from
            ' the row check box, e.g. clearing record on 111 gives 10, then 11 is saved.
            Dim plandstatus As Integer = 0
            If ChkScreenshot.Checked Then plandstatus += 10
            If ChkRecord.Checked Then plandstatus += 100
            pland.PlanDateStatus = plandstatus
            dgvr.Tag = pland
            UpdatePlanDateStatus(dgvr, True)
        End If
    End Sub
    ''' <summary>
    ''' Applies a date picked for an Other plan, then moves the row so the grid stays in ascending
    ''' date order.
    ''' </summary>
    Private Sub CDgvPlanDates_CellInputCompleted(ByVal cell As System.Windows.Forms.DataGridViewCell, ByVal cancelled As Boolean, ByVal changed As Boolean) Handles CDgvPlanDates.CellInputCompleted
        If cell IsNot Nothing AndAlso changed Then
            Dim dgvr As DataGridViewRow = CDgvPlanDates.Rows(cell.RowIndex)
            Dim pland As ClsPlanDates.PlanDateInfo = dgvr.Tag
            Dim strdate As String = NorneTia.ClsUtility.Date2yyyyMMdd(CDate(cell.Value))
            SyncLock G_Plans
                ' The new key is taken only if no other date of the same plan has it; otherwise
                ' the record keeps its old date.
                If Not G_Plans.PlanDates.ContainsOtherPlanDate(pland.PlanID, pland.PlanDateID, strdate) Then
                    pland.PlanDate = NorneTia.ClsUtility.Date2yyyyMMdd(CDate(cell.Value))
                    G_Plans.PlanDates.UpdatePlanDateInfo(pland)
                    G_Plans.PlanDates.SavePlanDates()
                End If
            End SyncLock
            ' The cell is rewritten from the stored key, so a rejected duplicate shows the old
            ' date again.
            dgvr.Cells(PlanDateColumnEnum.PlanDate.ToString).Value = NorneTia.ClsUtility.yyyyMMdd2DateDisplay(pland.PlanDate)
            dgvr.Cells(PlanDateColumnEnum.PlanDate.ToString).Tag = NorneTia.ClsUtility.yyyyMMdd2Date(pland.PlanDate)
            ' Detached because the copied row's status cell is filled while moving and must not
            ' trigger a save.
            RemoveHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged
            For Each dgvtmp As DataGridViewRow In CDgvPlanDates.Rows
                Dim plandtmp As ClsPlanDates.PlanDateInfo = CType(dgvtmp.Tag, ClsPlanDates.PlanDateInfo)
                ' e.g. rows A < B < C with A edited to fall between B and C: a copy goes before C,
                ' the old row is removed and the copy selected.
                If CLng(plandtmp.PlanDate) > CLng(pland.PlanDate) Then
                    Dim dgvrn As DataGridViewRow = CDgvPlanDates.InsertNewRow(dgvtmp.Index)

                    dgvrn.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value = pland.PlanDateID
                    dgvrn.Cells(PlanDateColumnEnum.PlanDate.ToString).Tag = NorneTia.ClsUtility.yyyyMMdd2Date(pland.PlanDate)
                    dgvrn.Cells(PlanDateColumnEnum.PlanDate.ToString).Value = Format(NorneTia.ClsUtility.yyyyMMdd2Date(pland.PlanDate), "yyyy/MM/dd")
                    dgvrn.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value = (pland.PlanDateStatus Mod 10 <> 0)
                    dgvrn.Tag = pland
                    CDgvPlanDates.Rows.Remove(dgvr)
                    dgvrn.Selected = True
                    Exit For
                ElseIf dgvtmp.Index = CDgvPlanDates.Rows.Count - 1 AndAlso CLng(plandtmp.PlanDate) < CLng(pland.PlanDate) Then
                    Dim dgvrn As DataGridViewRow = CDgvPlanDates.AddNewRow
                    dgvrn.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value = pland.PlanDateID
                    dgvrn.Cells(PlanDateColumnEnum.PlanDate.ToString).Tag = NorneTia.ClsUtility.yyyyMMdd2Date(pland.PlanDate)
                    dgvrn.Cells(PlanDateColumnEnum.PlanDate.ToString).Value = Format(NorneTia.ClsUtility.yyyyMMdd2Date(pland.PlanDate), "yyyy/MM/dd")
                    dgvrn.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value = (pland.PlanDateStatus Mod 10 <> 0)
                    dgvrn.Tag = pland
                    CDgvPlanDates.Rows.Remove(dgvr)
                    dgvrn.Selected = True
                    Exit For
                End If
            Next
            AddHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged
        End If
        ' Editing is always turned off again, so the next click does not open an editor.
        CDgvPlanDates.AllowEdit = False
        CDgvPlanDates.AllowDisplayInput = False
    End Sub

    ''' <summary>
    ''' Picking a device loads its plans and enables the right-hand panel.
    ''' </summary>
    Private Sub CtlMonitorPoints1_DeviceSelectedEvent(devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitorPoints1.DeviceSelectedEvent
        LoadPlans(devInfo.DeviceID)
        ScMonitorPoints.Panel2.Enabled = True
    End Sub

    ''' <summary>
    ''' Plans belong to devices, so picking a monitor point clears all grids and disables the panel.
    ''' </summary>
    Private Sub CtlMonitorPoints1_PointSelectedEvent(point As ClsDBPoints.DBPointInfo) Handles CtlMonitorPoints1.PointSelectedEvent
        CDgvPlans.Rows.Clear()
        CDgvPlanDates.Rows.Clear()
        CDgvActions0.Rows.Clear()
        CDgvActions1.Rows.Clear()
        ScMonitorPoints.Panel2.Enabled = False
    End Sub

    ''' <summary>
    ''' The plan type comes from the store copy via GetPlanInfo, not from the row, before
    ''' LoadPlanDates rebuilds the dates.
    ''' </summary>
    Private Sub CDgvPlans_SelectionChanged(sender As Object, e As EventArgs) Handles CDgvPlans.SelectionChanged
        If CDgvPlans.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = CDgvPlans.SelectedRows(0)
        Dim planid As Integer = dgvr.Cells(PlanColumnEnum.PlanID.ToString).Value
        SyncLock G_Plans
            Dim plan As ClsPlans.PlanInfo = G_Plans.GetPlanInfo(planid)
            LoadPlanDates(CInt(plan.PlanType))
        End SyncLock
    End Sub
    ''' <summary>
    ''' Each change of the selected date reloads both action grids.
    ''' </summary>
    Private Sub CDgvPlanDates_SelectionChanged(sender As Object, e As EventArgs) Handles CDgvPlanDates.SelectionChanged
        LoadPlanActions()
    End Sub
    ''' <summary>
    ''' Adds a date to an Other plan: the day after the last entry of the plan's date list, or today
    ''' if it has none, with status 111.
    ''' </summary>
    Private Sub BtnPlanDatesAdd_Click(sender As Object, e As EventArgs) Handles BtnPlanDateAdd.Click
        ' Detached so that adding and selecting the new row does not load actions halfway;
        ' LoadPlanActions is called once the row is filled.
        RemoveHandler CDgvPlanDates.SelectionChanged, AddressOf CDgvPlanDates_SelectionChanged
        RemoveHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged
        If CDgvPlans.SelectedRows.Count > 0 Then
            Dim planid As Integer = CDgvPlans.SelectedRows(0).Cells(PlanColumnEnum.PlanID.ToString).Value
            Dim dgvr As DataGridViewRow = CDgvPlanDates.AddNewRow
            Dim plandate As New ClsPlanDates.PlanDateInfo
            SyncLock G_Plans
                Dim plan As ClsPlans.PlanInfo = G_Plans.GetPlanInfo(planid)
                Dim plandates As New System.Collections.ObjectModel.Collection(Of ClsPlanDates.PlanDateInfo)
                plandates = G_Plans.GetPlanInfo(planid).Item(PlanTypeEnum.Other)
                plandate.PlanDateID = G_Plans.PlanDates.GetNewPlanDateID
                plandate.PlanID = plan.PlanID
                If plandates.Count > 0 Then
                    ' DateAdd handles month and year rollover, so the last day of a month moves to
                    ' the first of the next.
                    plandate.PlanDate = NorneTia.ClsUtility.Date2yyyyMMdd(DateAdd(DateInterval.Day, 1, NorneTia.ClsUtility.yyyyMMdd2Date(plandates(plandates.Count - 1).PlanDate)))
                Else
                    plandate.PlanDate = NorneTia.ClsUtility.Date2yyyyMMdd(Now)
                End If
                plandate.PlanDateStatus = 111
                G_Plans.PlanDates.AddPlanDateInfo(plandate)
                G_Plans.PlanDates.SavePlanDates()
            End SyncLock
            dgvr.Selected = True
            dgvr.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value = plandate.PlanDateID
            dgvr.Cells(PlanDateColumnEnum.PlanID.ToString).Value = plandate.PlanID
            dgvr.Cells(PlanDateColumnEnum.PlanDate.ToString).Tag = NorneTia.ClsUtility.yyyyMMdd2Date(plandate.PlanDate)
            dgvr.Cells(PlanDateColumnEnum.PlanDate.ToString).Value = Format(NorneTia.ClsUtility.yyyyMMdd2Date(plandate.PlanDate), "yyyy/MM/dd")
            dgvr.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value = (plandate.PlanDateStatus Mod 10 <> 0)
            dgvr.Tag = plandate
            LoadPlanActions()
            CDgvPlans.AllowEdit = True
            CDgvPlans.AllowDisplayInput = True
        End If
        AddHandler CDgvPlanDates.SelectionChanged, AddressOf CDgvPlanDates_SelectionChanged
        AddHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged

    End Sub

    ''' <summary>
    ''' Asks before deleting the selected date, reusing message unit "001" with the date text in
    ''' "#x#".
    ''' </summary>
    Private Sub BtnPlanDateDelte_Click(sender As Object, e As EventArgs) Handles BtnPlanDateDelte.Click
        If CDgvPlanDates.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = CDgvPlanDates.SelectedRows(0)
        Dim planDateid As Integer = dgvr.Cells(PlanDateColumnEnum.PlanDateID.ToString).Value
        SyncLock G_Plans
            If G_Plans.PlanDates.ContainsPlanDateID(planDateid) Then

                Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlStoragePlan").GetUnit("msgs").GetUnit("001").GetText()
                msg = Replace(msg, "#x#", dgvr.Cells(PlanDateColumnEnum.PlanDate.ToString).Value)
                If SysMsgBox(msg, SysMsgBoxStyle.YesNo, G_MSG_TITLE) = SysMsgBoxResult.Yes Then
                    G_Plans.PlanDates.RemovePlanDateInfo(planDateid)
                    G_Plans.PlanDates.SavePlanDates()
                    CDgvPlanDates.Rows.Remove(dgvr)
                    ' With the last date gone no selection change reloads actions, so both action
                    ' grids are cleared here.
                    If CDgvPlanDates.Rows.Count <= 0 Then
                        CDgvActions0.Rows.Clear()
                        CDgvActions1.Rows.Clear()
                    End If
                End If
            End If
        End SyncLock
    End Sub

#End Region

#Region "布防动作"

    ''' <summary>
    ''' Edits one action in FrmPlanActionInfo, then moves its row so the grid stays sorted by start
    ''' time; both grids share this handler.
    ''' </summary>
    Private Sub CDgvActions0_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvActions0.CellDoubleClick, CDgvActions1.CellDoubleClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

        Dim cdgv As MireRen.CtlDataGridViewEx = sender
        If CDgvPlanDates.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = CDgvPlanDates.SelectedRows(0)
        Dim pland As ClsPlanDates.PlanDateInfo = dgvr.Tag
        Dim frm As New FrmPlanActionInfo
        Dim acttype As Integer
        If CType(sender, MireRen.CtlDataGridViewEx).Name = CDgvActions0.Name Then
            acttype = 0
        Else
            acttype = 1
        End If
        ' The row's existing PlanActionInfo is passed to the form; on OK frm.PlanAction holds the
        ' result shown in the row.
        frm.Init(pland.PlanDateID, acttype, cdgv.Rows(e.RowIndex).Tag)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim rowdg As DataGridViewRow = cdgv.Rows(e.RowIndex)
            rowdg.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionStartTime)
            rowdg.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionEndTime)
            rowdg.Cells(ActionColumnEnum.ActionInterval.ToString).Value = CStr(frm.PlanAction.ActionInterval)
            rowdg.Cells(ActionColumnEnum.ActionOrder.ToString).Value = ActionOrderToDesc(frm.PlanAction.ActionOrder)
            rowdg.Tag = frm.PlanAction
            For Each row As DataGridViewRow In cdgv.Rows
                Dim plana As ClsPlanActions.PlanActionInfo = row.Tag
                ' Sorted move: a copy goes before the first row with a later start and the edited
                ' row is removed, or it is appended when the loop reaches a last row that starts
                ' earlier.
                If CLng(plana.ActionStartTime) > CLng(frm.PlanAction.ActionStartTime) Then
                    Dim drow As DataGridViewRow = cdgv.InsertNewRow(row.Index)
                    drow.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionStartTime)
                    drow.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionEndTime)
                    drow.Cells(ActionColumnEnum.ActionInterval.ToString).Value = CStr(frm.PlanAction.ActionInterval)
                    drow.Cells(ActionColumnEnum.ActionOrder.ToString).Value = ActionOrderToDesc(frm.PlanAction.ActionOrder)
                    drow.Tag = frm.PlanAction
                    cdgv.Rows.Remove(rowdg)
                    drow.Selected = True
                    Exit For
                ElseIf row.Index = cdgv.Rows.Count - 1 AndAlso CLng(plana.ActionStartTime) < CLng(frm.PlanAction.ActionStartTime) Then
                    Dim drow As DataGridViewRow = cdgv.AddNewRow
                    drow.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionStartTime)
                    drow.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionEndTime)
                    drow.Cells(ActionColumnEnum.ActionInterval.ToString).Value = CStr(frm.PlanAction.ActionInterval)
                    drow.Cells(ActionColumnEnum.ActionOrder.ToString).Value = ActionOrderToDesc(frm.PlanAction.ActionOrder)
                    drow.Tag = frm.PlanAction
                    cdgv.Rows.Remove(rowdg)
                    drow.Selected = True
                    Exit For
                End If
            Next

        End If

    End Sub
    ''' <summary>
    ''' Turns a comma list of preset keys into their language texts, e.g. "1,3" gives the texts of
    ''' presets 1 and 3 joined by a comma; empty or Nothing gives "".
    ''' </summary>
    Private Function ActionOrderToDesc(ByVal actOrder As String) As String
        If String.IsNullOrEmpty(actOrder) Then Return ""
        Dim strord() As String = Split(actOrder, ",")
        Dim str As String = ""
        For Each strord1 As String In strord
            str = str & G_LangWK.GetUnit("commons").GetUnit("preset").GetUnit(strord1).GetText & ","
        Next
        ' Every text was followed by a comma, so Mid drops the last character, the final comma.
        Return Mid(str, 1, str.Length - 1)
    End Function

    ''' <summary>
    ''' Adds an action through FrmPlanActionInfo (passing Nothing for a new one) and puts its row in
    ''' start-time order; both add buttons share this handler.
    ''' </summary>
    Private Sub BtnActionAdd0_Click(sender As Object, e As EventArgs) Handles BtnActionAdd1.Click, BtnActionAdd0.Click
        Dim cdgv As MireRen.CtlDataGridViewEx
        Dim acttype As Integer
        If CType(sender, Button).Name = BtnActionAdd0.Name Then
            cdgv = CDgvActions0
            acttype = 0
        Else
            cdgv = CDgvActions1
            acttype = 1
        End If
        If CDgvPlanDates.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = CDgvPlanDates.SelectedRows(0)
        Dim pland As ClsPlanDates.PlanDateInfo = dgvr.Tag
        Dim frm As New FrmPlanActionInfo
        frm.Init(pland.PlanDateID, acttype, Nothing)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim rowdg As DataGridViewRow = Nothing
            For Each row As DataGridViewRow In cdgv.Rows
                Dim plana As ClsPlanActions.PlanActionInfo = row.Tag
                ' Start times are fixed-width HHmmss strings, so comparing them as text gives the
                ' same order as comparing times, e.g. "083000" < "120000".
                If plana.ActionStartTime > frm.PlanAction.ActionStartTime Then
                    rowdg = cdgv.InsertNewRow(row.Index)
                    Exit For
                End If
            Next
            ' No row starts later, so the new row goes at the end, which also covers an empty
            ' grid.
            If rowdg Is Nothing Then
                rowdg = cdgv.AddNewRow
            End If

            rowdg.Cells(ActionColumnEnum.ActionStartTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionStartTime)
            rowdg.Cells(ActionColumnEnum.ActionEndTime.ToString).Value = NorneTia.ClsUtility.HHmmss2TimeDisplay(frm.PlanAction.ActionEndTime)
            rowdg.Cells(ActionColumnEnum.ActionInterval.ToString).Value = CStr(frm.PlanAction.ActionInterval)
            rowdg.Cells(ActionColumnEnum.ActionOrder.ToString).Value = ActionOrderToDesc(frm.PlanAction.ActionOrder)
            rowdg.Tag = frm.PlanAction
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected action without asking, using plan date, type and start time as the
    ''' store key, then saves.
    ''' </summary>
    Private Sub BtnActionDelete0_Click(sender As Object, e As EventArgs) Handles BtnActionDelete1.Click, BtnActionDelete0.Click
        Dim cdgv As MireRen.CtlDataGridViewEx

        If CType(sender, Button).Name = BtnActionDelete0.Name Then
            cdgv = CDgvActions0
        Else
            cdgv = CDgvActions1
        End If
        If cdgv.SelectedRows.Count <= 0 Then Exit Sub
        Dim dgvr As DataGridViewRow = cdgv.SelectedRows(0)
        Dim paction As ClsPlanActions.PlanActionInfo = dgvr.Tag
        SyncLock G_Plans
            ' Removal uses the start time still in the row's Tag, so it must match the stored key.
            G_Plans.PlanDates.Actions.RemoveAction(paction.PlanDateID, paction.ActionType, paction.ActionStartTime)
        End SyncLock
        cdgv.Rows.Remove(dgvr)
        G_Plans.PlanDates.Actions.SavePlanActions()

    End Sub

    ''' <summary>
    ''' Applies the current language: combo texts, box captions, the two date headers for later
    ''' loads, and column headers looked up by column Name, so every column, hidden ones included,
    ''' needs a language unit.
    ''' </summary>
    Public Sub SetLang()
        Dim lang As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlStoragePlan")
        Dim langp As GSLang.ClsLangUnit = lang.GetUnit("CDgvPlans")
        Dim langpd As GSLang.ClsLangUnit = lang.GetUnit("CDgvPlanDates")
        ' Both action grids share the CDgvActions0 language unit because their columns are
        ' identical.
        Dim langact As GSLang.ClsLangUnit = lang.GetUnit("CDgvActions0")
        Dim langplt As GSLang.ClsLangUnit = lang.GetUnit("PlanType")
        Dim langpdate As GSLang.ClsLangUnit = langpd.GetUnit("PlanDate")

        Dim strdayd As String = langplt.GetUnit("Day").GetText
        Dim strweekd As String = langplt.GetUnit("Week").GetText
        Dim strotherd As String = langplt.GetUnit("Other").GetText

        Dim dgvc As MireRen.DataGridViewColumnEx = CType(CDgvPlans.Columns(PlanColumnEnum.PlanType.ToString), MireRen.DataGridViewColumnEx)
        Dim dt As DataTable = dgvc.DataTable
        ' The combo's DataTable is relabelled in place; the values stay "0", "1", "2", so stored
        ' plan types are unaffected.
        For Each dr As DataRow In dt.Rows
            Select Case CType(dr("value"), String)
                Case "0"
                    dr("text") = strdayd
                Case "1"
                    dr("text") = strweekd
                Case "2"
                    dr("text") = strotherd
            End Select
        Next
        CtlMonitorPoints1.SetLang()
        ChkScreenshot.Text = lang.GetUnit("ChkScreenshot").GetText
        ChkRecord.Text = lang.GetUnit("ChkRecord").GetText
        m_StrPlanDateWeek = langpdate.GetUnit("Week").GetText
        m_StrPlanDateOther = langpdate.GetUnit("Other").GetText
        For Each column As DataGridViewColumn In CDgvPlans.Columns
            column.HeaderText = langp.GetUnit(column.Name).GetText
        Next
        For Each column As DataGridViewColumn In CDgvPlanDates.Columns
            column.HeaderText = langpd.GetUnit(column.Name).GetText
        Next
        For Each column As DataGridViewColumn In CDgvActions0.Columns
            column.HeaderText = langact.GetUnit(column.Name).GetText
        Next
        For Each column As DataGridViewColumn In CDgvActions1.Columns
            column.HeaderText = langact.GetUnit(column.Name).GetText
        Next
        ' Rows whose PlanType cell Tag holds "0", "1" or "2" get the new type text; other rows are
        ' left unchanged.
        For Each r As DataGridViewRow In CDgvPlans.Rows
            Dim tagval As String = r.Cells(PlanColumnEnum.PlanType.ToString).Tag
            Select Case tagval
                Case "0"
                    r.Cells(PlanColumnEnum.PlanType.ToString).Value = strdayd
                Case "1"
                    r.Cells(PlanColumnEnum.PlanType.ToString).Value = strweekd
                Case "2"
                    r.Cells(PlanColumnEnum.PlanType.ToString).Value = strotherd
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Applies the select-all box to every date row: Checked and Indeterminate both mean check all,
    ''' Unchecked means clear all.
    ''' </summary>
    Private Sub ChkPlanDatesSelectAll_CheckStateChanged(sender As Object, e As EventArgs) Handles ChkPlanDatesSelectAll.CheckStateChanged
        Dim selection As Boolean
        Select Case ChkPlanDatesSelectAll.CheckState
            Case CheckState.Checked, CheckState.Indeterminate
                selection = True
            Case Else
                selection = False
        End Select
        ' Detached so each row change does not save separately and re-run PlanDateCheckedStat; the
        ' loop updates with saving deferred.
        RemoveHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged

        For Each dgvr As DataGridViewRow In CDgvPlanDates.Rows
            If CType(dgvr.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value, Boolean) <> selection Then
                dgvr.Cells(PlanDateColumnEnum.PlanDateStatus.ToString).Value = selection
                UpdatePlanDateStatus(dgvr, False)
            End If
        Next
        ' UpdatePlanDateStatus refreshed the panel from whichever row it changed last, so the
        ' selected row's status is applied again.
        If CDgvPlanDates.SelectedRows.Count > 0 Then
            SetPlanDateStatus(CType(CDgvPlanDates.SelectedRows(0).Tag, ClsPlanDates.PlanDateInfo).PlanDateStatus)
        End If
        SyncLock G_Plans
            ' One save covers all rows changed in the loop.
            G_Plans.PlanDates.SavePlanDates()
        End SyncLock
        AddHandler CDgvPlanDates.CellValueChanged, AddressOf CDgvPlanDates_CellValueChanged
    End Sub
#End Region


End Class

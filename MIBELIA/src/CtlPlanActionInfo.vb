' Edits one plan action for a single plan date: its time window, its capture interval and the
' preset orders it runs. Init fills the order list first, so it must run before LoadPlanAction,
' which checks items in that list. LoadPlanAction fills the form from an existing action, or
' builds a new one in the first free gap among that date's actions. BtnOK_Click validates the
' window, then writes the action back through G_Plans under a lock and raises
' PlanActionModifiedEvent; cancelling, or finding no free gap, raises CancelClickEvent. With
' Option Compare Text, string = comparisons in this file ignore case.
Option Compare Text
Imports NorneTia
Imports MireRen
Public Class CtlPlanActionInfo
  Public Event CancelClickEvent()
  ''' <summary>
  ''' Raised after a successful save, with the date id and the action object as stored.
  ''' </summary>
  Public Event PlanActionModifiedEvent(plandateid As Integer, planact As ClsPlanActions.PlanActionInfo)

  Private m_PlanDateID As Integer
  Private m_ActionType As Integer
  ''' <summary>
  ''' Start time of the action as loaded, in HHmmss form; it is empty for a new action and is the
  ''' key used to find the stored action on update.
  ''' </summary>
  Private m_ActionStartTime As String
  Private m_PlanDateInfo As ClsPlanDates.PlanDateInfo
  Private m_PlanAction As ClsPlanActions.PlanActionInfo
  ''' <summary>
  ''' True when LoadPlanAction built a fresh action, so BtnOK_Click adds it instead of updating.
  ''' </summary>
  Private m_IsNewAction As Boolean

  Public Sub New()

    ' 此调用是设计器所必需的。
    InitializeComponent()

    ' 在 InitializeComponent() 调用之后添加任何初始化。
  End Sub

  '初始化
  Public Sub Init()
    InitOrders()
  End Sub

  Private Sub InitOrders()
    LvOrders.Items.Clear()
    ' A preset is listed only when its icon file exists; each item's image index is the last one
    ' added to IlstOrders, and its Tag holds the preset for later lookups.
    For Each presetinfo As ClsDBPresets.DBPresetInfo In G_Presets.Presets
      Dim iconfolder As String = Application.StartupPath & "\data\icons"
      Dim presetimagepath As String = iconfolder & "\preset_" & presetinfo.PresetImage & ".png"

      If ExistsFile(presetimagepath) Then
        Dim presettext As String = G_LangWK.GetUnit("commons").GetUnit("preset").GetUnit(presetinfo.PresetValue).GetText
        IlstOrders.Images.Add(presetinfo.PresetName, Image.FromStream(IO.File.OpenRead(presetimagepath)))
        Dim itm As ListViewItem = LvOrders.Items.Add(presetinfo.PresetName, presettext, IlstOrders.Images.Count - 1)
        itm.Tag = presetinfo
      End If
    Next
  End Sub

  '加载动作
  Public Sub LoadPlanAction(plandateid As Integer, acttype As Integer, Optional planact As ClsPlanActions.PlanActionInfo = Nothing)
    m_PlanDateID = plandateid
    m_ActionType = acttype
    m_PlanAction = planact
    SyncLock G_Plans
      m_PlanDateInfo = G_Plans.PlanDates.GetPlanDateInfo(m_PlanDateID)

      LblPlanName.Text = G_Plans.GetPlanName(m_PlanDateInfo.PlanID)
    End SyncLock

    ' Values above 7 are read as a yyyyMMdd date, 0 selects the "Day" text, and 1 to 7 look up a
    ' text under the "Week" unit keyed by that value.
    If CLng(m_PlanDateInfo.PlanDate) > 7 Then
      LblPlanDate.Text = ClsUtility.yyyyMMdd2DateDisplay(m_PlanDateInfo.PlanDate)
    ElseIf CLng(m_PlanDateInfo.PlanDate) = 0 Then
      LblPlanDate.Text = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("LblPlanDate").GetUnit("Day").GetText()
    Else
      LblPlanDate.Text = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("LblPlanDate").GetUnit("Week").GetUnit(m_PlanDateInfo.PlanDate).GetText()
    End If


    ' Type 0 is shown as picture; any other type is shown as video and cannot set an interval.
    If m_ActionType = 0 Then
      RdbPicture.Checked = True
    Else
      RdbVideo.Checked = True
      CDtActInterval.Enabled = False
    End If

    m_ActionStartTime = ""
    m_IsNewAction = False

    If m_PlanAction Is Nothing Then
      Dim planactions As Collections.ObjectModel.Collection(Of ClsPlanActions.PlanActionInfo)

      SyncLock G_Plans
        planactions = G_Plans.GetPlanInfo(m_PlanDateInfo.PlanID).GetPlanDateInfo(m_PlanDateID).PlanActions(m_ActionType)
      End SyncLock

      m_PlanAction = New ClsPlanActions.PlanActionInfo
      m_PlanAction.PlanDateID = m_PlanDateID
      m_PlanAction.ActionType = m_ActionType
      m_PlanAction.ActionStartTime = ""
      m_PlanAction.ActionEndTime = ""
      m_PlanAction.ActionInterval = 0
      m_PlanAction.ActionOrder = ""

      ' Walks the existing actions, moving the candidate start to each action's end until an
      ' action begins after it. Example: actions 000000–080000 and 090000–100000 give
      ' 080000–090000; a first action starting at 060000 gives 000000–060000.
      If planactions IsNot Nothing AndAlso planactions.Count > 0 Then
        For Each action As ClsPlanActions.PlanActionInfo In planactions
          If String.IsNullOrEmpty(m_PlanAction.ActionStartTime) Then
            If CLng(action.ActionStartTime) > 0 Then
              m_PlanAction.ActionStartTime = "000000"
              m_PlanAction.ActionEndTime = action.ActionStartTime
              Exit For
            Else
              m_PlanAction.ActionStartTime = action.ActionEndTime
            End If
          Else
            If CLng(m_PlanAction.ActionStartTime) < CLng(action.ActionStartTime) Then
              m_PlanAction.ActionEndTime = action.ActionStartTime
              Exit For
            Else
              m_PlanAction.ActionStartTime = action.ActionEndTime
            End If
          End If
        Next

        ' A candidate start of 235959 means the day is full, so the form is cancelled instead of
        ' shown.
        If m_PlanAction.ActionStartTime = "235959" Then
          Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("msgs").GetUnit("000").GetText
          SysMsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
          RaiseEvent CancelClickEvent()
          Exit Sub
        End If
      Else
        m_PlanAction.ActionStartTime = "000000"
        m_PlanAction.ActionEndTime = "235959"
      End If

      ' No later action ended the gap, so the new window runs to the end of the day.
      If String.IsNullOrEmpty(m_PlanAction.ActionEndTime) Then
        m_PlanAction.ActionEndTime = "235959"
      End If
      m_IsNewAction = True
    Else
      m_ActionStartTime = m_PlanAction.ActionStartTime
    End If

    ' The handler is removed while the values are set in code, so loading does not trigger it.
    ' Removing it before adding it again keeps a single subscription across repeated loads.
    RemoveHandler CDtActStartTime.ValueChanged, AddressOf CDtActStartTime_ValueChanged
    RemoveHandler CDtActEndTime.ValueChanged, AddressOf CDtActStartTime_ValueChanged
    CDtActStartTime.Value = ClsUtility.HHmmss2Date(m_PlanAction.ActionStartTime)
    CDtActEndTime.Value = ClsUtility.HHmmss2Date(m_PlanAction.ActionEndTime)
    AddHandler CDtActStartTime.ValueChanged, AddressOf CDtActStartTime_ValueChanged
    AddHandler CDtActEndTime.ValueChanged, AddressOf CDtActStartTime_ValueChanged

    If m_ActionType = 0 Then
      ' The interval is stored in seconds and shown as a time after midnight; for example, 90
      ' seconds shows as 00:01:30.
      CDtActInterval.Value = DateAdd(DateInterval.Second, m_PlanAction.ActionInterval, ClsUtility.HHmmss2Date("000000"))
    Else
      CDtActInterval.Value = ClsUtility.HHmmss2Date("000000")
    End If

    '加载动作指令
    Dim ordervalues As New ArrayList(Split(m_PlanAction.ActionOrder, ",").ToArray)
    For Each itm As ListViewItem In LvOrders.Items
      Dim presetinfo As ClsDBPresets.DBPresetInfo = itm.Tag

      ' Presets whose value is in the stored comma-separated order string start checked.
      If ordervalues.Contains(CStr(presetinfo.PresetValue)) Then
        itm.Checked = True
      End If
    Next
  End Sub

  '选择动作指令改变事件
  Private Sub LvOrders_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LvOrders.SelectedIndexChanged
    ' Shows the language text of the first selected preset.
    If LvOrders.SelectedItems.Count > 0 Then
      Dim presetinfo As ClsDBPresets.DBPresetInfo = LvOrders.SelectedItems.Item(0).Tag
      CTxtOrderText.Text = G_LangWK.GetUnit("commons").GetUnit("preset").GetUnit(presetinfo.PresetValue).GetText
    End If
  End Sub

  '确定
  Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
    Dim orderstr As String = ""

    ' HHmmss strings compare as numbers; for example, "093000" becomes 93000, so the start must
    ' not be later than the end.
    If CLng(CDtActStartTime.HHmmss) > CLng(CDtActEndTime.HHmmss) Then
      Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("msgs").GetUnit("001").GetText
      SysMsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
      Exit Sub
    End If

    ' The window must last at least 60 seconds; 10:00:00 to 10:00:59 is 59 seconds and is
    ' rejected.
    If DateDiff(DateInterval.Second, ClsUtility.HHmmss2Date(CDtActStartTime.HHmmss), ClsUtility.HHmmss2Date(CDtActEndTime.HHmmss)) < 60 Then
      Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("msgs").GetUnit("002").GetText
      SysMsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
      Exit Sub
    End If

    SyncLock G_Plans
      ' The overlap check is given the original start time as well as the new window; for a new
      ' action that start time is empty.
      If G_Plans.GetPlanInfo(m_PlanDateInfo.PlanID).GetPlanDateInfo(m_PlanDateID).ContainsPlanAction(m_ActionType, m_ActionStartTime, CDtActStartTime.HHmmss, CDtActEndTime.HHmmss) Then
        Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("msgs").GetUnit("003").GetText
        SysMsgBox(msg, MsgBoxStyle.Information, G_MSG_TITLE)
        Exit Sub
      End If
    End SyncLock

    '更新计划动作对象
    m_PlanAction.ActionStartTime = CDtActStartTime.HHmmss
    m_PlanAction.ActionEndTime = CDtActEndTime.HHmmss
    m_PlanAction.ActionInterval = ClsUtility.HHmmss2Seconds(CDtActInterval.HHmmss)
    m_PlanAction.ActionType = m_ActionType

    '生成动作指令
    For Each itm As ListViewItem In LvOrders.Items
      If itm.Checked Then
        Dim presetinfo As ClsDBPresets.DBPresetInfo = itm.Tag
        orderstr &= presetinfo.PresetValue & ","
      End If
    Next

    ' Stored orders for presets without an icon file are not in the list, so they are kept as they were.
    Dim storedorders As New ArrayList(Split(m_PlanAction.ActionOrder, ",").ToArray)
    For Each presetinfo As ClsDBPresets.DBPresetInfo In G_Presets.Presets
      Dim presetimagepath As String = Application.StartupPath & "\data\icons" & "\preset_" & presetinfo.PresetImage & ".png"
      If Not ExistsFile(presetimagepath) AndAlso storedorders.Contains(CStr(presetinfo.PresetValue)) Then
        orderstr &= presetinfo.PresetValue & ","
      End If
    Next

    ' Drops the trailing comma, so "3,5," becomes "3,5".
    If orderstr.Length > 0 Then
      orderstr = Mid(orderstr, 1, orderstr.Length - 1)
    Else
      orderstr = ""
    End If
    m_PlanAction.ActionOrder = orderstr

    SyncLock G_Plans
      If m_IsNewAction Then
        G_Plans.PlanDates.Actions.AddAction(m_PlanAction)
      Else
        ' The update is keyed by the original start time because the user may have changed the
        ' start.
        G_Plans.PlanDates.Actions.UpdateAction(m_PlanDateID, m_ActionType, m_ActionStartTime, m_PlanAction)
      End If

      ' Saving happens inside the same lock as the add or update.
      G_Plans.PlanDates.Actions.SavePlanActions()
    End SyncLock

    RaiseEvent PlanActionModifiedEvent(m_PlanDateID, m_PlanAction)
  End Sub

  Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
    RaiseEvent CancelClickEvent()
  End Sub

  Private Sub CDtActStartTime_ValueChanged(sender As Object, e As EventArgs)
    ' Copies the box's new value into its Tag; both time boxes share this handler.
    TryCast(sender, CtlDateTimeBox).Tag = TryCast(sender, CtlDateTimeBox).Value
  End Sub

  ''' <summary>
  ''' Fills button, option and caption texts from the "CtlPlanActionInfo" unit of the language tree.
  ''' </summary>
  Public Sub SetLang()

    BtnOK.Text = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("BtnOK").GetText
    BtnCancel.Text = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("BtnCancel").GetText
    RdbPicture.Text = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("RdbPicture").GetText
    RdbVideo.Text = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("RdbVideo").GetText
    CDtActStartTime.CaptionL = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("CDtActStartTime").GetText
    CDtActEndTime.CaptionL = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("CDtActEndTime").GetText
    CDtActInterval.CaptionL = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("CDtActInterval").GetText
    GrpOrders.Text = G_LangWK.GetUnit("controls").GetUnit("CtlPlanActionInfo").GetUnit("GrpOrders").GetText()
  End Sub
End Class

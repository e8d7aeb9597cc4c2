' Event handlers of the main form that react to the menu, monitor, user-list, device-search and
' Aid controls, plus background passes that drive stored schedule plans and read GPS data. Monitor
' events keep shared per-device dictionaries in step, so other code can see which devices are
' recording, saving pictures or being configured. Schedule plans run in two halves: m_BwStoPlan's
' DoWork picks, for each connecting device, the action whose day and time window match now into
' m_StoPlanActions0 or m_StoPlanActions1. RunWorkerCompleted then moves PTZ presets and captures
' pictures for the first list, and starts or stops recording for the second. Aid requests are
' queued behind one BackgroundWorker, and Aid results come back as events that update the device
' list, the status line and the log.
Option Compare Text

Imports System.ComponentModel
Imports Emgu.CV.Features2D
Imports Emgu.CV.Structure
Imports MireRen.ModAppCtl
Imports GSDBLib.ClsGSDBHashTable
Imports NorneTia.ClsUtility
Imports GSXml.Ctls
Imports GSXml.Ctls.ClsXmlCtlCfgs
Imports GSXml.Ctls.ClsXmlCtlInfos
Imports GSXml.Ctls.ClsXmlCtlRules
Imports SysCGI.ClsCGI
Imports SysCGI.ClsCGI.ClsCGIElements
Imports SysCGI.ClsCGI.CGIAttributes
Imports SysAid
Imports MIBELIA.ClsPubTypes
Imports GSLicense
Imports GSLang

Partial Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' When RecordOverwrite is 1, the monitors free space by dropping their oldest recording and
    ''' keep going. Any other value stops everything instead, but only if at least one monitor is
    ''' recording, so an alert with nothing recording passes silently.
    ''' </summary>
    Private Sub CtlMenus1_FreeDiskSizeAlertEvent(ByVal size As Long) Handles CtlMenus1.FreeDiskSizeAlertEvent
        If G_Config.RecordOverwrite = 1 Then
            CtlMonitors1.IsRecordingMonitorsDeleteOldestRecord()
        Else
            If CtlMonitors1.MonitorRecordingCount > 0 Then
                Dim lsUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
                Dim strMsg As String = lsUnit.GetUnit("msgs").GetUnit("007").GetText()

                ' The status line gets the text and all monitors close before the modal box opens,
                ' so recording has already stopped while the box waits for the user.
                SetPromptMsg(strMsg, Nothing)
                CtlMonitors1.AllMonitorsClose()

                SysMsgBox(strMsg, MsgBoxStyle.Information, G_MSG_TITLE)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each button retitles the user-info tab from the language tree and sets the mode CtlUserInfo1
    ''' works in. BtnConfirm and BtnCancel later only forward to that control, which acts according
    ''' to this mode.
    ''' </summary>
    Private Sub CtlUsers1_UserButtonClickEvent(ByVal button As CtlUsers.UserButtonClickEnum) Handles CtlUsers1.UserButtonClickEvent
        Dim lsUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        Dim lsUnitTabs As GSLang.ClsLangUnit = lsUnit.GetUnit("TabMain")

        Select Case button
            Case CtlUsers.UserButtonClickEnum.UserAdd
                TpUserInfo.Text = lsUnitTabs.GetUnit("TpUserManager").GetUnit("TpUserInfo").GetUnit("adduser").GetText()
                CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Add

                ' Adding starts from empty fields, so values of a user shown earlier never carry
                ' into a new account.
                CtlUserInfo1.Username = ""
                CtlUserInfo1.Password = ""
                CtlUserInfo1.Password1 = ""

                SetTabUserManagerDisplay(TpUserInfo)
            Case CtlUsers.UserButtonClickEnum.UserUpdate
                TpUserInfo.Text = lsUnitTabs.GetUnit("TpUserManager").GetUnit("TpUserInfo").GetUnit("modifyuser").GetText()
                ' A negative ID means no user is selected in the list. The info panel then falls
                ' back to Normal mode instead of editing, but the tab is still shown.
                If CtlUsers1.CurrentSelectedUserID < 0 Then
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Normal
                Else
                    Dim user As ClsDBUsers.DBUserInfo = CtlUsers1.CurrentSelectedUserInfo
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Update
                    CtlUserInfo1.UserInfo = user
                End If
                SetTabUserManagerDisplay(TpUserInfo)
            Case CtlUsers.UserButtonClickEnum.UserDelete
                TpUserInfo.Text = lsUnitTabs.GetUnit("TpUserManager").GetUnit("TpUserInfo").GetUnit("deleteuser").GetText()
                ' Same selection rule as the update case: with no selected user, Delete mode is
                ' never entered.
                If CtlUsers1.CurrentSelectedUserID < 0 Then
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Normal
                Else
                    Dim user As ClsDBUsers.DBUserInfo = CtlUsers1.CurrentSelectedUserInfo
                    CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Delete
                    CtlUserInfo1.UserInfo = user
                End If
                SetTabUserManagerDisplay(TpUserInfo)
        End Select
    End Sub

    ''' <summary>
    ''' Only a monitor bound to the same device ID and the same play handle is stopped, so other
    ''' channels of that device keep playing. Monitors with no device are skipped before DeviceID is
    ''' read.
    ''' </summary>
    Private Sub CtlMenus1_DeviceDisconnectedEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal playHandle As Integer) Handles CtlMenus1.DeviceDisconnectedEvent
        For Each ctlMonitor As CtlMonitor In CtlMonitors1.Monitors
            If Not IsNothing(ctlMonitor.Device) AndAlso ctlMonitor.Device.DeviceID = devInfo.DeviceID AndAlso ctlMonitor.PlayHandle = playHandle Then
                ctlMonitor.StopRealPlay()
                ' Lets pending window messages run after each stop, so the UI keeps repainting
                ' while several monitors shut down.
                Application.DoEvents()
            End If
        Next
    End Sub

    ''' <summary>
    ''' G_RecordingDevices holds one entry per device ID and ignores the monitor index. A duplicate
    ''' start is ignored, and the first stop for the device removes the entry.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorStartRecording(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorStartRecording
        If Not G_RecordingDevices.ContainsKey(devInfo.DeviceID) Then
            G_RecordingDevices.Add(devInfo.DeviceID, devInfo)
        End If
    End Sub

    Private Sub CtlMonitors1_MonitorStopRecording(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorStopRecording
        If G_RecordingDevices.ContainsKey(devInfo.DeviceID) Then
            G_RecordingDevices.Remove(devInfo.DeviceID)
        End If
    End Sub

    ''' <summary>
    ''' Same per-device bookkeeping, here for picture saving in G_PictureSavingDevices.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorStartPictureSaving(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorStartPictureSaving
        If Not G_PictureSavingDevices.ContainsKey(devInfo.DeviceID) Then
            G_PictureSavingDevices.Add(devInfo.DeviceID, devInfo)
        End If
    End Sub

    Private Sub CtlMonitors1_MonitorStopPictureSaving(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorStopPictureSaving
        ' Unlike the other stop handlers, this one tolerates a Nothing device and simply ignores
        ' it.
        If Not devInfo Is Nothing AndAlso G_PictureSavingDevices.ContainsKey(devInfo.DeviceID) Then
            G_PictureSavingDevices.Remove(devInfo.DeviceID)
        End If
    End Sub

    ''' <summary>
    ''' Stores the monitor index that began OSD editing on the device. While the entry exists a
    ''' second index for the same device is not recorded, so the first one stands until the
    ''' completed event removes it.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorOSDEditing(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorOSDEditing
        If Not G_OSDEditing.ContainsKey(devInfo.DeviceID) Then
            G_OSDEditing.Add(devInfo.DeviceID, index)
        End If
    End Sub

    Private Sub CtlMonitors1_MonitorOSDEditingCompleted(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorOSDEditingCompleted
        If G_OSDEditing.ContainsKey(devInfo.DeviceID) Then
            G_OSDEditing.Remove(devInfo.DeviceID)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as OSD editing: the device ID maps to the monitor index, added once and removed
    ''' on completion.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorRecSaveAsSettingUp(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorRecSaveAsSettingUp
        If Not G_RecSaveAsSettingUp.ContainsKey(devInfo.DeviceID) Then
            G_RecSaveAsSettingUp.Add(devInfo.DeviceID, index)
        End If
    End Sub

    Private Sub CtlMonitors1_MonitorRecSaveAsSettingUpCompleted(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorRecSaveAsSettingUpCompleted
        If G_RecSaveAsSettingUp.ContainsKey(devInfo.DeviceID) Then
            G_RecSaveAsSettingUp.Remove(devInfo.DeviceID)
        End If
    End Sub

    ''' <summary>
    ''' Same add-once, remove-on-completion pattern for PicH configuration.
    ''' </summary>
    Private Sub CtlMonitors1_MonitorPicHConfig(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorPicHConfig
        If Not G_PicHConfig.ContainsKey(devInfo.DeviceID) Then
            G_PicHConfig.Add(devInfo.DeviceID, index)
        End If
    End Sub

    Private Sub CtlMonitors1_MonitorPicHConfigCompleted(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMonitors1.MonitorPicHConfigCompleted
        If G_PicHConfig.ContainsKey(devInfo.DeviceID) Then
            G_PicHConfig.Remove(devInfo.DeviceID)
        End If
    End Sub

    Private Sub CtlMonitors1_MonitorPromptMsgEvent(ByVal msg As String) Handles CtlMonitors1.MonitorPromptMsgEvent
        SetPromptMsg(msg, Nothing)
    End Sub

    ''' <summary>
    ''' Re-reads every visible text from G_LangWK after a language change, then asks each child
    ''' control and the shared wait and login forms to do the same. The window title comes from
    ''' G_License for the current language ID.
    ''' </summary>
    Public Sub SetLang()
        Dim lsUnitCommons As ClsLangUnit = G_LangWK.GetUnit("commons")
        Dim lsUnit As ClsLangUnit = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        Dim lsUnitTabs As GSLang.ClsLangUnit = lsUnit.GetUnit("TabMain")
        Dim lsUnitCols As GSLang.ClsLangUnit = lsUnit.GetUnit("CDgvMain")
        Me.Text = G_License.CompanyName(G_LangWK.CurrentLangID)

        TpMonitors.Text = lsUnitTabs.GetUnit("TpMonitors").GetText()
        TpDeviceSearch.Text = lsUnitTabs.GetUnit("TpDeviceSearch").GetText()
        TpMonitorPoints.Text = lsUnitTabs.GetUnit("TpMonitorPoints").GetText()
        TpClientConfig.Text = lsUnitTabs.GetUnit("TpClientConfig").GetText()
        TpLocalPlayBack.Text = lsUnitTabs.GetUnit("TpVLCPlayer").GetText()
        TpUserManager.Text = lsUnitTabs.GetUnit("TpUserManager").GetText()
        TpStoPlans.Text = lsUnitTabs.GetUnit("TpStoPlans").GetText()
        TpUserList.Text = lsUnitTabs.GetUnit("TpUserManager").GetUnit("TpUserList").GetText()
        TpUserInfo.Text = lsUnitTabs.GetUnit("TpUserManager").GetUnit("TpUserInfo").GetText()
        TpAbout.Text = lsUnitTabs.GetUnit("TpAbout").GetText()

        ' Column headers are looked up by each column's Name under CDgvMain, so a column added to
        ' the grid needs a unit of the same name in the language data.
        For Each dgvColumn As DataGridViewColumn In Me.CDgvMain.Columns
            dgvColumn.HeaderText = lsUnitCols.GetUnit(dgvColumn.Name).GetText()
        Next

        CtlMenus1.SetLang()
        CtlMonitorPoints1.SetLang()
        CtlMonitors1.SetLang()
        CtlLocalPlayBack1.SetLang()
        CtlLocalPlayBackList1.SetLang()
        CtlConfig1.SetLang()
        CtlSADPList1.SetLang()
        CtlSADPList3.SetLang()
        CtlUsers1.SetLang()
        CtlUserInfo1.SetLang()
        CtlAbout1.SetLang()
        CtlStoragePlan1.SetLang()

        G_FormWait.SetLang()
        G_FormLogin.SetLang()

        With lsUnitCommons
            BtnConfirm.Text = .GetUnit("confirm").GetText()
            BtnCancel.Text = .GetUnit("cancel").GetText()
        End With

        ' G_Devices is locked while its list is walked, so other threads holding the same lock
        ' cannot change it mid-loop. Only devices whose feature form exists are updated.
        SyncLock G_Devices
            For i As Integer = 0 To G_Devices.Devices.Count - 1
                Dim devInfo As ClsDBDevices.DBDeviceInfo = G_Devices.Devices.ElementAt(i)
                If Not devInfo.ICAMFeatureForm Is Nothing Then
                    devInfo.ICAMFeatureForm.SetLang()
                End If
            Next
        End SyncLock

    End Sub

    Private Sub BtnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnConfirm.Click
        CtlUserInfo1.ConfirmClick()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        CtlUserInfo1.CancelClick()
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and only decides which plan actions are due, touching no controls.
    ''' The PTZ, capture and record calls are left to RunWorkerCompleted. Each dictionary holds at
    ''' most one action per device.
    ''' </summary>
    Private Sub m_BwStoPlan_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_BwStoPlan.DoWork
        Dim cur_plan As ClsPlans.PlanInfo = Nothing
        Dim cur_plan_date_info As ClsPlanDates.PlanDateInfo
        Dim cur_plan_dates As System.Collections.ObjectModel.Collection(Of ClsPlanDates.PlanDateInfo)
        Dim cru_plan_action As ClsPlanActions.PlanActionInfo
        ' The clock is read once as an HHmmss number. At 09:30:15, Format$ gives "093015", which
        ' converts to 93015 and compares with CLng of an action time such as "090000" (90000). The
        ' window is inclusive at both ends.
        Dim cur_time As Int64 = Format$(Now, "HHmmss")
        ' The keys are copied to an array first, so the loop works on a snapshot of the connecting
        ' devices.
        Dim dev_ids As Integer() = G_ConnectingDevices.Keys.ToArray()
        For Each dev_id As Integer In dev_ids
            ' A device that already holds a list-0 action has it rechecked against the current
            ' plan and date entry. The empty Then branch keeps it, and any failed test removes it
            ' so the search below can pick a fresh action.
            If m_StoPlanActions0.ContainsKey(dev_id) Then
                cru_plan_action = m_StoPlanActions0(dev_id)
                SyncLock G_Plans
                    cur_plan_date_info = G_Plans.PlanDates.GetPlanDateInfo(cru_plan_action.PlanDateID)
                    If Not cur_plan_date_info Is Nothing Then
                        cur_plan = G_Plans.GetPlanInfo(cur_plan_date_info.PlanID)
                    End If
                End SyncLock

                ' The tests for keeping an action are: plan enabled, date status 11 or 111, date
                ' matching today, and start <= now <= end.
                If Not cur_plan_date_info Is Nothing AndAlso cur_plan.PlanEnabled = 1 AndAlso
                            (cur_plan_date_info.PlanDateStatus = 11 OrElse cur_plan_date_info.PlanDateStatus = 111) AndAlso
                            (CLng(cur_plan_date_info.PlanDate) = 0 OrElse CLng(cur_plan_date_info.PlanDate) = Weekday(Now, FirstDayOfWeek.Monday) _
                             OrElse cur_plan_date_info.PlanDate = NorneTia.ClsUtility.Date2yyyyMMdd(Now)) AndAlso
                            CLng(cru_plan_action.ActionStartTime) <= cur_time AndAlso Not CLng(cru_plan_action.ActionEndTime) < cur_time Then
                Else
                    m_StoPlanActions0.Remove(dev_id)
                End If
            End If

            ' Fetches the plan GetPlanInfo returns for this device ID under the G_Plans lock. Its
            ' date entries are taken by indexing the plan with its own PlanType.
            SyncLock G_Plans
                cur_plan = G_Plans.GetPlanInfo(dev_id, True)
            End SyncLock
            If Not cur_plan Is Nothing Then
                cur_plan_dates = cur_plan(cur_plan.PlanType)

                For Each cur_plan_date_info In cur_plan_dates
                    ' A plan date matches when it is 0, equals today's weekday counted Monday = 1
                    ' to Sunday = 7, or equals Date2yyyyMMdd of now. For example, on a Wednesday a
                    ' date of 3 matches.
                    If CLng(cur_plan_date_info.PlanDate) = 0 OrElse
                            CLng(cur_plan_date_info.PlanDate) = Weekday(Now, FirstDayOfWeek.Monday) _
                                     OrElse cur_plan_date_info.PlanDate = NorneTia.ClsUtility.Date2yyyyMMdd(Now) Then
                        ' Status 11 or 111 enables the PlanActions(0) list, and status 101 or 111
                        ' enables PlanActions(1) below, so 111 feeds both lists.
                        If cur_plan_date_info.PlanDateStatus = 11 OrElse cur_plan_date_info.PlanDateStatus = 111 Then
                            For Each cru_plan_action In
                                cur_plan_date_info.PlanActions(0)
                                If CLng(cru_plan_action.ActionStartTime) <= cur_time AndAlso Not CLng(cru_plan_action.ActionEndTime) < cur_time Then
                                    ' The first action whose window contains now is stored, and an
                                    ' action already stored for the device is never replaced here.
                                    If Not m_StoPlanActions0.ContainsKey(dev_id) Then
                                        m_StoPlanActions0.Add(dev_id, cru_plan_action)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        If cur_plan_date_info.PlanDateStatus = 101 OrElse cur_plan_date_info.PlanDateStatus = 111 Then
                            For Each cru_plan_action In
                                cur_plan_date_info.PlanActions(1)
                                If CLng(cru_plan_action.ActionStartTime) <= cur_time AndAlso Not CLng(cru_plan_action.ActionEndTime) < cur_time Then
                                    If Not m_StoPlanActions1.ContainsKey(dev_id) Then
                                        m_StoPlanActions1.Add(dev_id, cru_plan_action)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs after DoWork, on the thread that started the worker, and carries out the due actions.
    ''' The InvokeRequired checks marshal each CtlMonitors1 call onto its own thread when this runs
    ''' elsewhere.
    ''' </summary>
    Private Sub m_BwStoPlan_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_BwStoPlan.RunWorkerCompleted
        Dim cur_plan As ClsPlans.PlanInfo = Nothing
        Dim cur_plan_date_info As ClsPlanDates.PlanDateInfo
        Dim cru_plan_action As ClsPlanActions.PlanActionInfo
        Dim cur_time As Int64

        Dim dev_ids As Integer() = m_StoPlanActions0.Keys.ToArray()
        For Each dev_id As Integer In dev_ids
            cru_plan_action = m_StoPlanActions0(dev_id)

            ' An action that has run before is skipped until ActionInterval seconds have passed.
            ' For example, last run 10:00:00, interval 60 and now 10:00:30 give 30 < 60, so
            ' nothing happens.
            If cru_plan_action.ActionLastTime <> DateTime.MinValue AndAlso
                    DateDiff(DateInterval.Second, cru_plan_action.ActionLastTime, Now) < cru_plan_action.ActionInterval Then
                Continue For
            End If

            ' ActionOrder is a comma-separated list of preset numbers, visited in order before the
            ' capture. Non-numeric parts are skipped, so "3,,5" moves to preset 3 and then to 5.
            Dim order_ptzs As String() = Split(cru_plan_action.ActionOrder, ",")
            For Each order_ptz As String In order_ptzs
                If IsNumeric(order_ptz) Then
                    If CtlMonitors1.InvokeRequired Then
                        Me.Invoke(New CtlMonitors.PTZCustomPresetDelegate(AddressOf CtlMonitors1.PTZCustomPreset), dev_id, CInt(order_ptz))
                    Else
                        CtlMonitors1.PTZCustomPreset(dev_id, CInt(order_ptz))
                    End If
                    Application.DoEvents()
                End If
            Next

            If CtlMonitors1.InvokeRequired Then
                Me.Invoke(New CtlMonitors.CapturePictureDelegate(AddressOf CtlMonitors1.CapturePicture), dev_id)
            Else
                CtlMonitors1.CapturePicture(dev_id)
                Application.DoEvents()
            End If

            ' With interval 0, the last time is set to today's end time: end "180000" gives today
            ' at 18:00:00. At 10:00, DateDiff to that time is -28800, which is below 0, so the
            ' action fires once per window. Otherwise the interval counts from now.
            If cru_plan_action.ActionInterval = 0 Then
                cru_plan_action.ActionLastTime = NorneTia.ClsUtility.yyyyMMddHHmmss2Date(Format$(Now, "yyyyMMdd") & cru_plan_action.ActionEndTime)
            Else
                cru_plan_action.ActionLastTime = Now
            End If
        Next

        ' List-1 actions are rechecked here with the same enabled, status (101 or 111), date and
        ' time tests as DoWork, with the clock re-read for each device.
        dev_ids = m_StoPlanActions1.Keys.ToArray()
        For Each dev_id As Integer In dev_ids
            cru_plan_action = m_StoPlanActions1(dev_id)
            SyncLock G_Plans
                cur_plan_date_info = G_Plans.PlanDates.GetPlanDateInfo(cru_plan_action.PlanDateID)
                If Not cur_plan_date_info Is Nothing Then
                    cur_plan = G_Plans.GetPlanInfo(cur_plan_date_info.PlanID)
                End If
            End SyncLock
            cur_time = Format$(Now, "HHmmss")
            If Not cur_plan Is Nothing AndAlso Not cur_plan_date_info Is Nothing AndAlso cur_plan.PlanEnabled = 1 AndAlso
                            (cur_plan_date_info.PlanDateStatus = 101 OrElse cur_plan_date_info.PlanDateStatus = 111) AndAlso
                            (CLng(cur_plan_date_info.PlanDate) = 0 OrElse CLng(cur_plan_date_info.PlanDate) = Weekday(Now, FirstDayOfWeek.Monday) _
                             OrElse cur_plan_date_info.PlanDate = NorneTia.ClsUtility.Date2yyyyMMdd(Now)) AndAlso
                            CLng(cru_plan_action.ActionStartTime) <= cur_time AndAlso Not CLng(cru_plan_action.ActionEndTime) < cur_time Then
                ' MinValue marks an action whose recording has not started yet. The presets are
                ' moved, SaveRecord starts, and today's end time is stored, so later passes inside
                ' the window leave the running recording alone.
                If cru_plan_action.ActionLastTime = DateTime.MinValue Then
                    Dim order_ptzs As String() = Split(cru_plan_action.ActionOrder, ",")
                    For Each order_ptz As String In order_ptzs
                        If IsNumeric(order_ptz) Then
                            If CtlMonitors1.InvokeRequired Then
                                Me.Invoke(New CtlMonitors.PTZCustomPresetDelegate(AddressOf CtlMonitors1.PTZCustomPreset), dev_id, CInt(order_ptz))
                            Else
                                CtlMonitors1.PTZCustomPreset(dev_id, CInt(order_ptz))
                            End If
                            Application.DoEvents()
                        End If
                    Next

                    If CtlMonitors1.InvokeRequired Then
                        Me.Invoke(New CtlMonitors.SaveRecordDelegate(AddressOf CtlMonitors1.SaveRecord), dev_id)
                    Else
                        CtlMonitors1.SaveRecord(dev_id)
                    End If

                    cru_plan_action.ActionLastTime = NorneTia.ClsUtility.yyyyMMddHHmmss2Date(Format$(Now, "yyyyMMdd") & cru_plan_action.ActionEndTime)
                End If
            Else
                ' Once the action fails any test (plan or date entry gone, disabled, wrong day or
                ' outside the window), recording stops and the entry is removed, letting DoWork
                ' pick a new action for the device.
                If CtlMonitors1.InvokeRequired Then
                    Me.Invoke(New CtlMonitors.StopRecordDelegate(AddressOf CtlMonitors1.StopRecord), dev_id)
                Else
                    CtlMonitors1.StopRecord(dev_id)
                End If
                m_StoPlanActions1.Remove(dev_id)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Joins the plan date ID, action type and start time with underscores; for example, 5, 0 and
    ''' "080000" give "5_0_080000".
    ''' </summary>
    Private Function GetActionName(ByVal plan_date_id As Integer, ByVal act_type As Integer, ByVal act_start_time As String) As String
        Return plan_date_id & "_" & act_type & "_" & act_start_time
    End Function

    ''' <summary>
    ''' Builds one status-line message from the common preset word, the preset number, and the
    ''' success or failure text for the action, with the error in parentheses on failure. Any action
    ''' not listed leaves the message empty.
    ''' </summary>
    Private Sub CtlMonitors1_PTZPresetEvent(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal presetIndex As Integer, ByVal presetAction As CtlPTZ.PresetActionEnum, ByVal success As Boolean, ByVal errorMsg As String) Handles CtlMonitors1.PTZPresetEvent
        Dim lsUnit As GSLang.ClsLangUnit = G_LangWK.GetUnit("forms").GetUnit("FrmMain")
        Dim lsUnitMsgs As GSLang.ClsLangUnit = lsUnit.GetUnit("msgs")
        Dim lsUnitComms As ClsLangUnit = G_LangWK.GetUnit("commons")
        Dim str As String = lsUnitComms.GetUnit("preset").GetText()
        Dim msg As String = ""

        ' Line breaks are removed from the error, so the message fits the single-line status bar.
        errorMsg = Replace(errorMsg, vbLf, "")
        errorMsg = Replace(errorMsg, vbCr, "")
        errorMsg = Replace(errorMsg, vbLf, "")

        If presetAction = CtlPTZ.PresetActionEnum.SET_PRESET Then
            If success Then
                msg = str & " " & presetIndex & " " & lsUnitMsgs.GetUnit("010").GetText()
            Else
                msg = str & " " & presetIndex & " " & lsUnitMsgs.GetUnit("011").GetText() & "(" & errorMsg & ")"
            End If
        ElseIf presetAction = CtlPTZ.PresetActionEnum.CLE_PRESET Then
            If success Then
                msg = str & " " & presetIndex & " " & lsUnitMsgs.GetUnit("012").GetText()
            Else
                msg = str & " " & presetIndex & " " & lsUnitMsgs.GetUnit("013").GetText() & "(" & errorMsg & ")"
            End If
        ElseIf presetAction = CtlPTZ.PresetActionEnum.GOTO_PRESET Then
            If success Then
                msg = str & " " & presetIndex & " " & lsUnitMsgs.GetUnit("014").GetText()
            Else
                msg = str & " " & presetIndex & " " & lsUnitMsgs.GetUnit("015").GetText() & "(" & errorMsg & ")"
            End If
        End If

        SetPromptMsg(msg, Nothing)
    End Sub

#Region "MDIParent Methods"

    ''' <summary>
    ''' The menu is disabled and the monitors tab is taken out of TabMain before LoadDeviceConfig
    ''' runs for the clicked device.
    ''' </summary>
    Private Sub CtlMenus1_DeviceInfoClickEvent(ByVal devInfo As ClsDBDevices.DBDeviceInfo) Handles CtlMenus1.DeviceInfoClickEvent
        CtlMenus1.Enabled = False
        If TabMain.TabPages.Contains(TpMonitors) Then
            TabMain.TabPages.Remove(TpMonitors)
        End If
        LoadDeviceConfig(devInfo)
    End Sub
#End Region

#Region "Main Tabs Control Methods"
    Private Sub BtnHideMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHideMenu.Click
        ' Layout is suspended so hiding or showing the menu and retitling the button reflow the
        ' form once. The arrow text points the way the next click will move the menu.
        SuspendLayout()
        If CtlMenus1.Visible Then
            CtlMenus1.Visible = False
            BtnHideMenu.Text = "▶"
        Else
            CtlMenus1.Visible = True
            BtnHideMenu.Text = "◀"
        End If
        TabMain.Focus()
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Packs the request as an object array in the order mac, ip, cmd, data and hands it to the
    ''' single Aid worker. While that worker is busy, the request goes into m_QueAid under a lock
    ''' instead, since RunWorkerAsync throws on a busy BackgroundWorker. Worker and queue are
    ''' created on first use.
    ''' </summary>
    Private Sub ICAMFeatureForm_AidSetUpEvent(ByVal mac As String, ByVal ip As String, ByVal cmd As Byte, ByVal data() As Byte)
        If m_BWAid Is Nothing Then
            m_BWAid = New BackgroundWorker
            m_BWAid.WorkerSupportsCancellation = True
        End If
        If m_QueAid Is Nothing Then
            m_QueAid = New Queue(Of Object())
        End If
        Dim argus As Object() = New Object(3) {}
        argus(0) = mac
        argus(1) = ip
        argus(2) = cmd
        argus(3) = data
        If m_BWAid.IsBusy Then
            SyncLock m_QueAid
                m_QueAid.Enqueue(argus)
            End SyncLock
        Else
            m_BWAid.RunWorkerAsync(argus)
        End If
    End Sub

#End Region

#Region "Aid Event Methods"
    ''' <summary>
    ''' Keeps the latest parsed info per MAC, so a later parse for the same MAC overwrites the
    ''' earlier one. Failures are written to the log instead of being raised to the event source.
    ''' </summary>
    Private Sub m_Aid_AidInfoParsedEvent(ByVal aidInfo As ClsAid.ClsAidInfo) Handles m_Aid.AidInfoParsedEvent
        Try
            If m_AidInfos Is Nothing Then
                m_AidInfos = New Dictionary(Of String, ClsAid.ClsAidInfo)
            End If
            If m_AidInfos.ContainsKey(aidInfo.MAC) Then
                m_AidInfos(aidInfo.MAC) = aidInfo
            Else
                m_AidInfos.Add(aidInfo.MAC, aidInfo)
            End If
        Catch ex As Exception
            G_Log.WriteLog(ex.Message)
        End Try
    End Sub

    Private Sub m_Aid_AidSoughtEvent(ByVal mac As String, ByVal ip As String, ByVal mask As String, ByVal gateway As String, ByVal dns As String, ByVal port As Integer) Handles m_Aid.AidSoughtEvent
        CtlSADPList1.AddAidInfo(mac, ip, mask, gateway, dns, port)
    End Sub

    ''' <summary>
    ''' The response is logged, shown on the status line and added to the response list. The device,
    ''' channel and user come from the menu's current selection, not from the mac or ip.
    ''' </summary>
    Private Sub m_Aid_AidResponseParsedEvent(ByRef mac As String, ByRef ip As String, ByRef msg As String) Handles m_Aid.AidResponseParsedEvent
        G_Log.WriteLog(mac & " - " & ip & " - " & msg)
        SetPromptMsg(mac & " - " & ip & " - " & msg, Nothing)
        InsertRespMsg(G_LangWK.GetUnit("commons").GetUnit("aid").GetText(), CtlMenus1.SelectedDeviceName, CtlMenus1.SelectedDeviceChannel, CtlMenus1.SelectedDeviceUserName, msg)
    End Sub

    Private Sub m_Aid_AidExceptionEvent(ByVal errorCode As Integer, ByVal errorMsg As String) Handles m_Aid.AidExceptionEvent
        G_Log.WriteLog(errorCode & "-" & errorMsg)
    End Sub

    ''' <summary>
    ''' Search and network changes reach the Aid object only when it exists; otherwise the request
    ''' is dropped without a message.
    ''' </summary>
    Private Sub CtlSADPList1_AidSearchEvent() Handles CtlSADPList1.AidSearchEvent
        If Not m_Aid Is Nothing Then
            m_Aid.UdpAidSearch()
        End If
    End Sub

    Private Sub CtlSADPList1_AidNetworkModifyEvent(ByVal mac As String, ByVal ip As String, ByVal newip As String, ByVal newmask As String, ByVal newgateway As String) Handles CtlSADPList1.AidNetworkModifyEvent
        If Not m_Aid Is Nothing Then
            m_Aid.AidNetworkModify(mac, ip, newip, newmask, newgateway)
        End If
    End Sub

    ''' <summary>
    ''' Progress goes to the feature form of the device currently selected in the menu, with mac and
    ''' ip passed through.
    ''' </summary>
    Private Sub m_Aid_AidUpgradeProgressEvent(ByVal mac As String, ByVal ip As String, ByVal total As Integer, ByVal progress As Integer, ByVal msg As String) Handles m_Aid.AidUpgradeProgressEvent
        CtlMenus1.SelectedDevice.ICAMFeatureForm.SetUpgradeProgress(mac, ip, total, progress, msg)
    End Sub

    ''' <summary>
    ''' Result 0 shows a success box and 1 to 4 each show a fixed error text; any other value shows
    ''' nothing. In every case, the selected device's feature form is then told the upgrade has
    ''' finished.
    ''' </summary>
    Private Sub m_Aid_AidUpgradeResultEvent(ByVal mac As String, ByVal ip As String, ByVal result As Integer, ByVal msg As String) Handles m_Aid.AidUpgradeResultEvent
        If result = 0 Then
            SysMsgBox("sucess!", MsgBoxStyle.Information, G_MSG_TITLE)
        ElseIf result = 1 Then
            SysMsgBox("校验错误!", MsgBoxStyle.Information, G_MSG_TITLE)
        ElseIf result = 2 Then
            SysMsgBox("校验错误!", MsgBoxStyle.Information, G_MSG_TITLE)
        ElseIf result = 3 Then
            SysMsgBox("数据长度数误!", MsgBoxStyle.Information, G_MSG_TITLE)
        ElseIf result = 4 Then
            SysMsgBox("升级超时错误!", MsgBoxStyle.Information, G_MSG_TITLE)
        End If

        CtlMenus1.SelectedDevice.ICAMFeatureForm.UpgradeCompleted(mac, ip)
    End Sub

#End Region

    ''' <summary>
    ''' The message label takes what is left of the status strip after the GPS label and a 30-pixel
    ''' margin; for example, 800 - 150 - 30 = 620.
    ''' </summary>
    Private Sub FrmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.TsslblMsg.Width = Me.SsMain.Width - Me.TsslblGPS.Width - 30
    End Sub

    ''' <summary>
    ''' Each run reads whatever text is buffered on the open serial port and passes non-empty text
    ''' to m_GPS for parsing. If cancellation is pending, or the port is missing or closed, the
    ''' worker cancels itself, and the completed event then reports it as cancelled.
    ''' </summary>
    Private Sub m_BWGPS_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_BWGPS.DoWork
        If Not m_BWGPS.CancellationPending AndAlso Not m_SerialPort1 Is Nothing AndAlso m_SerialPort1.IsOpen Then
            Dim l_str As String = m_SerialPort1.ReadExisting()
            If Not String.IsNullOrEmpty(l_str) Then
                m_GPS.ParseGPSInfo(l_str)
            End If
        Else
            m_BWGPS.CancelAsync()
            e.Cancel = True
        End If
    End Sub

    Private Sub m_BWGPS_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_BWGPS.RunWorkerCompleted

    End Sub

End Class

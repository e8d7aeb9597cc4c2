' Implements a user control that lists devices found on the network in a grid, tracks whether each
' one is still online, and turns button clicks into events for the hosting code. AidsSearch clears
' the grid, starts the status timer and raises AidSearchEvent. AddAidToGrid adds devices and
' UpdateStatus refreshes them, and both stamp an update time that TmrAids_Tick checks against a
' 10-second limit. The control never talks to a device itself: every action raises an event
' carrying the selected row's MAC and IP. Init must run before SetLang, because SetLang does
' nothing until Init has stored the language worker.
Imports MireRen
Imports GSLang
Imports NorneTia

Public Class CtlAids
    ''' <summary>
    ''' Has the same signature as AddAidToGrid, so it can be passed to Control.Invoke to run that
    ''' method on the UI thread.
    ''' </summary>
    Public Delegate Sub AddAidToGridDelegate(mac As String, ip As String, mask As String, gateway As String, port As Integer)
    Public Delegate Sub UpdateStatusDelegate(aidInfo As ClsAid.ClsAidInfo)
    Public Delegate Sub SetEnableDelegate(enable As Boolean)


    ''' <summary>
    ''' Cells are always looked up by these names through ToString, so the enum order does not have
    ''' to match the order in which InitAidDeviceGrid adds the columns.
    ''' </summary>
    Private Enum AidColumnEnum
        SerialNumber
        IP
        Mask
        Gateway
        Port
        Mac
        Status
        UpdateTime
        AidName
        VerifyValue
    End Enum


    Public Event AidSearchEvent()

    Public Event AidCancelEvent()

    Public Event AidConfirmEvent(mac As String, ip As String)

    ''' <summary>
    ''' aidInfo is the row's Tag, which UpdateStatus fills. It is Nothing when the row has had no
    ''' status update or has gone offline, and when a row is auto-selected by AddAidToGrid.
    ''' </summary>
    Public Event AidSelectedEvent(mac As String, ip As String, aidInfo As ClsAid.ClsAidInfo)

    Public Event AidRestartEvent(mac As String, ip As String)

    Public Event AidNetworkModifyEvent(mac As String, ip As String, newip As String, newmask As String, newgateway As String)

    Public Event AidVerifyEvent(mac As String, ip As String)

    Public Event AidRecoverDefaultEvent(mac As String, ip As String)

    Public Event AidSaveParameterEvent(mac As String, ip As String)

    ''' <summary>
    ''' Raised with True by UpdateStatus. Raised with False by the timer on every tick while a row
    ''' has no update time, so a row that stays offline raises it again each tick.
    ''' </summary>
    Public Event AidStatusChangedEvent(mac As String, ip As String, online As Boolean)


    ''' <summary>
    ''' Set when the first row is added or when the selection changes, and cleared to an empty
    ''' string when nothing is selected.
    ''' </summary>
    Public Property SelectedIP As String
    Public Property SelectedMac As String


    Private m_LangWK As ClsLangWorker


    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub


    ''' <summary>
    ''' Shows the selection panel instead of the network-edit panel and rebuilds the grid. It also
    ''' stores the language worker that SetLang and SetLangGrid depend on.
    ''' </summary>
    Public Sub Init(langWK As ClsLangWorker)
        m_LangWK = langWK

        PlNetwork.Visible = False
        PlSelect.Visible = True

        InitAidDeviceGrid()
    End Sub

    Public Sub InitAidDeviceGrid()
        ' Clearing first lets the grid be rebuilt more than once without adding duplicate columns.
        CDgvAids.Columns.Clear()
        Dim column As New DataGridViewColumnEx
        column.Name = AidColumnEnum.SerialNumber.ToString
        column.HeaderText = "序号"
        column.Width = 20
        CDgvAids.Columns.Add(column)

        ' Hidden columns still hold data: BtnNetworkModify reads Mask and Gateway from them, and
        ' the timer reads UpdateTime.
        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.AidName.ToString
        column.HeaderText = "名称"
        column.Width = 60
        column.Visible = False
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.IP.ToString
        column.HeaderText = "IP地址"
        column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.Mask.ToString
        column.HeaderText = "子网掩码"
        column.Visible = False
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.Gateway.ToString
        column.HeaderText = "默认网关"
        column.Visible = False
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.Port.ToString
        column.HeaderText = "端口"
        column.Visible = False
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.Mac.ToString
        column.HeaderText = "MAC地址"
        column.Width = 110
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.Status.ToString
        column.HeaderText = "在线状态"
        column.Width = 50
        column.Visible = True
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.UpdateTime.ToString
        column.HeaderText = "更新时间"
        column.Visible = False
        CDgvAids.Columns.Add(column)

        column = New DataGridViewColumnEx
        column.Name = AidColumnEnum.VerifyValue.ToString
        column.HeaderText = "VerifyValue"
        column.Visible = False
        CDgvAids.Columns.Add(column)
    End Sub

    ''' <summary>
    ''' Each search starts from an empty grid, so row numbering restarts at 1. The action buttons
    ''' stay disabled until CDgvAids_SelectionChanged sees a selected row.
    ''' </summary>
    Public Sub AidsSearch()
        Dim ipAddress(2) As Byte

        Dim dateStart As Date = Now

        AidsClear()

        BtnAidSelectConfirm.Enabled = False
        BtnNetworkModify.Enabled = False
        BtnAidRestart.Enabled = False
        BtnVerify.Enabled = False
        BtnDefaultSetting.Enabled = False
        BtnSave.Enabled = False

        ' Starts the offline check, which runs until StopTimer is called.
        TmrAids.Enabled = True

        RaiseEvent AidSearchEvent()
    End Sub

	Public Sub AidsClear()
        CDgvAids.Rows.Clear()

	End Sub

    ''' <summary>
    ''' Rows are unique by MAC. A repeated MAC is ignored completely, so this call neither refreshes
    ''' its update time nor changes its IP. Only UpdateStatus keeps an existing row online.
    ''' </summary>
    Public Sub AddAidToGrid(mac As String, ip As String, mask As String, gateway As String, port As Integer)
		Dim alreadyExists As Boolean = False
		For Each row As DataGridViewRow In CDgvAids.Rows
			If row.Cells(AidColumnEnum.Mac.ToString).Value = mac Then
				alreadyExists = True
				Exit For
			End If
		Next

		If Not alreadyExists Then
			Dim row As DataGridViewRow = CDgvAids.AddNewRow
			' The serial number is the row position plus one, so the third row (index 2) shows
			' "3".
			row.Cells(AidColumnEnum.SerialNumber.ToString).Value = CStr(row.Index + 1)
			row.Cells(AidColumnEnum.IP.ToString).Value = ip
			row.Cells(AidColumnEnum.Mask.ToString).Value = mask
			row.Cells(AidColumnEnum.Gateway.ToString).Value = gateway
			row.Cells(AidColumnEnum.Port.ToString).Value = CStr(port)
			row.Cells(AidColumnEnum.Mac.ToString).Value = mac
			If G_LangWK IsNot Nothing Then
				row.Cells(AidColumnEnum.Status.ToString).Value = G_LangWK.GetUnit("sysaid").GetUnit("CtlAids").GetUnit("CDgvAids").GetUnit("Status").GetUnit("online").GetText
			End If
			' This timestamp starts the 10-second window that TmrAids_Tick enforces.
			row.Cells(AidColumnEnum.UpdateTime.ToString).Value = ClsUtility.Date2yyyyMMddHHmmss(Now)

			' The first row becomes the current device automatically. No aidInfo has arrived yet,
			' so Nothing is passed.
			If row.Index = 0 Then
				SelectedIP = ip
				SelectedMac = mac
				RaiseEvent AidSelectedEvent(mac, ip, Nothing)
			End If
		End If
	End Sub

    ''' <summary>
    ''' Only the first row whose MAC matches is updated. If no row matches, nothing happens and no
    ''' row is added. The aidInfo is kept in the row's Tag so that selecting the row later can pass
    ''' it on.
    ''' </summary>
    Public Sub UpdateStatus(aidInfo As ClsAid.ClsAidInfo)
        For Each row As DataGridViewRow In CDgvAids.Rows
            Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value
            Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
            If mac = aidInfo.MAC Then
                If G_LangWK IsNot Nothing Then
                    row.Cells(AidColumnEnum.Status.ToString).Value = G_LangWK.GetUnit("sysaid").GetUnit("CtlAids").GetUnit("CDgvAids").GetUnit("Status").GetUnit("online").GetText
                End If
                row.Cells(AidColumnEnum.UpdateTime.ToString).Value = ClsUtility.Date2yyyyMMddHHmmss(Now)
                row.Tag = aidInfo

                RaiseEvent AidStatusChangedEvent(mac, ip, True)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Does nothing if Init has not yet supplied a language worker. The grid headers are translated
    ''' through SetLangGrid.
    ''' </summary>
    Public Sub SetLang()
        If m_LangWK IsNot Nothing Then
            Dim LW As ClsLangUnit = m_LangWK.GetUnit("sysaid").GetUnit("CtlAids")
            CTxtIP.CaptionL = LW.GetUnit("CTxtIP").GetText
            CTxtMask.CaptionL = LW.GetUnit("CTxtMask").GetText
            CTxtGateway.CaptionL = LW.GetUnit("CTxtGateway").GetText

            BtnNetworkOk.Text = LW.GetUnit("BtnNetworkOk").GetText
            BtnNetworkCancel.Text = LW.GetUnit("BtnNetworkCancel").GetText
            BtnAidRestart.Text = LW.GetUnit("BtnAidRestart").GetText
            BtnNetworkModify.Text = LW.GetUnit("BtnNetworkModify").GetText
            BtnAidSelectConfirm.Text = LW.GetUnit("BtnAidSelectConfirm").GetText
            BtnAidSelectCancel.Text = LW.GetUnit("BtnAidSelectCancel").GetText
            BtnAidSearch.Text = LW.GetUnit("BtnAidSearch").GetText
            BtnAidSearchCancel.Text = LW.GetUnit("BtnAidSearchCancel").GetText
            BtnDefaultSetting.Text = LW.GetUnit("BtnDefaultSetting").GetText
            BtnVerify.Text = LW.GetUnit("BtnVerify").GetText
            BtnSave.Text = LW.GetUnit("BtnSave").GetText

            SetLangGrid()
        End If
    End Sub

    Private Sub SetLangGrid()
        Dim LWGrid As ClsLangUnit = m_LangWK.GetUnit("sysaid").GetUnit("CtlAids").GetUnit("CDgvAids")

        ' Header keys are the column names, i.e. the AidColumnEnum names such as "IP" or "Mac", so
        ' the language data must use those exact keys.
        For Each column As DataGridViewColumnEx In CDgvAids.Columns
            column.HeaderText = LWGrid.GetUnit(column.Name).GetText
        Next
    End Sub

    ''' <summary>
    ''' SelectedIP, SelectedMac and the event are updated only when the row has a non-empty IP. The
    ''' action buttons, however, are enabled for any selected row.
    ''' </summary>
    Private Sub CDgvAids_SelectionChanged(sender As Object, e As EventArgs) Handles CDgvAids.SelectionChanged
        If CDgvAids.SelectedRows.Count > 0 Then
            Dim ip As String = CDgvAids.SelectedRows(0).Cells(AidColumnEnum.IP.ToString).Value
            Dim mac As String = CDgvAids.SelectedRows(0).Cells(AidColumnEnum.Mac.ToString).Value
            Dim aidInfo As ClsAid.ClsAidInfo = Nothing
            If CDgvAids.SelectedRows(0).Tag IsNot Nothing Then
                aidInfo = CDgvAids.SelectedRows(0).Tag
            End If
            If Not String.IsNullOrEmpty(ip) Then
                SelectedIP = ip
                SelectedMac = mac

                RaiseEvent AidSelectedEvent(mac, ip, aidInfo)
            End If

            BtnAidSelectConfirm.Enabled = True
            BtnNetworkModify.Enabled = True
            BtnAidRestart.Enabled = True
            BtnVerify.Enabled = True
            BtnDefaultSetting.Enabled = True
            BtnSave.Enabled = True
        Else
            BtnAidSelectConfirm.Enabled = False
            BtnNetworkModify.Enabled = False
            BtnAidRestart.Enabled = False
            BtnVerify.Enabled = False
            BtnDefaultSetting.Enabled = False
            BtnSave.Enabled = False

            SelectedIP = ""
            SelectedMac = ""
            RaiseEvent AidSelectedEvent("", "", Nothing)
        End If
    End Sub

    Private Sub BtnAidSelectConfirm_Click(sender As Object, e As EventArgs) Handles BtnAidSelectConfirm.Click
        If CDgvAids.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvAids.SelectedRows(0)
            Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
            Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value

            RaiseEvent AidConfirmEvent(mac, ip)
        End If
    End Sub

    ''' <summary>
    ''' Switches to the search panel, which Init itself never makes visible.
    ''' </summary>
    Private Sub BtnAidCancel_Click(sender As Object, e As EventArgs) Handles BtnAidSelectCancel.Click
        PlSearch.Visible = True
        PlSelect.Visible = False
        RaiseEvent AidCancelEvent()
    End Sub

    Private Sub BtnAidSearch_Click(sender As Object, e As EventArgs) Handles BtnAidSearch.Click
        AidsSearch()
    End Sub

    ''' <summary>
    ''' Fills the edit boxes with the row's current values from the hidden Mask and Gateway columns,
    ''' then swaps the selection panel for the network panel.
    ''' </summary>
    Private Sub BtnNetworkModify_Click(sender As Object, e As EventArgs) Handles BtnNetworkModify.Click
        If CDgvAids.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvAids.SelectedRows(0)
            Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
            Dim mask As String = row.Cells(AidColumnEnum.Mask.ToString).Value
            Dim gateway As String = row.Cells(AidColumnEnum.Gateway.ToString).Value

            CTxtIP.Text = ip
            CTxtMask.Text = mask
            CTxtGateway.Text = gateway

            PlNetwork.Visible = True
            PlSelect.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' If the selection was lost while editing, the panel is closed without raising an event.
    ''' </summary>
    Private Sub BtnNetworkOk_Click(sender As Object, e As EventArgs) Handles BtnNetworkOk.Click
        If CDgvAids.SelectedRows.Count = 0 Then
            PlSelect.Visible = True
            PlNetwork.Visible = False
            Return
        End If
        Dim row As DataGridViewRow = CDgvAids.SelectedRows(0)
        Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
        Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value

        ' The typed values are passed on exactly as entered, with no checks in this control.
        Dim newip As String = CTxtIP.Text
        Dim newmask As String = CTxtMask.Text
        Dim newgateway As String = CTxtGateway.Text

        PlSelect.Visible = True
        PlNetwork.Visible = False

        ' The old IP and MAC are read before the row is removed. The device reappears only when it
        ' is added to the grid again.
        CDgvAids.Rows.Remove(row)

        RaiseEvent AidNetworkModifyEvent(mac, ip, newip, newmask, newgateway)
    End Sub

    Private Sub BtnNetworkCancel_Click(sender As Object, e As EventArgs) Handles BtnNetworkCancel.Click
        PlSelect.Visible = True
        PlNetwork.Visible = False
    End Sub

    Private Sub BtnAidRestart_Click(sender As Object, e As EventArgs) Handles BtnAidRestart.Click
        If CDgvAids.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvAids.SelectedRows(0)
            Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
            Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value

            ' Removing the row before the restart event means the device must be added again once
            ' it comes back.
            CDgvAids.Rows.Remove(row)

            RaiseEvent AidRestartEvent(mac, ip)
        End If
    End Sub

    Private Sub BtnAidSearchCancel_Click(sender As Object, e As EventArgs) Handles BtnAidSearchCancel.Click
        RaiseEvent AidCancelEvent()
    End Sub

    Private Sub BtnVerify_Click(sender As Object, e As EventArgs) Handles BtnVerify.Click
        If CDgvAids.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvAids.SelectedRows(0)
            Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
            Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value

            ' VerifyValue is reset to 0 before the verify request is raised. No other code in this
            ' class reads it.
            row.Cells(AidColumnEnum.VerifyValue.ToString).Value = 0

            RaiseEvent AidVerifyEvent(mac, ip)
        End If
    End Sub

    Private Sub BtnDefaultSetting_Click(sender As Object, e As EventArgs) Handles BtnDefaultSetting.Click
        If CDgvAids.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = CDgvAids.SelectedRows(0)
            Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
            Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value

            RaiseEvent AidRecoverDefaultEvent(mac, ip)
        End If

    End Sub

	''' <summary>
	''' Setting Enabled on the control also disables every child button and the grid.
	''' </summary>
	Public Sub SetEnable(enable As Boolean)
		Me.Enabled = enable
	End Sub

	Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
		If CDgvAids.SelectedRows.Count > 0 Then
			Dim row As DataGridViewRow = CDgvAids.SelectedRows(0)
			Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
			Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value

			RaiseEvent AidSaveParameterEvent(mac, ip)
		End If
	End Sub

	''' <summary>
	''' A row counts as offline once its last update is more than 10 seconds old. For example, with
	''' an update at 12:00:00, a tick at 12:00:11 gives 11 seconds, which exceeds 10, so the row
	''' goes offline.
	''' </summary>
	Private Sub TmrAids_Tick(sender As Object, e As EventArgs) Handles TmrAids.Tick
		For Each row As DataGridViewRow In CDgvAids.Rows
			Dim ip As String = row.Cells(AidColumnEnum.IP.ToString).Value
			Dim mac As String = row.Cells(AidColumnEnum.Mac.ToString).Value

			' An empty update time means the row already went offline on an earlier tick, so it is
			' marked offline and reported again.
			If row.Cells(AidColumnEnum.UpdateTime.ToString).Value Is Nothing Then
				If G_LangWK IsNot Nothing Then
					row.Cells(AidColumnEnum.Status.ToString).Value = G_LangWK.GetUnit("sysaid").GetUnit("CtlAids").GetUnit("CDgvAids").GetUnit("Status").GetUnit("offline").GetText
				End If
				RaiseEvent AidStatusChangedEvent(mac, ip, False)
				row.Tag = Nothing
			Else
				' The time is stored as a yyyyMMddHHmmss string, so it round-trips only to whole
				' seconds.
				Dim updateTime As Date = ClsUtility.yyyyMMddHHmmss2Date(row.Cells(AidColumnEnum.UpdateTime.ToString).Value)
				If DateDiff(DateInterval.Second, updateTime, Now) > 10 Then
					If G_LangWK IsNot Nothing Then
						row.Cells(AidColumnEnum.Status.ToString).Value = G_LangWK.GetUnit("sysaid").GetUnit("CtlAids").GetUnit("CDgvAids").GetUnit("Status").GetUnit("offline").GetText
					End If
					' Clearing the time moves the row into the branch above on later ticks.
					' Clearing Tag stops stale aidInfo from being passed when the row is selected.
					row.Cells(AidColumnEnum.UpdateTime.ToString).Value = Nothing
					RaiseEvent AidStatusChangedEvent(mac, ip, False)
					row.Tag = Nothing
				End If
			End If
		Next
	End Sub

    ''' <summary>
    ''' AidsSearch turns the timer back on, so the status check stops only until the next search.
    ''' </summary>
    Public Sub StopTimer()
        TmrAids.Enabled = False
    End Sub
End Class

' Drives a GPS serial modem, periodic device and aid status checks, queued aid commands, ICAM
' feature windows, aid signals that trigger monitor snapshots and PTZ moves, and the
' response-message grid of the main form. GPSStart opens the configured port, sends a fixed AT
' command sequence, and starts m_BWGPS only when the last reply contains OK. GPSStop cancels and
' waits for that worker before closing the port. m_BWNetwork snapshots m_AidInfos under its lock,
' refreshes aid status off the UI thread, and hands device records to its completion handler,
' which writes them back into G_Devices under that lock. TmrMain.Enabled acts as the keep-running
' flag for these passes, and m_QueAid feeds m_BWAid one send at a time.
Option Compare Text
Imports NorneTia
Imports NorsaLia
Imports SysAid
Imports System.ComponentModel
Imports System.IO.Ports
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the component list
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "GPS"

    Private Sub GPSStart()
        ' A null or empty port setting is treated as a request to stop.
        If String.IsNullOrEmpty(G_Config.GPSPort) Then
            GPSStop()

        Else
            Try
                If m_SerialPort1 IsNot Nothing AndAlso m_SerialPort1.IsOpen Then
                    ' Option Compare Text makes this comparison case-insensitive, so "com3"
                    ' matches "COM3" and the open port is reused instead of being restarted.
                    If m_SerialPort1.PortName = G_Config.GPSPort Then
                        Return
                    Else
                        GPSStop()
                    End If
                End If
                m_GPS = New ClsGPS()
                m_GPSLog = New ClsLog()
                m_GPSLog.Init(G_Config.LogFolder, "GPS")
                m_SerialPort1 = New SerialPort(G_Config.GPSPort)
                Try
                    ' If Open fails, the label turns red and the method returns. m_SerialPort1
                    ' then holds a closed port, so IsOpen is False and the next call builds a
                    ' fresh port.
                    m_SerialPort1.Open()
                    Me.TsslblGPS.BackColor = Color.Green
                Catch ex As Exception
                    Me.TsslblGPS.BackColor = Color.Red
                    Return
                End Try

                ' The baud rate is set after Open; SerialPort applies the new rate to the already
                ' open port.
                m_SerialPort1.BaudRate = 115200

                ' Discards whatever was buffered before the commands are sent. Each later read
                ' likewise clears the reply to the previous command.
                Dim msg As String = m_SerialPort1.ReadExisting()

                m_SerialPort1.WriteLine("AT+CGPS=0" + vbCrLf)
                System.Threading.Thread.Sleep(1)

                msg = m_SerialPort1.ReadExisting()

                m_SerialPort1.WriteLine("AT+CGPSNMEA=511,3" + vbCrLf)
                System.Threading.Thread.Sleep(1)

                msg = m_SerialPort1.ReadExisting()
                m_SerialPort1.Write("AT+CGPSPORT=2" & vbCrLf)
                System.Threading.Thread.Sleep(1)
                msg = m_SerialPort1.ReadExisting()

                m_SerialPort1.WriteLine("AT+CBDS=1" + vbCrLf)
                System.Threading.Thread.Sleep(1)

                msg = m_SerialPort1.ReadExisting()

                m_SerialPort1.WriteLine("AT+CGPS=1" + vbCrLf)
                System.Threading.Thread.Sleep(1)

                msg = m_SerialPort1.ReadExisting()

                ' Only the text read after the final command is checked, and the match ignores
                ' case. A reply without OK falls to GPSStop, which closes the port again.
                If InStr(UCase(msg), "OK", CompareMethod.Text) > 0 Then
                    If G_Config.GPSLog() Then
                        If m_GPSLog IsNot Nothing Then
                            m_GPSLog.WriteLog("GPS Started")
                        End If
                    End If
                    m_BWGPS = New BackgroundWorker()
                    ' Cancellation support is required for the CancelAsync call in GPSStop, which
                    ' throws InvalidOperationException otherwise.
                    m_BWGPS.WorkerSupportsCancellation = True
                    m_BWGPS.RunWorkerAsync()
                    CtlConfig1.SetGPSStarted()
                    ' The interval is read only here, so a changed setting takes effect on the
                    ' next start.
                    m_LogTimeInterval = G_Config.LogTimeInterval
                Else
                    GPSStop()
                End If
            Catch ex As Exception
                ' Failures are only logged, and the port may be left open.
                G_Log.WriteLog(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Safe to call when nothing is running. The worker is stopped and disposed first, then the
    ''' stop command is written and the port closed, then the UI is reset.
    ''' </summary>
    Private Sub GPSStop()
        m_GPS = Nothing

        If m_BWGPS IsNot Nothing Then
            If m_BWGPS.IsBusy Then
                m_BWGPS.CancelAsync()
            End If
            ' BackgroundWorker clears IsBusy in its completion callback, which is posted to the UI
            ' thread. Without DoEvents this loop would never see IsBusy turn False.
            While m_BWGPS.IsBusy
                Application.DoEvents()
                System.Threading.Thread.Sleep(50)
            End While

            m_BWGPS.Dispose()
            m_BWGPS = Nothing
        End If

        If m_SerialPort1 IsNot Nothing Then
            If m_SerialPort1.IsOpen Then
                m_SerialPort1.WriteLine("AT+CGPS=0" + vbCrLf)
                m_SerialPort1.Close()
            End If
            ' Runs whenever a port object exists, even if it is already closed.
            CtlConfig1.SetGPSStop()
        End If

        Me.TsslblGPS.BackColor = Color.Red
        CtlConfig1.ResetGPSInfo()

        ' m_GPSLog is not cleared, so the stop entry goes to the log created by the last start.
        If G_Config.GPSLog() Then
            If m_GPSLog IsNot Nothing Then
                m_GPSLog.WriteLog("GPS Stop")
            End If

        End If
    End Sub

    ''' <summary>
    ''' portName is not used; GPSStart reads the port from G_Config.
    ''' </summary>
    Private Sub CtlConfig1_GPSStartEvent(portName As String) Handles CtlConfig1.GPSStartEvent
        GPSStart()
    End Sub

    Private Sub CtlConfig1_GPSStopEvent() Handles CtlConfig1.GPSStopEvent
        GPSStop()
    End Sub 'End GPS

#End Region

#Region "Devices Status"
    ''' <summary>
    ''' Runs on a worker thread. Copying the aid values under the lock keeps the loop from holding
    ''' m_AidInfos. An array bound of Count - 1 gives Count slots, and an empty dictionary gives a
    ''' zero-length array. Clearing TmrMain.Enabled ends both loops early.
    ''' </summary>
    Private Sub m_BWNetwork_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_BWNetwork.DoWork
        Try
            Dim sw = New Stopwatch()
            Dim aidInfos As ClsAid.ClsAidInfo()
            SyncLock m_AidInfos
                aidInfos = New ClsAid.ClsAidInfo(m_AidInfos.Count - 1) {}
                m_AidInfos.Values.CopyTo(aidInfos, 0)
            End SyncLock
            sw.Start()
            ' The device list from DeviceNetworkCheck is passed as e.Result to the completion
            ' handler.
            Dim devs = DeviceNetworkCheck()
            For Each aidInfo As ClsAid.ClsAidInfo In aidInfos
                If TmrMain.Enabled Then
                    Dim aids As ClsDBAids.DBAidInfo() = G_Aids.GetAidsByMac(aidInfo.MAC)
                    If aids IsNot Nothing Then
                        For Each aid As ClsDBAids.DBAidInfo In aids
                            If TmrMain.Enabled Then
                                ' An online aid (1) with no update for more than 10 seconds goes
                                ' to 0, and an offline aid updated less than 10 seconds ago goes
                                ' to 1. At exactly 10 seconds neither branch runs. Example: last
                                ' update 12 s ago with status 1 gives status 0.
                                If aid.AidStatus = 1 AndAlso DateDiff(DateInterval.Second, aidInfo.LastUpdatedTime, Now) > 10 Then
                                    aid.AidStatus = 0
                                    ' The changed record is stored back into G_Aids under its id.
                                    G_Aids(aid.AidID) = aid
                                ElseIf aid.AidStatus = 0 AndAlso DateDiff(DateInterval.Second, aidInfo.LastUpdatedTime, Now) < 10 Then
                                    aid.AidStatus = 1
                                    aid.LastUpdatedTime = aidInfo.LastUpdatedTime
                                    G_Aids(aid.AidID) = aid
                                End If
                            Else
                                Exit For
                            End If
                        Next
                    End If
                Else
                    Exit For
                End If
            Next
            sw.Stop()
            e.Result = devs
        Catch ex As Exception
            G_Log.WriteLog(ex.Message)
        End Try
    End Sub 'End DoWork
    ''' <summary>
    ''' Runs on the UI thread. It is skipped if the timer was stopped or the check failed.
    ''' </summary>
    Private Sub m_BWNetwork_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_BWNetwork.RunWorkerCompleted
        If Me.TmrMain.Enabled AndAlso e.Result IsNot Nothing Then
            Dim devs As ClsDBDevices.DBDeviceInfo() = e.Result
            For n As Integer = 0 To devs.Length - 1
                Dim dev As ClsDBDevices.DBDeviceInfo = devs(n)
                If dev.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                    ' An IPC stays in G_ConnectingDevices only while some monitor shows it with a
                    ' valid play handle (PlayHandle >= 0). Otherwise it is removed.
                    If G_ConnectingDevices.ContainsKey(dev.DeviceID) Then
                        Dim found As Boolean = False
                        For Each monitor As CtlMonitor In CtlMonitors1.Monitors
                            If Not (monitor.Device Is Nothing) AndAlso monitor.Device.DeviceID = dev.DeviceID AndAlso monitor.PlayHandle >= 0 Then
                                found = True
                                Exit For
                            End If
                        Next
                        If Not found Then
                            If G_ConnectingDevices.ContainsKey(dev.DeviceID) Then
                                G_ConnectingDevices.Remove(dev.DeviceID)
                            End If
                        End If

                    End If
                End If
                ' A camera that is online or connected and not yet initialized gets its feature
                ' form and event handlers here. The Initialized = 1 stored below marks that record
                ' as done.
                If (dev.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC OrElse dev.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse dev.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM) AndAlso (dev.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Online OrElse dev.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Connected) AndAlso dev.Initialized = 0 Then
                    InitFeatureForm(dev)
                    AddHandler dev.ICAMFeatureForm.VisibleChanged, AddressOf ICAMFeatureForm_VisibleChanged
                    AddHandler dev.ICAMFeatureForm.AidSetUpEvent, AddressOf ICAMFeatureForm_AidSetUpEvent
                    AddHandler dev.ICAMFeatureForm.TestEvent, AddressOf ICAMFeatureForm_TestTestEvent
                    Try
                        If dev.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse dev.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                            ' Invoke from the UI thread runs the delegate synchronously. Only ICAM
                            ' and CNICAM forms are shown; an IPC form is created but left hidden.
                            Me.Invoke(New DlgSetVisibleTrue(AddressOf dev.ICAMFeatureForm.SetVisibleTrue))
                        End If

                    Catch ex As Exception
                        ' A failure to show the form is reported, and the device is still marked
                        ' initialized.
                        MsgBox(ex.Message)
                    End Try

                    dev.Initialized = 1
                    devs(n) = dev
                End If
            Next
            ' Only devices that are still in G_Devices are updated; removed devices are not added
            ' back.
            SyncLock G_Devices
                For n As Integer = 0 To devs.Length - 1
                    If G_Devices.ContainsDeviceID(devs(n).DeviceID) Then
                        G_Devices.Item(devs(n).DeviceID) = devs(n)
                    End If
                Next
            End SyncLock
            ' Sets the flag after the first completed pass and leaves any other nonzero value
            ' unchanged.
            If m_PerformAutoPreview = 0 Then
                m_PerformAutoPreview = 1
            End If
        End If
    End Sub 'End RunWorkerCompleted
    Private Sub UploadUserActs()
        ' Each call replaces m_Tcp. Because the field uses Handles, the receive handler below
        ' moves to the new instance.
        m_Tcp = New ClsTcpClient("upload.example", 20236, ModNetwork.TcpClientModeEnum.Read, "XX", "sys")
    End Sub
    Private Sub m_Tcp_TcpReceivedEvent(receivedBytes() As Byte) Handles m_Tcp.TcpReceivedEvent
    End Sub


#End Region

#Region "Controls"
    ''' <summary>
    ''' Activated and Deactivate switch the monitor handlers on and off as a pair. Layout is
    ''' suspended while the monitors are rearranged.
    ''' </summary>
    Private Sub FrmMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Me.DesignMode Then
            Return
        End If
        Me.SuspendLayout()
        CtlMonitors1.SetHandlerEvent(True)
        CtlMonitors1.ArrayMonitors()
        Me.ResumeLayout()
        Application.DoEvents()
    End Sub 'End Activated
    Private Sub FrmMain_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        CtlMonitors1.SetHandlerEvent(False)
    End Sub 'End Deactivate
#End Region

#Region "Aid"
    Private Sub m_BWAid_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_BWAid.DoWork
        ' Callers must pack the argument as {ip, mac, cmd, buf} in this order; a wrong type fails
        ' on the implicit conversions.
        Dim args As Object() = e.Argument
        Dim ip As String = args(0)
        Dim mac As String = args(1)
        Dim cmd As Byte = args(2)
        Dim buf As Byte() = args(3)
        m_Aid.UdpSend(ip, mac, cmd, buf)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Starting the next queued send only after the current one completes keeps UDP sends one at a
    ''' time, in FIFO order.
    ''' </summary>
    Private Sub m_BWAid_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_BWAid.RunWorkerCompleted
        If m_QueAid.Count > 0 Then
            SyncLock m_QueAid
                Dim args = m_QueAid.Dequeue()
                m_BWAid.RunWorkerAsync(args)
            End SyncLock
        End If
    End Sub
#End Region

#Region "Auto Now"
#End Region

#Region "ICAM Features"

    Private Sub CtlMonitors1_DisplayICamFeaturesEvent(visible As Boolean) Handles CtlMonitors1.DisplayICamFeaturesEvent
        ' Shows or hides the feature form of the selected device only, and brings it forward when
        ' shown.
        If Not (CtlMenus1.SelectedDevice Is Nothing) AndAlso Not (CtlMenus1.SelectedDevice.ICAMFeatureForm Is Nothing) Then
            Me.SuspendLayout()
            CtlMenus1.SelectedDevice.ICAMFeatureForm.Visible = visible
            If CtlMenus1.SelectedDevice.ICAMFeatureForm.Visible Then
                CtlMenus1.SelectedDevice.ICAMFeatureForm.BringToFront()
            End If
            Me.ResumeLayout()
        End If
    End Sub
    Private Sub ICAMFeatureForm_VisibleChanged(sender As Object, e As EventArgs)
        Dim form = TryCast(sender, FrmICamFeatures)
        ' On first show (Tag Nothing) the form is placed 14 px into the right edge of the main
        ' form and matched to its height. If it would pass the primary screen width, it is shifted
        ' left so the right edges line up. Example: Left 100, Width 1000, form 400 on a 1280
        ' screen gives 1486, which is past 1280, so X becomes 700. Tag keeps the first location,
        ' so later shows are not moved.
        If form.Visible AndAlso form.Tag Is Nothing Then
            Dim pt = New Point(Me.Left + Me.Width - 14, Me.Top)
            If pt.X + form.Width > Screen.PrimaryScreen.Bounds.Width Then
                pt.X = Me.Left + Me.Width - form.Width
            End If
            form.Height = Me.Height
            form.Location = pt
            form.Tag = form.Location
        ElseIf Not form.Visible Then
            ' Hiding the form unchecks the toolbar toggle so the toggle stays in step with the
            ' form.
            CtlMonitors1.ICamFeaturesChecked = False
        End If
    End Sub
    Private Sub ICAMFeatureForm_TestTestEvent(deviceInfo As ClsDBDevices.DBDeviceInfo)
    End Sub
    Private Sub CtlConfig1_CancelButtonClicked() Handles CtlConfig1.CancelButtonClicked
        ' Cancel reloads the config control from the stored settings.
        CtlConfig1.Init()
    End Sub

    ''' <summary>
    ''' ByRef lets the new form reference reach the caller's variable or array element, such as
    ''' devs(n). A form is created only once per device. DeviceInfo is set before Init, and
    ''' InitTrees runs only for ICAM and CNICAM.
    ''' </summary>
    Public Sub InitFeatureForm(ByRef devInfo As ClsDBDevices.DBDeviceInfo)
        If devInfo.ICAMFeatureForm Is Nothing Then
            devInfo.ICAMFeatureForm = New FrmICamFeatures()
            devInfo.ICAMFeatureForm.BringToFront()
            devInfo.ICAMFeatureForm.DeviceInfo = devInfo
            devInfo.ICAMFeatureForm.Init()
            If devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse devInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                devInfo.ICAMFeatureForm.InitTrees()
            End If
            devInfo.ICAMFeatureForm.InitDeviceInfo()
            devInfo.ICAMFeatureForm.SetLang()
        End If
    End Sub
#End Region

#Region "Aid UW Event"


    Private Sub m_Aid_AidCaptureSignalEvent(mac As String, ip As String) Handles m_Aid.AidCaptureSignalEvent
        ' When monitors are checked, every playing checked monitor saves a picture, whatever the
        ' MAC. Otherwise every playing monitor whose device lists an aid with this MAC (compared
        ' without case) saves one.
        If CtlMonitors1.CheckedMonitors IsNot Nothing AndAlso CtlMonitors1.CheckedMonitors.Length > 0 Then
            Dim devids = New HashSet(Of Integer)
            For Each monitor As CtlMonitor In CtlMonitors1.CheckedMonitors
                If monitor.PlayHandle >= 0 Then
                    monitor.SavePicture()
                End If
            Next
        ElseIf CtlMonitors1.SelectedMonitor IsNot Nothing Then
            For Each monitor As CtlMonitor In CtlMonitors1.Monitors
                If monitor.PlayHandle >= 0 Then
                    For Each aid In monitor.Device.Aids
                        If aid.AidMAC = mac Then
                            monitor.SavePicture()
                        End If
                    Next
                End If
            Next
        End If

    End Sub

    Private Sub m_Aid_AidUWFuncSignalEvent(mac As String, ip As String, cmdvalue As Integer) Handles m_Aid.AidUWFuncSignalEvent
        ' Each IPC gets the command once, even if it appears in several checked playing monitors.
        ' Values 0 and 1 send a focus command with False and then True; values 2 to 5 select fixed
        ' presets; any other value is ignored.
        If CtlMonitors1.CheckedMonitors IsNot Nothing AndAlso CtlMonitors1.CheckedMonitors.Length > 0 Then
            Dim devids = New HashSet(Of Integer)
            For Each monitor As CtlMonitor In CtlMonitors1.CheckedMonitors
                If monitor.Device IsNot Nothing AndAlso monitor.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso
                    monitor.PlayHandle >= 0 AndAlso
                    Not devids.Contains(monitor.Device.DeviceID) Then
                    devids.Add(monitor.Device.DeviceID)
                    Select Case cmdvalue
                        Case 0
                            monitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusNear, False, 1)
                            monitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusNear, True, 1)
                        Case 1
                            monitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusFar, False, 1)
                            monitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusFar, True, 1)
                        Case 2
                            monitor.PTZCustomPreset(155)
                        Case 3
                            monitor.PTZCustomPreset(153)
                        Case 4
                            monitor.PTZCustomPreset(150)
                        Case 5
                            monitor.PTZCustomPreset(151)
                    End Select
                End If
            Next
        Else
            ' With no monitor checked, the same mapping applies only to the selected monitor, if
            ' it is a playing IPC.
            If CtlMonitors1.SelectedMonitor IsNot Nothing AndAlso CtlMonitors1.SelectedMonitor.Device IsNot Nothing AndAlso CtlMonitors1.SelectedMonitor.Device.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso Not (CtlMonitors1.SelectedMonitor.PlayHandle < 0) Then
                Select Case cmdvalue
                    Case 0
                        CtlMonitors1.SelectedMonitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusNear, False, 1)
                        CtlMonitors1.SelectedMonitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusNear, True, 1)
                    Case 1
                        CtlMonitors1.SelectedMonitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusFar, False, 1)
                        CtlMonitors1.SelectedMonitor.PTZControl(CtlPTZ.PTZCmdEnum.FocusFar, True, 1)
                    Case 2
                        CtlMonitors1.SelectedMonitor.PTZCustomPreset(155)
                    Case 3
                        CtlMonitors1.SelectedMonitor.PTZCustomPreset(153)
                    Case 4
                        CtlMonitors1.SelectedMonitor.PTZCustomPreset(150)
                    Case 5
                        CtlMonitors1.SelectedMonitor.PTZCustomPreset(151)
                End Select
            End If
        End If
    End Sub
#End Region

#Region "Language"
    ''' <summary>
    ''' langID is not used; SetLang applies the current language setting.
    ''' </summary>
    Private Sub CtlConfig1_LangChanged(langID As Integer) Handles CtlConfig1.LangChanged
        SetLang()
    End Sub
#End Region

#Region "InsertRespMsg"
    Private Sub InsertRespMsg(typeStr As String, devName As String, channel As String, userName As String, msg As String)
        ' Invoke blocks the calling thread until the row has been inserted on the UI thread.
        If Me.InvokeRequired Then
            Me.Invoke(New InsertRespMsgTextDelegate(AddressOf InsertRespMsgText), New Object() {typeStr, devName, channel, userName, msg})
        Else
            InsertRespMsgText(typeStr, devName, channel, userName, msg)
        End If
    End Sub
    Private Sub InsertRespMsgText(typeStr As String, devName As String, channel As String, userName As String, msg As String)
        ' New messages are inserted at row 0 and scrolled into view, so the newest is on top.
        ' Nothing is added if the remarks column is missing.
        Dim i As Integer = 0
        If Me.CDgvMain.Columns.Contains(colRemarks.Name) Then
            CDgvMain.Rows.Insert(i, New Object() {""})
            Dim row = CDgvMain.Rows(i)
            row.Cells.Item(colType.Name).Value = typeStr
            row.Cells.Item(colDate.Name).Value = Now
            row.Cells.Item(colDeviceName.Name).Value = devName
            row.Cells.Item(colChannelNo.Name).Value = channel
            row.Cells.Item(colUserName.Name).Value = userName
            row.Cells.Item(colRemarks.Name).Value = msg
            CDgvMain.FirstDisplayedScrollingRowIndex = i
            CDgvMain.ClearSelection()
        End If
    End Sub
#End Region

End Class

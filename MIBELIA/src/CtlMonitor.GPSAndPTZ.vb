' Handles several parts of a video monitor control. It filters file-name keystrokes for the record
' save-as box and pushes GPS readings into the camera's OSD text slots on a background worker. It
' also refuses actions while the device is busy elsewhere, and runs a timer that requests periodic
' pictures and refreshes capture counters. PTZ commands are mapped to numeric codes and sent with
' a speed; PTZControl leaves the command and speed in m_PTZCmd and m_PTZSpeed for TmrPTZ to ramp.
' Option Compare Text makes every string comparison here case-insensitive, including the
' coordinate-system names and OSD tokens.
Option Compare Text

Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports MireRen
Imports GSLang
Imports NorsaLia
Imports NorneTia
Imports GSXml
Imports GSLicense
Imports SysCGI
Imports SysCGI.Param

Imports Emgu.CV
Imports Emgu.CV.Structure
Imports Emgu.CV.CvEnum

Imports GSDBLib
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

#Region "Private Declare"
#End Region

#Region "Event Declare"
#End Region

    '影像機顯示OSD文字

    Private Sub CTxtRecSaveAs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CTxtRecSaveAs.KeyPress

        ' Rejects the characters Windows forbids in file names by replacing the typed character,
        ' so the save-as name cannot gain a path separator or wildcard.
        If e.KeyChar = "\" OrElse e.KeyChar = "/" OrElse e.KeyChar = ":" OrElse e.KeyChar = "*" OrElse e.KeyChar = "?" OrElse e.KeyChar = "<" OrElse e.KeyChar = ">" OrElse e.KeyChar = "|" Then
            e.KeyChar = ""
            ' The warning text comes from the language tree under msgs/006 and is raised so the
            ' host form decides how to show it.
            Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("006").GetText()
            RaiseEvent MonitorPromptMsgEvent(msg)
        End If

    End Sub

    '更新影像機上的GPS OSD資訊
    Public Sub UpdateGPSInfo(gpsInfo As ClsGPS.GPSInfoStructure)

        'OSD模組未編輯中才更新
        If PlOSDInfoButton.Visible = False Then
            ' The worker is created on first use; because the DoWork and RunWorkerCompleted
            ' handlers use Handles, assigning the field wires them up.
            If m_SetGPSOSDBW Is Nothing Then
                m_SetGPSOSDBW = New System.ComponentModel.BackgroundWorker
            End If
            ' An update arriving while a previous one is still running is dropped, not queued, so
            ' the camera only ever gets the reading in hand when the worker is idle.
            If m_SetGPSOSDBW.IsBusy <> True Then
                m_SetGPSOSDBW.RunWorkerAsync(gpsInfo)
            End If
        End If

    End Sub

    Private Sub m_SetGPSOSDBW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_SetGPSOSDBW.DoWork

        ' GPS text is written only in OSD mode 1; any other mode leaves the camera's OSD
        ' untouched.
        If m_OSDMode <> 1 Then Exit Sub

        Dim lastOSDIdx As Integer = 0
        Dim gpsInfo As ClsGPS.GPSInfoStructure = CType(e.Argument, ClsGPS.GPSInfoStructure)
        Dim osdConfs As Param.ClsOSD.OSDStructure() = Nothing

        ' GPSOSD holds three comma-separated slot numbers for latitude, longitude and altitude;
        ' for example "0,1,2" writes them to TEXT0, TEXT1 and TEXT2, and a negative or non-numeric
        ' entry leaves that field out.
        Dim GPSOSDs() As String = Split(G_Config.GPSOSD, ",")
        ' Reloads the device's OSD list so the token search below works on current settings.
        Device.CGI.Param.OSD.GetOSDs()

        ' Any setting without exactly three entries skips the whole update.
        If GPSOSDs.Length = 3 Then
            For i = 0 To 2
                If IsNumeric(GPSOSDs(i)) AndAlso CInt(GPSOSDs(i)) >= 0 Then
                    ' When a field repeats an earlier slot number, its value is appended with a
                    ' space to the first such slot's text, and the field ends there. For example,
                    ' "0,0,1" puts latitude and longitude together in TEXT0.
                    For k = 0 To i - 1
                        If GPSOSDs(i) = GPSOSDs(k) Then
                            ' Only fields 1 and 2 can reach this point, since k runs below i, so
                            ' latitude is never appended to another slot.
                            Select Case i
                                Case 1
                                    If G_Config.GPSCoord = "GCJ02" Then
                                        osdConfs(k).Cont += " " & gpsInfo.LongitudeGCJ02
                                    ElseIf G_Config.GPSCoord = "BD09" Then
                                        osdConfs(k).Cont += " " & gpsInfo.LongitudeBD09
                                    Else
                                        osdConfs(k).Cont += " " & gpsInfo.LongitudeWGS84
                                    End If
                                Case 2
                                    osdConfs(k).Cont += " Alt " & gpsInfo.Altitude
                            End Select
                            Exit For
                        End If
                    Next
                    ' Stops a repeated slot from also being written as its own element; with
                    ' "0,0,1", longitude at i=1 finds "0" first at index 0 and is skipped here
                    ' after being appended.
                    If Array.IndexOf(GPSOSDs, GPSOSDs(i)) < i Then Continue For

                    ' Grows the array up to the field's index, so osdConfs(i) exists below; a
                    ' field left out before it stays a default element.
                    If IsNothing(osdConfs) Then
                        ' With "0,-1,2" the array ends with three elements, and element 1 stays a
                        ' default structure.
                        ReDim osdConfs(i)
                    Else
                        ReDim Preserve osdConfs(i)
                    End If

                    ' Matches the slot by token name, e.g. "TEXT2"; if no token matches, the
                    ' element stays as the ReDim left it.
                    For Each osd As Param.ClsOSD.OSDStructure In Device.CGI.Param.OSD.OSDs.Values
                        If osd.Token = "TEXT" & GPSOSDs(i) Then
                            osdConfs(i) = osd
                            ' Forces the text item on, whatever its stored state was, so the
                            ' coordinates become visible.
                            osdConfs(i).Enable = 1
                            Select Case i
                                Case 0
                                    ' Picks the coordinate system named by GPSCoord; anything
                                    ' other than GCJ02 or BD09 falls back to WGS84.
                                    If G_Config.GPSCoord = "GCJ02" Then
                                        osdConfs(i).Cont = gpsInfo.LatitudeGCJ02
                                    ElseIf G_Config.GPSCoord = "BD09" Then
                                        osdConfs(i).Cont = gpsInfo.LatitudeBD09
                                    Else
                                        osdConfs(i).Cont = gpsInfo.LatitudeWGS84
                                    End If
                                Case 1
                                    If G_Config.GPSCoord = "GCJ02" Then
                                        osdConfs(i).Cont = gpsInfo.LongitudeGCJ02
                                    ElseIf G_Config.GPSCoord = "BD09" Then
                                        osdConfs(i).Cont = gpsInfo.LongitudeBD09
                                    Else
                                        osdConfs(i).Cont = gpsInfo.LongitudeWGS84
                                    End If
                                Case 2
                                    ' A stand-alone altitude slot gets the bare value, while an
                                    ' altitude merged into another slot is prefixed with "Alt ".
                                    osdConfs(i).Cont = gpsInfo.Altitude
                            End Select
                            Exit For
                        End If
                    Next
                End If
            Next
            If osdConfs IsNot Nothing Then
                ' The whole array is sent at once, including any default elements for fields that
                ' were left out.
                Device.CGI.Param.OSD.SetOSDs(osdConfs)
            End If
        End If

    End Sub

    Private Sub m_SetGPSOSDBW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_SetGPSOSDBW.RunWorkerCompleted

    End Sub

#Region "錄影、手動拍照或自動拍照檢查"
    ''' <summary>
    ''' Checks the conditions in a fixed order and reports only the first that holds: recording,
    ''' picture saving, record save-as setup, then PicH configuration. A setup owned by this same
    ''' monitor (value equal to MonitorIndex) does not count as busy. It returns True after raising
    ''' the matching message.
    ''' </summary>
    Private Function CheckMonitorIsBusy() As Boolean

        If G_RecordingDevices.ContainsKey(m_DevInfo.DeviceID) Then
            Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("000").GetText()
            RaiseEvent MonitorPromptMsgEvent(msg)
            Return True
        ElseIf G_PictureSavingDevices.ContainsKey(m_DevInfo.DeviceID) Then
            Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("010").GetText()
            RaiseEvent MonitorPromptMsgEvent(msg)
            Return True
        ElseIf G_RecSaveAsSettingUp.ContainsKey(m_DevInfo.DeviceID) AndAlso G_RecSaveAsSettingUp(m_DevInfo.DeviceID) <> MonitorIndex Then
            Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("009").GetText()
            RaiseEvent MonitorPromptMsgEvent(msg)
            Return True
        ElseIf G_PicHConfig.ContainsKey(m_DevInfo.DeviceID) AndAlso G_PicHConfig(m_DevInfo.DeviceID) <> MonitorIndex Then
            Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("011").GetText()
            RaiseEvent MonitorPromptMsgEvent(msg)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Runs the timed-picture schedule only while PicN saving is on in mode "1", then refreshes the
    ''' statistics labels on every tick.
    ''' </summary>
    Private Sub TmrSavePicture_Tick(sender As Object, e As EventArgs) Handles TmrSavePicture.Tick

        Try
            If m_IsPicNSaving Then
                If m_PicNConfig.PicNMode = "1" Then
                    Dim interval As Long
                    ' Integer division gives whole elapsed seconds since capture started.
                    Dim secCount = (m_ICamCapturedSW.ElapsedMilliseconds \ 1000)
                    If m_PicNConfig.PicNUnit = ClsCommon.TimeUnitEnum.Minute Then
                        ' Converts the interval to seconds; for example PicNEv 2 in minutes gives
                        ' 120, so a request is flagged at 0, 120, 240 seconds and so on.
                        interval = m_PicNConfig.PicNEv * 60
                    ElseIf m_PicNConfig.PicNUnit = ClsCommon.TimeUnitEnum.Hour Then
                        interval = m_PicNConfig.PicNEv * 3600
                    Else
                        interval = m_PicNConfig.PicNEv
                    End If

                    If secCount Mod interval = 0 Then
                        ' Only raises the request flag; the picture itself is taken by whatever
                        ' code reads m_SavePicNRequest.
                        m_SavePicNRequest = True
                    End If

                    If m_PicNConfig.PicNStop Then
                        Dim stopTime As Long
                        If m_PicNConfig.PicNStopUnit = ClsCommon.TimeUnitEnum.Minute Then
                            stopTime = m_PicNConfig.PicNStopVal * 60
                        ElseIf m_PicNConfig.PicNStopUnit = ClsCommon.TimeUnitEnum.Hour Then
                            stopTime = m_PicNConfig.PicNStopVal * 3600
                        Else
                            stopTime = m_PicNConfig.PicNStopVal
                        End If

                        ' For example PicNStopVal 1 in hours gives 3600; once that many seconds
                        ' pass, the stopwatch halts and SavePicN is called.
                        If secCount >= stopTime Then
                            m_ICamCapturedSW.Stop()
                            SavePicN()
                        End If
                    End If
                End If
            End If

            LblICamCapturedVal.Text = m_ICamCaptured
            ' The "%" format multiplies by 100, so a buffer usage of 50 against an ICamSaveBuff of
            ' 200 shows "25%".
            LblICamCacheUsageVal.Text = Format(Math.Abs(m_DevInfo.ICam.ICamImgBuffUsage) / G_Config.ICamSaveBuff, "##0%")
            ' Shows duration in seconds with a fractional part, taken from the stopwatch.
            LblICamCapDurVal.Text = m_ICamCapturedSW.ElapsedMilliseconds / 1000
            LblICamProcessedVal.Text = m_ICamProcessed
            LblICamDiscardedVal.Text = m_DevInfo.ICam.ICamDiscarded
            LblICamSavedVal.Text = m_ICamSaved

        Catch ex As Exception
            ' Any error in the tick is logged and swallowed, so the timer keeps firing.
            G_Log.WriteLog("Deleted file:" & ex.Message)
        End Try

    End Sub

    Private Sub LblPicNValExtend_Click(sender As Object, e As EventArgs) Handles LblICamInfoExtend.Click

        ' The label's own "+" or "-" text is the open/closed state of the extended panel.
        If LblICamInfoExtend.Text = "+" Then
            LblICamInfoExtend.Text = "-"
            PlICamInfoExtend.Visible = True
            PlICamInfoExtend.BringToFront()
        Else
            LblICamInfoExtend.Text = "+"
            PlICamInfoExtend.Visible = False
        End If

    End Sub

    Public Function PTZControl(ptzCmd As CtlPTZ.PTZCmdEnum, ptzStop As Boolean, ptzSpeed As Integer) As Boolean

        ' A delayed monitor refuses PTZ; the message is shown only for the stop call, so each
        ' operation warns once.
        If Me.DelayTime > 0 Then
            If ptzStop Then
                With G_LangWK.GetUnit("controls").GetUnit("CtlPTZ")
                    ModAppCtl.SysMsgBox(.GetUnit("msgs").GetUnit("000").GetText(), MsgBoxStyle.OkOnly, G_MSG_TITLE)
                End With
            End If
            Return False
        End If

        Dim ptzCommand As Integer
        ' The numeric codes are the device SDK's PTZ command values; an unlisted command leaves
        ' the code at 0.
        Select Case ptzCmd
            Case CtlPTZ.PTZCmdEnum.UP
                ptzCommand = 21
            Case CtlPTZ.PTZCmdEnum.DOWN
                ptzCommand = 22
            Case CtlPTZ.PTZCmdEnum.LEFT
                ptzCommand = 23
            Case CtlPTZ.PTZCmdEnum.RIGHT
                ptzCommand = 24
            Case CtlPTZ.PTZCmdEnum.ZoomIn
                ptzCommand = 11
            Case CtlPTZ.PTZCmdEnum.ZoomOut
                ptzCommand = 12
            Case CtlPTZ.PTZCmdEnum.FocusNear
                ptzCommand = 13
            Case CtlPTZ.PTZCmdEnum.FocusFar
                ptzCommand = 14
            Case CtlPTZ.PTZCmdEnum.IrisOpen
                ptzCommand = 15
            Case CtlPTZ.PTZCmdEnum.IrisClose
                ptzCommand = 16
        End Select
        ' Remembered so TmrPTZ can resend the same command at higher speeds.
        m_PTZCmd = ptzCmd
        If ptzStop Then
            ' Resets the ramp so the next movement starts from speed 1; the fourth SDK argument is
            ' 1 for stop and 0 for start.
            m_PTZSpeed = 1
        End If
        Return ClsHCNet.NET_DVR_PTZControlWithSpeed_Other(m_DevInfo.LoginID, m_DevInfo.Channel, ptzCommand, IIf(ptzStop, 1, 0), ptzSpeed)

    End Function

    Private Sub TmrPTZ_Tick(sender As Object, e As EventArgs) Handles TmrPTZ.Tick

        ' Each tick raises the speed by one and resends the last command until speed 7, then the
        ' timer turns itself off; from speed 1 that is six resends.
        If m_PTZSpeed < 7 Then
            m_PTZSpeed += 1
            PTZControl(m_PTZCmd, False, m_PTZSpeed)
        Else
            TmrPTZ.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The confirm button's visibility drives the whole panel: while it shows, the info panels are
    ''' visible and the recording, picture, OSD and multi-monitor menu controls are disabled.
    ''' </summary>
    Private Sub BtnICamInfoConfirm_VisibleChanged(sender As Object, e As EventArgs) Handles BtnICamInfoConfirm.VisibleChanged

        PlICamInfo.Visible = BtnICamInfoConfirm.Visible
        PlICamInfoExtend.Visible = BtnICamInfoConfirm.Visible
        LblRecord.Enabled = Not BtnICamInfoConfirm.Visible
        LblPicN.Enabled = Not BtnICamInfoConfirm.Visible
        LblPicH.Enabled = Not BtnICamInfoConfirm.Visible
        LblPicture.Enabled = Not BtnICamInfoConfirm.Visible
        LblOSDInfo.Enabled = Not BtnICamInfoConfirm.Visible
        LblRecordSaveAs.Enabled = Not BtnICamInfoConfirm.Visible

        TsmiCurrentIndex.Enabled = Not BtnICamInfoConfirm.Visible
        TsmiSelectedMonitors.Enabled = Not BtnICamInfoConfirm.Visible
        TsmiAllMonitors.Enabled = Not BtnICamInfoConfirm.Visible

    End Sub

    Private Sub BtnICamInfoConfirm_Click(sender As Object, e As EventArgs) Handles BtnICamInfoConfirm.Click

        ' The localized message has its "#x#" placeholder replaced by the video folder path.
        Dim msg As String = Replace(G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("001").GetText(), "#x#", m_VideoFolder)
        LblICamCapturedVal.Text = "0"
        LblICamCapDurVal.Text = "0"
        LblICamCacheUsageVal.Text = "0%"
        LblICamProcessedVal.Text = "0"
        LblICamDiscardedVal.Text = "0"
        LblICamSavedVal.Text = "0"
        ' Hiding the button fires VisibleChanged, which hides the info panels and re-enables the
        ' controls.
        BtnICamInfoConfirm.Visible = False
        RaiseEvent MonitorRecordSavedEvent(m_VideoFolder, msg)

    End Sub

#End Region

    ''' <summary>
    ''' Signatures for the control's events; most per-monitor events pass the monitor index and its
    ''' device record.
    ''' </summary>
    Public Delegate Sub AllMonitorStartPictureSavingEventHandler()
    Public Delegate Sub AllMonitorStopPictureSavingEventHandler()
    Public Delegate Sub AllMonitorsCapturePictureEventHandler()
    Public Delegate Sub AllMonitorsCloseEventHandler()
    Public Delegate Sub AllMonitorsRecSaveAsEventHandler(ByVal path As String)
    Public Delegate Sub AllMonitorsStartRecordingEventHandler()
    Public Delegate Sub AllMonitorsStopRecordingEventHandler()
    Public Delegate Sub CheckedMonitorCapturePictureEventHandler()
    Public Delegate Sub CheckedMonitorCloseEventHandler()
    Public Delegate Sub CheckedMonitorRecSaveAsEventHandler(ByVal path As String)
    Public Delegate Sub CheckedMonitorStartPictureSavingEventHandler()
    Public Delegate Sub CheckedMonitorStartRecordingEventHandler()
    Public Delegate Sub CheckedMonitorStopPictureSavingEventHandler()
    Public Delegate Sub CheckedMonitorStopRecordingEventHandler()
    Private Delegate Sub DrawOSDTextDelegate()
    Public Delegate Sub MonitorClosedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorConnectedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorDelayedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorOSDEditingCompletedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorOSDEditingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorOSDReLoadedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorPicHConfigCompletedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorPicHConfigEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorPictureCapturedEventEventHandler(ByVal picPath As String, ByVal msg As String)
    Public Delegate Sub MonitorPromptMsgEventEventHandler(ByVal msg As String)
    Public Delegate Sub MonitorRecSaveAsSettingUpCompletedEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorRecSaveAsSettingUpEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorRecordSavedEventEventHandler(ByVal recFolder As String, ByVal msg As String)
    Public Delegate Sub MonitorResponseMsgEventHandler(ByVal index As Integer, ByVal msg As String)
    Public Delegate Sub MonitorStartPictureSavingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorStartRecordingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorStopPictureSavingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub MonitorStopRecordingEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo)
    Public Delegate Sub PTZPresetEventEventHandler(ByVal index As Integer, ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal presetIndex As Integer, ByVal presetAction As CtlPTZ.PresetActionEnum, ByVal success As Boolean, ByVal errorMsg As String)
    Private Delegate Sub PlayM4Dlegate()
    ''' <summary>
    ''' Holds one set of real-time stream callback arguments together with a time stamp: the handle,
    ''' data type, buffer pointer and size, and user pointer.
    ''' </summary>
    Private Structure RealDataCallBackStructure
        Friend dt As Date
        Friend lRealHandle As Integer
        Friend dwDataType As UInt32
        Friend pBuffer As IntPtr
        Friend dwBufSize As UInt32
        Friend pUser As IntPtr
    End Structure
    Public Delegate Sub SetFullScreenEventEventHandler(ByVal index As Integer, ByVal isFullScreen As Boolean)
    Public Delegate Sub StopSavePicHDelegate()
    Public Delegate Sub StopSavePicNDelegate()

End Class

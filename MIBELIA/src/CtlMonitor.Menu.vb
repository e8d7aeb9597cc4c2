' Drives the context menu and on-screen buttons of one monitor pane: closing the stream, sound,
' voice talk, snapshots, recording and save-as, full screen and text overlays on the device. The
' Tag values of LblRecord, LblPicN and LblPicH act as a shared mode switch. The picture-mode
' handlers swap tags among the three labels, and TsmiRecord_Click reads LblRecord.Tag to choose
' between SavePicN, SavePicH and SaveRecord. Most actions are gated on m_PlayHandle being
' non-negative, and overlay panels open only when the pane is at least 400 by 260. Option Compare
' Text makes the "=" comparisons of these tags ignore case.
Option Compare Text

Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports System.Threading
Imports Emgu.CV
Imports MireRen.ModAppCtl
Imports GSLang.ModLang
Imports NorneTia.ModUtility
Imports GSXml.ModXml
Imports MireRen
Imports System.Timers
Imports Emgu.CV.VideoStab
Imports VB = Microsoft.VisualBasic
Imports MIBELIA.ClsDBDevices

Partial Public Class CtlMonitor
    Inherits UserControl


    Private Sub TmrRecord_Tick(sender As Object, e As EventArgs) Handles TmrRecord.Tick

        ' Counts ticks of TmrRecord, so its unit is the timer interval. StopRealPlay resets
        ' neither this counter nor the timer.
        m_RecordTime += 1

        ' Size mode is loop recording, and only IPC devices start the after-record worker.
        If G_Config.RecordMode = RecordModeEnum.Size Then
            '循环录制            

            If m_DevInfo.DeviceType = DeviceTypeEnum.IPC Then
                ' RunWorkerAsync throws InvalidOperationException while the BackgroundWorker is
                ' still running, so a tick that comes during a pass is skipped rather than queued.
                If Not m_BWAfterRec.IsBusy Then
                    m_BWAfterRec.RunWorkerAsync()
                End If
            End If
        Else
            '按时间录制

            If m_RecordTime >= G_Config.RecordDuration Then
                ' Reached once the tick count equals or passes the configured duration; for
                ' example, a duration of 600 fires on the 600th tick.
                If SaveRecord() Then
                    SaveRecord()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only when m_strInfoFrame holds text for nPort; in VB, Nothing compares equal to "", so
    ''' a missing entry is skipped too. It then writes a fixed label at point (10,10) onto the given
    ''' device context in 16-point bold red Arial.
    ''' </summary>
    Public Sub DrawOSD(ByVal nPort As Integer, ByVal hDc As IntPtr)
        If m_strInfoFrame(nPort) <> "" Then
            Dim family As FontFamily = New FontFamily("Arial")
            Dim drawFont As Font = New Drawing.Font(family, CSng(16), FontStyle.Bold, GraphicsUnit.Point)
            Dim drawBrush As Brush = New SolidBrush(Drawing.Color.Red)
            Dim g As Graphics = Graphics.FromHdc(hDc)
            g.DrawString("TEST", drawFont, drawBrush, CSng(10), CSng(10))
        End If
    End Sub

#Region "菜单全屏/退出全屏"
    ''' <summary>
    ''' Stores the state and sets the menu caption from the language table to the opposite action,
    ''' "exit" while full screen and "full screen" otherwise. Unlike SetFullScreen, it raises no
    ''' event.
    ''' </summary>
    Public Sub SetMenuFullScreenStatus(isFullScreen As Boolean)
        m_IsFullScreen = isFullScreen

        If isFullScreen Then
            TsmiFullScreen.Text = G_LangWK.GetUnit("commons").GetUnit("exitfullscreen").GetText()
        Else
            TsmiFullScreen.Text = G_LangWK.GetUnit("commons").GetUnit("fullscreen").GetText()

        End If
    End Sub

#End Region

    ''' <summary>
    ''' OSD信息叠加回调
    ''' </summary>
    ''' <param name="nPort"></param>
    ''' <param name="nType"></param>
    ''' <param name="pBuf"></param>
    ''' <param name="nSize"></param>
    ''' <param name="nUser"></param>
    Private Shared Sub MonitorInfoFramCallback(ByVal nPort As Integer, ByVal nType As Integer, ByVal pBuf As String, ByVal nSize As Integer, ByVal nUser As IntPtr)

        ' Only callbacks with type 3 are handled; all other types are ignored.
        If nType = 3 Then
            Dim monitor As CtlMonitor = New CtlMonitor()
            Marshal.PtrToStructure(nUser, monitor)
            monitor.m_strInfoFrame(nPort) = pBuf
        End If

    End Sub

    ''' <summary>
    ''' A MonitorIndex of -1 marks a pane with no slot assigned, so there is nothing to stop.
    ''' </summary>
    Private Sub TsmiClose_Click(sender As Object, e As EventArgs) Handles TsmiClose.Click
        If MonitorIndex <> -1 Then
            StopRealPlay()
        End If


    End Sub


#Region "停止监控（回放）"
    ''' <summary>
    ''' 停止监控（回放）
    ''' </summary>
    ''' <returns></returns>
    Public Function StopRealPlay() As Boolean

        ' Any exception during teardown returns False, and the steps after the failing one are
        ' skipped, including the state reset and MonitorClosed.
        Try

            ' Each queued delayed-preview frame holds an unmanaged buffer that is released with
            ' FreeHGlobal. The queue is drained before it is replaced below, so no buffer is left
            ' unreleased.
            If Not m_DelayPreviewQueue Is Nothing Then
                While m_DelayPreviewQueue.Count > 0
                    Dim para As RealDataCallBackStructure = New RealDataCallBackStructure
                    If m_DelayPreviewQueue.TryDequeue(para) Then
                        Marshal.FreeHGlobal(para.pBuffer)
                    End If
                End While
            End If

            ' Recording and continuous capture are stopped while m_PlayHandle still holds the live
            ' handle, because the handle is set to -1 further down.
            If m_IsRecording Then
                StopRecord()
            End If
            If m_IsPicNSaving Then
                StopSavePicN()
            End If
            ' The timers stop first so that no tick feeds the player port while it is being
            ' stopped and its stream closed.
            If m_IsDelayPreviewing Then
                m_IsDelayPreviewing = False
                TmrMonitor.Stop()
                TmrDelayPreview.Stop()
                ClsPlayCtrl.PlayM4_StopSound()
                ClsPlayCtrl.PlayM4_Stop(m_PlayerPort)
                ClsPlayCtrl.PlayM4_CloseStream(m_PlayerPort)
                ' Takes the flag that was just cleared, so the delay label is hidden.
                LblDelayText.Visible = m_IsDelayPreviewing
            End If


            ' These camera types read frames on their own thread m_hGrabHandle. It is aborted and
            ' joined before StopGrabbing so that no frame read overlaps the stop. A non-zero
            ' result only shows a message box, and teardown continues.
            If m_DevInfo.DeviceType = DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = DeviceTypeEnum.CNICAM Then
                m_hGrabHandle.Abort()
                m_hGrabHandle.Join()
                Dim stopResult As Integer = m_DevInfo.ICam.StopGrabbing()
                If stopResult <> 0 Then
                    SysMsgBox("Fail to stop grabbing", MsgBoxStyle.Information, G_MSG_TITLE)
                End If

            Else
                Dim bstop As Boolean = ClsHCNet.NET_DVR_StopRealPlay(m_PlayHandle)
                ' The data callback ends with the stream, so the next delayed view sets it again.
                m_RealData = Nothing

                ' A fresh empty queue ensures the next session starts with no frames from this
                ' one.
                m_DelayPreviewQueue = New ConcurrentQueue(Of RealDataCallBackStructure)
            End If


            ' A handle of -1 is the "no stream" value that the menu and the click handlers test
            ' with m_PlayHandle < 0. The driver buffer size returns to 300 * 10000 = 3,000,000.
            m_PlayHandle = -1
            m_DelayTime = 0
            m_StreamType = -1
            m_BufSizeForDriver = 300 * 10000

            ' With the handle now -1, the test is False, so the label is hidden.
            LblDelayText.Visible = m_PlayHandle > 0
            GC.Collect()

            ' Raised before m_DevInfo is cleared, so handlers still receive the device that was
            ' just closed.
            RaiseEvent MonitorClosed(MonitorIndex, m_DevInfo)
            m_DevInfo = Nothing
            ' Restores each button's default tag with ImageKey equal to the tag, meaning the icon
            ' without the "1" suffix that marks selection.
            LblRecord.Tag = "record"
            LblRecord.ImageKey = LblRecord.Tag
            TtMonitor.SetToolTip(LblRecord, TsmiRecord.Text)

            LblPicN.Tag = "picN"
            LblPicN.ImageKey = LblPicN.Tag
            TtMonitor.SetToolTip(LblPicN, TsmiPicN.Text)

            LblPicH.Tag = "picH"
            LblPicH.ImageKey = LblPicH.Tag
            TtMonitor.SetToolTip(LblPicH, TsmiPicH.Text)

            PlButton.Visible = False
            ChkMonitor.Visible = False
            ChkMonitor.Checked = False

            ' The handle is already -1 here, so SetRecSaveAsControl and SetPicHConfigUI close
            ' their panels and clear the save-as flags without raising their completion events.
            SetOSDControl(False)
            SetRecSaveAsControl(False)
            SetPicHConfigUI(False)


            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function
#End Region

#Region "抓图"

    Private Sub TsmiPicture_Click(sender As Object, e As EventArgs) Handles TsmiPicture.Click, LblPicture.Click

        ' Requires both an assigned slot and an open stream. Or evaluates both sides, which is
        ' harmless here because both are plain field reads.
        If MonitorIndex <= -1 Or m_PlayHandle < 0 Then
            Return
        End If

        ' Raises Click first so that the container treats this pane as clicked before the capture
        ' starts.
        OnClick(e)
        SavePicture()

    End Sub

#End Region

#Region "开关声音"
    Private Sub TsmiSound_Click(sender As Object, e As EventArgs) Handles TsmiSound.Click
        If m_PlayHandle < 0 Then
            Return
        End If

        ' The checkmark changes only when the SDK call returns True, so the menu follows the real
        ' sound state. Exceptions are logged with the method name as a prefix.
        If TsmiSound.Checked Then
            Try
                If ClsHCNet.NET_DVR_CloseSound() Then
                    TsmiSound.Checked = False
                End If
            Catch ex As Exception
                G_Log.WriteLog(MethodBase.GetCurrentMethod().Name & ex.Message)
            End Try

        Else
            Try
                If ClsHCNet.NET_DVR_OpenSound(m_PlayHandle) Then
                    TsmiSound.Checked = True
                End If
            Catch ex As Exception
                G_Log.WriteLog(MethodBase.GetCurrentMethod().Name & ex.Message)
            End Try
        End If


    End Sub
#End Region

#Region "开始/关闭语音对讲"
    Private Sub TsmiTalk_Click(sender As Object, e As EventArgs) Handles TsmiTalk.Click
        ' Talk needs an open stream; handle 0 is one, as for the other handlers.
        If m_PlayHandle < 0 Then Return

        ' Toggles on the checkmark. Stopping uses the handle saved when talk was started, so the
        ' check state and m_iTalkhandle must stay in step.
        If TsmiTalk.Checked Then
            If ClsHCNet.NET_DVR_StopVoiceCom(m_iTalkhandle) Then
                TsmiTalk.Checked = False
            End If
        Else
            m_iTalkhandle = ClsHCNet.NET_DVR_StartVoiceCom(m_DevInfo.LoginID, Nothing, 0)
            ' Any handle but the SDK's failure value -1 marks talk as started.
            If m_iTalkhandle >= 0 Then
                TsmiTalk.Checked = True
            End If
        End If
    End Sub
#End Region

#Region "菜单打开，通知外部方法"
    Private Sub CmsMonitor_Opened(sender As Object, e As EventArgs) Handles CmsMonitor.Opened
        ' Opening the menu counts as a click on the pane, so the container can select it.
        OnClick(e)
    End Sub

#End Region

#Region "菜单选择拍照-常规"
    Private Sub TsmiPicN_Click(sender As Object, e As EventArgs) Handles TsmiPicN.Click
        ' If normal capture is not selected yet, LblPicN_Click selects it, which sets
        ' LblRecord.Tag to "picN". The TsmiRecord_Click call below then runs SavePicN. If normal
        ' capture is already selected, LblRecord.Tag is already "picN" and the capture runs
        ' directly.
        If LblPicN.Tag = "picN" Then
            LblPicN_Click(LblPicN, New EventArgs)
        End If

        TsmiRecord_Click(LblRecord, New EventArgs)

    End Sub

#End Region

#Region "按钮选择拍照-常规"
    Private Sub LblPicN_Click(sender As Object, e As EventArgs) Handles LblPicN.Click
        OnClick(e)

        '标记拍照常规为选中
        If LblPicN.Tag = "picN" Then
            LblPicN.Tag = "record"
            LblPicN.ImageKey = LblPicN.Tag & "1"
            TtMonitor.SetToolTip(LblPicN, TsmiRecord.Text)

            LblRecord.Tag = ("picN")
            LblRecord.ImageKey = LblRecord.Tag
            TtMonitor.SetToolTip(LblRecord, TsmiPicN.Text)

            LblPicH.Tag = "picH"
            LblPicH.ImageKey = LblPicH.Tag
            TtMonitor.SetToolTip(LblPicH, TsmiPicH.Text)
        Else
            LblPicN.Tag = ("picN")
            LblPicN.ImageKey = (LblPicN.Tag & "1")
            TtMonitor.SetToolTip(LblPicN, TsmiPicN.Text)

            LblRecord.Tag = "record"
            LblRecord.ImageKey = LblRecord.Tag
            TtMonitor.SetToolTip(LblRecord, TsmiRecord.Text)
        End If

        ' Any open normal or HD capture panel is closed when the mode changes.
        PlPicN.Visible = False
        PlPicH.Visible = False


    End Sub

#End Region

#Region "菜单选择拍照-高清"
    Private Sub TsmiPicH_Click(sender As Object, e As EventArgs) Handles TsmiPicH.Click
        ' Works like TsmiPicN_Click for HD capture: it selects HD mode if needed, then
        ' TsmiRecord_Click sees "picH" and runs SavePicH.
        If LblPicH.Tag = "picH" Then
            LblPicH_Click(LblPicH, New EventArgs)
        End If

        TsmiRecord_Click(LblRecord, New EventArgs)
    End Sub

#End Region

#Region "按钮选择拍照-高清"
    Private Sub LblPicH_Click(sender As Object, e As EventArgs) Handles LblPicH.Click
        OnClick(e)

        '标记拍照高清为选中
        If LblPicH.Tag = "picH" Then
            LblPicN.Tag = ("picN")
            LblPicN.ImageKey = LblPicN.Tag
            TtMonitor.SetToolTip(LblPicN, TsmiPicN.Text)

            LblPicH.Tag = "record"
            LblPicH.ImageKey = LblPicH.Tag & "1"
            TtMonitor.SetToolTip(LblPicH, TsmiRecord.Text)

            LblRecord.Tag = "picH"
            LblRecord.ImageKey = LblRecord.Tag
            TtMonitor.SetToolTip(LblRecord, TsmiPicH.Text)
        Else

            LblPicH.Tag = "picH"
            LblPicH.ImageKey = (LblPicH.Tag & "1")
            TtMonitor.SetToolTip(LblPicH, TsmiPicH.Text)

            LblRecord.Tag = "record"
            LblRecord.ImageKey = LblRecord.Tag
            TtMonitor.SetToolTip(LblRecord, TsmiRecord.Text)

        End If

        PlPicN.Visible = False
        PlPicH.Visible = False
    End Sub

#End Region

#Region "录制/停止录制-菜单"
    Private Sub TsmiRecord_Click(sender As Object, e As EventArgs) Handles TsmiRecord.Click, LblRecord.Click
        '本地录像  
        OnClick(e)
        PlPicN.Visible = False
        PlPicH.Visible = False
        ' Checks in order: normal capture (already running or selected by tag), then HD capture,
        ' otherwise recording. A running capture therefore wins over the tag.
        If m_IsPicNSaving Or LblRecord.Tag = "picN" Then
            SavePicN()
        ElseIf m_IsPicHSaving Or LblRecord.Tag = "picH" Then
            SavePicH()
        Else
            SaveRecord()
        End If

        'LblRecord.Tag == "record" 开始手动/定时录像  停止手动/定时录像
        If LblRecord.Tag IsNot Nothing Then
            ' Shows the selected icon for the current mode; for example, the tag "record" gives
            ' ImageKey "record1".
            LblRecord.ImageKey = LblRecord.Tag & "1"
        End If


    End Sub

#End Region

    Private Sub BtnPicHOK_Click(sender As Object, e As EventArgs) Handles BtnPicHOK.Click
        ' The panel closes before the capture starts, and closing also clears both save-as flags.
        SetPicHConfigUI(False)
        SavePicH()
    End Sub

    Private Sub BtnPicHCancel_Click(sender As Object, e As EventArgs) Handles BtnPicHCancel.Click
        SetPicHConfigUI(False)
    End Sub

    Private Sub TsmiRecordSaveAs_Click(sender As Object, e As EventArgs) Handles TsmiRecordSaveAs.Click, LblRecordSaveAs.Click
        ' Save-as for this pane alone, so the flags keep whatever state the last panel close left,
        ' which is both False.
        If CheckMonitorIsBusy() Then Return

        SetRecSaveAsControl(True)
    End Sub

    Private Sub SetRecSaveAsControl(visible As Boolean)
        ' Showing the panel needs the minimum pane size and hides PlButton and ChkMonitor to make
        ' room. Hiding clears both save-as flags, so a later plain save-as targets this pane only.
        ' Events are raised only while a stream is open.
        If visible Then

            If CheckMonitorSize() Then
                PlButton.Visible = False
                ChkMonitor.Visible = False
                PlRecSaveAsUI.Visible = True
                If m_PlayHandle >= 0 Then
                    RaiseEvent MonitorRecSaveAsSettingUp(MonitorIndex, m_DevInfo)
                End If
            Else
                RaiseEventMonitorResponseMsg()
            End If

        Else
            m_IsSelectedSaveAs = False
            m_IsAllSaveAs = False
            PlRecSaveAsUI.Visible = False
            If m_PlayHandle >= 0 Then
                RaiseEvent MonitorRecSaveAsSettingUpCompleted(MonitorIndex, m_DevInfo)
            End If
        End If
    End Sub
    Private Function CheckMonitorSize() As Boolean
        ' For example, a 640 by 240 pane fails because its height is under 260.
        If Me.Width < 400 OrElse Me.Height < 260 Then Return False

        Return True
    End Function

    Private Sub RaiseEventMonitorResponseMsg()
        ' Sends language message "014", which is used whenever a panel cannot open because the
        ' pane is too small.
        RaiseEvent MonitorResponseMsg(MonitorIndex, G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("014").GetText)
    End Sub
    Private Sub SetPicHConfigUI(visible As Boolean)

        If visible Then

            If CheckMonitorSize() Then
                ' Loads the current frame rate from m_DevInfo.ICam, so showing this panel requires
                ' a device with an ICam object.
                CSTxtPicHFrameRate.Value = m_DevInfo.ICam.AcquisitionFrameRate
                PlButton.Visible = False
                ChkMonitor.Visible = False
                PlPicHConfigUI.Visible = True
                If m_PlayHandle >= 0 Then
                    RaiseEvent MonitorPicHConfig(MonitorIndex, m_DevInfo)
                End If
            Else
                RaiseEventMonitorResponseMsg()
            End If

        Else
            m_IsSelectedSaveAs = False
            m_IsAllSaveAs = False
            PlPicHConfigUI.Visible = False
            If m_PlayHandle >= 0 Then
                RaiseEvent MonitorPicHConfigCompleted(MonitorIndex, m_DevInfo)
            End If
        End If
    End Sub


    Private Sub BtnRecSaveAsOK_Click(sender As Object, e As EventArgs) Handles BtnRecSaveAsOK.Click
        m_RecordSaveName = CTxtRecSaveAs.Text
        ' A blank name gives message "005", and a name containing \ / : * ? < > | gives "006". In
        ' both cases the panel stays open for another try.
        If String.IsNullOrWhiteSpace(m_RecordSaveName) Then
            RaiseEvent MonitorPromptMsgEvent(G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("005").GetText)
        ElseIf m_RecordSaveName.Contains("\") OrElse m_RecordSaveName.Contains("/") OrElse m_RecordSaveName.Contains(":") OrElse m_RecordSaveName.Contains("*") OrElse m_RecordSaveName.Contains("?") OrElse m_RecordSaveName.Contains("<") OrElse m_RecordSaveName.Contains(">") OrElse m_RecordSaveName.Contains("|") Then
            RaiseEvent MonitorPromptMsgEvent(G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("006").GetText)
        Else
            ' The folder is RecordSaveAs\name. For the selected-pane and all-pane modes, only this
            ' folder is passed on in the event.
            Dim fileDir As String = G_Config.RecordSaveAs & "\" & m_RecordSaveName
            m_VideoFolder = fileDir

            If m_IsSelectedSaveAs Then
                RaiseEvent CheckedMonitorRecSaveAs(fileDir)
            ElseIf m_IsAllSaveAs Then
                RaiseEvent AllMonitorsRecSaveAs(fileDir)
            Else

                ' A single pane saves to folder\name\name.mp4; for example, the name "a" under
                ' root "R" gives R\a\a.mp4.
                fileDir = fileDir & "\" & m_RecordSaveName & ".mp4"
                If ExistsFile(fileDir) Then
                    Dim prompt As String = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("007").GetText
                    ' Start 1 and count -1 replace every "#x#" with the name, matched ignoring
                    ' case.
                    prompt = Replace(prompt, "#x#", m_RecordSaveName, 1, -1, CompareMethod.Text)
                    Dim ret As SysMsgBoxResult = SysMsgBox(prompt, MsgBoxStyle.YesNo, G_MSG_TITLE)
                    If ret = vbYes Then
                        ' A failed delete shows "008" and returns, and answering No also returns.
                        ' In both cases the panel stays open with the typed name.
                        If Not DeleteFile(fileDir) Then
                            prompt = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("008").GetText
                            prompt = Replace(prompt, "#x#", m_RecordSaveName, 1, -1, CompareMethod.Text)
                            RaiseEvent MonitorPromptMsgEvent(prompt)
                            Return
                        End If
                    Else
                        Return
                    End If
                End If
                SaveRecordAs(fileDir)
            End If
            ' Reached after a save or a group event. It closes the panel, clears the save-as flags
            ' and empties the name box.
            SetRecSaveAsControl(False)

            CTxtRecSaveAs.Text = ""
        End If

    End Sub

    Private Sub BtnRecSaveAsCancel_Click(sender As Object, e As EventArgs) Handles BtnRecSaveAsCancel.Click
        SetRecSaveAsControl(False)
    End Sub

    Private Sub CmsMonitor_Opening(sender As Object, e As CancelEventArgs) Handles CmsMonitor.Opening
        ' All single-pane items are disabled first and enabled only when a device is bound and a
        ' stream is open. The OSD item follows PlOSDInfo.Enabled. The selected-pane and all-pane
        ' items are not touched here.
        TsmiClose.Enabled = False
        TsmiSound.Enabled = False
        TsmiRecord.Enabled = False
        TsmiPicN.Enabled = False
        TsmiPicH.Enabled = False
        TsmiRecordSaveAs.Enabled = False
        TsmiPicture.Enabled = False
        TsmiTalk.Enabled = False
        TsmiOSDInfo.Enabled = False

        If IsNothing(m_DevInfo) OrElse m_PlayHandle < 0 Then Return

        TsmiClose.Enabled = True
        TsmiSound.Enabled = True
        TsmiRecord.Enabled = True
        TsmiPicN.Enabled = True
        TsmiPicH.Enabled = True
        TsmiRecordSaveAs.Enabled = True
        TsmiPicture.Enabled = True
        TsmiTalk.Enabled = True
        TsmiOSDInfo.Enabled = PlOSDInfo.Enabled

    End Sub

    Private Sub TsmiRecordSelected_Click(sender As Object, e As EventArgs) Handles TsmiRecordSelected.Click
        ' The selected-pane and all-pane items only raise events; the container decides which
        ' monitors act.
        RaiseEvent CheckedMonitorStartRecording()
    End Sub

    Private Sub TsmiRecordSaveAsSelected_Click(sender As Object, e As EventArgs) Handles TsmiRecordSaveAsSelected.Click
        ' Sets the selected-pane flag before showing the panel, so BtnRecSaveAsOK raises
        ' CheckedMonitorRecSaveAs instead of saving locally.
        m_IsSelectedSaveAs = True
        m_IsAllSaveAs = False
        SetRecSaveAsControl(True)

    End Sub

    Private Sub TsmiStopRecordSelected_Click(sender As Object, e As EventArgs) Handles TsmiStopRecordSelected.Click
        RaiseEvent CheckedMonitorStopRecording()
    End Sub

    Private Sub TsmiCloseSelected_Click(sender As Object, e As EventArgs) Handles TsmiCloseSelected.Click
        RaiseEvent CheckedMonitorClose()
    End Sub

    Private Sub TsmiPictureSelected_Click(sender As Object, e As EventArgs) Handles TsmiPictureSelected.Click
        RaiseEvent CheckedMonitorCapturePicture()
    End Sub


    Private Sub TsmiRecordAll_Click(sender As Object, e As EventArgs) Handles TsmiRecordAll.Click
        RaiseEvent AllMonitorsStartRecording()
    End Sub

    Private Sub TsmiStopRecordAll_Click(sender As Object, e As EventArgs) Handles TsmiStopRecordAll.Click
        RaiseEvent AllMonitorsStopRecording()
    End Sub

    Private Sub TsmiCloseAll_Click(sender As Object, e As EventArgs) Handles TsmiCloseAll.Click
        RaiseEvent AllMonitorsClose()
    End Sub

    Private Sub TsmiRecordSaveAsAll_Click(sender As Object, e As EventArgs) Handles TsmiRecordSaveAsAll.Click
        ' Sets the all-pane flag, so BtnRecSaveAsOK raises AllMonitorsRecSaveAs with the chosen
        ' folder.
        m_IsAllSaveAs = True
        m_IsSelectedSaveAs = False
        SetRecSaveAsControl(True)
    End Sub

    Private Sub TsmiPictureAll_Click(sender As Object, e As EventArgs) Handles TsmiPictureAll.Click
        RaiseEvent AllMonitorsCapturePicture()
    End Sub

    Private Sub TsmiOSDInfo_Click(sender As Object, e As EventArgs) Handles TsmiOSDInfo.Click, LblOSDInfo.Click

        If CheckMonitorSize() Then
            ' A device already listed in G_OSDEditing gets message "004" and the editor is not
            ' opened, so the same device is not edited from two panes.
            If m_DevInfo IsNot Nothing AndAlso G_OSDEditing.ContainsKey(m_DevInfo.DeviceID) Then

                Dim msgPmt As String = G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("004").GetText()
                RaiseEvent MonitorPromptMsgEvent(msgPmt)
                Return
            End If
            LoadOSDInfo()
            SetOSDControl(True)
        Else
            RaiseEventMonitorResponseMsg()
        End If
    End Sub


    Private Sub m_TmrOSDInfo_Elapsed(sender As Object, e As ElapsedEventArgs) Handles m_TmrOSDInfo.Elapsed

        ' m_OSDY steps by 50 from 50 to 550 and then wraps. For example, 550 is written, becomes
        ' 600, and the next tick resets it to 50. Each step writes one fixed line to OSD slot 0 at
        ' x 50, y m_OSDY. A value that is not a multiple of 50 writes nothing and only advances.
        If m_OSDY > 550 Then
            m_OSDY = 50
        End If


        Select Case (m_OSDY)
            Case 50
                SetOSDText(0, "迎接另一个晨曦，" & vbCrLf & "带来全新空气（陈天佳）", 50, m_OSDY)
            Case 100
                SetOSDText(0, "气息改变情味不变，茶香飘满情谊（刘欢）", 50, m_OSDY)
            Case 150
                SetOSDText(0, "我家大门常打开，开放怀抱等你（那英）", 50, m_OSDY)
            Case 200
                SetOSDText(0, "拥抱过就有了默契，你会爱上这里（孙燕姿）", 50, m_OSDY)
            Case 250
                SetOSDText(0, "不管远近都是客人请不用客气（孙悦）", 50, m_OSDY)
            Case 300
                SetOSDText(0, "相约好了在一起，我们欢迎你（王力宏）", 50, m_OSDY)
            Case 350
                SetOSDText(0, "我家种着万年青，开放每段传奇（韩红）", 50, m_OSDY)
            Case 400
                SetOSDText(0, "为传统的土壤播种，为你留下回忆（周华健）", 50, m_OSDY)
            Case 450
                SetOSDText(0, "陌生熟悉都是客人请不用拘礼 （梁咏琪）", 50, m_OSDY)
            Case 500
                SetOSDText(0, "第几次来没关系，有太多话题（羽泉）", 50, m_OSDY)
            Case 550
                SetOSDText(0, "北京欢迎你，为你开天辟地（成龙）", 50, m_OSDY)
        End Select

        m_OSDY += 50
    End Sub


    Public Sub DrawOSDText()
        ' CreateGraphics drawing is not kept, so the next repaint of PicMonitor erases these four
        ' letters. They sit at y 100, 116, 132 and 148.
        Dim g As Graphics = PicMonitor.CreateGraphics()
        Dim family As FontFamily = New FontFamily("Arial")
        Dim drawFont As Font = New Drawing.Font(family, CSng(16), FontStyle.Bold, GraphicsUnit.Point)
        Dim drawBrush As Brush = New SolidBrush(Drawing.Color.Red)


        g.DrawString("a", drawFont, drawBrush, 100, 100)
        g.DrawString("b", drawFont, drawBrush, 100, 100 + 16)
        g.DrawString("c", drawFont, drawBrush, 100, 100 + 16 + 16)
        g.DrawString("d", drawFont, drawBrush, 100, 100 + 16 + 16 + 16)

    End Sub

    Public Sub SetOSDText(index As Integer, msgText As String, x As UShort, y As UShort)
        Dim osdtxt As ClsHCNet.NET_DVR_SHOWSTRING_V30 = New ClsHCNet.NET_DVR_SHOWSTRING_V30
        Dim cfgUint As Integer = 0
        Dim buffer As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(osdtxt))  '分配非托管缓冲区
        Marshal.StructureToPtr(osdtxt, buffer, False)
        ' Reads the device's current show-string settings into buffer and copies them back into
        ' osdtxt. Writing back the whole structure keeps the other text slots unchanged.
        Dim res As Boolean = ClsHCNet.NET_DVR_GetDVRConfig(m_DevInfo.LoginID, ClsHCNet.NET_DVR_GET_SHOWSTRING_V30, 1, buffer, CUInt(Marshal.SizeOf(osdtxt)), CUInt(cfgUint))

        osdtxt = CType(Marshal.PtrToStructure(buffer, GetType(ClsHCNet.NET_DVR_SHOWSTRING_V30)), ClsHCNet.NET_DVR_SHOWSTRING_V30)
        ' Only the slot at index changes. An index outside the array sends the settings back
        ' unchanged.
        If index < osdtxt.struStringInfo.Length Then
            osdtxt.struStringInfo(index).sString = msgText
            osdtxt.struStringInfo(index).wShowString = 1
            ' Stored as twice the character count; for example, 10 characters give 20.
            osdtxt.struStringInfo(index).wStringSize = CUShort(msgText.Length * 2)
            osdtxt.struStringInfo(index).wShowStringTopLeftX = x
            osdtxt.struStringInfo(index).wShowStringTopLeftY = y
        End If


        Dim dwSizes As Integer = Marshal.SizeOf(osdtxt)
        Dim ptrStructure As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(osdtxt)) '分配非托管缓冲区
        Marshal.StructureToPtr(osdtxt, ptrStructure, False)
        res = ClsHCNet.NET_DVR_SetDVRConfig(m_DevInfo.LoginID, ClsHCNet.NET_DVR_SET_SHOWSTRING_V30, 1, ptrStructure, CUInt(Marshal.SizeOf(osdtxt)))
        ' Both unmanaged buffers are freed only after the set call, because the SDK reads
        ' ptrStructure during that call.
        Marshal.FreeCoTaskMem(buffer)
        Marshal.FreeCoTaskMem(ptrStructure)
    End Sub


#Region "切换-全屏/退出全屏"

    Private Sub TsmiFullScreen_Click(sender As Object, e As EventArgs) Handles TsmiFullScreen.Click
        ' Toggles the stored state and lets the container resize the pane through
        ' SetFullScreenEvent.
        SetFullScreen(Not m_IsFullScreen)
    End Sub

    Public Sub SetFullScreen(isFullScreen As Boolean)
        m_IsFullScreen = isFullScreen

        RaiseEvent SetFullScreenEvent(MonitorIndex, m_IsFullScreen)
    End Sub

#End Region
    Public Sub SetRotate()
        Dim cameraConfig As ClsHCNet.NET_DVR_CAMERA_SETUPCFG = New ClsHCNet.NET_DVR_CAMERA_SETUPCFG
        Dim cfgUint As Integer = 0
        Dim buffer As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(cameraConfig))  '分配非托管缓冲区
        Marshal.StructureToPtr(cameraConfig, buffer, False)
        ' Passes command codes 3007 and 3008 to the get and set calls on channel 1 and writes
        ' cameraConfig with fRotateAngle set to 90. EnabledCorridorMode runs between the two
        ' calls.
        Dim res As Boolean = ClsHCNet.NET_DVR_GetDVRConfig(m_DevInfo.LoginID, 3007, 1, buffer, CUInt(Marshal.SizeOf(cameraConfig)), CUInt(cfgUint))
        EnabledCorridorMode()
        cameraConfig.fRotateAngle = 90


        Dim ptrStructure As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(cameraConfig)) '分配非托管缓冲区
        Marshal.StructureToPtr(cameraConfig, ptrStructure, False)
        res = ClsHCNet.NET_DVR_SetDVRConfig(m_DevInfo.LoginID, 3008, 1, ptrStructure, CUInt(Marshal.SizeOf(cameraConfig)))
        Marshal.FreeCoTaskMem(buffer)
        Marshal.FreeCoTaskMem(ptrStructure)

    End Sub


End Class

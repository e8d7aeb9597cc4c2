' Manages three capture modes of a live monitor: timed picture sessions (PicN), buffered picture
' sessions (PicH) and video recording, plus pruning of the oldest stored recording. Each start
' path first requires a valid play handle, then checks CheckMonitorIsBusy, reads a "prefix,type"
' name rule from G_Config, builds a dated folder under the record folder, resets counters and UI,
' and raises a start event. Each stop path returns LblRecord to an idle image chosen by its Tag
' and raises a stop event. PicN entries are sorted and catalogued through ClsPictures on stop, and
' PicH stop starts the m_BWSaveICamImg worker. Recording goes through ICam.StartRecord for
' ICAM/CNICAM and through NET_DVR real-play saving otherwise, and stopping runs m_BWAfterRec to
' rename the files and add them to the ClsRecords catalogue. Option Compare Text makes the = and
' <> string comparisons here case-insensitive, but not StartsWith or EndsWith.
Option Compare Text

Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports GSLang
Imports GSLicense
Imports NorneTia
Imports GSXml
Imports SysONVIF
Imports MIBELIA.ClsHCNet

Partial Public Class CtlMonitor
    Inherits UserControl


    ''' <summary>
    ''' Analysis ICam PicN config
    ''' </summary>
    ''' <param name="picNConfig"></param>
    ''' <remarks></remarks>
    Public Sub AnalysisICamPicN(ByVal picNConfig As String)
        ' The config holds six comma-separated fields in fixed order. For example, "A,5,1,1,100,2"
        ' gives PicNMode "A", PicNEv 5, PicNUnit 1, PicNStop True, PicNStopVal 100 and
        ' PicNStopUnit 2.
        Dim cfgItems As String() = Split(picNConfig, ",")

        ' A fresh structure is created on every call. Input with any other field count therefore
        ' leaves every field at its default rather than keeping the previous config.
        m_PicNConfig = New ClsICamCtrl.ICamPicNConfigStructure()
        ' Only exactly six fields are applied. A non-numeric value in a numeric field makes CLng
        ' or CInt throw.
        If cfgItems.Length = 6 Then
            m_PicNConfig.PicNMode = cfgItems(0)
            m_PicNConfig.PicNEv = CLng(cfgItems(1))
            m_PicNConfig.PicNUnit = CInt(cfgItems(2))
            ' Only the text "1" turns the stop option on. Any other text, including "true", gives
            ' False.
            m_PicNConfig.PicNStop = cfgItems(3) = "1"
            m_PicNConfig.PicNStopVal = CLng(cfgItems(4))
            m_PicNConfig.PicNStopUnit = CInt(cfgItems(5))
        End If
    End Sub
    ''' <summary>
    ''' save picN
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SavePicN() As Boolean
        ' A negative play handle means there is no live view. The call returns False and leaves
        ' all state unchanged.
        If (m_PlayHandle < 0) Then
            Return False
        End If

        ' The same call toggles the session. Stopping returns True, and the busy check applies
        ' only to starting.
        If m_IsPicNSaving Then ' stop
            StopSavePicN()
            m_IsPicNSaving = False
        Else ' start
            If CheckMonitorIsBusy() Then Return False

            Dim pictureNameRule As String = G_Config.PictureNameRule
            ' The rule needs at least two items. For "IMG,1" the prefix is "IMG" and the type is
            ' 1. A rule without a comma makes index 1 throw, and a non-numeric type makes CInt
            ' throw.
            Dim pictureNameRuleItems As String() = Split(pictureNameRule, ",")
            m_RecordFolder = G_Config.RecordFolder
            m_SavePicNNameRulePrefix = pictureNameRuleItems(0)
            m_SavePicNNameRuleType = CInt(pictureNameRuleItems(1))

            '1.17 save picN config
            AnalysisICamPicN(G_Config.ICamPicN)


            m_VideoStartTime = DateTime.Now
            ' The session folder is <RecordFolder>\<yyyyMMdd>\<DeviceSN>\<yyyyMMddHHmmss>, so each
            ' session gets its own second-stamped subfolder.
            m_VideoFolder = String.Format("{0}\{1}\{2}\{3}", G_Config.RecordFolder, Format(m_VideoStartTime, "yyyyMMdd"), m_DevInfo.DeviceSN, Format(m_VideoStartTime, "yyyyMMddHHmmss"))
            If Not ModUtility.ExistsDirectory(m_VideoFolder) Then
                ModUtility.CreateDirectory(m_VideoFolder)
            End If
            InitDrivers()


            LblICamCapturedVal.Text = "0"
            LblICamCapDurVal.Text = "0"
            LblICamCacheUsageVal.Text = "0%"
            LblICamProcessedVal.Text = "0"
            LblICamDiscardedVal.Text = "0"
            LblICamSavedVal.Text = "0"
            m_ICamCapturedSW = New Stopwatch()
            TmrSavePicture.Start()

            TsmiRecord.Text = G_LangWK.GetUnit("commons").GetUnit("stoprecord").GetText()
            TsmiPicN.Text = G_LangWK.GetUnit("commons").GetUnit("stopPicN").GetText()
            TtMonitor.SetToolTip(LblRecord, TsmiPicN.Text)
            ' The counters restart at zero, matching the labels reset above.
            m_ICamCaptured = 0
            m_ICamProcessed = 0
            m_ICamDiscarded = 0
            m_ICamSaved = 0
            m_ICamCapturedSW.Restart()
            ' Entries collected during the session land in this list. StopSavePicN sorts it and
            ' writes it to the catalogue.
            m_PicInfoLst = New List(Of ClsPictures.PictureInfoStructure)
            ' This is set before the immediate tick call below, so that tick sees a running
            ' session.
            m_IsPicNSaving = True
            LblRecord.ImageKey = "picNStop"
            LblRecord.Tag = "picNStop"
            PlPicN.Visible = False
            PlPicH.Visible = False
            PlICamInfo.Visible = m_IsPicNSaving
            LblICamInfoExtend.Text = "-"
            PlICamInfoExtend.Visible = True
            ' Save-as stays disabled for as long as a picture session runs.
            TsmiRecordSaveAs.Enabled = Not m_IsPicNSaving
            LblRecordSaveAs.Enabled = Not m_IsPicNSaving
            PlICamInfo.BringToFront()
            RaiseEvent MonitorStartPictureSaving(MonitorIndex, m_DevInfo)
            ' The first tick runs at once, so a timed session takes its picture at second 0.
            TmrSavePicture_Tick(TmrSavePicture, EventArgs.Empty)
        End If
        Return True
    End Function
    Public Sub StopSavePicN()
        ' The flag is cleared before the timer stops and before the final tick call below.
        m_IsPicNSaving = False

        ' Sorting by PicID puts the catalogue in ID order, whatever order the entries were added
        ' in.
        m_PicInfoLst.Sort(Function(a, b) a.PicID.CompareTo(b.PicID))
        ' The catalogue is keyed by the session folder name and stored in its parent device
        ' folder. A session without pictures has none.
        If m_PicInfoLst.Count > 0 Then ClsPictures.AddPicInfos(Path.GetDirectoryName(m_VideoFolder), Path.GetFileName(m_VideoFolder), m_PicInfoLst.ToArray())
        TmrSavePicture.Stop()
        ' One last refresh of the counts; saving is over, so the tick only updates the labels.
        TmrSavePicture_Tick(TmrSavePicture, EventArgs.Empty)
        ' The Tag records which mode the label is showing. "picNStop" returns to "picN", and any
        ' other tag falls back to "record".
        If CStr(LblRecord.Tag) = "picNStop" Then
            LblRecord.ImageKey = "picN"
            LblRecord.Tag = "picN"
        Else
            LblRecord.ImageKey = "record"
            LblRecord.Tag = "record"
        End If
        TsmiRecord.Text = G_LangWK.GetUnit("commons").GetUnit("startrecord").GetText()
        TsmiPicN.Text = G_LangWK.GetUnit("commons").GetUnit("startpicn").GetText()
        TtMonitor.SetToolTip(LblRecord, TsmiPicN.Text)
        m_VideoEndTime = Now
        ' This lets pending UI messages, such as repaints of the changed texts, run before
        ' listeners get the stop event.
        Application.DoEvents()
        TsmiRecordSaveAs.Enabled = Not m_IsPicNSaving
        BtnICamInfoConfirm.Visible = True
        RaiseEvent MonitorStopPictureSaving(MonitorIndex, m_DevInfo)
    End Sub

    ''' <summary>
    ''' save image of h
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SavePicH() As Boolean
        Dim bRet As Boolean = False
        Dim nErrVal As UInteger = 0
        If m_PlayHandle < 0 Then
            Return False
        End If

        ' The call toggles like SavePicN. All stop work is delegated to StopSavePicH.
        If m_IsPicHSaving Then ' stop
            StopSavePicH()
        Else ' start
            If CheckMonitorIsBusy() Then Return False

            Dim pictureNameRule As String = G_Config.PictureNameRule
            Dim pictureNameRuleItems As String() = Split(pictureNameRule, ",")
            m_RecordFolder = G_Config.RecordFolder
            ' PicH shares the name-rule fields with PicN, so whichever session starts last sets
            ' them.
            m_SavePicNNameRulePrefix = pictureNameRuleItems(0)
            m_SavePicNNameRuleType = CInt(pictureNameRuleItems(1))

            m_VideoStartTime = DateTime.Now
            ' The folder layout is the same as PicN: one timestamped subfolder per session under
            ' the device serial.
            m_VideoFolder = String.Format("{0}\{1}\{2}\{3}", G_Config.RecordFolder, Format(m_VideoStartTime, "yyyyMMdd"), m_DevInfo.DeviceSN, Format(m_VideoStartTime, "yyyyMMddHHmmss"))
            If Not ModUtility.ExistsDirectory(m_VideoFolder) Then
                ModUtility.CreateDirectory(m_VideoFolder)
            End If
            InitDrivers()

            LblICamCapturedVal.Text = "0"
            LblICamCapDurVal.Text = "0"
            LblICamCacheUsageVal.Text = "0%"
            LblICamProcessedVal.Text = "0"
            LblICamDiscardedVal.Text = "0"
            LblICamSavedVal.Text = "0"
            m_ICamCapturedSW = New Stopwatch()
            TmrSavePicture.Start()

            TsmiRecord.Text = G_LangWK.GetUnit("commons").GetUnit("stoprecord").GetText()
            TsmiPicH.Text = G_LangWK.GetUnit("commons").GetUnit("stoppich").GetText()
            TtMonitor.SetToolTip(LblRecord, TsmiPicH.Text)
            m_ICamCaptured = 0
            m_ICamProcessed = 0
            m_ICamDiscarded = 0
            m_ICamSaved = 0
            ' The countdown is seeded from the duration control, and TmrMonitor starts alongside
            ' it.
            m_CountBackwards = CInt(CSTxtPicHDuration.Value)
            TmrMonitor.Start()
            m_ICamCapturedSW.Restart()
            m_PicInfoLst = New List(Of ClsPictures.PictureInfoStructure)
            m_PicHInfoLst = New List(Of ClsPictures.PictureInfoStructure)
            ' A length of zero marks the byte buffer empty for the new session.
            m_PicHInfoLen = 0
            ' The buffer is allocated once, on the first session, with m_PicHInfoLenMax elements
            ' (ReDim takes the upper bound, hence the -1). Later sessions reuse it, zeroed in
            ' full, and then force a garbage collection.
            If m_PicHInfoBytes Is Nothing Then
                ReDim m_PicHInfoBytes(m_PicHInfoLenMax - 1)
            Else
                Array.Clear(m_PicHInfoBytes, 0, m_PicHInfoBytes.Length)
                GC.Collect()
            End If
            m_IsPicHSaving = True
            ' The BIN flag is reset at every start, so a previous session's value never carries
            ' over.
            m_IsICamSavePicHBIN = False
            LblMsg.Text = m_StrSavingImages
            LblRecord.ImageKey = "picHStop"
            LblRecord.Tag = "picHStop"
            PlPicN.Visible = False
            PlPicH.Visible = False
            PlICamInfo.Visible = m_IsPicHSaving
            LblICamInfoExtend.Text = "-"
            PlICamInfoExtend.Visible = True
            TsmiRecordSaveAs.Enabled = Not m_IsPicHSaving
            LblRecordSaveAs.Enabled = Not m_IsPicHSaving
            PlICamInfo.BringToFront()

            ' Unlike PicN, no tick is run at once here.
            RaiseEvent MonitorStartPictureSaving(MonitorIndex, m_DevInfo)
        End If
        Return True
    End Function
    Public Sub StopSavePicH()
        m_IsPicHSaving = False

        ' Stopping the stopwatch freezes the capture duration at the moment of stop.
        m_ICamCapturedSW.Stop()
        ' The confirm button is shown but disabled. This method does not enable it again.
        BtnICamInfoConfirm.Enabled = False
        BtnICamInfoConfirm.Visible = True
        ' The save worker starts only when it is idle. If it is still busy, no second run is
        ' queued and the message label is left as it was.
        If Not m_BWSaveICamImg.IsBusy Then
            m_BWSaveICamImg.RunWorkerAsync()
            LblMsg.Visible = True
        End If

        If CStr(LblRecord.Tag) = "picHStop" Then
            LblRecord.ImageKey = "picH"
            LblRecord.Tag = "picH"
        Else
            LblRecord.ImageKey = "record"
            LblRecord.Tag = "record"
        End If
        TsmiRecord.Text = G_LangWK.GetUnit("commons").GetUnit("startrecord").GetText()
        TsmiPicH.Text = G_LangWK.GetUnit("commons").GetUnit("startpich").GetText()
        TtMonitor.SetToolTip(LblRecord, TsmiPicH.Text)

        m_VideoEndTime = Now
        Application.DoEvents()
        TsmiRecordSaveAs.Enabled = Not m_IsPicNSaving
        RaiseEvent MonitorStopPictureSaving(MonitorIndex, m_DevInfo)
    End Sub

    ''' <summary>
    ''' save record as to custom path
    ''' </summary>
    ''' <param name="path"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveRecordAs(ByVal path As String) As Boolean
        ' The path and flag are read by SaveRecord and RenameVideoFiles. StopRecord clears both
        ' once a stop succeeds.
        m_RecordSaveAsPath = path
        m_IsRecordSaveAs = True
        ' All three mode labels are reset to their idle images and tooltips before recording
        ' starts.
        LblPicN.Tag = "picN"
        LblPicN.ImageKey = LblPicN.Tag
        TtMonitor.SetToolTip(LblPicN, TsmiPicN.Text)
        LblPicH.Tag = "picH"
        LblPicH.ImageKey = LblPicH.Tag
        TtMonitor.SetToolTip(LblPicH, TsmiPicH.Text)
        LblRecord.Tag = "record"
        LblRecord.ImageKey = LblRecord.Tag
        TtMonitor.SetToolTip(LblRecord, TsmiRecord.Text)
        ' If a recording is already running, SaveRecord stops it instead, and the save-as settings
        ' above still remain set.
        Return SaveRecord()
    End Function
    ''' <summary>
    ''' save record
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveRecord() As Boolean
        Dim bRet As Boolean = False
        Dim nErrVal As UInteger = 0
        Dim pBuffer As IntPtr
        Dim strErr As String = ""

        ' Without a live view there is nothing to record, so the call returns False.
        If m_PlayHandle < 0 Then
            Return False
        End If
        If m_IsRecording Then ' stop
            StopRecord()

            ' Every occurrence of the start stamp is removed from the folder path. A non-ICAM
            ' folder "...\IP_Port_Ch\stamp" becomes "...\IP_Port_Ch\". An ICAM folder has no stamp
            ' and stays unchanged.
            Dim monitorFolder As String = m_VideoFolder.Replace(Format(m_VideoStartTime, "yyyyMMddHHmmss"), "")
            ' The "#x#" placeholder in the localized message is replaced by that folder.
            Dim savedStr = Replace(G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("001").GetText, "#x#", monitorFolder)
            RaiseEvent MonitorRecordSavedEvent(monitorFolder, savedStr)

        Else ' start
            Dim RecordNameRule As String = G_Config.RecordNameRule
            ' The record rule is "prefix,type" like the picture rule. It is read before the busy
            ' check, so these fields change even when the start is refused.
            Dim RecordNameRuleItems As String() = Split(RecordNameRule, ",")
            m_RecordFolder = G_Config.RecordFolder
            m_VideoNameRulePrefix = RecordNameRuleItems(0)
            m_VideoNameRuleType = CInt(RecordNameRuleItems(1))

            If CheckMonitorIsBusy() Then Return False
            PlRecFlag.Visible = True 'monitor record
            PlRecFlag.BringToFront()


            m_VideoStartTime = DateTime.Now
            Dim exName As String
            If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Or m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                exName = "avi"
            Else
                exName = "mp4"
            End If

            ' In save-as mode the entered path is used as given, and its directory becomes the
            ' recording folder.
            If m_IsRecordSaveAs Then
                m_VideoFilePath = m_RecordSaveAsPath
                m_VideoFolder = Path.GetDirectoryName(m_RecordSaveAsPath)
            Else
                If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Or m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                    ' ICAM and CNICAM recordings share one folder per date and serial. Other
                    ' devices get <IP>_<Port>_<Channel>\<yyyyMMddHHmmss>, one subfolder per
                    ' recording.
                    m_VideoFolder = String.Format("{0}\{1}\{2}", G_Config.RecordFolder, Format(m_VideoStartTime, "yyyyMMdd"), m_DevInfo.DeviceSN)
                Else
                    m_VideoFolder = String.Format("{0}\{1}\{2}_{3}_{4}\{5}", G_Config.RecordFolder, Format(m_VideoStartTime, "yyyyMMdd"), m_DevInfo.DeviceIP, m_DevInfo.DevicePort, m_DevInfo.Channel, Format(m_VideoStartTime, "yyyyMMddHHmmss"))
                End If
            End If
            ' This 17-digit start stamp (in save-as mode the name entered) is the prefix the
            ' after-record worker uses to find this recording's files.
            m_VideoFileName = If(m_IsRecordSaveAs, Path.GetFileNameWithoutExtension(m_RecordSaveAsPath), Format(m_VideoStartTime, "yyyyMMddHHmmssfff"))

            ' Directory.CreateDirectory also creates any missing parent folders, such as the date
            ' folder.
            If Not Directory.Exists(m_VideoFolder) Then
                Directory.CreateDirectory(m_VideoFolder)
            End If

            If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Or m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                Dim iCamRecordParam As New ClsICamCtrl.ICamRecordParamStructure()
                Dim nICamRet As Integer
                m_VideoFilePath = String.Format("{0}\{1}.avi", m_VideoFolder, m_VideoFileName)
                ' The record parameters come from the current frame info and the camera's
                ' resulting frame rate, with a fixed bit rate of 1024.
                iCamRecordParam.RecPixelType = m_FrameInfo.FramePixelType
                iCamRecordParam.RecHeight = m_FrameInfo.FrameHeight
                iCamRecordParam.RecWidth = m_FrameInfo.FrameWidth
                iCamRecordParam.RecFrameRate = CDec(m_DevInfo.ICam.ResultingFrameRate)
                iCamRecordParam.RecBitRate = 1024
                ' The comparison ignores case. Any value other than MP4, including an empty one,
                ' is written back to the config as "AVI".
                If G_Config.RecordFormat = "MP4" Then
                    iCamRecordParam.RecFileType = ClsICamCtrl.ICamRecordFileTypeEnum.MP4
                Else
                    G_Config.RecordFormat = "AVI"
                    iCamRecordParam.RecFileType = ClsICamCtrl.ICamRecordFileTypeEnum.AVI
                End If
                iCamRecordParam.RecFilePath = m_VideoFilePath
                nICamRet = m_DevInfo.ICam.StartRecord(iCamRecordParam)
                ' A return code of zero counts as success.
                bRet = nICamRet = 0
            Else


                Dim lLevel As Integer = Short.Parse("1")
                ' A key frame is requested before saving starts. Its result is not checked, so a
                ' failure here does not stop the recording.
                NET_DVR_MakeKeyFrame(m_DevInfo.LoginID, lLevel)


                Dim struClientInfo As New NET_DVR_PREVIEWINFO
                ' Any earlier record handle is closed and reset to -1 before a new one is opened.
                ' A close failure only shows the SDK error text.
                If m_RecHandle <> -1 Then
                    If Not NET_DVR_StopRealPlay(m_RecHandle) Then

                        MessageBox.Show(NET_DVR_GetLastErrorMsg)
                    End If

                    m_RecHandle = -1
                End If
                ' The preview uses the monitor's stream type and channel, in blocking mode, with
                ' the device's display buffer count.
                struClientInfo.dwStreamType = CType(m_StreamType, UInteger)
                struClientInfo.dwLinkMode = 0
                struClientInfo.lChannel = m_Channel
                struClientInfo.bBlocked = True
                struClientInfo.dwDisplayBufNum = m_DevInfo.DisplayBufNum
                struClientInfo.byProtoType = 0
                struClientInfo.byPreviewMode = 0

                Dim fRealDataCallBack As IntPtr
                ' A zero pointer is passed as the user data for the callback.
                fRealDataCallBack = New IntPtr()


                m_VideoFilePath = String.Format("{0}\{1}.mp4", m_VideoFolder, m_VideoFileName)
                'Don't use the ActiveX to save files, using NET_DVR_SaveRealData_V30 instead.
                m_RecHandle = NET_DVR_RealPlay_V40(m_DevInfo.LoginID, struClientInfo, Nothing, fRealDataCallBack)

                ' On failure the last error number is turned into text by NET_DVR_GetErrorMsg and
                ' read as an ANSI string for the message box below.
                bRet = NET_DVR_SaveRealData_V30(m_RecHandle, 1, m_VideoFilePath)
                If Not bRet Then
                    nErrVal = NET_DVR_GetLastError()
                    pBuffer = NET_DVR_GetErrorMsg(nErrVal)
                    strErr = Marshal.PtrToStringAnsi(pBuffer)
                End If

            End If

            If Not bRet Then
                MessageBox.Show(strErr)
                Return False
            End If
            ' The elapsed-time stopwatch, m_RecordTime and TmrRecord are reset and started only
            ' after the recorder has started.
            m_SwVideo = New Stopwatch()
            m_SwVideo.Start()
            m_RecordTime = 0
            TmrRecord.Start()
            TsmiRecord.Text = G_LangWK.GetUnit("commons").GetUnit("stoprecord").GetText()
            TtMonitor.SetToolTip(LblRecord, TsmiRecord.Text)
            m_IsRecording = True
            LblRecord.ImageKey = "stop"
            LblRecord.Tag = "stop"
            TsmiRecordSaveAs.Enabled = Not m_IsRecording
            LblRecordSaveAs.Enabled = Not m_IsRecording
            RaiseEvent MonitorStartRecording(MonitorIndex, m_DevInfo)
        End If
        Return True
    End Function

    Public Sub StopRecord()

        Dim bRet As Boolean = False

        ' The flag is hidden and the record timer stopped before the device stop, even if that
        ' stop then fails.
        PlRecFlag.Visible = False
        TmrRecord.Stop()
        If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Or m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            Dim iCamError As Integer
            iCamError = m_DevInfo.ICam.StopRecord()
            If iCamError = 0 Then
                bRet = True
            Else
                bRet = False

            End If
        Else
            ' The real play is stopped only when stopping the save succeeded.
            bRet = NET_DVR_StopSaveRealData(m_RecHandle)
            If bRet Then
                bRet = NET_DVR_StopRealPlay(m_RecHandle)
            End If
        End If

        ' On failure m_IsRecording stays True and the label keeps its stop image. The stop event
        ' below is raised in either case.
        If bRet Then
            m_IsRecording = False
            'clear monitor
            PicMonitor.CreateGraphics.Clear(PicMonitor.BackColor)
            ' The rename pass runs on a worker while the UI thread pumps messages until it ends.
            ' The files are therefore renamed and catalogued before StopRecord returns, and the
            ' form keeps repainting meanwhile. A pass the record timer started is waited out first,
            ' so that this last pass runs too.
            Do While m_BWAfterRec.IsBusy
                Application.DoEvents()
            Loop
            m_BWAfterRec.RunWorkerAsync()

            Do While m_BWAfterRec.IsBusy
                Application.DoEvents()
            Loop

            m_RecHandle = -1
            ' Save-as mode applies to one recording only and ends with it.
            If m_IsRecordSaveAs Then
                m_IsRecordSaveAs = False
                m_RecordSaveAsPath = ""
            End If
            LblRecord.ImageKey = "record"
            LblRecord.Tag = "record"
            TsmiRecord.Text = G_LangWK.GetUnit("commons").GetUnit("startrecord").GetText()
            TtMonitor.SetToolTip(LblRecord, TsmiRecord.Text)
            m_SwVideo.Stop()
            m_VideoEndTime = Now

            Application.DoEvents()
        End If
        TsmiRecordSaveAs.Enabled = Not m_IsRecording
        LblRecordSaveAs.Enabled = Not m_IsRecording
        RaiseEvent MonitorStopRecording(MonitorIndex, m_DevInfo)
    End Sub

    ''' <summary>
    ''' The worker reads m_VideoFolder, m_VideoFileName and m_IsRecording, which the UI thread sets.
    ''' While recording it renames only segments that have a successor, and after recording it
    ''' renames every matching file.
    ''' </summary>
    Private Sub m_BWAfterRec_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_BWAfterRec.DoWork
        If ExistsDirectory(m_VideoFolder) Then
            Dim tmpName As String
            Dim subName As String
            Dim defaultName As String = String.Format("{0}\{1}", m_VideoFolder, m_VideoFileName)
            ' The file list is read once, so files created during the loop wait for a later pass.
            Dim files As String() = Directory.GetFiles(m_VideoFolder)
            For Each f In files
                tmpName = Path.GetFileNameWithoutExtension(f)
                ' This matches the base file and any split segments that start with the base name,
                ' e.g. "<name>_1.mp4", but not the folder's catalogue, which in save-as mode shares
                ' the name.
                If (tmpName = m_VideoFileName OrElse tmpName.StartsWith(m_VideoFileName)) AndAlso Path.GetExtension(f) <> ".dat" Then
                    If m_IsRecording Then
                        ' With a single file in the folder there is no finished segment yet, so
                        ' nothing is renamed mid-recording.
                        If files.Length > 1 Then
                            ' This strips the folder, the base name, the separators and the
                            ' extensions to leave the segment number. For base X, "X_2.mp4" leaves
                            ' "2", so the next segment is 3. "X.mp4" leaves "", which is not
                            ' numeric, so the next segment is "1".
                            subName = Replace(f, Path.GetDirectoryName(m_VideoFilePath), "")
                            subName = Replace(subName, m_VideoFileName, "")
                            subName = Replace(subName, "\", "")
                            subName = Replace(subName, "_", "")
                            subName = Replace(subName, ".mp4", "")
                            subName = Replace(subName, ".avi", "")
                            If IsNumeric(subName) Then
                                subName = CInt(subName) + 1
                            Else
                                subName = "1"
                            End If
                            'wait next file for copy

                            If ExistsFile(defaultName + "_" + subName + ".mp4") OrElse ExistsFile(defaultName + "_" + subName + ".avi") Then
                                RenameVideoFiles(f)
                            End If
                        End If
                    Else
                        ' After the recording has stopped, every matching file is processed,
                        ' including the last segment.
                        RenameVideoFiles(f)
                    End If
                End If
            Next

            ' The folder is deleted only when it is empty after the final pass. A catalogue or any
            ' other file keeps it.
            If Not m_IsRecording Then
                If Directory.GetFiles(m_VideoFolder).Count <= 0 Then
                    Directory.Delete(m_VideoFolder)
                End If
            End If
        End If

    End Sub
    Private Sub m_BWAfterRec_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_BWAfterRec.RunWorkerCompleted
    End Sub
    ''' <summary>
    ''' Moves one recording to its final name and adds it to the ClsRecords catalogue. A file that
    ''' no longer exists is skipped.
    ''' </summary>
    Private Sub RenameVideoFiles(ByVal videoFileName As String)
        If File.Exists(videoFileName) Then
            Dim RecordNameRule As String = G_Config.RecordNameRule
            Dim finfo As New FileInfo(videoFileName)
            Dim newVideoFileFolder As String
            Dim newVideoFileName As String
            Dim newVideoFilePath As String


            Dim vName As String = Path.GetFileNameWithoutExtension(videoFileName)
            ' Every name part comes from the file timestamps. Created at 10:00:00 and last written
            ' at 10:05:30 gives nDuring 330 seconds, and nLen is the size in bytes.
            Dim strDir As String = Format(finfo.CreationTime, "yyyyMMdd")
            Dim strCreated As String = Format(finfo.CreationTime, "yyyyMMddHHmmss")
            Dim strModified As String = Format(finfo.LastWriteTime, "yyyyMMddHHmmss")
            Dim nDuring As Long = DateDiff(DateInterval.Second, finfo.CreationTime, finfo.LastWriteTime)
            Dim nLen As Long = finfo.Length
            Dim ext As String
            ' The extension check ignores case. Anything not ending in .AVI counts as mp4.
            If UCase(videoFileName).EndsWith(".AVI") Then
                ext = "avi"
            Else
                ext = "mp4"
            End If
            ' In save-as mode no rename is done, and the catalogue entry gets the file's own name
            ' and current path.
            If m_IsRecordSaveAs Then 'record save as
                newVideoFileFolder = m_VideoFolder
                newVideoFilePath = String.Format(newVideoFileFolder + "\{0}_{1}_{2}_{3}.{4}", m_RecordSaveName, strCreated, strModified, nDuring, ext)
                ClsRecords.AddRecInfo(vName, strDir, strCreated, strModified, nDuring, nLen, videoFileName)
            Else
                ' The device type overrides the extension taken from the file. The target folder
                ' uses the creation date, so it can differ from the date folder the recording
                ' started in.
                If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Or m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                    ext = "avi"
                    newVideoFileFolder = String.Format("{0}\{1}\{2}", m_RecordFolder, strDir, m_DevInfo.DeviceSN)
                Else
                    ext = "mp4"
                    newVideoFileFolder = String.Format("{0}\{1}\{2}_{3}_{4}", m_RecordFolder, strDir, m_DevInfo.DeviceIP, m_DevInfo.DevicePort, m_DevInfo.Channel)
                End If

                ' Type 1 gives the prefix plus the creation time's Unix timestamp, left-padded
                ' with zeros to 16 digits, so a 10-digit value gets six zeros. Any other type
                ' gives the prefix plus the 17-digit creation time.
                If m_VideoNameRuleType = 1 Then
                    'ID
                    vName = m_VideoNameRulePrefix & CStr(ClsUtility.DateTimeToUnixTimestamp(finfo.CreationTime)).PadLeft(16, "0"c)
                Else
                    'Time
                    vName = m_VideoNameRulePrefix & Format(finfo.CreationTime, "yyyyMMddHHmmssfff")
                End If
                newVideoFileName = vName
                newVideoFilePath = String.Format(newVideoFileFolder + "\{0}.{1}", newVideoFileName, ext)
                If Not Directory.Exists(newVideoFileFolder) Then
                    Directory.CreateDirectory(newVideoFileFolder)
                End If
                ' Rename moves the file into the target folder and raises an error if a file with
                ' the new name already exists there.
                Rename(videoFileName, newVideoFilePath)
                ' The entry is added after the move, so it records the new name and path.
                ClsRecords.AddRecInfo(vName, strDir, strCreated, strModified, nDuring, nLen, newVideoFilePath)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes at most one recording of this device per pass: the first catalogue entry in the
    ''' earliest date folder that has a matching device folder with a non-empty catalogue. Empty
    ''' date folders found on the way are removed.
    ''' </summary>
    Public Sub DeleteOldestRecord()
        Dim folders As String() = Directory.GetDirectories(G_Config.RecordFolder)
        Dim bDel As Boolean = False
        If folders.Count > 0 Then
            ' Date folders are named yyyyMMdd, so sorting the paths as text puts them in date
            ' order.
            For Each fDate In (From d In folders Order By d)
                If Directory.GetDirectories(fDate).Count > 0 Then
                    For Each fDevice In Directory.GetDirectories(fDate)
                        ' AndAlso binds tighter than OrElse, so this matches either an IPC folder
                        ' ending in "<DeviceIP>_<DevicePort>_<Channel>", as recording names it, or
                        ' an ICAM/CNICAM folder ending in the DeviceSN.
                        If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC AndAlso _
                        fDevice.EndsWith(String.Format("{0}_{1}_{2}", m_DevInfo.DeviceIP, m_DevInfo.DevicePort, m_DevInfo.Channel)) OrElse _
                        (m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM) AndAlso fDevice.EndsWith(String.Format("{0}", m_DevInfo.DeviceSN)) Then
                            ' The catalogue file sits inside the device folder and is named after
                            ' it, as <fDevice>\<folder name>.dat.
                            Dim recDataFile As String = fDevice & "\" & Path.GetFileName(fDevice) & ".dat"
                            If ExistsFile(recDataFile) Then
                                Dim infos As ClsRecords.RecordInfoStructure() = ClsRecords.RecInfos(recDataFile)
                                Dim newInfos As ClsRecords.RecordInfoStructure() = Nothing
                                ' newInfos holds every entry but the first. With a single entry it
                                ' stays Nothing.
                                If infos.Length > 1 Then ReDim newInfos(infos.Length - 2)
                                If infos.LongCount > 0 Then
                                    Dim delInfo As ClsRecords.RecordInfoStructure = infos(0)
                                    Try
                                        ' The recording is deleted first, then the whole
                                        ' catalogue. The catalogue is rewritten from the remaining
                                        ' entries only when some remain.
                                        DeleteFile(delInfo.RecFilePath)
                                        bDel = True
                                        G_Log.WriteLog("Deleted file:" & delInfo.RecFilePath)
                                        DeleteFile(recDataFile)
                                        If infos.Length > 1 Then
                                            Array.Copy(infos, 1, newInfos, 0, newInfos.Length)
                                            ClsRecords.AddRecInfos(fDevice, Path.GetFileName(fDevice), newInfos)
                                        End If
                                        ' This leaves the device loop, and bDel then ends the date
                                        ' loop as well.
                                        Exit For 'one file
                                    Catch ex As Exception
                                        ' A failed deletion is only logged, and the search
                                        ' continues with the next device folder.
                                        G_Log.WriteLog("Deletion failed:" & delInfo.RecFilePath & "," & ex.Message)
                                    End Try

                                Else
                                    ' An empty catalogue holds nothing to delete, so the search
                                    ' goes on with the next folder.
                                End If
                            Else
                                ' So does a missing catalogue (its only entry went before).
                            End If
                        End If
                    Next
                Else
                    'empty folder
                    DeleteDirectory(fDate)
                    G_Log.WriteLog("Remove empty directory:" & fDate)
                    ' The scan starts again on a fresh listing of date folders once the empty one
                    ' has been removed.
                    DeleteOldestRecord()
                End If

                ' One successful deletion ends the whole scan.
                If bDel Then
                    Exit For 'one file
                End If
            Next
        End If
    End Sub


End Class

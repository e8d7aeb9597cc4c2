' Drives a camera's frame feed and, for other devices, a NET_DVR real-time preview inside the
' monitor control. ConnectRealPlay either stops an active camera grab or prepares the display
' through NecessaryOperBeforeGrab, starts grabbing and launches ICamReceiveThreadProcess on its
' own thread. That loop pulls each frame buffer, publishes it under m_ReadWriteLock and hands
' previews to a background worker at a limited rate. Depending on the saving flags, it sends each
' frame to recording, to a pre-event byte buffer or to timed RAW saves. ICamSavePicHBIN flushes
' the pre-event buffer to numbered .BIN files, and the m_BWSaveICamImg worker later expands the
' stored frames into single RAW pictures, waiting while m_IsICamSavePicHBIN is set so the two do
' not write at the same time. Other devices go through ConnectRealPlayMain, which stops any
' earlier play handle, picks a stream type and link mode, and opens a new preview.
Option Compare Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Collections.Concurrent
Imports System.Threading
Imports NorneTia
Imports MireRen
Partial Public Class CtlMonitor
    Inherits UserControl

#Region "Monitor Fields"

#End Region

#Region "Monitor Functions"
    ''' <summary>
    ''' Runs on the grab thread until m_PlayHandle drops below zero or m_DevInfo becomes Nothing.
    ''' ConnectRealPlay sets m_PlayHandle to -1 and then joins this thread, so the join finishes
    ''' once the current pass, with its buffer wait of at most one second, completes.
    ''' </summary>
    Private Sub ICamReceiveThreadProcess()
        Dim nRet As Integer
        Dim FrameInfo As New ClsICamCtrl.ICamFrameInfoStructure
        Dim PicInfo As New ClsPictures.PictureInfoStructure
        Dim TmSpanShow As New Stopwatch()
        ' Records whether FrameInfo still holds a driver buffer, so the Catch block frees it only
        ' when the normal path has not already done so.
        Dim BufHeld As Boolean = False
        TmSpanShow.Start()
        While m_PlayHandle >= 0 AndAlso Not m_DevInfo Is Nothing
            Try
                'Wait for available buffer
                '=========================
                FrameInfo = New ClsICamCtrl.ICamFrameInfoStructure
                ' A fresh PicInfo on each pass keeps a picture record from one frame out of the
                ' next frame's save.
                PicInfo = New ClsPictures.PictureInfoStructure
                ' Waits up to 1000 ms for a frame. BufHeld is set even when the result is not OK,
                ' so FreeImageBuffer is called on every pass whatever the outcome.
                nRet = m_DevInfo.ICam.GetImageBuffer(FrameInfo, 1000)
                BufHeld = True
                If nRet = ClsMvCamCtrl.MV_OK Then
                    '有影像才進行處理
                    If m_IsPicNSaving OrElse m_IsPicHSaving Then m_ICamCaptured += 1


                    '記錄目前最大緩衝數（用來留給錄影及拍照緩衝使用）
                    '==========================================
                    If FrameInfo.FrameLen > m_BufSizeForDriver Then
                        ' m_BufSizeForDriver only grows, so it holds the largest frame length seen
                        ' since the value was last reset.
                        m_BufSizeForDriver = FrameInfo.FrameLen
                    End If


                    '處理攝影機影像
                    '==============

                    'update current frame
                    m_ReadWriteLock.AcquireWriterLock(-1)
                    ' Publishes this frame as the current frame under the writer lock; the timeout
                    ' of -1 waits without limit.
                    m_FrameInfo = FrameInfo
                    m_ReadWriteLock.ReleaseWriterLock()

                    'preview
                    If Not m_IsPicHSaving AndAlso TmSpanShow.ElapsedMilliseconds > 1000 \ ModMain.G_Config.ICamPreview Then
                        '發佈顯示
                        ICamPreview(FrameInfo)
                        ' The preview interval is 1000 \ ICamPreview ms by integer division. For
                        ' example, ICamPreview = 15 gives 66 ms, about 15 previews per second. No
                        ' previews run during pre-event saving. The timer restarts even when
                        ' ICamPreview skips a frame because the display worker is busy.
                        TmSpanShow.Restart()
                    End If


                    'request picture
                    If m_RequestPicture Then
                        ' The flag is cleared first so only this one frame answers the request.
                        ' The #x# placeholder in the requested path becomes the frame ID, so
                        ' ...\snap_#x#.RAW with frame 42 becomes ...\snap_42.RAW.
                        m_RequestPicture = False
                        m_RequestPicturePath = m_RequestPicturePath.Replace("#x#", FrameInfo.FrameID)
                        SaveMVPicture(FrameInfo)
                    End If

                    '記錄錄影資料
                    '============

                    If m_IsRecording Then
                        ' The recording, pre-event and timed branches are exclusive, so a frame
                        ' sent to the recorder is not also saved as a picture.
                        m_DevInfo.ICam.InputOneFrame(FrameInfo)

                    ElseIf m_IsPicHSaving Then
                        '儲存事件前圖片
                        '==============
                        If m_ICamCapturedSW.IsRunning Then

                            'save to file
                            '============

                            If m_PicHInfoLen + FrameInfo.FrameLen > m_PicHInfoLenMax Then
                                ' If the next frame would overflow m_PicHInfoBytes, the buffered
                                ' pre-event frames are written out first. m_IsICamSavePicHBIN is
                                ' raised around the write so m_BWSaveICamImg_DoWork waits. If
                                ' saving was switched off in the meantime, this frame is dropped
                                ' and its buffer freed before the loop continues.
                                m_IsICamSavePicHBIN = True
                                If m_IsPicHSaving Then ICamSavePicHBIN()
                                m_IsICamSavePicHBIN = False
                                If Not m_IsPicHSaving Then
                                    BufHeld = False
                                    m_DevInfo.ICam.FreeImageBuffer(FrameInfo)
                                    Continue While
                                End If
                            End If

                            ' Appends the raw bytes at offset m_PicHInfoLen. m_PicHInfoLst gets
                            ' one PictureInfo per frame in the same order, which is how the frames
                            ' are later cut back out of the buffer by FrameLen.
                            Marshal.Copy(FrameInfo.FrameRawBuf, m_PicHInfoBytes, m_PicHInfoLen, FrameInfo.FrameLen)
                            m_PicHInfoLen += FrameInfo.FrameLen
                            PicInfo = m_DevInfo.ICam.GeneratePictureInfo(FrameInfo, m_VideoFolder)
                            m_PicHInfoLst.Add(PicInfo)
                            m_ICamProcessed += 1
                        End If

                    ElseIf m_IsPicNSaving Then
                        '儲存定時圖片
                        '============

                        If m_PicNConfig.PicNMode = "1" Then
                            ' In mode "1", only one frame is saved for each time m_SavePicNRequest
                            ' is set; frames in between are ignored.
                            If m_SavePicNRequest Then
                                m_SavePicNRequest = False
                                ICamSavePicRAW(FrameInfo, PicInfo)
                                m_PicInfoLst.Add(PicInfo)
                                m_ICamProcessed += 1
                                m_ICamSaved += 1
                            End If

                        Else
                            ' Otherwise a frame is saved every PicNEv frames from the first one
                            ' (captured count 1) and, if a stop count is set, while the saved count
                            ' is still below PicNStopVal.
                            If (m_ICamCaptured - 1) Mod m_PicNConfig.PicNEv = 0 AndAlso
                            (Not m_PicNConfig.PicNStop OrElse m_ICamProcessed < m_PicNConfig.PicNStopVal) Then
                                ' Example, assuming m_ICamProcessed starts at zero: with PicNEv =
                                ' 3 and a stop value of 2, captured counts 1 and 4 are saved, and
                                ' after the second save the stop check below fires.
                                ICamSavePicRAW(FrameInfo, PicInfo)
                                m_PicInfoLst.Add(PicInfo)
                                m_ICamProcessed += 1
                                m_ICamSaved += 1
                            End If

                            If m_PicNConfig.PicNStop AndAlso m_ICamProcessed >= m_PicNConfig.PicNStopVal Then
                                '達到預定儲存數量不再擷取影像
                                '==========================
                                m_ICamCapturedSW.Stop()
                                ' Stopping the stopwatch also closes the pre-event branch's
                                ' IsRunning check. SavePicN runs on the UI thread through Invoke,
                                ' which blocks this grab thread until it returns.
                                Invoke(New StopSavePicNDelegate(AddressOf SavePicN))
                            End If
                        End If

                    End If

                Else
                    '無可用緩衝，可能在連線取得
                    '========================
                End If
                '釋放緩衝
                '========
                BufHeld = False
                ' Every frame buffer taken from the driver goes back here, whether or not it was
                ' processed.
                m_DevInfo.ICam.FreeImageBuffer(FrameInfo)

            Catch ex As Exception
                ' Exceptions are only traced and the loop keeps running; a buffer still held from
                ' GetImageBuffer is returned to the driver first.
                Dim Msg As String = ex.Message
                Trace.WriteLine(Msg)
                If BufHeld AndAlso Not m_DevInfo Is Nothing Then
                    BufHeld = False
                    m_DevInfo.ICam.FreeImageBuffer(FrameInfo)
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Gives m_BWDisplay its own unmanaged copy of the frame, because the grab loop frees the
    ''' driver buffer right after this call. The worker owns the copy and frees it after display. If
    ''' the worker is still busy, this frame is simply not shown.
    ''' </summary>
    Private Sub ICamPreview(pFrame As ClsICamCtrl.ICamFrameInfoStructure)
        If Not m_BWDisplay.IsBusy Then
            Dim FrameCopy As New ClsICamCtrl.ICamFrameInfoStructure
            FrameCopy.FrameInfo = pFrame.FrameInfo
            FrameCopy.FramePixelType = pFrame.FramePixelType
            FrameCopy.FrameLen = pFrame.FrameLen
            FrameCopy.FrameWidth = pFrame.FrameWidth
            FrameCopy.FrameHeight = pFrame.FrameHeight
            FrameCopy.FrameID = pFrame.FrameID
            FrameCopy.FrameRawBuf = Marshal.AllocHGlobal(FrameCopy.FrameLen)
            ClsUtility.IntPtrToIntPtr(pFrame.FrameRawBuf, FrameCopy.FrameRawBuf, FrameCopy.FrameLen, 4)

            m_BWDisplay.RunWorkerAsync(FrameCopy)
        End If
    End Sub

    Private Sub m_BWDisplay_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_BWDisplay.DoWork
        Dim FrameInfo As ClsICamCtrl.ICamFrameInfoStructure = e.Argument
        Dim nRet As Integer
        ' Frees the HGlobal copy made by ICamPreview once the frame has been drawn; the display
        ' result is not checked.
        nRet = m_DevInfo.ICam.DisplayOneFrame(FrameInfo)
        Marshal.FreeHGlobal(FrameInfo.FrameRawBuf)
    End Sub

    Private Sub m_BWDisplay_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_BWDisplay.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' The file title is m_SavePicNNameRulePrefix plus the frame ID (rule 1), a 16-digit
    ''' zero-padded Unix timestamp (rule 2) or a yyyyMMddHHmmssfff time; prefix "P" with frame 42
    ''' gives "P42". The target is the pending request path if there is one, else the video folder
    ''' when there are no drivers, else m_Drivers(FrameID Mod count): with three drivers, frame 7
    ''' goes to m_Drivers(1). SaveImageRAW fills picInfo, which is returned ByRef.
    ''' </summary>
    Private Sub ICamSavePicRAW(pFrame As ClsICamCtrl.ICamFrameInfoStructure, ByRef picInfo As ClsPictures.PictureInfoStructure)
        Dim Msg As String
        Dim sw As New Stopwatch()
        Dim PathFileName As String
        Dim PictureFileTitle As String
        Dim PictureFileTime As DateTime = Now
        sw.Start()

        If m_SavePicNNameRuleType = 1 Then
            PictureFileTitle = m_SavePicNNameRulePrefix & pFrame.FrameID
        ElseIf m_SavePicNNameRuleType = 2 Then
            PictureFileTitle = m_SavePicNNameRulePrefix & ClsUtility.DateTimeToUnixTimestamp(PictureFileTime).ToString.PadLeft(16, "0")
        Else
            PictureFileTitle = m_SavePicNNameRulePrefix & Format(PictureFileTime, "yyyyMMddHHmmssfff")
        End If


        If m_RequestPicture Then
            PathFileName = m_RequestPicturePath
        ElseIf m_Drivers Is Nothing OrElse m_Drivers.Length = 0 Then
            PathFileName = String.Format("{0}\{1}.{2}", m_VideoFolder, PictureFileTitle, "RAW")
        Else
            PathFileName = String.Format("{0}\{1}.{2}", m_Drivers(pFrame.FrameID Mod m_Drivers.Length), PictureFileTitle, "RAW")
        End If

        m_DevInfo.ICam.SaveImageRAW(pFrame, PathFileName, picInfo)
        sw.Stop()
        '==============
    End Sub

    ''' <summary>
    ''' Writes the pre-event byte buffer to a numbered .BIN file, registers the buffered frame
    ''' records against it, and then empties the buffer for the grab loop.
    ''' </summary>
    Private Sub ICamSavePicHBIN()
        Dim sw As New Stopwatch()
        Dim Msg As String
        Dim PathFileName As String
        Dim DirName As String = IO.Path.GetFileName(m_VideoFolder)
        Dim FileName As String = ""
        Dim Index As Integer = -1
        sw.Start()
        ' Picks the first index whose <folder>\<folder name><index>.dat does not exist. For
        ' example, folder D:\Rec\Cam1 with Cam10.dat already present gives index 1 and name Cam11.
        ' That same index names the .BIN file and chooses a driver by Index Mod count.
        While String.IsNullOrEmpty(FileName) OrElse ModUtility.ExistsFile(FileName)
            Index += 1
            FileName = String.Format("{0}\{1}.{2}", m_VideoFolder, DirName & Index, "dat")
        End While

        If m_Drivers Is Nothing OrElse m_Drivers.Length = 0 Then
            PathFileName = String.Format("{0}\{1}.{2}", m_VideoFolder, DirName & Index, "BIN")
        Else
            PathFileName = String.Format("{0}\{1}.{2}", m_Drivers(Index Mod m_Drivers.Length), DirName & Index, "BIN")
        End If
        Using fs As IO.FileStream = New IO.FileStream(PathFileName, IO.FileMode.Create)
            fs.Write(m_PicHInfoBytes, 0, m_PicHInfoLen)
            fs.Close()
        End Using
        ' The records are ordered by PicID before they are registered.
        m_PicHInfoLst.Sort(Function(a As ClsPictures.PictureInfoStructure, b As ClsPictures.PictureInfoStructure)
                               Return a.PicID.CompareTo(b.PicID)
                           End Function)
        '圖像資訊紀錄
        ClsPictures.AddPicInfos(m_VideoFolder, DirName & Index, m_PicHInfoLst.ToArray, PathFileName)
        ' Resetting the list and the length makes the next pre-event frame start again at offset
        ' zero of the existing byte array.
        m_PicHInfoLst.Clear()
        m_PicHInfoLen = 0
        sw.Stop()
        '=============================
    End Sub

    ''' <summary>
    ''' Expands stored frames into single RAW pictures in two passes: first the pre-event frames
    ''' still in m_PicHInfoBytes, then every record listed in the folder's .dat file. Each saved
    ''' picture is added to m_PicInfoLst for the completion handler.
    ''' </summary>
    Private Sub m_BWSaveICamImg_DoWork(sender As Object, e As DoWorkEventArgs) Handles m_BWSaveICamImg.DoWork
        Dim nRet As Integer
        Dim nPos As Integer = 0
        Dim Msg As String
        Dim PathPicHFileName As String = String.Format("{0}\{1}.{2}", m_VideoFolder, IO.Path.GetFileName(m_VideoFolder), "dat")
        Dim BackupPath As String = ""
        Dim backupBts As Byte() = Nothing
        '==============
        Dim FrameInfo As ClsICamCtrl.ICamFrameInfoStructure
        '當未寫入事件前圖片時等候執行，避免與寫入事件前圖片檔案時檔案存取爭議
        '===================================================================
        While m_IsICamSavePicHBIN
            ' Busy-waits in 1 ms steps while the grab thread is writing a .BIN file.
            Thread.Sleep(1)
        End While

        '事件前
        '======
        For Each PicInfo In m_PicHInfoLst
            '處理攝影機影像
            FrameInfo = m_DevInfo.ICam.GenerateICamFrameInfo(PicInfo)
            ' Each frame's bytes start at the running offset nPos. This depends on m_PicHInfoLst
            ' matching the order and lengths in which frames were appended to the buffer.
            FrameInfo.FrameRawBuf = Marshal.AllocHGlobal(FrameInfo.FrameLen)

            '寫入事件前圖片原始檔
            Marshal.Copy(m_PicHInfoBytes, nPos, FrameInfo.FrameRawBuf, FrameInfo.FrameLen)
            nPos += FrameInfo.FrameLen
            '儲存影像檔案
            ICamSavePicRAW(FrameInfo, PicInfo)
            Marshal.FreeHGlobal(FrameInfo.FrameRawBuf)

            m_PicInfoLst.Add(PicInfo)
            m_ICamSaved += 1
        Next


        '事件中
        '======
        If ModUtility.ExistsFile(PathPicHFileName) Then
            ' For each record whose file exists, its picture list gives the frame layout. The
            ' first picture's file is read once as the byte source for all of that record's
            ' frames, and nPos restarts at zero for each record.
            Dim RecInfos As ClsRecords.RecordInfoStructure() = ClsRecords.RecInfos(PathPicHFileName)
            '單正開發中不考慮 GetSubMonitor 的情況
            For Each recInfo In RecInfos
                If ModUtility.ExistsFile(recInfo.RecFilePath) Then
                    nPos = 0
                    '錄影轉圖片時，其圖片存取使用非同步與背景儲存圖片動作 `m_BWSave_DoWork` 有資源搶資訊的錯誤
                    '===================================================
                    For Each PicInfo In ClsPictures.PicInfos(recInfo.RecFilePath)
                        If nPos = 0 Then
                            BackupPath = PicInfo.PicFilePath
                            backupBts = IO.File.ReadAllBytes(BackupPath)
                        End If
                        '處理攝影機影像
                        FrameInfo = m_DevInfo.ICam.GenerateICamFrameInfo(PicInfo)
                        FrameInfo.FrameRawBuf = Marshal.AllocHGlobal(FrameInfo.FrameLen)

                        Marshal.Copy(backupBts, nPos, FrameInfo.FrameRawBuf, FrameInfo.FrameLen)
                        nPos += FrameInfo.FrameLen
                        '儲存影像檔案
                        ICamSavePicRAW(FrameInfo, PicInfo)
                        Marshal.FreeHGlobal(FrameInfo.FrameRawBuf)

                        m_PicInfoLst.Add(PicInfo)
                        m_ICamSaved += 1
                    Next
                    ' After a record is expanded, its byte copy is cleared and both the source
                    ' file and the record file are deleted.
                    Array.Clear(backupBts, 0, backupBts.Length)
                    '移除中繼暫存檔 .bkp
                    Call ModUtility.DeleteFile(BackupPath)
                    Call ModUtility.DeleteFile(recInfo.RecFilePath)
                End If
            Next
            ' The .dat index is removed only after all its records have been processed.
            Call ModUtility.DeleteFile(PathPicHFileName)
        End If
        '==================
        m_PicHInfoLst.Clear()
        ' Zeroes the pre-event buffer but keeps the array, so the grab loop can reuse it without
        ' reallocating.
        Array.Clear(m_PicHInfoBytes, 0, m_PicHInfoBytes.Length)
        GC.Collect()
    End Sub

    Private Sub m_BWSaveICamImg_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles m_BWSaveICamImg.RunWorkerCompleted
        ' Runs after the worker finishes: it stops the save timer and registers the collected
        ' records by PicID under the parent and name of the video folder, only when there are any.
        ' It then hides the message and re-enables the confirm button.
        TmrSavePicture.Stop()
        '圖像資訊紀錄
        m_PicInfoLst.Sort(Function(a As ClsPictures.PictureInfoStructure, b As ClsPictures.PictureInfoStructure)
                              Return a.PicID.CompareTo(b.PicID)
                          End Function)
        If m_PicInfoLst.Count > 0 Then ClsPictures.AddPicInfos(IO.Path.GetDirectoryName(m_VideoFolder), IO.Path.GetFileName(m_VideoFolder), m_PicInfoLst.ToArray)
        LblMsg.Visible = False
        BtnICamInfoConfirm.Enabled = True
    End Sub

    ''' <summary>
    ''' Saves a requested snapshot in the configured format, at m_RequestPicturePath with ".RAW"
    ''' replaced by the upper-cased format (x.RAW becomes x.JPG for "jpg"). RAW writes the bytes
    ''' directly and returns True. JPG, PNG and TIFF map to their types and anything else to BMP,
    ''' and these return True only when SaveImageToFile returns 0, recording a PictureInfo with
    ''' PicID 0 and PicFileSize 0.
    ''' </summary>
    Private Function SaveMVPicture(frameInfo As ClsICamCtrl.ICamFrameInfoStructure) As Boolean

        Dim Msg As String
        Dim imgInfo As New ClsICamCtrl.ICamImageInfoStructure
        Dim PicInfo As New ClsPictures.PictureInfoStructure

        imgInfo.ImgPixelType = frameInfo.FramePixelType
        imgInfo.ImgWidth = frameInfo.FrameWidth
        imgInfo.ImgHeight = frameInfo.FrameHeight
        imgInfo.ImgImageID = frameInfo.FrameID
        imgInfo.ImgBufAddr = frameInfo.FrameRawBuf
        imgInfo.ImgBufferSize = frameInfo.FrameLen
        imgInfo.FrameInfo = frameInfo.FrameInfo
        imgInfo.ImgQuality = ModMain.G_Config.ICamPicQuality
        imgInfo.ImgPath = Replace(m_RequestPicturePath, ".RAW", "." & UCase(ModMain.G_Config.ICamPicFormat), 1)

        If UCase(ModMain.G_Config.ICamPicFormat) = "RAW" Then
            Using fs As New IO.FileStream(imgInfo.ImgPath, IO.FileMode.Create)
                ' The array has ImgBufferSize elements, because VB array bounds are inclusive of
                ' the upper index.
                Dim bytes((imgInfo.ImgBufferSize - 1)) As Byte
                Marshal.Copy(imgInfo.ImgBufAddr, bytes, 0, imgInfo.ImgBufferSize)
                fs.Write(bytes, 0, bytes.Length)
                fs.Close()
                bytes = Nothing
            End Using

            PicInfo = m_DevInfo.ICam.GeneratePictureInfo(frameInfo, imgInfo.ImgPath)
            ClsPictures.AddPicInfo(IO.Path.GetDirectoryName(imgInfo.ImgPath), PicInfo)

            m_ICamSaved += 1
            Return True
        Else
            '設定影像檔案類型
            '================
            If UCase(ModMain.G_Config.ICamPicFormat) = "JPG" Then
                imgInfo.ImgType = ClsICamCtrl.ICamImageFileTypeEnum.Jpeg

            ElseIf UCase(ModMain.G_Config.ICamPicFormat) = "PNG" Then
                imgInfo.ImgType = ClsICamCtrl.ICamImageFileTypeEnum.Png

            ElseIf UCase(ModMain.G_Config.ICamPicFormat) = "TIFF" Then
                imgInfo.ImgType = ClsICamCtrl.ICamImageFileTypeEnum.Tif

            Else
                imgInfo.ImgType = ClsICamCtrl.ICamImageFileTypeEnum.Bmp

            End If

            Dim nRet As Integer = m_DevInfo.ICam.SaveImageToFile(imgInfo)


            '記錄圖片資訊
            If nRet = 0 Then

                PicInfo.PicID = 0
                PicInfo.PicName = IO.Path.GetFileNameWithoutExtension(imgInfo.ImgPath)
                PicInfo.PicTime = Format(Now, "yyyyMMddHHmmssffff")
                PicInfo.PicWidth = imgInfo.ImgWidth
                PicInfo.PicHeight = imgInfo.ImgHeight
                PicInfo.PicPixelType = frameInfo.FramePixelType
                PicInfo.PicFileType = UCase(ModMain.G_Config.ICamPicFormat)
                PicInfo.PicFileSize = 0
                PicInfo.PicFileName = IO.Path.GetFileName(imgInfo.ImgPath)
                PicInfo.PicFilePath = imgInfo.ImgPath
                PicInfo.PicFrameInfo = ""
                ClsPictures.AddPicInfo(IO.Path.GetDirectoryName(imgInfo.ImgPath), PicInfo)
                m_ICamSaved += 1

                Return True
            Else

                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' For ICAM, reads Width, Height and PixelFormat into m_nCurWidth, m_nCurHeight and
    ''' m_emPixelType, stopping at the first failure with a localized message and returning the SDK
    ''' code; it then binds the display to PicMonitor. For CNICAM, binds the display and sizes it to
    ''' PicMonitor. Any other type returns -1, which ConnectRealPlay treats as failure.
    ''' </summary>
    Private Function NecessaryOperBeforeGrab() As Integer
        If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            '在引用畫面顯示視窗之前必須知道影像的寬度與高度、PixelType
            '及建立畫面顯示視窗的控件的寬度與高度
            '====================================
            Dim Msg As String
            Dim intValue As New ClsMvCamCtrl.MVCC_INTVALUE_EX
            Dim nRet As Integer = m_DevInfo.ICam.GetIntValueEx("Width", intValue)
            If nRet <> ClsMvCamCtrl.MV_OK Then
                Msg = ModMain.G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("015").GetText
                ModAppCtl.SysMsgBox(nRet & " " & Msg, MsgBoxStyle.Information, ModMain.G_MSG_TITLE)
                Return nRet
            End If
            m_nCurWidth = intValue.nCurValue

            Dim intValue2 As New ClsMvCamCtrl.MVCC_INTVALUE_EX
            nRet = m_DevInfo.ICam.GetIntValueEx("Height", intValue2)
            If nRet <> ClsMvCamCtrl.MV_OK Then
                Msg = ModMain.G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("016").GetText
                ModAppCtl.SysMsgBox(nRet & " " & Msg, MsgBoxStyle.Information, ModMain.G_MSG_TITLE)
                Return nRet
            End If
            m_nCurHeight = intValue2.nCurValue

            Dim enumValue As New ClsMvCamCtrl.MVCC_ENUMVALUE
            nRet = m_DevInfo.ICam.GetEnumValue("PixelFormat", enumValue)
            If nRet <> ClsMvCamCtrl.MV_OK Then
                Msg = ModMain.G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("017").GetText
                ModAppCtl.SysMsgBox(nRet & " " & Msg, MsgBoxStyle.Information, ModMain.G_MSG_TITLE)
                Return nRet
            End If
            m_emPixelType = enumValue.nCurValue

            '設定及建立畫面顯示視窗的寬度與高度
            '================================
            nRet = m_DevInfo.ICam.CameraDisplayInit(PicMonitor.Handle)
            '================================
            Return ClsMvCamCtrl.MV_OK
        ElseIf m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            Dim nRet As Integer = m_DevInfo.ICam.CameraDisplayInit(PicMonitor.Handle)
            If nRet <> ClsMvCamCtrl.MV_OK Then
                Return nRet
            End If

            nRet = m_DevInfo.ICam.CameraSetDisplaySize(PicMonitor.Width, PicMonitor.Height)
            '================================
            Return nRet
        Else
            Return -1
        End If
    End Function
#End Region

#Region "ConnectRealPlay"
    ''' <summary>
    ''' For camera devices this works as a toggle. With a grab running, it sets m_PlayHandle to -1
    ''' to end the receive loop, joins that thread, stops grabbing and returns -1. Otherwise it
    ''' prepares the display, starts grabbing and, on success, sets the handle to 1 and starts the
    ''' receive thread. Other devices go to ConnectRealPlayMain. The return value is m_PlayHandle,
    ''' where -1 means not playing.
    ''' </summary>
    Public Function ConnectRealPlay(devInfo As ClsDBDevices.DBDeviceInfo, channel As Integer, streamType As Integer) As Integer
        Dim Msg As String = ""
        Dim streamText As String = ModMain.G_LangWK.GetUnit("controls").
                    GetUnit("CtlMonitor").GetUnit("streamType").GetUnit(streamType).GetText()
        Dim channelText As String = ModMain.G_LangWK.GetUnit("commons").
                    GetUnit("channel").GetText()
        m_DevInfo = devInfo
        m_StreamType = streamType
        m_Channel = channel
        m_DelayTime = 0
        If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            Dim nRet As Integer
            If m_PlayHandle >= 0 Then
                m_PlayHandle = -1
                ' Joining before StopGrabbing lets the loop finish its pending buffer wait and
                ' release its buffer while the camera is still grabbing.
                m_hGrabHandle.Join()
                nRet = m_DevInfo.ICam.StopGrabbing
                If nRet <> ClsMvCamCtrl.MV_OK Then
                    ModAppCtl.SysMsgBox("Fail to stop grabbing", MsgBoxStyle.Information, ModMain.G_MSG_TITLE)
                End If
                Return m_PlayHandle
            Else
                nRet = NecessaryOperBeforeGrab()
                If nRet <> ClsMvCamCtrl.MV_OK Then
                    Return m_PlayHandle
                End If

                ' ch:开始取流 | en:Start grab image
                nRet = m_DevInfo.ICam.StartGrabbing
                If nRet = ClsMvCamCtrl.MV_OK Then
                    ' The shared state and a new lock are set up before the thread starts, because
                    ' the receive loop reads m_PlayHandle and uses m_ReadWriteLock right away.
                    m_FrameInfo.FrameLen = 0
                    m_PlayHandle = 1
                    m_ReadWriteLock = New ReaderWriterLock

                    m_hGrabHandle = New Thread(AddressOf ICamReceiveThreadProcess)
                    m_hGrabHandle.Start()
                    RaiseEvent MonitorConnected(MonitorIndex, m_DevInfo) '目前連線中
                Else
                    m_PlayHandle = -1
                    If Not m_hGrabHandle Is Nothing Then m_hGrabHandle.Join()
                    ModAppCtl.SysMsgBox("Fail to start grabbing", MsgBoxStyle.Information, ModMain.G_MSG_TITLE)
                End If
                Return m_PlayHandle
            End If

        End If

        ' Shows the real-time text, the localized stream name in brackets and the buffer text with
        ' #x# replaced by DisplayBufNum.
        LblDelayText.Text = m_RealTimeText & " [" & streamText & "] " & Replace(m_BufferText, "#x#", devInfo.DisplayBufNum)

        '一般顯示
        ConnectRealPlayMain(m_IsMain)
        ' The delay label is shown only when the preview opened, meaning ConnectRealPlayMain left
        ' a non-negative handle.
        LblDelayText.Visible = (m_PlayHandle <> -1)
        RaiseEvent MonitorConnected(MonitorIndex, m_DevInfo) '目前連線中
        Return m_PlayHandle
    End Function
    Private Sub EventdelegateEx(pEventInfo As ClsMvCamCtrl.MV_EVENT_OUT_INFO, pUser As IntPtr)
    End Sub
    ''' <summary>
    ''' Opens a NET_DVR real-time preview on m_Channel, stopping any existing play handle first and
    ''' setting m_PlayHandle to -1 if that succeeds or fails. dic collects the elapsed milliseconds
    ''' of each stage.
    ''' </summary>
    Public Sub ConnectRealPlayMain(isMain As Boolean)
        Dim sw As New Stopwatch()
        Dim dic As New Dictionary(Of String, Long)
        Dim ClientInfo As New ClsHCNet.NET_DVR_PREVIEWINFO

        sw.Start()

        If m_PlayHandle <> -1 Then
            If Not ClsHCNet.NET_DVR_StopRealPlay(m_PlayHandle) Then
                MessageBox.Show(ClsHCNet.NET_DVR_GetLastErrorMsg())
            End If
            m_PlayHandle = -1
            dic.Add("NET_DVR_StopRealPlay", sw.ElapsedMilliseconds)
            sw.Restart()
        End If


        ' AndAlso binds tighter than OrElse. The configured stream over TCP is used when this is
        ' the main view, when quality is HD, or when quality is Automatic and the CPU is not busy.
        ' Otherwise it falls back to stream type 1 over link mode 4.
        If Not (Not isMain AndAlso ModMain.G_Config.PreViewQuality <> PreviewQualityEnum.HD) OrElse ModMain.G_Config.PreViewQuality = PreviewQualityEnum.Automatic AndAlso Not CPUBusy Then
            '開啟串流類型為 1 表示主串流，2=子串流
            ClientInfo.dwStreamType = m_StreamType
            ClientInfo.dwLinkMode = 0 '连接方式：0-TCP 方式，1-UDP 方式，2-多播方式，3-RTP 方式，4-RTP/RTSP，5-RSTP/HTTP ，6- HRUDP（可靠传输）
        Else
            ClientInfo.dwStreamType = 1
            ClientInfo.dwLinkMode = 4 '连接方式：0-TCP 方式，1-UDP 方式，2-多播方式，3-RTP 方式，4-RTP/RTSP，5-RSTP/HTTP ，6- HRUDP（可靠传输）
        End If

        ' In delay-preview mode no window is given, and frames arrive through RealDataCallBack
        ' into m_DelayPreviewQueue, which is only created when no callback is set yet. Otherwise
        ' the callback is cleared so the SDK draws straight into PicMonitor.
        If Not m_IsDelayPreviewing Then ClientInfo.hPlayWnd = PicMonitor.Handle
        ClientInfo.lChannel = m_Channel
        ClientInfo.bBlocked = True
        ClientInfo.dwDisplayBufNum = m_DevInfo.DisplayBufNum
        ClientInfo.byProtoType = 0
        ClientInfo.byPreviewMode = 0

        Dim contextIntPtr As IntPtr
        If m_IsDelayPreviewing Then
            If m_RealData Is Nothing Then
                m_DelayPreviewQueue = New ConcurrentQueue(Of RealDataCallBackStructure)
                m_RealData = AddressOf RealDataCallBack
            End If
        Else
            m_RealData = Nothing
        End If
        dic.Add("Init", sw.ElapsedMilliseconds)
        sw.Restart()

        ' contextIntPtr is never assigned, so IntPtr.Zero is passed as the user context.
        m_PlayHandle = ClsHCNet.NET_DVR_RealPlay_V40(m_DevInfo.LoginID, ClientInfo, m_RealData, contextIntPtr)
        dic.Add("NET_DVR_RealPlay_V40", sw.ElapsedMilliseconds)
        sw.Restart()

        If m_PlayHandle < 0 Then
            Dim err As UInt32 = ClsHCNet.NET_DVR_GetLastError()
            ' A negative handle means failure. Listed error codes are shown with localized text
            ' looked up by the code, and all others with the SDK's own message. The method then
            ' returns early, leaving m_PlayHandle negative and skipping the OSD and channel
            ' updates.
            If err = 7 OrElse (err >= 410 AndAlso err <= 416) OrElse (err >= 421 AndAlso err <= 425) Then
                Dim Msg As String = ModMain.G_LangWK.GetUnit("sdk").GetUnit("HCNetSDK").GetUnit("ErrorCode").GetUnit(err).GetText
                ModAppCtl.SysMsgBox(Msg, MsgBoxStyle.Information, ModMain.G_MSG_TITLE)
            Else
                ModAppCtl.SysMsgBox(ClsHCNet.NET_DVR_GetLastErrorMsg(), MsgBoxStyle.Information, ModMain.G_MSG_TITLE)
            End If

            Exit Sub
        End If

        ' Gets the player port behind the live handle so that a render setting can be applied to
        ' that port.
        Dim playPort As Integer = ClsHCNet.NET_DVR_GetRealPlayerIndex(m_PlayHandle)
        ClsPlayCtrl.PlayM4_RenderPrivateData(playPort, 2, 0)

        dic.Add("NET_DVR_GetRealPlayerIndex", sw.ElapsedMilliseconds)
        sw.Restart()

        LoadOSDInfo()
        dic.Add("LoadOSDInfo", sw.ElapsedMilliseconds)
        sw.Stop()

        ' The device's channel is updated only after the preview has opened successfully.
        m_DevInfo.Channel = m_Channel
    End Sub


#End Region

End Class

' Plays recorded video files through the PlayM4 functions of ClsPlayCtrl, and shows single still
' pictures from ordinary image files or from raw camera frames. OpenFile claims a player port held
' in m_PlayerPort, registers callbacks and opens the file. LocalPlay, LocalPause, LocalFast,
' LocalSlow and the step and reverse buttons then drive that port, and LocalStop releases it and
' sets m_PlayerPort back to -1. Two timers poll the port to move the track bar and the played-time
' label, and the file-end callback only sets a flag that the next tick turns into a stop. Init
' must run first so the port starts at -1, and SetLang must run before the open-file button is
' clicked, because the dialog reads its texts from that button's Tag.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports MireRen
Imports GSLang
Imports NorneTia

Public Class CtlLocalPlayBack
    Delegate Sub SetFullScreenEventEventHandler(isFullScreen As Boolean)
    ''' <summary>
    ''' Raised by SetFullScreen with the requested state; the control only records the flag and
    ''' leaves any resizing to the handler.
    ''' </summary>
    Public Event SetFullScreenEvent As SetFullScreenEventEventHandler

    ''' <summary>
    ''' Player port, or -1 when none is held; OpenFile tests for a non-negative value to decide
    ''' whether an earlier port must be released first.
    ''' </summary>
    Private m_PlayerPort As Integer
    Private m_TotalFileTime As Long
    ''' <summary>
    ''' The callback delegates are kept in fields so they stay referenced while native code can
    ''' still call them; a delegate held only in a local could be garbage-collected while its
    ''' pointer is still registered.
    ''' </summary>
    Private m_FileRefDoneCB As ClsPlayCtrl.FileRefDoneCB
    Private m_FileEndCallBack As ClsPlayCtrl.FILEENDCALLBACK
    ''' <summary>
    ''' Set from the native file-end callback; SetProgress reads it on the next timer tick and stops
    ''' playback there.
    ''' </summary>
    Private m_IsFileEnded As Boolean
    Private m_IsPlaying As Boolean
    Private m_IsPause As Boolean
    ''' <summary>
    ''' Set when a track-bar drag pauses playback, so MouseUp knows to resume it.
    ''' </summary>
    Private m_RestorePlay As Boolean
    ''' <summary>
    ''' Display-only speed factor: doubled or halved by each successful fast or slow call, and reset
    ''' to 1 on play, pause and stop.
    ''' </summary>
    Private m_CurrentPlaySpeed As Single
    Private m_CurrentSeekTime As Double
    Private m_IsFullScreen As Boolean
    Public Property DevInfo As ClsDBDevices.DBDeviceInfo

    Public Sub Init()
        m_PlayerPort = -1
        m_IsPlaying = False
        m_IsFileEnded = False
        TmrLocalPlayer.Enabled = False
        TmrBack.Enabled = False
        m_IsPause = False
        m_CurrentSeekTime = 0.0
        m_CurrentPlaySpeed = 1.0
        SetPlaySpeedDisplay()
        m_IsFullScreen = False
        PicBack.CheckedBackColor = Color.Gray
        TbLocalPlayBack.Enabled = False
        PlLocalPlayerButton.Enabled = False
        lblFileTime.Text = ClsUtility.SecondsToDDHHMMSS(0)
        lblPlayedTime.Text = ClsUtility.SecondsToDDHHMMSS(0)
    End Sub

    Private Sub PicOpenFile_Click(sender As Object, e As EventArgs) Handles PicOpenFile.Click
        Dim fileDlg As OpenFileDialog = New OpenFileDialog
        ' The Tag holds the language unit stored by SetLang, so SetLang must have run before this
        ' handler.
        Dim lui As ClsLangUnit = TryCast(PicOpenFile.Tag, ClsLangUnit)

        fileDlg.InitialDirectory = G_Config.RecordFolder
        fileDlg.Title = lui.GetUnit("selectvideofile").GetText
        ' The filter is the localized description, then a bar, then the patterns, so the dialog
        ' lists only .avi and .mp4 files.
        fileDlg.Filter = lui.GetUnit("videofile").GetText & "|*.avi;*.mp4"
        fileDlg.FilterIndex = 1
        fileDlg.RestoreDirectory = True

        If fileDlg.ShowDialog() = DialogResult.OK Then
            OpenFile(fileDlg.FileName)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Returns False when no port is obtained or either stream-mode call fails. Otherwise it
    ''' returns True, even if the file does not open; that case is reported only by the message box.
    ''' </summary>
    Public Function OpenFile(fileName As String) As Boolean
        ' Any port still held from an earlier file is stopped and freed first, so only one port is
        ' open at a time.
        If m_PlayerPort >= 0 Then
            LocalStop()
        End If

        If ClsPlayCtrl.PlayM4_GetPort(m_PlayerPort) Then
            Dim Length As UInteger = ClsPlayCtrl.PlayM4_GetFileHeadLength
            ' Length - 1 is the upper bound, so the array holds exactly Length bytes.
            Dim bytesHead(Length - 1) As Byte
            Dim sysHead As IntPtr = Marshal.AllocHGlobal(bytesHead.Length)
            Dim lastErr As UInteger = 0

            ClsPlayCtrl.PlayM4_SetHLogFlag(m_PlayerPort, True, G_Config.LogFolder)
            lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
            m_FileRefDoneCB = New ClsPlayCtrl.FileRefDoneCB(AddressOf FileRefDoneCB)

            ClsPlayCtrl.PlayM4_SetFileRefCallBack(m_PlayerPort, m_FileRefDoneCB, 0)

            lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)

            If Not ClsPlayCtrl.PlayM4_SetStreamOpenMode(m_PlayerPort, 1) Then
                Return False
            End If

            lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
            If Not ClsPlayCtrl.PlayM4_SetDecCBStream(m_PlayerPort, 1) Then
                Return False
            End If

            lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
            If ClsPlayCtrl.PlayM4_OpenFile(m_PlayerPort, fileName) Then
                lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
                m_FileEndCallBack = New ClsPlayCtrl.FILEENDCALLBACK(AddressOf FileEndCallBack)
                ClsPlayCtrl.PlayM4_SetFileEndCallback(m_PlayerPort, m_FileEndCallBack, IntPtr.Zero)
                lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)

                ' The file time goes straight to SecondsToDDHHMMSS and is treated as seconds,
                ' while the track bar counts frames; SetProgress and the scroll handler both work
                ' in frames.
                m_TotalFileTime = ClsPlayCtrl.PlayM4_GetFileTime(m_PlayerPort)
                TbLocalPlayBack.Maximum = ClsPlayCtrl.PlayM4_GetFileTotalFrames(m_PlayerPort)
                TbLocalPlayBack.Enabled = True
                PlLocalPlayerButton.Enabled = True
                lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
                lblFileTime.Text = ClsUtility.SecondsToDDHHMMSS(m_TotalFileTime)
                lastErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
            Else
                MessageBox.Show("failed")
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Stops a running playback first. A name ending in RAW is read whole into unmanaged memory and
    ''' drawn by the camera library chosen by the first ';'-separated field of picFrameInfo: "1"
    ''' draws onto the picture box's window, "3" builds a Bitmap, and any other value shows nothing.
    ''' Any other file is loaded with Image.FromStream.
    ''' </summary>
    Public Sub OpenPicture(fileName As String, picFrameInfo As String)
        If m_IsPlaying Then
            LocalStop()
        End If

        If UCase(fileName).EndsWith("RAW") Then
            Dim frameInfo() As String = Split(picFrameInfo, ";")
            Dim fs As FileStream = New FileStream(fileName, FileMode.Open)
            Dim br As BinaryReader = New BinaryReader(fs)
            ' The whole file is read and then copied to unmanaged memory, because the camera
            ' display calls take a pointer.
            Dim buf() As Byte = br.ReadBytes(fs.Length)
            Dim unmanagedBuf As IntPtr = Marshal.AllocHGlobal(buf.Length)

            Marshal.Copy(buf, 0, unmanagedBuf, buf.Length)
            fs.Close()

            If frameInfo(0) = "1" Then
                Dim outFrame As ClsMvCamCtrl.MV_FRAME_OUT = New ClsMvCamCtrl.MV_FRAME_OUT
                Dim displayInfo As ClsMvCamCtrl.MV_DISPLAY_FRAME_INFO_EX = New ClsMvCamCtrl.MV_DISPLAY_FRAME_INFO_EX

                outFrame.stFrameInfo = ClsMvCamCtrl.GenerateFrameInfo(picFrameInfo)
                displayInfo.nWidth = outFrame.stFrameInfo.nWidth
                displayInfo.nHeight = outFrame.stFrameInfo.nHeight
                displayInfo.enPixelType = outFrame.stFrameInfo.enPixelType
                displayInfo.pData = unmanagedBuf
                displayInfo.nDataLen = outFrame.stFrameInfo.nFrameLen
                ' Uses DevInfo's camera handle, so DevInfo must be set; the frame is painted on
                ' the window and is not stored in Image.
                ClsMvCamCtrl.MV_CC_DisplayOneFrameEx(DevInfo.ICam.ICamHandle, PicLocalPlayer.Handle, displayInfo)
            ElseIf frameInfo(0) = "3" Then
                Dim hBmp As IntPtr
                Dim cniFrameHead As ClsChinaVision.tSdkFrameHead

                cniFrameHead = ClsChinaVision.GenerateFrameInfo(picFrameInfo)
                ' The output buffer allows 4 bytes per pixel with 16-byte alignment, e.g. 640 x
                ' 480 takes 1,228,800 bytes; GetCNICamImage reads only 3 bytes per pixel from it.
                hBmp = ClsChinaVision.CameraAlignMalloc(cniFrameHead.iWidth * cniFrameHead.iHeight * 4, 16)
                ClsChinaVision.CameraImageProcess(DevInfo.ICam.CNICamHandle, unmanagedBuf, hBmp, cniFrameHead)
                PicLocalPlayer.Image = GetCNICamImage(hBmp, cniFrameHead)
                ' Freed after GetCNICamImage has copied the pixels into its own managed buffer.
                ClsChinaVision.CameraAlignFree(hBmp)
            End If

            Marshal.FreeHGlobal(unmanagedBuf)
        Else
            PicLocalPlayer.Image = Image.FromStream(IO.File.OpenRead(fileName))
        End If
    End Sub

    ''' <summary>
    ''' Wraps the RGB buffer in an in-memory 24-bit BMP: a 14-byte file header, a 40-byte info
    ''' header and the padded pixel rows, which Image.FromStream then decodes. Both headers pass in
    ''' turn through the same 54-byte unmanaged block and are copied out by their exact sizes.
    ''' </summary>
    Private Function GetCNICamImage(pRgbBuffer As IntPtr, ByRef tFrameHead As ClsChinaVision.tSdkFrameHead) As Image
        Dim bfh As ClsChinaVision.BITMAPFILEHEADER
        Dim bih As ClsChinaVision.BITMAPINFOHEADER
        Dim ms As MemoryStream = New MemoryStream

        ' 'M' * 256 + 'B' is 0x4D42; stored little-endian, it gives the bytes 'B','M' that open a
        ' BMP file.
        bfh.bfType = CUShort(AscW("M"c)) * 256 + CUShort(AscW("B"c))
        ' 54 is the 14-byte file header plus the 40-byte info header, so the pixels start right
        ' after them.
        bfh.bfOffBits = CUInt(54)
        ' For example, 640 x 480 at 3 bytes per pixel gives 54 + 921600 = 921654 bytes. BMP rows
        ' take a multiple of four bytes: a 1294-pixel row of 3,882 bytes takes 3,884.
        Dim stride As Integer = (tFrameHead.iWidth * 3 + 3) And Not 3
        bfh.bfSize = bfh.bfOffBits + stride * tFrameHead.iHeight
        bfh.bfReserved1 = 0
        bfh.bfReserved2 = 0

        bih.biBitCount = 24
        bih.biClrImportant = 0
        bih.biClrUsed = 0
        bih.biCompression = 0
        bih.biPlanes = 1
        bih.biSize = 40
        ' A positive height makes the BMP bottom-up, so the first source row appears as the bottom
        ' row.
        bih.biHeight = tFrameHead.iHeight
        bih.biWidth = tFrameHead.iWidth
        bih.biXPelsPerMeter = 0
        bih.biYPelsPerMeter = 0
        bih.biSizeImage = 0

        Dim bw As BinaryWriter = New BinaryWriter(ms)
        Dim buf(13) As Byte
        Dim pBuf As IntPtr = Marshal.AllocHGlobal(54)

        Marshal.StructureToPtr(bfh, pBuf, False)
        Marshal.Copy(pBuf, buf, 0, buf.Length)
        bw.Write(buf)
        ReDim buf(39)
        Marshal.StructureToPtr(bih, pBuf, False)
        Marshal.Copy(pBuf, buf, 0, buf.Length)
        bw.Write(buf)
        ReDim buf(stride * tFrameHead.iHeight - 1)
        For row As Integer = 0 To tFrameHead.iHeight - 1
            ' Each source row is packed at width*3 bytes and copied into its padded slot, and the
            ' padding bytes stay zero; with width 1294, row 1 moves from source offset 3,882 to
            ' buffer offset 3,884.
            Marshal.Copy(pRgbBuffer + row * tFrameHead.iWidth * 3, buf, row * stride, tFrameHead.iWidth * 3)
        Next
        bw.Write(buf)

        Marshal.FreeHGlobal(pBuf)
        ' Rewound so Image.FromStream starts reading at the header.
        ms.Position = 0
        Return Image.FromStream(ms)
    End Function

    ''' <summary>
    ''' Resets the playback state and the UI, and releases the port, leaving m_PlayerPort at -1.
    ''' OpenFile, OpenPicture, the end-of-file path in SetProgress and the stop button all come
    ''' through here.
    ''' </summary>
    Public Sub LocalStop()
        TmrLocalPlayer.Enabled = False
        TmrBack.Enabled = False
        m_IsPlaying = False
        m_IsFileEnded = False
        m_CurrentPlaySpeed = 1.0
        TbLocalPlayBack.Value = 0
        TbLocalPlayBack.Enabled = False
        PlLocalPlayerButton.Enabled = False
        lblPlayedTime.Text = ClsUtility.SecondsToDDHHMMSS(0)
        lblFileTime.Text = ClsUtility.SecondsToDDHHMMSS(0)
        PicLocalPlayer.Image = Nothing
        ' Playback is halted before the file is closed, and the port is returned last.
        ClsPlayCtrl.PlayM4_StopSound()
        ClsPlayCtrl.PlayM4_Stop(m_PlayerPort)
        ClsPlayCtrl.PlayM4_CloseFile(m_PlayerPort)
        ClsPlayCtrl.PlayM4_FreePort(m_PlayerPort)
        m_PlayerPort = -1
        PicPlay.Image = My.Resources.play
        SetPlaySpeedDisplay()
    End Sub

    ''' <summary>
    ''' Only sets a flag; SetProgress sees it on the next timer tick and calls LocalStop on the UI
    ''' thread, so no control is touched here.
    ''' </summary>
    Private Sub FileEndCallBack(nPort As Integer, pUser As IntPtr)
        Try
            m_IsFileEnded = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FileRefDoneCB(nPort As UInteger, nUser As UInteger)
        Try
            'notes here can not call PlayM4 related APIs
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Acts as a play/pause toggle. A playing port is paused; otherwise PlayM4_Play renders into
    ''' PicLocalPlayer's window and its result becomes m_IsPlaying. Either way the speed returns to
    ''' 1, and the progress timer runs only while playing.
    ''' </summary>
    Public Sub LocalPlay()
        If m_IsPlaying Then
            LocalPause()
        Else
            m_IsPlaying = ClsPlayCtrl.PlayM4_Play(m_PlayerPort, PicLocalPlayer.Handle)
            m_IsFileEnded = False
            PicPlay.Image = My.Resources.pause
        End If

        If m_CurrentPlaySpeed <> 1.0 Then
            ' Called with 1 whenever the shown factor is not 1, and the factor is then reset to
            ' match.
            ClsPlayCtrl.PlayM4_SetPlayMode(m_PlayerPort, 1)
            m_CurrentPlaySpeed = 1.0
            SetPlaySpeedDisplay()
        End If

        TmrLocalPlayer.Enabled = m_IsPlaying
    End Sub

    Private Sub LocalPause()
        TmrLocalPlayer.Enabled = False
        TmrBack.Enabled = False
        ' The pause call's result is kept: if pausing fails, m_IsPlaying stays True.
        m_IsPause = ClsPlayCtrl.PlayM4_Pause(m_PlayerPort, 1)
        m_IsPlaying = Not m_IsPause
        PicPlay.Image = My.Resources.play

        If m_CurrentPlaySpeed <> 1.0 Then
            ClsPlayCtrl.PlayM4_SetPlayMode(m_PlayerPort, 1)
            m_CurrentPlaySpeed = 1.0
            SetPlaySpeedDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Each success doubles the shown factor, 1 to 2 to 4; a failure leaves it unchanged and
    ''' returns False.
    ''' </summary>
    Public Function LocalFast() As Boolean
        If ClsPlayCtrl.PlayM4_Fast(m_PlayerPort) Then
            m_CurrentPlaySpeed *= 2.0
            SetPlaySpeedDisplay()

            Return True
        End If

        Return False
    End Function

    Public Function LocalSlow() As Boolean
        If ClsPlayCtrl.PlayM4_Slow(m_PlayerPort) Then
            ' Halving gives 0.5 and then 0.25, which SetPlaySpeedDisplay shows as X 1/2 and X 1/4.
            m_CurrentPlaySpeed /= 2.0
            SetPlaySpeedDisplay()

            Return True
        End If

        Return False
    End Function

    Private Sub TmrLocalPlayer_Tick(sender As Object, e As EventArgs) Handles TmrLocalPlayer.Tick
        SetProgress()
    End Sub

    Private Sub SetProgress()
        If m_IsFileEnded Then
            LocalStop()
            Return
        End If

        Dim frameNum As ULong = ClsPlayCtrl.PlayM4_GetCurrentFrameNum(m_PlayerPort)
        ' Integer division by 1000 gives whole seconds, e.g. 65,432 becomes 65.
        Dim playedTime As UInteger = CUInt(ClsPlayCtrl.PlayM4_GetPlayedTimeEx(m_PlayerPort) \ 1000)

        lblPlayedTime.Text = ClsUtility.SecondsToDDHHMMSS(playedTime)
        ' The frame number goes straight into the track bar, whose Maximum OpenFile set to the
        ' total frame count.
        TbLocalPlayBack.Value = frameNum
    End Sub

    Private Sub SetPlaySpeedDisplay()
        If m_CurrentPlaySpeed > 1 Then
            ' A factor of 4 shows as "X 4".
            LblCurrentPlaySpeed.Text = "X " & m_CurrentPlaySpeed
        ElseIf m_CurrentPlaySpeed < 1 Then
            ' Int truncates the reciprocal: 0.25 gives 1/0.25 = 4, shown as "X 1/4".
            LblCurrentPlaySpeed.Text = "X 1/" & Int(1 / m_CurrentPlaySpeed)
        Else
            LblCurrentPlaySpeed.Text = "X 1"
        End If
    End Sub

    Private Sub TbPlayBack_Scroll(sender As Object, e As EventArgs) Handles TbLocalPlayBack.Scroll
        ' The value over Maximum gives a fraction of the file from 0 to 1, e.g. frame 250 of 1000
        ' seeks to 0.25.
        ClsPlayCtrl.PlayM4_SetPlayPos(m_PlayerPort, TbLocalPlayBack.Value / TbLocalPlayBack.Maximum)
    End Sub

    ''' <summary>
    ''' Pauses during a drag so the timer does not move the thumb under the user; m_RestorePlay
    ''' records that playback should resume on MouseUp.
    ''' </summary>
    Private Sub TbLocalPlayBack_MouseDown(sender As Object, e As MouseEventArgs) Handles TbLocalPlayBack.MouseDown
        If m_IsPlaying Then
            m_RestorePlay = True
            LocalPause()
        End If
    End Sub

    Private Sub TbLocalPlayBack_MouseUp(sender As Object, e As MouseEventArgs) Handles TbLocalPlayBack.MouseUp
        If m_RestorePlay Then
            m_RestorePlay = False
            LocalPlay()
        End If
    End Sub

    Private Sub CtlLocalPlayer_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Centres the button panel, then places the open-file button 8 pixels to its left and the
        ' speed label 6 pixels to its right.
        PlLocalPlayerButton.Left = (Me.Width - PlLocalPlayerButton.Width) / 2
        PicOpenFile.Left = PlLocalPlayerButton.Left - PicOpenFile.Width - 8
        LblCurrentPlaySpeed.Left = PlLocalPlayerButton.Left + PlLocalPlayerButton.Width + 6
    End Sub

    Private Sub PicPlay_Click(sender As Object, e As EventArgs) Handles PicPlay.Click
        LocalPlay()
    End Sub

    Private Sub PicStop_Click(sender As Object, e As EventArgs) Handles PicStop.Click
        LocalStop()
    End Sub

    Private Sub PicFast_Click(sender As Object, e As EventArgs) Handles PicFast.Click
        LocalFast()
    End Sub

    Private Sub PicSlow_Click(sender As Object, e As EventArgs) Handles PicSlow.Click
        LocalSlow()
    End Sub

    Private Sub PicSonic_Click(sender As Object, e As EventArgs) Handles PicSonic.Click
        ' The result of PlayM4_StopSound picks the branch. On success, sound is played for this
        ' port and the sound icon is shown; otherwise shared sound is stopped and the mute icon is
        ' shown.
        If ClsPlayCtrl.PlayM4_StopSound() Then
            ClsPlayCtrl.PlayM4_PlaySound(m_PlayerPort)
            PicSonic.Image = My.Resources.sonic
            PicSonic.ToolTip = "静音 关"
        Else
            ClsPlayCtrl.PlayM4_StopSoundShare(m_PlayerPort)
            PicSonic.Image = My.Resources.mute
            PicSonic.ToolTip = "静音 开"
        End If
    End Sub

    Private Sub picPlayBack_MouseDown(sender As Object, e As MouseEventArgs) Handles PicLocalPlayer.MouseDown, PlVLCPlayer.MouseDown
        ' A left double-click on either the picture box or PlVLCPlayer toggles the full-screen
        ' state.
        If e.Button = MouseButtons.Left AndAlso e.Clicks = 2 Then
            SetFullScreen(Not m_IsFullScreen)
        End If
    End Sub

    Public Sub SetFullScreen(isFullScreen As Boolean)
        m_IsFullScreen = isFullScreen
        RaiseEvent SetFullScreenEvent(m_IsFullScreen)
    End Sub

    Private Sub PicForward_Click(sender As Object, e As EventArgs) Handles PicForward.Click
        If m_IsPlaying Then
            LocalPause()
        End If

        ' Playback is paused first. The frame is then stepped, and SetProgress updates the bar and
        ' label at once, because the progress timer is off while paused.
        Dim frameNum As UInteger = ClsPlayCtrl.PlayM4_GetCurrentFrameNum(m_PlayerPort)

        ClsPlayCtrl.PlayM4_SetCurrentFrameNum(m_PlayerPort, frameNum + 1)
        SetProgress()
    End Sub

    Private Sub PicRewind_Click(sender As Object, e As EventArgs) Handles PicRewind.Click
        If m_IsPlaying Then
            LocalPause()
        End If

        Dim frameNum As UInteger = ClsPlayCtrl.PlayM4_GetCurrentFrameNum(m_PlayerPort)

        ' The guard keeps the unsigned frame number from stepping below 0 on the first frame.
        If frameNum > 0 Then ClsPlayCtrl.PlayM4_SetCurrentFrameNum(m_PlayerPort, frameNum - 1)
        SetProgress()
    End Sub

    Private Sub PicBack_Click(sender As Object, e As EventArgs) Handles PicBack.Click
        If m_IsPlaying Then
            LocalPause()
        End If

        ' Reverse play is tracked by TmrBack, a timer separate from the forward one; LocalPause
        ' and LocalStop both turn it off.
        ClsPlayCtrl.PlayM4_ReversePlay(m_PlayerPort)
        TmrBack.Enabled = True
    End Sub

    Private Sub TmrBack_Tick(sender As Object, e As EventArgs) Handles TmrBack.Tick
        SetProgress()
    End Sub

    ''' <summary>
    ''' Reads texts from the CtlVLCPlayer section of the language tree, and stores the open-file
    ''' unit in PicOpenFile.Tag for the file dialog's title and filter.
    ''' </summary>
    Public Sub SetLang()
        Dim lui As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlVLCPlayer")

        PicPlay.ToolTip = lui.GetUnit("PicPlay").GetText
        PicStop.ToolTip = lui.GetUnit("PicStop").GetText
        PicFast.ToolTip = lui.GetUnit("PicFast").GetText
        PicSlow.ToolTip = lui.GetUnit("PicSlow").GetText
        PicForward.ToolTip = lui.GetUnit("PicForward").GetText
        PicRewind.ToolTip = lui.GetUnit("PicRewind").GetText
        PicBack.ToolTip = lui.GetUnit("PicBack").GetText
        PicOpenFile.ToolTip = lui.GetUnit("PicOpenFile").GetText
        PicOpenFile.Tag = lui.GetUnit("PicOpenFile")
        PicSonic.ToolTip = lui.GetUnit("PicSonic").GetText
    End Sub
End Class

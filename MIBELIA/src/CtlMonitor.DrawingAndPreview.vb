' Runs one monitor tile. It draws overlays (a recording dot, a countdown and a saving message)
' onto the video picture box, shows the hover button panels, and tells single clicks from double
' clicks using a timer. It also runs background workers that capture JPEGs into a temp folder and
' rescan that folder, applies language texts, plays delayed preview and sends PTZ preset commands.
' A delayed preview follows a fixed order: DelayPreview stores the device state, connects, and
' starts TmrDelayPreview and TmrMonitor. When TmrDelayPreview fires, it starts m_BWDelayPreview,
' which drains m_DelayPreviewQueue into the player port while m_IsDelayPreviewing stays set.
Option Compare Text

Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports GSLang
Imports NorneTia.ModUtility

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

#Region "璽瞿(傑賦壽罾)紗濤桶"

    '璽瞿覃樓紗濤桶
    Public Sub EnabledCorridorMode()
        ' Reads the corridor-mode configuration (command 3354, channel 1) into a CoTaskMem block
        ' sized by Marshal.SizeOf, then writes it back (command 3355) with byEnableCorridorMode
        ' set to 1.
        Dim vNetDvrCorridorMode As New ClsHCNet.NET_DVR_CORRIDOR_MODE
        Dim vDwReturn As Integer = 0
        '恁寁趼睫狟陔崝賦壽資桶

        Dim vPoint As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(vNetDvrCorridorMode))
        Marshal.StructureToPtr(vNetDvrCorridorMode, vPoint, False)
        '鳳龰隙秶陔崝賦壽資桶
        Dim vBResult As Boolean = ClsHCNet.NET_DVR_GetDVRConfig(m_DevInfo.LoginID, 3354, 1, vPoint, system.runtime.interopservices.marshal.sizeof(vNetDvrCorridorMode), vDwReturn)
        ' The flag is set on the managed structure, which is then copied into a second native
        ' block for the set call.
        vNetDvrCorridorMode.byEnableCorridorMode = 1

        Dim vPoint2 As IntPtr = Marshal.AllocCoTaskMem(Marshal.SizeOf(vNetDvrCorridorMode))
        Marshal.StructureToPtr(vNetDvrCorridorMode, vPoint2, False)
        '扴崝賦壽資桶
        vBResult = ClsHCNet.NET_DVR_SetDVRConfig(m_DevInfo.LoginID, 3355, 1, vPoint2, system.runtime.interopservices.marshal.sizeof(vNetDvrCorridorMode))
        ' Both native blocks are released only after the last SDK call that reads them has
        ' returned.
        Marshal.FreeCoTaskMem(vPoint)
        Marshal.FreeCoTaskMem(vPoint2)
    End Sub

#End Region

#Region "霜嶽"
    Private Sub InitPicNFlag()
        ' Resets the capture counters shown on the info panels to zero before the panels are
        ' shown.
        LblICamCapturedVal.Text = "0"
        LblICamCapDurVal.Text = "0"
        LblICamCacheUsageVal.Text = "0%"
        LblICamProcessedVal.Text = "0"
        LblICamDiscardedVal.Text = "0"
        LblICamSavedVal.Text = "0"

        '蔚厩窒郪俇傖岈窒郪
        PlICamInfo.BackColor = Color.Transparent
        ' Reparenting onto PicMonitor makes Color.Transparent show the video box behind the panel,
        ' since WinForms transparency paints the parent's background. PlICamInfoExtend is parented
        ' to the control itself instead.
        PlICamInfo.Parent = PicMonitor
        PlICamInfo.BringToFront()

        PlICamInfoExtend.BackColor = Color.Transparent
        PlICamInfoExtend.Parent = Me
        PlICamInfoExtend.BringToFront()
    End Sub
#End Region

#Region "陬\羲け祫煦"
    Private Sub InitRecFlag()
        ' Builds a 15×15 red circle. PicRecFlag shows it, and m_ImgRecFlag keeps it so DrawRecFlag
        ' can paint the same image.
        m_ImgRecFlag = New Bitmap(15, 15)
        Dim vGRecFlag As Graphics = Graphics.FromImage(m_ImgRecFlag)
        vGRecFlag.Clear(Color.Transparent)
        vGRecFlag.FillEllipse(Brushes.Red, 0, 0, 15, 15)

        PicRecFlag.Image = m_ImgRecFlag
        vGRecFlag.Clear(Color.Transparent)
        vGRecFlag.FillEllipse(Brushes.Red, 0, 0, 15, 15)

        ' Same transparency-by-parent arrangement as the info panel, so the dot floats over the
        ' video.
        PlRecFlag.BackColor = Color.Transparent
        PlRecFlag.Parent = PicMonitor
        PlRecFlag.BringToFront()
        ' Forces PicMonitor to repaint now that the overlay sits on top.
        PicMonitor.Refresh()
    End Sub

    ''' <summary>
    ''' Renders the text into a transparent bitmap the size of PicMonitor, then paints that bitmap
    ''' straight onto PicMonitor's surface.
    ''' </summary>
    Private Sub DrawTextOnMonitor(text As String, font As Font, foreColor As Color, x As Integer, y As Integer)
        '遠桶還溫邵恁掛逋
        Dim vImgText As Bitmap = New Bitmap(PicMonitor.Width, PicMonitor.Height)
        ' Both coordinates are halved. The same point is used as the text position inside the
        ' buffer and as the buffer's draw offset, so the two halves add back up. For example,
        ' x=101 gives 50 inside plus 50 offset, so the text lands at 100.
        Dim vNextPoint As Point = New Point(x \ 2, y \ 2)
        Using vGDBuffer As Graphics = Graphics.FromImage(vImgText)
            vGDBuffer.Clear(Color.Transparent)
            vGDBuffer.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Dim vSolidBrush As SolidBrush = New SolidBrush(foreColor)
            vGDBuffer.DrawString(text, font, vSolidBrush, vNextPoint)
        End Using

        '遠桶還彆赶蛌遠掛逋
        Dim vGDMonitor As Graphics = PicMonitor.CreateGraphics()
        vGDMonitor.Clear(Color.Transparent)
        vGDMonitor.DrawImage(vImgText, vNextPoint.X, vNextPoint.Y, vImgText.Width, vImgText.Height)
        vImgText.Dispose()
        vGDMonitor.Dispose()
    End Sub

    ''' <summary>
    ''' Paints the red dot and a "REC" label at the tile's top right. It uses the given device
    ''' context when one is passed, and PicMonitor's own graphics otherwise.
    ''' </summary>
    Private Sub DrawRecFlag(Optional hDc As IntPtr = Nothing)
        Dim vGDMonitor As Graphics
        ' An omitted handle is IntPtr.Zero, which selects the PicMonitor fallback.
        If hDc = Nothing Then
            vGDMonitor = PicMonitor.CreateGraphics()
        Else
            vGDMonitor = Graphics.FromHdc(hDc)
        End If

        ' 郪腔雄笢梀潛衄
        vGDMonitor.DrawImage(m_ImgRecFlag, Me.Width - 53, 3, m_ImgRecFlag.Width, m_ImgRecFlag.Height)

        ' 雄梀潛衄扷誹釬腔"REC"傖髡
        vGDMonitor.DrawString("REC", New Font("Arial", 9, FontStyle.Bold), New SolidBrush(Color.White), New Point(Me.Width - 33, 3))
    End Sub

    ''' <summary>
    ''' 雄整俴腔掛逋
    ''' </summary>
    Private Sub DrawCountBackwards(Optional clear As Boolean = False)
        ' Exceptions are swallowed, so a failed overlay never interrupts the TmrMonitor tick that
        ' calls this.
        Try
            '陔崝婓諳醱夔腔義儂掛逋賦旰
            Dim imgCountBackwards As Bitmap = New Bitmap(200, 100)
            Dim gdCountBackwards As Graphics = Graphics.FromImage(imgCountBackwards)
            If clear Then
                gdCountBackwards.Clear(Color.Transparent)
            Else
                Dim txtFont As Font = New Font("Arial", 26)
                Dim text As String = CStr(m_CountBackwards)
                ' The scratch bitmap exists only to supply a Graphics object for MeasureString;
                ' the visible drawing goes through DrawTextOnMonitor.
                Dim txtSize As SizeF = gdCountBackwards.MeasureString(text, txtFont)
                ' Centres the number on the tile. On a 400×300 tile with 40×40 text, x=180 and
                ' y=130, which DrawTextOnMonitor turns into 90+90 and 65+65.
                DrawTextOnMonitor(text, txtFont, Color.White, CInt((Me.Width - txtSize.Width) / 2), CInt((Me.Height - txtSize.Height) / 2))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 腳慣撩儲最恅璃
    ''' </summary>
    Private Sub DrawSavingImages()
        ' Centres m_StrSavingImages (set by SetLang from message "012") in Arial 12, using the
        ' same measure-then-draw steps as the countdown.
        Try
            '陔崝坻炵苀趼睫腔趼睫徒
            Dim img As Bitmap = New Bitmap(Me.Width, Me.Height)
            Dim gd As Graphics = Graphics.FromImage(img)

            '陔崝坻炵苀腔趼睫
            Dim font As Font = New Font("Arial", 12)
            Dim text As String = m_StrSavingImages
            Dim txtSize As SizeF = gd.MeasureString(text, font)
            gd.Clear(Color.Transparent)
            DrawTextOnMonitor(text, font, Color.White, CInt((Me.Width - txtSize.Width) / 2), CInt((Me.Height - txtSize.Height) / 2))
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "陔崝蘇"
    ''' <summary>
    ''' Shows or hides the four edge labels that frame the tile as the selected one.
    ''' </summary>
    Public Sub SetSelectedFlag(selected As Boolean)
        LblLeft.Visible = selected
        LblRight.Visible = selected
        LblTop.Visible = selected
        LblBottom.Visible = selected
    End Sub
#End Region

#Region "忖鑒"

    Private Sub TmrMonitor_Tick(sender As Object, e As System.EventArgs) Handles TmrMonitor.Tick
        ' Counts down once per tick from the value DelayPreview set. With a delay of 3,
        ' DelayPreview draws 3 first, the next ticks draw 2, 1 and 0, and the fourth tick takes
        ' the clear branch.
        If m_IsDelayPreviewing Then
            m_CountBackwards -= 1
            If m_CountBackwards >= 0 Then
                DrawCountBackwards()
            Else
                DrawCountBackwards(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps a hovered label to its hover image, whose key is the Tag plus "1"; MouseLeave restores
    ''' the plain Tag key.
    ''' </summary>
    Private Sub PicMonitor_MouseEnter(sender As Object, e As System.EventArgs)
        If sender.GetType() Is GetType(Label) Then
            Dim sdrLabel As Label = TryCast(sender, Label)
            If Not sdrLabel.Tag Is Nothing Then
                sdrLabel.ImageKey = sdrLabel.Tag & "1"
            End If
        End If
        ' Setting this flag stops a pending TmrIsShowButton tick from hiding the panel when the
        ' pointer only moved between child controls.
        m_IsShowButton = True
        If PlButton.Visible Then
            Dim vIsWillPicN As Boolean
            ' vIsWillPicN can only become True when neither popup is showing, no PicN/PicH save is
            ' running and the device is ICAM or CNICAM. In every other case it keeps its default
            ' False.
            If (PlPicN.Visible = False) AndAlso (PlPicH.Visible = False) AndAlso (m_IsPicNSaving = False AndAlso m_IsPicHSaving = False) Then
                If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                    vIsWillPicN = (sender Is PlRecord) OrElse (sender Is LblRecord) OrElse (sender Is PlPicN) OrElse (sender Is LblPicN) OrElse (sender Is PlPicH) OrElse sender Is LblPicH
                Else
                    vIsWillPicN = False
                End If
            End If

            ' The popups stack upward: PlPicN sits directly above PlButton, 2 pixels in from its
            ' right edge, and PlPicH sits above PlPicN with the same left edge.
            If vIsWillPicN Then
                If (m_IsRecording = False) AndAlso (m_IsPicNSaving = False) AndAlso (m_IsPicHSaving = False) Then
                    PlPicN.Visible = True
                    PlPicN.Top = PlButton.Top - PlPicN.Height
                    PlPicN.Left = PlButton.Left + PlButton.Width - PlPicN.Width - 2
                    PlPicH.Visible = True
                    PlPicH.Top = PlPicN.Top - PlPicH.Height
                    PlPicH.Left = PlPicN.Left
                End If
            Else
                ' When the popups are already open, hovering any of the record, PicN or PicH
                ' controls keeps them open; hovering any other control closes both.
                If (PlPicN.Visible = True) OrElse (PlPicH.Visible = True) Then
                    If (sender Is PlRecord = False) AndAlso (sender Is LblRecord = False) _
                        AndAlso (sender Is PlPicN = False) AndAlso (sender Is LblPicN = False) _
                        AndAlso (sender Is PlPicH = False) AndAlso (sender Is LblPicH = False) Then
                        PlPicN.Visible = False
                        PlPicH.Visible = False
                    End If
                End If
            End If
        Else
            ' The button panel appears only when a device is assigned, a play handle is open and
            ' none of the OSD, save-as or PicH-config panels is showing. Otherwise every hover UI
            ' is reset to hidden.
            If (Not IsNothing(m_DevInfo)) AndAlso (m_PlayHandle >= 0) AndAlso (PlOSDInfoButton.Visible = False) AndAlso (PlRecSaveAsUI.Visible = False) AndAlso (PlPicHConfigUI.Visible = False) Then
                PlButton.Visible = True
                ChkMonitor.Visible = True
            Else
                m_IsShowButton = False
                PlButton.Visible = False
                ChkMonitor.Visible = False
                PlPicN.Visible = False
                PlPicH.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the label's normal image and arms TmrIsShowButton. Hiding is deferred to that tick
    ''' so that a MouseEnter on a neighbouring control can set the flag again first.
    ''' </summary>
    Private Sub PicMonitor_MouseLeave(sender As Object, e As System.EventArgs)
        If sender.GetType() Is GetType(Label) Then
            Dim sdrLabel As Label = TryCast(sender, Label)
            If Not sdrLabel.Tag Is Nothing Then
                sdrLabel.ImageKey = sdrLabel.Tag
            End If
        End If
        m_IsShowButton = False
        TmrIsShowButton.Enabled = True
    End Sub

    Private Sub TsmiRotate_Click(sender As System.Object, e As System.EventArgs) Handles TsmiRotate.Click
        SetRotate()
    End Sub

    Private Sub PicMonitor_Click(sender As Object, e As System.EventArgs) Handles PicMonitor.Click
        ' A click while TmrPicDbl is already running counts as the second click of a double click.
        If TmrPicDbl.Enabled = True Then
            TmrPicDbl.Tag = 2
        Else
            TmrPicDbl.Tag = 1
            TmrPicDbl.Enabled = True
        End If
    End Sub

    Private Sub PicMonitor_DoubleClick(sender As Object, e As System.EventArgs) Handles PicMonitor.DoubleClick
        TmrPicDbl.Tag = 2
    End Sub

    ''' <summary>
    ''' Only one event reaches subscribers per gesture: OnDoubleClick when Tag is 2, otherwise
    ''' OnClick. Tag is cleared for the next gesture.
    ''' </summary>
    Private Sub TmrPicDbl_Tick(sender As Object, e As System.EventArgs) Handles TmrPicDbl.Tick
        TmrPicDbl.Enabled = False
        If CInt(TmrPicDbl.Tag) = 2 Then
            OnDoubleClick(e)
        Else
            OnClick(e)
        End If
        TmrPicDbl.Tag = Nothing
    End Sub

#End Region

#Region "秶鳳煦"
    ''' <summary>
    ''' Adds every file path in the tmp folder under PictureFolder to m_RealPlayQueue, skipping
    ''' paths already queued. The queue is created on first use.
    ''' </summary>
    Private Sub m_RealPlayBW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_RealPlayBW.DoWork
        Dim tmpFolder As String = G_Config.PictureFolder & "\tmp"
        If m_RealPlayQueue Is Nothing Then
            m_RealPlayQueue = New Queue(Of String)
        End If
        If ExistsDirectory(tmpFolder) Then
            For Each fileName As String In Directory.GetFiles(tmpFolder)
                If Not m_RealPlayQueue.Contains(fileName) Then
                    m_RealPlayQueue.Enqueue(fileName)
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Restarts the scan as soon as it completes, so the folder is rescanned continuously until
    ''' cancellation is requested.
    ''' </summary>
    Private Sub m_RealPlayBW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_RealPlayBW.RunWorkerCompleted
        If Not m_RealPlayBW.CancellationPending AndAlso Not m_RealPlayBW.IsBusy Then
            m_RealPlayBW.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Captures JPEGs until cancelled. Each file is named deviceIP_port_channel_timestamp.jpg, with
    ''' a millisecond timestamp such as 20240101120000123 keeping names apart.
    ''' </summary>
    Private Sub m_RealCapture_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_RealCapture.DoWork
        Do While True
            Dim tmpFolder As String = G_Config.PictureFolder & "\tmp"
            Dim fileName As String = String.Format("{0}\{1}_{2}_{3}_{4}.{5}", tmpFolder, m_DevInfo.DeviceIP, m_DevInfo.DevicePort, m_DevInfo.Channel, Format(Now, "yyyyMMddHHmmssfff"), "jpg")

            ' Cancellation is checked once per pass, before each capture, so one capture in
            ' progress always completes.
            If m_RealCapture.CancellationPending Then
                Return
            End If
            ' Recreates the tmp folder on every pass in case it was removed while capturing.
            If Not ExistsDirectory(tmpFolder) Then
                CreateDirectory(tmpFolder)
            End If
            Dim st As New System.Diagnostics.Stopwatch
            st.Start()

            Dim vJpegPara As New ClsHCNet.NET_DVR_JPEGPARA
            vJpegPara.wPicQuality = 2
            vJpegPara.wPicSize = 255
            If ClsHCNet.NET_DVR_CaptureJPEGPicture(m_DevInfo.LoginID, Device.Channel, vJpegPara, fileName) Then
            End If
            st.Stop()
            ' The 33 ms pause plus the capture time limits the loop to at most about 30 captures
            ' per second.
            Thread.Sleep(33)
        Loop

    End Sub

    Private Sub TmrIsShowButton_Tick(sender As Object, e As System.EventArgs) Handles TmrIsShowButton.Tick
        ' Hides the hover UI only if no MouseEnter has set the flag again since the leave.
        ' ChkMonitor stays visible when it is checked.
        If Not m_IsShowButton Then
            TmrIsShowButton.Enabled = False
            PlButton.Visible = False
            ChkMonitor.Visible = ChkMonitor.Checked
            PlPicN.Visible = False
            PlPicH.Visible = False
        End If
    End Sub
#End Region

#Region "芞碟些苀隙秶"
    ''' <summary>
    ''' Fills control texts from the "controls/CtlMonitor" language unit. Menu items are looked up
    ''' by their Name, and sub-items are looked up under their parent item's unit.
    ''' </summary>
    Public Sub SetLang()
        Dim luCtlMonitor As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlMonitor")
        Dim luCmsMonitor As ClsLangUnit = luCtlMonitor.GetUnit("CmsMonitor")
        For Each tsItem As ToolStripItem In CmsMonitor.Items
            ' Only ToolStripMenuItem entries at the top level are translated; separators and other
            ' item types are skipped.
            If tsItem.GetType() Is GetType(ToolStripMenuItem) Then
                Dim tsmItem As ToolStripMenuItem = TryCast(tsItem, ToolStripMenuItem)
                tsmItem.Text = luCmsMonitor.GetUnit(tsmItem.Name).GetText
                For Each subTsItem As ToolStripItem In tsmItem.DropDownItems
                    Dim subTsmItem As ToolStripMenuItem = TryCast(subTsItem, ToolStripMenuItem)
                    subTsmItem.Text = luCmsMonitor.GetUnit(tsmItem.Name).GetUnit(subTsmItem.Name).GetText
                Next
            End If
        Next
        m_StrWindow = luCmsMonitor.GetUnit("TsmiCurrentIndex").GetText
        ' Shows the window number 1-based, so MonitorIndex 0 displays as ":1".
        TsmiCurrentIndex.Text = m_StrWindow & ":" & (MonitorIndex + 1)
        m_StrSavingImages = luCtlMonitor.GetUnit("msgs").GetUnit("012").GetText

        LblICamCaptured.Text = luCtlMonitor.GetUnit("PlICamInfo").GetUnit("LblICamCaptured").GetText

        LblICamCapDur.Text = luCtlMonitor.GetUnit("PlICamInfoExtend").GetUnit("LblICamCapDur").GetText
        LblICamCacheUsage.Text = luCtlMonitor.GetUnit("PlICamInfoExtend").GetUnit("LblICamCacheUsage").GetText
        LblICamProcessed.Text = luCtlMonitor.GetUnit("PlICamInfoExtend").GetUnit("LblICamProcessed").GetText
        LblICamDiscarded.Text = luCtlMonitor.GetUnit("PlICamInfoExtend").GetUnit("LblICamDiscarded").GetText
        LblICamSaved.Text = luCtlMonitor.GetUnit("PlICamInfoExtend").GetUnit("LblICamSaved").GetText
        BtnICamInfoConfirm.Text = luCtlMonitor.GetUnit("BtnICamInfoConfirm").GetText

        BtnRecSaveAsOK.Text = luCtlMonitor.GetUnit("BtnRecSaveAsOK").GetText
        BtnRecSaveAsCancel.Text = luCtlMonitor.GetUnit("BtnRecSaveAsCancel").GetText
        CTxtRecSaveAs.CaptionL = luCtlMonitor.GetUnit("CTxtRecSaveAs").GetText
        ' These templates hold a "#x#" placeholder that DelayPreview replaces with the delay or
        ' buffer count.
        m_RealTimeText = luCtlMonitor.GetUnit("RealTimeText").GetText
        m_DelayText = luCtlMonitor.GetUnit("DelayText").GetText
        m_BufferText = luCtlMonitor.GetUnit("BufferText").GetText

        CSTxtPicHFrameRate.CaptionL = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHFrameRate").GetUnit("CaptionL").GetText
        CSTxtPicHFrameRate.CaptionR = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHFrameRate").GetUnit("CaptionR").GetText
        CSTxtPicHCache.CaptionL = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHCache").GetUnit("CaptionL").GetText
        CSTxtPicHCache.CaptionR = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHCache").GetUnit("CaptionR").GetText
        CSTxtPicHDuration.CaptionL = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHDuration").GetUnit("CaptionL").GetText
        CSTxtPicHDuration.CaptionR = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHDuration").GetUnit("CaptionR").GetText
        CSTxtPicHThread.CaptionL = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHThread").GetUnit("CaptionL").GetText
        CSTxtPicHThread.CaptionR = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("CSTxtPicHThread").GetUnit("CaptionR").GetText
        BtnPicHOK.Text = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("BtnPicHOK").GetText
        BtnPicHCancel.Text = luCtlMonitor.GetUnit("PlPicHConfigUI").GetUnit("BtnPicHCancel").GetText

        ' The tooltips copy the menu texts set above, so this block has to run after the menu
        ' loop.
        TtMonitor.SetToolTip(LblRecord, TsmiRecord.Text)
        TtMonitor.SetToolTip(LblPicN, TsmiPicN.Text)
        TtMonitor.SetToolTip(LblPicH, TsmiPicH.Text)
        TtMonitor.SetToolTip(LblPicture, TsmiPicture.Text)
        TtMonitor.SetToolTip(LblOSDInfo, TsmiOSDInfo.Text)
        TtMonitor.SetToolTip(LblRecordSaveAs, TsmiRecordSaveAs.Text)

    End Sub

#End Region

#Region "乙坰冤壺"
    Public Function DelayPreview(devInfo As ClsDBDevices.DBDeviceInfo, streamType As Integer, delayTime As Integer) As Boolean
        ' Stops any stream still open on this tile before the new one is connected.
        If (m_PlayHandle <> -1) Then
            StopRealPlay()
        End If
        ' A delay of 0 selects the real-time label with DisplayBufNum substituted for "#x#". Any
        ' other value substitutes the seconds, so a delay of 5 puts "5" where "#x#" was.
        If (delayTime = 0) Then
            LblDelayText.Text = m_RealTimeText & " [" & G_LangWK.GetUnit("controls").GetUnit("CtlMonitor").GetUnit("streamType").GetUnit(streamType).GetText() & "] " & Replace(m_BufferText, "#x#", devInfo.DisplayBufNum)
        Else
            LblDelayText.Text = Replace(m_DelayText, "#x#", CStr(delayTime)) & " [" & G_LangWK.GetUnit("controls").GetUnit("CtlMonitor").GetUnit("streamType").GetUnit(streamType).GetText() & "]"
        End If
        m_DevInfo = devInfo
        m_StreamType = streamType
        m_DelayTime = delayTime
        m_Channel = 1
        ' The flag is set before connecting and cleared again if ConnectRealPlayMain leaves
        ' m_PlayHandle negative, in which case the function returns False.
        m_IsDelayPreviewing = True

        ConnectRealPlayMain(m_IsMain)
        If (m_PlayHandle >= 0) Then
            m_IsDelayPreviewing = True
            LblDelayText.Visible = m_IsDelayPreviewing
            m_CountBackwards = delayTime
            If delayTime > 0 Then
                DrawCountBackwards()
                ' The timer interval is in milliseconds, so a 5-second delay becomes 5000. A zero
                ' delay uses 1 instead, because a Forms Timer rejects intervals below 1.
                TmrDelayPreview.Interval = delayTime * 1000
            Else
                TmrDelayPreview.Interval = 1
            End If
            TmrDelayPreview.Start()
            TmrMonitor.Start()
            Return True
        Else
            m_IsDelayPreviewing = False
            Return False
        End If
    End Function

    Private Sub LblCountBackwards_DoubleClick(sender As Object, e As System.EventArgs)
        OnDoubleClick(e)
    End Sub

    ''' <summary>
    ''' Fires once: it stops itself and the countdown timer, then starts the queue-draining worker.
    ''' It raises MonitorConnected for a zero delay and MonitorDelayed otherwise.
    ''' </summary>
    Private Sub TmrDelayPreview_Tick(sender As System.Object, e As System.EventArgs) Handles TmrDelayPreview.Tick
        TmrMonitor.Stop()
        TmrDelayPreview.Stop()
        ' Assigning a new worker to the WithEvents field attaches the Handles-bound DoWork and
        ' RunWorkerCompleted handlers before RunWorkerAsync.
        m_BWDelayPreview = New BackgroundWorker()
        m_BWDelayPreview.WorkerReportsProgress = True
        m_BWDelayPreview.WorkerSupportsCancellation = True
        m_BWDelayPreview.RunWorkerAsync()
        If m_DelayTime = 0 Then
            RaiseEvent MonitorConnected(MonitorIndex, m_DevInfo)
        Else
            RaiseEvent MonitorDelayed(MonitorIndex, m_DevInfo)
        End If

    End Sub

    Private Sub m_BWDelayPreview_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_BWDelayPreview.DoWork
        Dim isPlaying As Boolean = False
        ' Keeping the queue reference from the start lets the loop notice when a later view
        ' replaces m_DelayPreviewQueue.
        Dim queue As ConcurrentQueue(Of RealDataCallBackStructure) = m_DelayPreviewQueue

        ' The loop runs until m_IsDelayPreviewing is cleared, or until the view stops and a new
        ' queue replaces this view's one (the tile may already show the next view). Buffers still
        ' in the queue at that point are not freed by this loop.
        Do While m_IsDelayPreviewing AndAlso queue Is m_DelayPreviewQueue

            Try
                If Not m_IsDelayPreviewing Then
                    Return
                End If
                ' When the queue is empty, the worker sleeps 1 ms and polls again.
                If queue.Count > 0 Then
                    Dim realData As New RealDataCallBackStructure
                    If queue.TryDequeue(realData) Then
                        ' The player port is opened once, with the first dequeued packet passed as
                        ' the stream header. Any failure in this setup frees that packet and ends
                        ' the worker; packets still queued are freed by StopRealPlay.
                        If isPlaying = False Then
                            Dim vSw As New Stopwatch()
                            vSw.Start()
                            Dim vCount0 As Long = vSw.ElapsedMilliseconds
                            vSw.Restart()
                            Dim vErr As UInteger = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
                            ' The stream mode is set and the stream opened with the first dequeued
                            ' packet's buffer and size, then the display buffer is set to 50. Each
                            ' call must return non-zero to continue.
                            If ClsPlayCtrl.PlayM4_SetStreamOpenMode(m_PlayerPort, 0) = 0 Then
                                Marshal.FreeHGlobal(realData.pBuffer)
                                Return
                            End If
                            Dim vCount1 As Long = vSw.ElapsedMilliseconds
                            vSw.Restart()
                            vErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
                            If ClsPlayCtrl.PlayM4_OpenStream(m_PlayerPort, realData.pBuffer, realData.dwBufSize, 102400000) = 0 Then
                                Marshal.FreeHGlobal(realData.pBuffer)
                                Return
                            End If
                            Dim vCount2 As Long = vSw.ElapsedMilliseconds
                            vSw.Restart()
                            If ClsPlayCtrl.PlayM4_SetDisplayBuf(m_PlayerPort, 50) = 0 Then
                                Marshal.FreeHGlobal(realData.pBuffer)
                                Return
                            End If
                            Dim vCount3 As Long = vSw.ElapsedMilliseconds
                            vSw.Restart()
                            vErr = ClsPlayCtrl.PlayM4_GetLastError(m_PlayerPort)
                            ' Me.Invoke runs PlayM4 on the control's UI thread and blocks this
                            ' worker until it returns.
                            Me.Invoke(New PlayM4Dlegate(AddressOf PlayM4))

                            Dim vCount4 As Long = vSw.ElapsedMilliseconds
                            vSw.Stop()
                            isPlaying = True

                        Else

                        End If

                        ' Only type-2 packets are fed to the player. Every other type is dropped
                        ' here and only freed below.
                        Select Case realData.dwDataType
                            Case 1
                            Case 2
                                If m_PlayerPort = -1 Then

                                Else
                                    Try
                                        ' Waits until the packet's timestamp is Interval
                                        ' milliseconds old. With Interval 5000 and a packet
                                        ' stamped 4200 ms ago, it waits about 800 ms; with a zero
                                        ' delay the interval is 1, so packets pass almost at once.
                                        Do While (Now - realData.dt).TotalMilliseconds < TmrDelayPreview.Interval
                                            Thread.Sleep(1)
                                        Loop
                                        If isPlaying Then
                                            ClsPlayCtrl.PlayM4_InputData(m_PlayerPort, realData.pBuffer, realData.dwBufSize)
                                        End If

                                    Catch ex As Exception

                                    End Try
                                End If
                            Case 3
                                Dim d As Integer = 3
                            Case 112
                                Dim c As Integer = 112
                        End Select
                        ' Every dequeued buffer is freed here, including the header packet used to
                        ' open the stream, once the player has consumed it.
                        Marshal.FreeHGlobal(realData.pBuffer)
                    Else
                        Dim a As Integer = 1
                    End If
                Else
                    Thread.Sleep(1)
                End If
            Catch ex As Exception
                Dim a As Integer = 1
                Console.WriteLine(a)
            End Try
        Loop
        ' Marks the run as cancelled when the loop ended because the preview was switched off, so
        ' RunWorkerCompleted sees e.Cancelled set.
        If Not m_IsDelayPreviewing Then
            e.Cancel = True
        End If
    End Sub

    Private Sub m_BWDelayPreview_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_BWDelayPreview.RunWorkerCompleted
    End Sub

#End Region

#Region "PTZ"
    Public Sub PTZPreset(presetvalue As Integer, presetAction As CtlPTZ.PresetActionEnum)
        ' Choose is 1-based, so enum values 0, 1 and 2 map to SET_PRESET, CLE_PRESET and
        ' GOTO_PRESET. The outcome is reported through PTZPresetEvent, with the SDK error message
        ' on failure and an empty string on success.
        Dim result As Boolean = ClsHCNet.NET_DVR_PTZPreset_Other(Device.LoginID, Device.Channel, Choose(presetAction + 1, ClsHCNet.SET_PRESET, ClsHCNet.CLE_PRESET, ClsHCNet.GOTO_PRESET), Convert.ToUInt32(presetvalue))
        If Not result Then
            RaiseEvent PTZPresetEvent(MonitorIndex, Device, presetvalue, presetAction, False, ClsHCNet.NET_DVR_GetLastErrorMsg())
        Else
            RaiseEvent PTZPresetEvent(MonitorIndex, Device, presetvalue, presetAction, True, String.Empty)
        End If
    End Sub

    Public Sub PTZCustomPreset(presetvalue As Integer)
        ' Always moves channel 1 to the given preset, whatever the device's own channel is, and
        ' reports the result as a GOTO_PRESET action.
        Dim vResult As Boolean = ClsHCNet.NET_DVR_PTZPreset_Other(Device.LoginID, 1, ClsHCNet.GOTO_PRESET, Convert.ToUInt32(presetvalue))
        If Not vResult Then
            RaiseEvent PTZPresetEvent(MonitorIndex, Device, presetvalue, CtlPTZ.PresetActionEnum.GOTO_PRESET, False, ClsHCNet.NET_DVR_GetLastErrorMsg())
        Else
            RaiseEvent PTZPresetEvent(MonitorIndex, Device, presetvalue, CtlPTZ.PresetActionEnum.GOTO_PRESET, True, String.Empty)
        End If
    End Sub

#End Region

    Private Sub CChkOSD_CaptionRMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' Marks a drag as started and keeps the pointer position, relative to the caption control,
        ' as its origin.
        m_IsDragging = True
        m_StartPoint = e.Location
    End Sub


End Class

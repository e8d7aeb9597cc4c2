' Builds on-screen-display (OSD) editors over the monitor picture from a device's ONVIF or CGI OSD
' settings, and also names recording files, serves stream, decode and draw callbacks, and captures
' still pictures. LoadOSDInfo picks the source into m_OSDMode, creates checkbox editors through
' InitChkOSD, then places them through LoadOSDInfoToControl or LoadCGIOSDInfoToControl, which
' share a ByRef index that advances through m_CChkOSD. The real-data callback queues copies of
' stream buffers while m_IsDelayPreviewing is set, and the draw and decode callbacks paint the
' recording mark while m_IsRecording is set. SavePicture either grabs a frame from the local
' player port during delay preview or asks the SDK to capture from the live handle, then registers
' the picture and raises MonitorPictureCapturedEvent.
Option Compare Text
Imports MireRen.ModAppCtl
Imports NorneTia.ModUtility
Imports NorneTia.ClsUtility
Imports System.Runtime.InteropServices
Imports MireRen
Imports SysONVIF
Imports GSXml

Partial Public Class CtlMonitor
    Inherits System.Windows.Forms.UserControl

    '延时预览队列
    Public Sub LoadOSDInfo()

        ' Both OSD entry points stay disabled until loading finishes; an early Exit Sub or an
        ' exception caught below leaves them disabled.
        Me.TsmiOSDInfo.Enabled = False
        Me.PlOSDInfo.Enabled = False

        Try
            Dim i As Integer
            Dim TotalCount As Integer
            Dim TextCount As Integer
            Dim DateCount As Integer
            Dim TimeCount As Integer
            Dim DateTimeCount As Integer
            Dim FrmString As String
            'dt为绑定的数据集合
            Dim dt As DataTable
            Dim dr As DataRow

            TotalCount = 0
            TextCount = 0
            DateCount = 0
            TimeCount = 0
            DateTimeCount = 0
            ' m_OSDMode is -1 when no OSD source exists, 0 for ONVIF and 1 for CGI; ONVIF is
            ' tested first, so it wins when both are present.
            m_OSDMode = -1
            If Device.ONVIF IsNot Nothing AndAlso Device.ONVIF.MediaConf.OSD.OSDs IsNot Nothing Then
                m_OSDMode = 0
                TotalCount = Device.ONVIF.MediaConf.OSD.OSDOptions.MaximumNumberOfOSDs.Total
                TextCount = Device.ONVIF.MediaConf.OSD.OSDOptions.MaximumNumberOfOSDs.PlainText
                DateCount = Device.ONVIF.MediaConf.OSD.OSDOptions.MaximumNumberOfOSDs.DateCount
                TimeCount = Device.ONVIF.MediaConf.OSD.OSDOptions.MaximumNumberOfOSDs.TimeCount
                DateTimeCount = Device.ONVIF.MediaConf.OSD.OSDOptions.MaximumNumberOfOSDs.DateAndTime
            ElseIf Device.CGI IsNot Nothing AndAlso Device.CGI.Param.OSD IsNot Nothing Then
                m_OSDMode = 1
                ' CGI gives no limits, so every listed entry counts as a text slot and date/time
                ' gets one extra slot only when there is text; for example, 3 entries give
                ' TextCount 3 and TotalCount 4.
                TextCount = Device.CGI.Param.OSD.OSDs.Count
                If TextCount > 0 Then
                    DateCount = 1
                    TimeCount = 1
                    DateTimeCount = 1
                    TotalCount = TextCount + 1
                End If
            End If

            ' With no slot of any kind nothing is built and the OSD controls stay disabled.
            If TextCount <= 0 AndAlso DateCount <= 0 AndAlso TimeCount <= 0 AndAlso DateTimeCount <= 0 Then Exit Sub

            ' There is one editor per plain-text slot; when TextCount is 0 this becomes an empty
            ' array and the loop does not run.
            ReDim m_CChkOSD(0 To TextCount - 1)
            For i = 0 To TextCount - 1
                InitChkOSD(m_CChkOSD(i), i)
            Next
            ' Date and time editors are only built in ONVIF mode; CGI mode sets the date/time
            ' counts but creates no date/time control.
            If m_OSDMode = 0 AndAlso (DateCount > 0 OrElse TimeCount > 0 OrElse DateTimeCount > 0) Then
                '初始化绑定的数据集合
                dt = New DataTable
                ' Each format string is used both as the shown text and as the value, so Value can
                ' later be set straight to the device's format string.
                dt.Columns.Add("fmt_text")
                dt.Columns.Add("fmt_value")
                '初始化记录时间的CtlCheckBox控件，记录日期和时间的功能使用一个控件，不用为日期和时间各初始化一个，不然月部叠在一起没法单独控制
                For Each FrmString In Device.ONVIF.MediaConf.OSD.OSDOptions.TextOption.DateFormats
                    dr = dt.NewRow()
                    dr.Item("fmt_text") = FrmString
                    dr.Item("fmt_value") = FrmString
                    dt.Rows.Add(dr)
                Next
                ' The date box loses its right caption and the time box its left one, so the pair
                ' can sit side by side as one editor with a grip at each outer end.
                InitChkOSD(m_CChkOSDDate, 0)
                Me.m_CChkOSDDate.Width = 120
                Me.m_CChkOSDDate.CaptionRWidth = 0
                Me.m_CChkOSDDate.DisplayStyle = CtlCheckBox.DisplayStyleEnum.cmbBox
                Me.m_CChkOSDDate.ComboBoxFillData(dt, "fmt_text", "fmt_value")
                Me.m_CChkOSDDate.Anchor = AnchorStyles.Top Or AnchorStyles.Right

                ' The same table is refilled with the time formats for the second combo box.
                dt.Rows.Clear()
                For Each FrmString In Device.ONVIF.MediaConf.OSD.OSDOptions.TextOption.TimeFormats
                    dr = dt.NewRow()
                    dr.Item("fmt_text") = FrmString
                    dr.Item("fmt_value") = FrmString
                    dt.Rows.Add(dr)
                Next
                InitChkOSD(m_CChkOSDTime, 0)
                Me.m_CChkOSDTime.Width = 120
                Me.m_CChkOSDTime.CaptionLWidth = 0
                Me.m_CChkOSDTime.DisplayStyle = CtlCheckBox.DisplayStyleEnum.cmbBox
                Me.m_CChkOSDTime.ComboBoxFillData(dt, "fmt_text", "fmt_value")
                Me.m_CChkOSDTime.Anchor = AnchorStyles.Top Or AnchorStyles.Right

                Me.PicMonitor.Controls.Add(Me.m_CChkOSDDate)
                Me.PicMonitor.Controls.Add(Me.m_CChkOSDTime)
                '设置时间和日期控件
                Me.m_CChkOSDTime.Left = Me.Width - Me.m_CChkOSDTime.Width
                Me.m_CChkOSDTime.Top = 0
                Me.m_CChkOSDDate.Left = Me.m_CChkOSDTime.Left - Me.m_CChkOSDDate.Width
                Me.m_CChkOSDDate.Top = 0

            End If
            ' The index restarts at slot 0 for the device's OSDs and then carries on unchanged
            ' into the saved ones, so both sets share m_CChkOSD.
            i = 0
            If m_OSDMode = 0 Then
                ' OSDs reported by the device are shown checked.
                For Each osd As SysONVIF.MediaConf.ClsOSD.OSDStructure In Device.ONVIF.MediaConf.OSD.OSDs.Values
                    Call LoadOSDInfoToControl(i, osd, True)
                Next
            ElseIf m_OSDMode = 1 Then
                For Each osd As SysCGI.Param.ClsOSD.OSDStructure In Device.CGI.Param.OSD.OSDs.Values
                    Call LoadCGIOSDInfoToControl(i, osd, True)
                Next
            End If

            If m_OSDMode = 0 Then
                ' Saved OSDs for this device are shown unchecked in the slots after the device's
                ' own. If the plain-text total exceeds TextCount, indexing m_CChkOSD throws and
                ' the catch ends loading with the controls disabled.
                For Each osd As SysONVIF.MediaConf.ClsOSD.OSDStructure In G_OSDs.Item(Device.DeviceID)
                    Call LoadOSDInfoToControl(i, osd, False)
                Next
                ' This persists the removals that LoadOSDInfoToControl made from G_OSDs during the
                ' checked pass.
                G_OSDs.SaveOSDs()
            End If

            Me.TsmiOSDInfo.Enabled = True
            Me.PlOSDInfo.Enabled = True

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' ONVIF positions run from -1 to 1, with y = 1 at the top. With Width 640 and x = 0.5, Left =
    ''' 1.5/2*640 = 480 minus the left grip width, so the text itself starts at the point. With
    ''' Height 480 and y = 0.5, Top = 0.5/2*480 = 120. The index advances only for plain text.
    ''' </summary>
    Private Sub LoadOSDInfoToControl(ByRef i As Integer, osd As SysONVIF.MediaConf.ClsOSD.OSDStructure, isChecked As Boolean)
        If UCase(osd.Type) = UCase("Text") Then
            If UCase(osd.TextString.Type) = UCase("Plain") Then
                Me.m_CChkOSD(i).Text = osd.TextString.PlainText
                Me.m_CChkOSD(i).Checked = isChecked
                '由于LayoutEdit为true,设置为top最左上角处
                Me.m_CChkOSD(i).Left = CInt((1 + osd.Position.Pos.x) / 2 * Me.Width) - Me.m_CChkOSD(i).CaptionLWidth
                Me.m_CChkOSD(i).Top = CInt((1 - osd.Position.Pos.y) / 2 * Me.Height)
                Me.m_CChkOSD(i).Tag = osd
                i += 1
            ElseIf UCase(osd.TextString.Type) = UCase("DateAndTime") OrElse UCase(osd.TextString.Type) = UCase("Date") Then
                ' A Date or DateAndTime OSD anchors the date box at its position and puts the time
                ' box to its right; both boxes Tag the same osd, so the pair edits one OSD.
                Me.m_CChkOSDDate.Value = osd.TextString.DateFormat
                Me.m_CChkOSDDate.Checked = isChecked
                Me.m_CChkOSDDate.Left = CInt((1 + osd.Position.Pos.x) / 2 * Me.Width) - Me.m_CChkOSDDate.CaptionLWidth
                Me.m_CChkOSDDate.Top = CInt((1 - osd.Position.Pos.y) / 2 * Me.Height)
                Me.m_CChkOSDDate.Tag = osd
                Me.m_CChkOSDTime.Value = osd.TextString.TimeFormat
                Me.m_CChkOSDTime.Checked = isChecked
                Me.m_CChkOSDTime.Left = Me.m_CChkOSDDate.Left + Me.m_CChkOSDDate.Width
                Me.m_CChkOSDTime.Top = Me.m_CChkOSDDate.Top
                Me.m_CChkOSDTime.Tag = osd
            ElseIf UCase(osd.TextString.Type) = UCase("Time") Then
                ' A Time OSD anchors the time box and puts the date box to its left, which mirrors
                ' the date case.
                Me.m_CChkOSDTime.Value = osd.TextString.TimeFormat
                Me.m_CChkOSDTime.Checked = isChecked
                Me.m_CChkOSDTime.Left = CInt((1 + osd.Position.Pos.x) / 2 * Me.Width) - Me.m_CChkOSDTime.CaptionLWidth
                Me.m_CChkOSDTime.Top = CInt((1 - osd.Position.Pos.y) / 2 * Me.Height)
                Me.m_CChkOSDTime.Tag = osd
                Me.m_CChkOSDDate.Value = osd.TextString.DateFormat
                Me.m_CChkOSDDate.Checked = isChecked
                Me.m_CChkOSDDate.Left = Me.m_CChkOSDTime.Left - Me.m_CChkOSDDate.Width
                Me.m_CChkOSDDate.Top = Me.m_CChkOSDTime.Top
                Me.m_CChkOSDDate.Tag = osd
            End If
        End If
        ' A device OSD whose token is already in the saved list is dropped from that list, so the
        ' unchecked saved pass does not show it a second time; the unchecked pass itself removes
        ' nothing.
        If isChecked Then
            If G_OSDs.ContainsOSD(Device.DeviceID, osd.Token) Then
                G_OSDs.Remove(Device.DeviceID, osd)
            End If

        End If
    End Sub
    Private Sub LoadCGIOSDInfoToControl(ByRef i As Integer, osd As SysCGI.Param.ClsOSD.OSDStructure, isChecked As Boolean)
        ' Only tokens that begin with TEXT, compared case-insensitively, get an editor. The
        ' checked state comes from the device's Enable flag rather than isChecked, and the
        ' position is scaled from the CGI_MAX_WIDTH/CGI_MAX_HEIGHT grid, so X at half of
        ' CGI_MAX_WIDTH lands at half the control width.
        If UCase(osd.Token).StartsWith(UCase("TEXT")) Then
            Me.m_CChkOSD(i).Text = osd.Cont
            Me.m_CChkOSD(i).Checked = osd.Enable = 1
            '由于LayoutEdit为true,设置为top最左上角处
            Me.m_CChkOSD(i).Left = CInt(osd.Pos.X / CGI_MAX_WIDTH * Me.Width) - Me.m_CChkOSD(i).CaptionLWidth
            Me.m_CChkOSD(i).Top = CInt(osd.Pos.Y / CGI_MAX_HEIGHT * Me.Height)
            Me.m_CChkOSD(i).Tag = osd
            i += 1
        End If

    End Sub

    ''' <summary>
    ''' chk is ByRef, so the new control is stored straight into the caller's array slot or field.
    ''' Grips Height+1 wide with the ※ caption flank each side; the control starts hidden and is
    ''' stacked by index with a one-pixel gap, so Height 20 and i = 2 give Top 42.
    ''' </summary>
    Private Sub InitChkOSD(ByRef chk As MireRen.CtlCheckBox, ByVal i As Integer)

        chk = New MireRen.CtlCheckBox

        chk.CaptionLWidth = chk.Height + 1
        chk.CaptionRWidth = chk.Height + 1
        chk.CaptionLBackColor = Color.Gray
        chk.CaptionRBackColor = Color.Gray
        chk.BackColor = Color.Transparent
        chk.CaptionR = "※"
        chk.CaptionL = "※"
        chk.CheckAlign = CtlCheckBox.CheckAlignEnum.cmbBack
        chk.Checked = False
        chk.Visible = False
        Me.PicMonitor.Controls.Add(chk)
        chk.Left = 0
        chk.Top = chk.Height * i + i

        ' Left-grip events go to the same handlers as right-grip events, so both ends of an editor
        ' behave alike.
        AddHandler chk.CaptionLMouseDown, AddressOf CChkOSD_CaptionRMouseDown
        AddHandler chk.CaptionLMouseMove, AddressOf CChkOSD_CaptionRMouseMove
        AddHandler chk.CaptionLMouseUp, AddressOf CChkOSD_CaptionRMouseUp
        AddHandler chk.CaptionLMouseEnter, AddressOf CChkOSD_CaptionRMouseEnter
        AddHandler chk.CaptionLMouseLeave, AddressOf CChkOSD_CaptionRMouseLeave

        AddHandler chk.CaptionRMouseDown, AddressOf CChkOSD_CaptionRMouseDown
        AddHandler chk.CaptionRMouseMove, AddressOf CChkOSD_CaptionRMouseMove
        AddHandler chk.CaptionRMouseUp, AddressOf CChkOSD_CaptionRMouseUp
        AddHandler chk.CaptionRMouseEnter, AddressOf CChkOSD_CaptionRMouseEnter
        AddHandler chk.CaptionRMouseLeave, AddressOf CChkOSD_CaptionRMouseLeave
        AddHandler chk.VisibleChanged, AddressOf CChkOSD_VisibleChanged
    End Sub

    ''' <summary>
    ''' Returns RecordFolder\yyyyMMdd\IP_Port_Channel\yyyyMMddHHmmss.mp4 and passes the start time
    ''' back through the ByRef argument. The loop creates every directory prefix that is missing
    ''' along the way.
    ''' </summary>
    Private Function GetVidoStartFileName(ByRef videoStartTime As Date) As String

        Dim i As Integer
        Dim strPath As String
        Dim strChar As String
        Dim strFile As String
        Dim di As IO.DirectoryInfo

        i = 0
        strChar = "\"
        videoStartTime = Now
        strFile = String.Format("{0}\{1}\{2}_{3}_{4}\{5}.mp4", G_Config.RecordFolder, Format(videoStartTime, "yyyyMMdd"), m_DevInfo.DeviceIP, m_DevInfo.DevicePort, m_DevInfo.Channel, Format(videoStartTime, "yyyyMMddHHmmss"))
        Do
            ' Each search starts just past the previous backslash, and only text up to a backslash
            ' becomes a directory, so the .mp4 name after the last one is never created as a
            ' folder.
            i = strFile.IndexOfAny(strChar.ToCharArray, i)
            If i = -1 Then
                Exit Do
            End If
            strPath = strFile.Substring(0, i + 1)
            i += 1
            di = New IO.DirectoryInfo(strPath)
            If Not di.Exists Then
                di.Create()
            End If
        Loop
        Return strFile

    End Function

    ''' <summary>
    ''' The name keeps the start-date folder and adds the start time, the end time (taken from Now
    ''' here) and the whole elapsed seconds padded to six digits; 95,500 ms gives 000095.
    ''' </summary>
    Private Function GetVidoEndFileName(ByVal videoStartTime As Date, ByRef videoEndTime As Date, ByVal elapsedMilliseconds As Long) As String

        Dim i As Integer
        Dim strPath As String
        Dim strChar As String
        Dim strFile As String
        Dim di As IO.DirectoryInfo

        ' No directories are created here, so the folder must already exist, for example from
        ' GetVidoStartFileName with the same start time.
        i = 0
        strChar = "\"
        videoEndTime = Now
        strFile = String.Format("{0}\{1}\{2}_{3}_{4}\{5}_{6}_{7}.mp4", G_Config.RecordFolder, Format(videoStartTime, "yyyyMMdd"), m_DevInfo.DeviceIP, m_DevInfo.DevicePort, m_DevInfo.Channel, Format(videoStartTime, "yyyyMMddHHmmss"), Format(videoEndTime, "yyyyMMddHHmmss"), CStr(elapsedMilliseconds \ 1000).PadLeft(6, "0"))
        Return strFile

    End Function

    '大华,大立,海康,亚安,科安
    Private Sub EXCEPYIONCALLBACK(dwType As UInt32, lUserID As Integer, lHandle As Integer, pUser As IntPtr)

    End Sub

    Private Sub RealDataCallBack(lRealHandle As Integer, dwDataType As UInt32, pBuffer As IntPtr, dwBufSize As UInt32, pUser As IntPtr)
        Dim rdcs As RealDataCallBackStructure

        ' dwBufSize is unsigned, so only an empty buffer is skipped.
        If dwBufSize <= 0 Then
            Exit Sub
        End If

        ' Outside delay preview the data is dropped.
        If m_IsDelayPreviewing Then
            '延时预览时将数据送入队列
            rdcs = New RealDataCallBackStructure
            ' Each chunk is copied into a fresh unmanaged block stamped with its arrival time.
            ' Nothing here frees the block, so whoever dequeues m_DelayPreviewQueue must release
            ' it with FreeHGlobal.
            rdcs.pBuffer = Marshal.AllocHGlobal(CInt(dwBufSize))
            IntPtrToIntPtr(pBuffer, rdcs.pBuffer, dwBufSize, 4)
            rdcs.dt = Now
            rdcs.lRealHandle = lRealHandle
            rdcs.dwDataType = dwDataType
            rdcs.dwBufSize = dwBufSize
            m_DelayPreviewQueue.Enqueue(rdcs)
        End If

    End Sub

    Private Sub PlayM4()

        ' Playback renders m_PlayerPort into PicMonitor's window; on failure the player's last
        ' error is shown.
        If Not ClsPlayCtrl.PlayM4_Play(m_PlayerPort, Me.PicMonitor.Handle) Then
            SysMsgBox(ClsPlayCtrl.PlayM4_GetLastErrorMsg(m_PlayerPort), MsgBoxStyle.Information, G_MSG_TITLE)
        End If


    End Sub

    ''' <summary>
    ''' This draw callback paints the recording mark onto the supplied DC. Errors are swallowed so
    ''' that it always returns True to the player.
    ''' </summary>
    Private Function PlayRigisterDrawFun(nPort As Integer, hDc As IntPtr, nUser As Integer) As Boolean

        If m_IsRecording Then
            Try
                DrawRecFlag(hDc)
            Catch ex As Exception

            End Try
        End If

        Return True

    End Function

    Private Sub PlayDecCallBack(nPort As Integer, pBuf As IntPtr, nSize As Integer, ByRef pFrameInfo As ClsPlayCtrl.FRAME_INFO, nReserved1 As Integer, nReserved2 As Integer)

        ' During recording the mark is drawn only for YV12 decoded frames, and with no DC.
        If m_IsRecording Then
            If pFrameInfo.nType = ClsPlayCtrl.T_YV12 Then
                DrawRecFlag(IntPtr.Zero)
            End If
        End If

    End Sub

    Sub SETREALDATACALLBACK(lRealHandle As Integer, dwDataType As UInteger, pBuffer As IntPtr, dwBufSize As UInteger, dwUser As UInteger)
    End Sub

    ''' <summary>
    ''' This is the live-play counterpart of PlayRigisterDrawFun, and it swallows errors the same
    ''' way.
    ''' </summary>
    Public Sub RealPlayRigisterDrawFun(lRealHandle As Integer, hDc As IntPtr, dwUser As UInteger)

        If m_IsRecording Then
            Try
                DrawRecFlag(hDc)
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Draws a fixed test overlay chosen by lRealHandle (0 or 1 text, 2 a rectangle, 3 an image);
    ''' any other value draws nothing.
    ''' </summary>
    Private Sub FDrawFun(lRealHandle As Integer, hDC As IntPtr, dwUser As UInteger)

        Try
            Dim myg As Graphics = System.Drawing.Graphics.FromHdc(hDC)
            If myg Is Nothing Then
                Exit Sub
            End If

            Dim myBrush As Brush = New SolidBrush(Color.Red)
            Dim myPen As Pen = New Pen(myBrush)    '创建自定义画笔
            Dim myRect As Rectangle = New Rectangle(100, 100, 100, 100)
            If lRealHandle = 0 Then
                Using osdFont As New Font("黑体", 18, FontStyle.Italic Or FontStyle.Bold)
                    myg.DrawString("Novel RPS", osdFont, myBrush, New Point(100, 75))
                End Using
            ElseIf 1 = lRealHandle Then
                Using osdFont As New Font("黑体", 18, FontStyle.Italic Or FontStyle.Bold)
                    myg.DrawString("Novel RPS", osdFont, myBrush, New Point(100, 75))
                End Using
            ElseIf 2 = lRealHandle Then
                myg.DrawRectangle(myPen, myRect)
            ElseIf 3 = lRealHandle Then
                ' The relative path resolves against the process's current directory.
                Dim Bmp As Bitmap = New Bitmap("../temp/NucSource.png")
                myg.DrawImage(Bmp, myRect)  '图片的绘制(需要绘制的图片，绘制区域)
                Bmp.Dispose()
            End If

            '释放资源
            myBrush.Dispose()
            myPen.Dispose()
            myg.Dispose()
        Catch ex As Exception
            Dim error_num As UInt32
            ' A message box appears only when the SDK reports a nonzero error code.
            error_num = ClsHCNet.NET_DVR_GetLastError
            If Not error_num = 0 Then
                MessageBox.Show("cbDrawFun -- Catch Error Code: " & error_num)
            End If
        End Try

    End Sub

    Public Sub SavePicture()
        Dim message As String
        Dim nowTime As Date = Now
        Dim strPath As String
        Dim strFormat As String
        Dim strFile As String
        Dim strRule As String
        Dim strRuleItems() As String
        Dim strPrefix As String
        Dim ruleType As Integer
        Dim result As Boolean
        Dim captureSize As UInt32
        Dim captureBuffer As IntPtr
        Dim captureSize2 As UInt32 = 0
        Dim fileStream As IO.FileStream
        Dim bytes() As Byte
        Dim jpegIndex As String
        Dim jpegResult As Integer
        Dim para As ClsHCNet.NET_DVR_JPEGPARA

        ' PictureNameRule must be "prefix,type" with at least two items. Type 1 leaves a #x#
        ' placeholder, type 2 uses a 16-digit padded Unix timestamp, and any other type uses
        ' yyyyMMddHHmmssfff.
        strRule = G_Config.PictureNameRule
        strRuleItems = Split(strRule, ",")
        strPrefix = strRuleItems(0)
        ruleType = CInt(strRuleItems(1))

        ' ICAM devices save as RAW under a folder named by serial number; the other types use an
        ' IP_Port_Channel folder.
        If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            strFormat = "RAW"
            strPath = String.Format("{0}\{1}\{2}", G_Config.PictureFolder, Format(nowTime, "yyyyMMdd"), m_DevInfo.DeviceSN)
        Else
            strFormat = G_Config.PictureFormat
            strPath = String.Format("{0}\{1}\{2}_{3}_{4}", G_Config.PictureFolder, Format(nowTime, "yyyyMMdd"), m_DevInfo.DeviceIP, m_DevInfo.DevicePort, m_DevInfo.Channel)
        End If
        If ruleType = 1 Then
            strFile = String.Format("{0}\{1}.{2}", strPath, strPrefix & "#x#", strFormat)
        ElseIf ruleType = 2 Then
            strFile = String.Format("{0}\{1}.{2}", strPath, strPrefix & CStr(DateTimeToUnixTimestamp(Now)).PadLeft(16, "0"), strFormat)
        Else
            strFile = String.Format("{0}\{1}.{2}", strPath, strPrefix & Format(nowTime, "yyyyMMddHHmmssfff"), strFormat)
        End If
        If Not ExistsDirectory(strPath) Then CreateDirectory(strPath)
        If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            ' For ICAM nothing is captured here: the path and flag are only set for a later
            ' request, and the #x# placeholder is not replaced.
            message = Replace(Replace(G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("002").GetText(), "#x1#", G_Config.ICamPicFormat), "#x2#", strFile)
            m_RequestPicturePath = strFile
            m_RequestPicture = True
        Else
            ' For rule type 1, for example prefix IMG at 12:30:45.123, this yields IMG123045123.
            strFile = strFile.Replace("#x#", Format(nowTime, "HHmmssfff"))
            ' During delay preview the frame comes from the local player into a fixed buffer, and
            ' captureSize2 receives the number of bytes actually written.
            If m_IsDelayPreviewing Then
                captureSize = 16588800
                captureBuffer = Marshal.AllocHGlobal(CInt(captureSize))
                captureSize2 = 0

                If UCase(strFormat) = "JPG" Then ' 此设置仅对JPG格式的抓图有效
                    ' PictureQuality 0, 1 and 2 map to JPEG quality 100, 67 and 34.
                    ClsPlayCtrl.PlayM4_SetJpegQuality(100 - (G_Config.PictureQuality * 33))

                    result = ClsPlayCtrl.PlayM4_GetJPEG(m_PlayerPort, captureBuffer, captureSize, captureSize2)
                Else
                    ' The BMP quality flag is 1 only when PictureQuality is Best.
                    ClsPlayCtrl.PlayM4_SetPicQuality(m_PlayerPort, CInt(IIf(G_Config.PictureQuality = PictureQualityEnum.Best, 1, 0)))
                    result = ClsPlayCtrl.PlayM4_GetBMP(m_PlayerPort, captureBuffer, captureSize, captureSize2)
                End If
                If result Then
                    message = Replace(Replace(G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("002").GetText(), "#x1#", G_Config.PictureFormat), "#x2#", strFile)
                Else
                    message = ClsPlayCtrl.PlayM4_GetLastErrorMsg(m_PlayerPort)
                    Marshal.FreeHGlobal(captureBuffer)
                    RaiseEvent MonitorPictureCapturedEvent(strPath, message)
                    Return
                End If

                fileStream = New IO.FileStream(strFile, IO.FileMode.Create)
                ' The array is sized to the returned length, so only valid bytes reach the file.
                ReDim bytes(0 To captureSize2 - 1)

                Marshal.Copy(captureBuffer, bytes, 0, captureSize2)
                fileStream.Write(bytes, 0, captureSize2)
                fileStream.Close()
                Marshal.FreeHGlobal(captureBuffer)
            Else
                ' Without delay preview, the SDK captures from the live handle m_PlayHandle and
                ' writes the file itself, using the capture mode set just before.
                jpegIndex = "1"
                jpegResult = Short.Parse(jpegIndex)
                para = New ClsHCNet.NET_DVR_JPEGPARA()
                para.wPicQuality = CUShort(G_Config.PictureQuality)
                para.wPicSize = &HFF

                If UCase(strFormat) = "JPG" Then
                    ClsHCNet.NET_DVR_SetCapturePictureMode(ClsHCNet.CAPTURE_MODE.JPEG_MODE)
                Else
                    ClsHCNet.NET_DVR_SetCapturePictureMode(ClsHCNet.CAPTURE_MODE.BMP_MODE)
                End If

                ' A failed SDK capture returns without raising the event.
                If Not ClsHCNet.NET_DVR_CapturePicture(m_PlayHandle, strFile) Then
                    Return
                End If
                message = Replace(Replace(G_LangWK.GetUnit("controls").GetUnit("ctlmonitor").GetUnit("msgs").GetUnit("002").GetText(), "#x1#", G_Config.PictureFormat), "#x2#", strFile)
            End If
            ' Size and dimension fields are registered as 0. PicTime reads a fresh Now with ffff
            ' precision, so it can differ slightly from the time in the file name.
            Dim picInfo As ClsPictures.PictureInfoStructure
            picInfo = New ClsPictures.PictureInfoStructure
            picInfo.PicID = 0
            picInfo.PicName = IO.Path.GetFileNameWithoutExtension(strFile)
            picInfo.PicTime = Format(Now, "yyyyMMddHHmmssffff")
            picInfo.PicWidth = 0
            picInfo.PicHeight = 0
            picInfo.PicPixelType = 0
            picInfo.PicFileType = UCase(strFormat)
            picInfo.PicFileSize = 0
            picInfo.PicFileName = IO.Path.GetFileName(strFile)
            picInfo.PicFilePath = strFile
            picInfo.PicFrameInfo = ""
            ClsPictures.AddPicInfo(IO.Path.GetDirectoryName(strFile), picInfo)
        End If
        ' The event fires for ICAM requests and for successful captures, always with the folder
        ' rather than the file path.
        RaiseEvent MonitorPictureCapturedEvent(strPath, message)

    End Sub

End Class

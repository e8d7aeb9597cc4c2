' The control lists the recordings and snapshots stored on disk for one device within a chosen
' date range, and passes the user's pick to its host through two events. Init must run first to
' supply the device and both root folders, and searching stays disabled until it does. A search
' clears both grids and refills them by walking one dated folder per day and reading each matching
' device folder's index file. Double-clicking a video row either raises the video event or, when
' the path ends in .dat, appends that picture index to the picture grid. For ICAM and CNICAM
' devices, selected pictures can be re-saved as BMP, JPG or PNG through the device, but only while
' it is online or connected.
Option Compare Text
Imports NorneTia.ClsUtility
Imports NorneTia.ModUtility
Imports MireRen.ModAppCtl
Imports System.IO
Public Class CtlLocalPlayBackList
    ''' <summary>
    ''' Raised when a video row is double-clicked and its path is not a .dat picture index; the host
    ''' decides how to play the file.
    ''' </summary>
    Public Event SelectedVideoFileEvent(ByVal videoFilePath As String)
    ''' <summary>
    ''' Raised when a picture row is double-clicked and the device check passes; the frame info
    ''' string is passed on as stored in the index.
    ''' </summary>
    Public Event SelectedPictureFileEvent(ByVal picFilePath As String, ByVal picFrameInfo As String)
    ''' <summary>
    ''' Stays Nothing until Init is called, so the search handler returns early and
    ''' CheckDeviceStatus returns True before then.
    ''' </summary>
    Private m_DevInfo As ClsDBDevices.DBDeviceInfo
    Private m_VideoPath As String
    Private m_PicturePath As String
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        RemoveHandler CDtStartDate.ValueChanged, AddressOf CDtStartDate_ValueChanged
        RemoveHandler CDtEndDate.ValueChanged, AddressOf CDtEndDate_ValueChanged
        ' Both handlers are detached while the defaults are set, so setting the start to midnight
        ' on the 1st of this month, against whatever end the designer left, cannot trigger the
        ' start/end clamp.
        CDtStartDate.Value = New DateTime(Now.Year, Now.Month, 1)
        CDtEndDate.Value = Now
        ' Searching needs the device and root paths, so it stays off until Init enables it.
        BtnSearch.Enabled = False
        AddHandler CDtStartDate.ValueChanged, AddressOf CDtStartDate_ValueChanged
        AddHandler CDtEndDate.ValueChanged, AddressOf CDtEndDate_ValueChanged
    End Sub
    ''' <param name="devInfo">设备信息</param>
    ''' <param name="videoPath">视频路径(包括设备的一级目录)</param>
    ''' <param name="picturePath">图片路径(包括设备的一级目录)</param>
    Public Sub Init(ByVal devInfo As ClsDBDevices.DBDeviceInfo, ByVal videoPath As String, ByVal picturePath As String)
        ' devInfo must not be Nothing, because DeviceName is read from it right after the fields
        ' are stored.
        m_DevInfo = devInfo
        m_VideoPath = videoPath
        m_PicturePath = picturePath
        LblDevName.Text = m_DevInfo.DeviceName
        BtnSearch.Enabled = True
    End Sub
    ''' <summary>
    ''' Scans one yyyyMMdd folder per day from the start date to the end date, then reads each
    ''' matching device folder's index file. Rows are cleared first, so an empty or missing root
    ''' leaves the grid empty.
    ''' </summary>
    Private Sub LoadVideos()
        CDgvVideos.Rows.Clear()
        If Not ExistsDirectory(m_VideoPath) Then Exit Sub
        Dim scanDay As Date = CDtStartDate.Value.Date
        ' scanDay is a midnight date compared with the end's full value. For example, a start of
        ' the 5th at 14:00 and an end of the 7th at 09:30 scan the 5th, 6th and 7th.
        Do While scanDay <= CDtEndDate.Value
            Dim strVideoDate As String = Date2yyyyMMdd(scanDay)
            ' The expected layout is root\yyyyMMdd\<device folder>\<device folder>.dat, so the
            ' index file takes its name from its own folder.
            Dim datePath As String = m_VideoPath & "\" & strVideoDate
            If ExistsDirectory(datePath) Then
                For Each dir As String In System.IO.Directory.GetDirectories(datePath)
                    ' IPC devices own folders ending in "IP_Port_1", and ICAM/CNICAM devices own
                    ' folders ending in their serial number. Folders of any other device type are
                    ' never listed.
                    If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                        If Not dir.EndsWith(String.Format("{0}_{1}_{2}", m_DevInfo.DeviceIP, m_DevInfo.DevicePort, 1)) Then
                            Continue For
                        End If
                    ElseIf m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                        If Not dir.EndsWith(String.Format("{0}", m_DevInfo.DeviceSN)) Then
                            Continue For
                        End If
                    Else
                        Continue For
                    End If
                    Dim datFile As String = dir & "\" & System.IO.Path.GetFileName(dir) & ".dat"
                    If Not ExistsFile(datFile) Then Continue For
                    Dim recs As ClsRecords.RecordInfoStructure() = ClsRecords.RecInfos(datFile)
                    For Each rec As ClsRecords.RecordInfoStructure In recs
                        ' Under Option Compare Text, these are string comparisons of
                        ' yyyyMMddHHmmss values, which sort like numbers only while both sides
                        ' have 14 digits. A record is kept only when it lies wholly inside the
                        ' range, so one that overlaps either edge is dropped.
                        If rec.RecStartTime < CDtStartDate.yyyyMMddHHmmss Then
                            Continue For
                        End If
                        If rec.RecEndTime > CDtEndDate.yyyyMMddHHmmss Then
                            Continue For
                        End If
                        Dim filesize As Long = rec.RecFileSize
                        Dim strFileSize As String
                        ' Each threshold is strict. Exactly 1024 bytes shows as "1024BYTE", while
                        ' 1536 bytes shows as "1.50KB" (1536 / 1024 = 1.5). The largest constant,
                        ' 1073741824, still fits in an Integer.
                        If filesize > 1024 * 1024 * 1024 Then
                            strFileSize = Format(rec.RecFileSize / (1024 * 1024 * 1024), "0.00") & "GB"
                        ElseIf filesize > 1024 * 1024 Then
                            strFileSize = Format(rec.RecFileSize / (1024 * 1024), "0.00") & "MB"
                        ElseIf filesize > 1024 Then
                            strFileSize = Format(rec.RecFileSize / (1024), "0.00") & "KB"
                        Else
                            strFileSize = CStr(rec.RecFileSize) & "BYTE"
                        End If
                        ' Rows.Add with no arguments appends an empty row and returns its index,
                        ' and the cells are then filled by column name.
                        Dim index As Integer = CDgvVideos.Rows.Add
                        Dim row As DataGridViewRow = CDgvVideos.Rows(index)
                        ' The date column comes from the day folder being scanned, not from the
                        ' record's own start time.
                        row.Cells(colVideoDate.Name).Value = Format(scanDay, "yyyy/MM/dd")
                        row.Cells(colVideoStartTime.Name).Value = Format(yyyyMMddHHmmss2Date(rec.RecStartTime), "HH:mm:ss")
                        row.Cells(colVideoEndTime.Name).Value = Format(yyyyMMddHHmmss2Date(rec.RecEndTime), "HH:mm:ss")
                        row.Cells(colVideoDuration.Name).Value = rec.RecDuration
                        row.Cells(colVideoSize.Name).Value = strFileSize
                        row.Cells(colVideoPath.Name).Value = rec.RecFilePath
                    Next
                Next
            End If
            ' Days start at midnight, so the end's day is scanned whatever the start's time of day.
            scanDay = DateAdd(DateInterval.Day, 1, scanDay)
        Loop
    End Sub
    ''' <summary>
    ''' Walks the same day folders and device-folder filter as LoadVideos, but reads the picture
    ''' index and keeps each picture whose single capture time lies within the range, ends included.
    ''' </summary>
    Private Sub LoadPictures()
        CDgvPictures.Rows.Clear()
        If Not ExistsDirectory(m_PicturePath) Then Exit Sub
        Dim scanDay As Date = CDtStartDate.Value.Date
        Do While scanDay <= CDtEndDate.Value
            Dim strPictureDate As String = Date2yyyyMMdd(scanDay)
            Dim datePath As String = m_PicturePath & "\" & strPictureDate
            If ExistsDirectory(datePath) Then
                For Each dir As String In System.IO.Directory.GetDirectories(datePath)
                    If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.IPC Then
                        If Not dir.EndsWith(String.Format("{0}_{1}_{2}", m_DevInfo.DeviceIP, m_DevInfo.DevicePort, 1)) Then
                            Continue For
                        End If
                    ElseIf m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                        If Not dir.EndsWith(String.Format("{0}", m_DevInfo.DeviceSN)) Then
                            Continue For
                        End If
                    Else
                        Continue For
                    End If
                    Dim datFile As String = dir & "\" & System.IO.Path.GetFileName(dir) & ".dat"
                    If Not ExistsFile(datFile) Then Continue For
                    Dim pics As ClsPictures.PictureInfoStructure() = ClsPictures.PicInfos(datFile)
                    For Each pic As ClsPictures.PictureInfoStructure In pics
                        Dim strPicTime As String = pic.PicTime
                        ' Same text comparison as the video filter, applied to one timestamp
                        ' because a picture has no end time.
                        If strPicTime < CDtStartDate.yyyyMMddHHmmss Then
                            Continue For
                        End If
                        If strPicTime > CDtEndDate.yyyyMMddHHmmss Then
                            Continue For
                        End If
                        ' A size of 0 in the index means the size is read from the file on disk.
                        ' A file deleted since keeps the size 0.
                        If pic.PicFileSize = 0 AndAlso ExistsFile(pic.PicFilePath) Then
                            ' The fallback size is the file's length on disk at search time.
                            pic.PicFileSize = My.Computer.FileSystem.GetFileInfo(pic.PicFilePath).Length
                        End If
                        Dim filesize As Long = pic.PicFileSize

                        Dim strFileSize As String

                        If filesize > 1024 * 1024 * 1024 Then
                            strFileSize = Format(pic.PicFileSize / (1024 * 1024 * 1024), "0.00") & "GB"
                        ElseIf filesize > 1024 * 1024 Then
                            strFileSize = Format(pic.PicFileSize / (1024 * 1024), "0.00") & "MB"
                        ElseIf filesize > 1024 Then
                            strFileSize = Format(pic.PicFileSize / (1024), "0.00") & "KB"
                        Else
                            strFileSize = CStr(pic.PicFileSize) & "BYTE"
                        End If
                        Dim index As Integer = CDgvPictures.Rows.Add
                        Dim row As DataGridViewRow = CDgvPictures.Rows(index)
                        row.Cells(colPicDate.Name).Value = Format(scanDay, "yyyy/MM/dd")
                        ' The time column shows the raw yyyyMMddHHmmss string, not a formatted
                        ' time.
                        row.Cells(colPicTime.Name).Value = strPicTime
                        ' The serial column is the row's zero-based position in the grid, so the
                        ' first row shows 0. It is not a value from the index.
                        row.Cells(colPicSN.Name).Value = row.Index
                        row.Cells(colPicType.Name).Value = pic.PicFileType
                        row.Cells(colPicSize.Name).Value = strFileSize
                        row.Cells(colPicPath.Name).Value = pic.PicFilePath
                        row.Cells(colPicFrameInfo.Name).Value = pic.PicFrameInfo
                    Next
                Next
            End If
            scanDay = DateAdd(DateInterval.Day, 1, scanDay)
        Loop
    End Sub
    ''' <summary>
    ''' Unlike the parameterless overload, this one does not clear the grid, so the pictures of one
    ''' index are appended to the rows already shown. The current date pickers still filter them.
    ''' </summary>
    Private Sub LoadPictures(ByVal picDat As String)
        If Not ExistsFile(picDat) Then Exit Sub
        Dim pics As ClsPictures.PictureInfoStructure() = ClsPictures.PicInfos(picDat)
        For Each pic As ClsPictures.PictureInfoStructure In pics
            Dim strPicTime As String = pic.PicTime
            If strPicTime < CDtStartDate.yyyyMMddHHmmss Then
                Continue For
            End If
            If strPicTime > CDtEndDate.yyyyMMddHHmmss Then
                Continue For
            End If
            If pic.PicFileSize = 0 AndAlso ExistsFile(pic.PicFilePath) Then
                pic.PicFileSize = My.Computer.FileSystem.GetFileInfo(pic.PicFilePath).Length
            End If
            Dim filesize As Long = pic.PicFileSize

            Dim strFileSize As String

            If filesize > 1024 * 1024 * 1024 Then
                strFileSize = Format(pic.PicFileSize / (1024 * 1024 * 1024), "0.00") & "GB"
            ElseIf filesize > 1024 * 1024 Then
                strFileSize = Format(pic.PicFileSize / (1024 * 1024), "0.00") & "MB"
            ElseIf filesize > 1024 Then
                strFileSize = Format(pic.PicFileSize / (1024), "0.00") & "KB"
            Else
                strFileSize = CStr(pic.PicFileSize) & "BYTE"
            End If
            Dim index As Integer = CDgvPictures.Rows.Add
            Dim row As DataGridViewRow = CDgvPictures.Rows(index)
            ' The date is taken from the first eight characters of the capture time (the yyyyMMdd
            ' part), because there is no day folder here to supply it.
            row.Cells(colPicDate.Name).Value = Format(yyyyMMdd2Date(Mid(strPicTime, 1, 8)), "yyyy/MM/dd")
            row.Cells(colPicTime.Name).Value = strPicTime
            row.Cells(colPicSN.Name).Value = row.Index
            row.Cells(colPicType.Name).Value = pic.PicFileType
            row.Cells(colPicSize.Name).Value = strFileSize
            row.Cells(colPicPath.Name).Value = pic.PicFilePath
            row.Cells(colPicFrameInfo.Name).Value = pic.PicFrameInfo
        Next
    End Sub
    Private Sub CDgvVideos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvVideos.CellDoubleClick
        ' A double-click on the header row reports RowIndex -1, which has no data row.
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' The cell value is converted to String implicitly. A row whose path cell is empty would
        ' give Nothing here.
        Dim path As String = CDgvVideos.Rows(e.RowIndex).Cells(colVideoPath.Name).Value
        ' String.EndsWith is case-sensitive and ignores Option Compare Text, so only a lowercase
        ' ".dat" path is loaded as a picture index.
        If path.EndsWith(".dat") Then
            LoadPictures(path)
            ' The picture tab is brought forward so the appended rows are visible.
            TabLocalPlayBack.SelectedTab = TpPicture
        Else
            RaiseEvent SelectedVideoFileEvent(path)
        End If

    End Sub

    Private Sub CDgvPictures_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvPictures.CellDoubleClick
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        ' Opening a picture is blocked for ICAM/CNICAM devices that are not reachable, because the
        ' host may need the live device to show the frame.
        If Not CheckDeviceStatus() Then
            ' The message is looked up by its unit path in the language tree.
            Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlLocalPlayBackList").GetUnit("msgs").GetUnit("002").GetText
            SysMsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, G_MSG_TITLE)
            Exit Sub
        End If
        Dim path As String = CDgvPictures.Rows(e.RowIndex).Cells(colPicPath.Name).Value
        Dim frameInfo As String = CDgvPictures.Rows(e.RowIndex).Cells(colPicFrameInfo.Name).Value
        RaiseEvent SelectedPictureFileEvent(path, frameInfo)
    End Sub
    ''' <summary>
    ''' Returns True when no device is set or the device is neither ICAM nor CNICAM. For those two
    ''' types, it returns True only if G_Devices holds the device ID and the live status there is
    ''' Online or Connected.
    ''' </summary>
    Private Function CheckDeviceStatus() As Boolean
        If Not m_DevInfo Is Nothing Then
            If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Or m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                If G_Devices.ContainsDeviceID(m_DevInfo.DeviceID) Then
                    ' Status is read from the shared G_Devices entry, not from m_DevInfo, so it
                    ' reflects the current connection.
                    Dim devStatus As ClsDBDevices.DeviceStatusEnum = G_Devices.Item(m_DevInfo.DeviceID).DeviceStatus
                    If devStatus = ClsDBDevices.DeviceStatusEnum.Online Or devStatus = ClsDBDevices.DeviceStatusEnum.Connected Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function
    Private Sub CDtStartDate_ValueChanged(sender As Object, e As EventArgs) Handles CDtStartDate.ValueChanged
        ' If the start moves past the end, the start is pulled back to the end. Both values are
        ' compared as 14-digit numbers. Setting the value raises this event again, but the two are
        ' then equal, so it stops.
        If CLng(CDtStartDate.yyyyMMddHHmmss) > CLng(CDtEndDate.yyyyMMddHHmmss) Then
            CDtStartDate.Value = CDtEndDate.Value
        End If
    End Sub

    Private Sub CDtEndDate_ValueChanged(sender As Object, e As EventArgs) Handles CDtEndDate.ValueChanged
        ' This is the mirror rule: an end moved before the start is pushed forward to the start.
        If CLng(CDtStartDate.yyyyMMddHHmmss) > CLng(CDtEndDate.yyyyMMddHHmmss) Then
            CDtEndDate.Value = CDtStartDate.Value
        End If
    End Sub
    Public Sub SetLang()
        ' Every caption is looked up under a unit named after its control, tab page or column.
        ' Renaming a column or tab therefore needs a matching language unit.
        Dim uLang As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlLocalPlayBackList")
        Dim uCDgvVideos As GSLang.ClsLangUnit = uLang.GetUnit("CDgvVideos")
        Dim uCDgvPictures As GSLang.ClsLangUnit = uLang.GetUnit("CDgvPictures")
        CDtStartDate.CaptionL = uLang.GetUnit("CDtStartDate").GetText
        CDtEndDate.CaptionL = uLang.GetUnit("CDtEndDate").GetText
        BtnSearch.Text = uLang.GetUnit("BtnSearch").GetText
        TsmiConvertToBMP.Text = uLang.GetUnit("CmsConvert").GetUnit("TsmiConvertToBMP").GetText
        TsmiConvertToJPG.Text = uLang.GetUnit("CmsConvert").GetUnit("TsmiConvertToJPG").GetText
        TsmiConvertToPNG.Text = uLang.GetUnit("CmsConvert").GetUnit("TsmiConvertToPNG").GetText
        For Each tab As TabPage In TabLocalPlayBack.TabPages
            tab.Text = uLang.GetUnit("TabLocalPlayBack").GetUnit(tab.Name).GetText
        Next
        For Each col As DataGridViewColumn In CDgvVideos.Columns
            col.HeaderText = uCDgvVideos.GetUnit(col.Name).GetText
        Next
        For Each col As DataGridViewColumn In CDgvPictures.Columns
            col.HeaderText = uCDgvPictures.GetUnit(col.Name).GetText
        Next
    End Sub

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles BtnSearch.Click
        If m_DevInfo Is Nothing Then
            Exit Sub
        End If
        ' The device is kept in the button's Tag, so ConvertToImage sees the device the grids were
        ' loaded for.
        BtnSearch.Tag = m_DevInfo
        ' Conversion goes through the device's ICam object, so the context menu is offered only
        ' for ICAM and CNICAM devices and removed for others.
        If m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM OrElse m_DevInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            CDgvPictures.ContextMenuStrip = CmsConvert
        Else
            CDgvPictures.ContextMenuStrip = Nothing
        End If
        ' Each loader clears its own grid first, so every search replaces both lists, including
        ' pictures appended from a .dat row.
        LoadVideos()
        LoadPictures()
    End Sub
    ''' <summary>
    ''' Asks for a target folder, checks the device, then sends each selected picture row's file
    ''' bytes to the device's SaveImageToFile in the requested format. It reports how many were
    ''' saved. Any exception stops the loop and shows the failure message, and files already written
    ''' stay in place.
    ''' </summary>
    Private Sub ConvertToImage(ByVal fileType As String)
        Try
            Dim fbd As FolderBrowserDialog = New FolderBrowserDialog
            fbd.Description = "请选择要另存为图像文件的目标文件夹"
            If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim nCount As Integer = 0
                Dim imageDir As String = fbd.SelectedPath
                ' One image info object is created before the loop and reused for every row, with
                ' its fields overwritten for each picture.
                Dim picfi As ClsICamCtrl.ICamImageInfoStructure = New ClsICamCtrl.ICamImageInfoStructure
                Dim devInfo As ClsDBDevices.DBDeviceInfo = BtnSearch.Tag
                If Not CheckDeviceStatus() Then
                    Dim msg1 As String = G_LangWK.GetUnit("controls").GetUnit("CtlLocalPlayBackList").GetUnit("msgs").GetUnit("002").GetText
                    SysMsgBox(msg1, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, G_MSG_TITLE)
                    Exit Sub
                End If
                For Each row As DataGridViewRow In CDgvPictures.SelectedRows
                    Dim picPath As String = row.Cells(colPicPath.Name).Value
                    ' The whole stored file is read raw. Opening a missing file throws, which
                    ' jumps to the failure message.
                    Dim stmImage As FileStream = New FileStream(picPath, FileMode.Open)
                    Dim binReader As BinaryReader = New BinaryReader(stmImage)
                    Dim frameinfo As String = row.Cells(colPicFrameInfo.Name).Value
                    Dim spt As String() = Split(frameinfo, ";")
                    Dim bte As Byte() = binReader.ReadBytes(CInt(stmImage.Length))
                    ' The bytes are copied to unmanaged memory because the save call takes a
                    ' buffer address and size, not a managed array. The memory is released after
                    ' the save returns.
                    Dim buffPt As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(bte.Length)
                    Runtime.InteropServices.Marshal.Copy(bte, 0, buffPt, bte.Length)
                    stmImage.Close()
                    ' Any type other than JPG or PNG falls back to BMP.
                    If UCase(fileType) = "JPG" Then
                        picfi.ImgType = ClsICamCtrl.ICamImageFileTypeEnum.Jpeg
                    ElseIf UCase(fileType) = "PNG" Then
                        picfi.ImgType = ClsICamCtrl.ICamImageFileTypeEnum.Png
                    Else
                        picfi.ImgType = ClsICamCtrl.ICamImageFileTypeEnum.Bmp
                    End If

                    picfi.ImgImageID = 0
                    picfi.ImgQuality = 0
                    picfi.ImgBufAddr = buffPt
                    picfi.ImgBufferSize = bte.Length
                    ' The output name is the source file's base name plus the uppercased type. For
                    ' example, "pic01.raw" saved as JPG becomes "pic01.JPG" in the chosen folder,
                    ' overwriting any file of that name.
                    picfi.ImgPath = imageDir & "\" & Path.GetFileNameWithoutExtension(picPath) & "." & UCase(fileType)
                    ' The first ";"-separated field of the frame info chooses the parser for the
                    ' rest. "1" uses ClsMvCamCtrl and "3" uses ClsChinaVision, and only the latter
                    ' also attaches the full frame header.
                    If spt(0) = "1" Then
                        Dim frameInfoEx As ClsMvCamCtrl.MV_FRAME_OUT_INFO_EX = ClsMvCamCtrl.GenerateFrameInfo(frameinfo)
                        picfi.ImgPixelType = frameInfoEx.enPixelType
                        picfi.ImgWidth = frameInfoEx.nWidth
                        picfi.ImgHeight = frameInfoEx.nHeight
                    ElseIf spt(0) = "3" Then
                        Dim frameInfoEx As ClsChinaVision.tSdkFrameHead = ClsChinaVision.GenerateFrameInfo(frameinfo)
                        picfi.ImgPixelType = frameInfoEx.uiMediaType
                        picfi.ImgWidth = frameInfoEx.iWidth
                        picfi.ImgHeight = frameInfoEx.iHeight
                        picfi.FrameInfo = frameInfoEx
                    End If

                    m_DevInfo.ICam.SaveImageToFile(picfi)
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(buffPt)
                    ' The count includes only rows whose save call returned without throwing.
                    nCount += 1
                Next
                Dim msg As String = G_LangWK.GetUnit("controls").GetUnit("CtlLocalPlayBackList").GetUnit("msgs").GetUnit("000").GetText
                ' #x# is replaced first. This cannot disturb #x1# or #x2#, since neither contains
                ' "#x#".
                msg = Replace(msg, "#x#", CStr(nCount))
                msg = Replace(msg, "#x1#", UCase(fileType))
                msg = Replace(msg, "#x2#", imageDir)
                SysMsgBox(msg, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, G_MSG_TITLE)
            End If
        Catch ex As Exception
            Dim msg1 As String = G_LangWK.GetUnit("controls").GetUnit("CtlLocalPlayBackList").GetUnit("msgs").GetUnit("001").GetText
            SysMsgBox(msg1 & "," & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, G_MSG_TITLE)
        End Try
    End Sub
    Private Sub TsmiConvertToBMP_Click(sender As Object, e As EventArgs) Handles TsmiConvertToBMP.Click
        ' Each menu item passes its format name, which ConvertToImage maps to an image type and a
        ' file extension.
        ConvertToImage("BMP")
    End Sub

    Private Sub TsmiConvertToJPG_Click(sender As Object, e As EventArgs) Handles TsmiConvertToJPG.Click
        ' "JPG" selects the Jpeg image type and the .JPG extension.
        ConvertToImage("JPG")
    End Sub

    Private Sub TsmiConvertToPNG_Click(sender As Object, e As EventArgs) Handles TsmiConvertToPNG.Click
        ' "PNG" selects the Png image type and the .PNG extension.
        ConvertToImage("PNG")
    End Sub
End Class

' Wraps two camera SDK classes, ClsMvCamCtrl and ClsChinaVision, behind one ClsICamCtrl API.
' Recording, frame input and image saving branch on m_DeviceInfo.DeviceType. The ICAM branch
' returns Integer.MinValue when m_ICamHandle is zero, and unsupported device types get -1. A
' recording is opened by StartRecord, fed frame by frame through InputOneFrame and closed by
' StopRecord; the CNICAM path reuses the member buffer m_pFrameBuffer for every frame.
' GeneratePictureInfo and GenerateICamFrameInfo convert between frame records and picture records,
' carrying the SDK frame header as a semicolon-joined string from GeneratePicFrameInfo, while the
' long tail of methods forwards straight to ClsMvCamCtrl. Option Compare Text makes every string
' "=" in this file case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Text
Imports NorneTia.ClsUtility
Imports MIBELIA.ClsDBDevices
Imports MIBELIA.ModConfig
Imports MIBELIA.ModImageProcess
Imports MIBELIA.ModMain
Imports MIBELIA.ModMsgLog
Imports MIBELIA.ModuleCNDLL
Imports MIBELIA.ModuleCNDLL.ClsSdkFrameParse
Imports MIBELIA.ModuleSdkDefine
Imports MIBELIA.ModUtility

Partial Public Class ClsICamCtrl

#Region "视频录制"
    ''' <summary>
    ''' 开始录制视频
    ''' </summary>
    ''' <param name="recParam">录制参数</param>
    ''' <returns></returns>
    Public Function StartRecord(ByRef recParam As ICamRecordParamStructure) As Integer

        ' Integer.MinValue means the ICAM handle is not open. -1 means the device type has no
        ' recording support. Any other value is the SDK's own status, returned unchanged.
        If m_DeviceInfo.DeviceType = DeviceTypeEnum.ICAM Then
            If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

            Dim nRet As Integer
            ' recParam is copied field by field into the SDK structure. Nothing here checks width,
            ' height, rate or bit rate; the SDK judges them.
            Dim recParamSdk As New ClsMvCamCtrl.MV_CC_RECORD_PARAM
            recParamSdk.enPixelType = recParam.RecPixelType
            recParamSdk.nHeight = recParam.RecHeight
            recParamSdk.nWidth = recParam.RecWidth
            recParamSdk.fFrameRate = recParam.RecFrameRate
            recParamSdk.nBitRate = recParam.RecBitRate
            ' The container is fixed to AVI whatever the caller wants, so recParam carries no
            ' format choice.
            recParamSdk.enRecordFmtType = ClsMvCamCtrl.MV_RECORD_FORMAT_TYPE.MV_FormatType_AVI
            recParamSdk.strFilePath = recParam.RecFilePath

            nRet = ClsMvCamCtrl.MV_CC_StartRecord(m_ICamHandle, recParamSdk)

            Return nRet
        ElseIf m_DeviceInfo.DeviceType = DeviceTypeEnum.CNICAM Then

            Dim nRet As Integer
            Dim FilePathBytes As Byte()
            ' The path is encoded with Encoding.Default into a byte array for the native call;
            ' GetBytes itself appends no terminator.
            FilePathBytes = Encoding.Default.GetBytes(recParam.RecFilePath)
            ' Zeroing the array's last element makes the string handed to native code end in a
            ' null byte inside the array's bounds.
            FilePathBytes(UBound(FilePathBytes)) = 0

            ' Passing FilePathBytes(0) by reference gives native code the address of the array's
            ' first byte. The frame rate is sent one higher than asked, e.g. 25 becomes 26. Unlike
            ' the ICAM branch, no handle check runs first.
            nRet = ClsChinaVision.CameraInitRecord(CNICamHandle, 4, FilePathBytes(0), 0, 100, recParam.RecFrameRate + 1)

            Return nRet
        Else

            Return -1

        End If
    End Function
#End Region

#Region "输入一帧图像"
    ''' <summary>
    ''' 输入一帧数据
    ''' </summary>
    ''' <param name="recFrameInfo">图像帧信息</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function InputOneFrame(recFrameInfo As ICamFrameInfoStructure) As Integer

        ' Frames fed here go into the recording opened by StartRecord, so call this only between
        ' StartRecord and StopRecord.
        If m_DeviceInfo.DeviceType = DeviceTypeEnum.ICAM Then
            If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

            Dim nRet As Integer
            Dim stInputFrameInfo As ClsMvCamCtrl.MV_CC_INPUT_FRAME_INFO = New ClsMvCamCtrl.MV_CC_INPUT_FRAME_INFO()
            Dim FrameInfo As New IntPtr

            stInputFrameInfo.pData = recFrameInfo.FrameRawBuf
            ' A negative FrameLen makes this conversion throw OverflowException before any SDK
            ' call.
            stInputFrameInfo.nDataLen = CType(recFrameInfo.FrameLen, System.UInt32)

            nRet = ClsMvCamCtrl.MV_CC_InputOneFrame(m_ICamHandle, stInputFrameInfo)

            Return nRet

        ElseIf m_DeviceInfo.DeviceType = DeviceTypeEnum.CNICAM Then

            Dim nRet As Integer

            ' The frame header is copied into a local so it can be passed to each of the three SDK
            ' calls below.
            Dim pFrameInfo As ClsChinaVision.tSdkFrameHead = recFrameInfo.FrameInfo
            ' The raw frame is converted into m_pFrameBuffer, one member buffer reused for every
            ' frame. It must already be allocated and large enough for the processed image, and
            ' two threads calling this at once would share it.
            nRet = ClsChinaVision.CameraImageProcess(m_CNICamHandle, recFrameInfo.FrameRawBuf, m_pFrameBuffer, pFrameInfo)

            ' The frame is shown only when the conversion succeeded.
            If nRet = CAMERA_STATUS_SUCCESS Then
                nRet = ClsChinaVision.CameraDisplayRGB24(m_CNICamHandle, m_pFrameBuffer, pFrameInfo)
            End If

            ' The push runs whatever the conversion returned. Its status replaces nRet, so the
            ' caller sees only the push result.
            nRet = ClsChinaVision.CameraPushFrame(CNICamHandle, m_pFrameBuffer, pFrameInfo)

            Return nRet

        Else
            Return -1
        End If

    End Function

    ''' <summary>
    ''' 停止视频录制
    ''' </summary>
    ''' <returns></returns>
    Public Function StopRecord() As Integer

        ' The return codes follow StartRecord: Integer.MinValue for no ICAM handle, -1 for an
        ' unsupported device, otherwise the SDK status.
        If m_DeviceInfo.DeviceType = DeviceTypeEnum.ICAM Then
            If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

            Dim nRet As Integer

            nRet = ClsMvCamCtrl.MV_CC_StopRecord(m_ICamHandle)

            Return nRet
        ElseIf m_DeviceInfo.DeviceType = DeviceTypeEnum.CNICAM Then

            Dim nRet As Integer

            ' As in StartRecord, the CNICAM branch does no handle check before the SDK call.
            nRet = ClsChinaVision.CameraStopRecord(CNICamHandle)

            Return nRet
        Else

            Return -1

        End If
    End Function

#End Region

#Region "保存图像"
    ''' <summary>
    ''' 保存图像到文件
    ''' </summary>
    ''' <param name="imgInfo"></param>
    ''' <returns></returns>
    Public Function SaveImageToFile(imgInfo As ICamImageInfoStructure) As Integer

        ' nRet is declared outside the branches so that both supported paths fall through to the
        ' single Return at the end.
        Dim nRet As Integer
        If m_DeviceInfo.DeviceType = DeviceTypeEnum.ICAM Then
            If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

            Dim stSaveFileParam As ClsMvCamCtrl.MV_SAVE_IMG_TO_FILE_PARAM = New ClsMvCamCtrl.MV_SAVE_IMG_TO_FILE_PARAM()

            '设置对应的图片保存参数
            If ICamImageFileTypeEnum.Jpeg = imgInfo.ImgType Then
                ' JPEG quality map: Best gives 99, Preferably 75, Normal 51. Any other ImgQuality
                ' leaves nQuality at the new structure's default value.
                stSaveFileParam.enImageType = ClsMvCamCtrl.MV_SAVE_IAMGE_TYPE.MV_Image_Jpeg
                If imgInfo.ImgQuality = PictureQualityEnum.Best Then
                    stSaveFileParam.nQuality = 99       '0:高 质量(低压缩比)
                ElseIf imgInfo.ImgQuality = PictureQualityEnum.Preferably Then
                    stSaveFileParam.nQuality = 75       '1:一般 质量(一般压缩比)
                ElseIf imgInfo.ImgQuality = PictureQualityEnum.Normal Then
                    stSaveFileParam.nQuality = 51       '2:低 质量(高压缩比)
                End If
            ElseIf ICamImageFileTypeEnum.Png = imgInfo.ImgType Then
                ' PNG uses its own small scale, so the same three quality levels map to 9, 5 and 1
                ' here.
                stSaveFileParam.enImageType = ClsMvCamCtrl.MV_SAVE_IAMGE_TYPE.MV_Image_Png
                If imgInfo.ImgQuality = PictureQualityEnum.Best Then
                    stSaveFileParam.nQuality = 9        '0:高 质量(低压缩比)
                ElseIf imgInfo.ImgQuality = PictureQualityEnum.Preferably Then
                    stSaveFileParam.nQuality = 5        '1:一般 质量(一般压缩比)
                ElseIf imgInfo.ImgQuality = PictureQualityEnum.Normal Then
                    stSaveFileParam.nQuality = 1        '2:低 质量(高压缩比)
                End If
            Else
                ' Every type other than Jpeg and Png lands here, Bmp included. TIFF is chosen only
                ' when the configuration says TIFF in any letter case, e.g. "tiff" gives Tif; any
                ' other setting gives BMP.
                If UCase(G_Config.ICamPicFormat) = "TIFF" Then
                    stSaveFileParam.enImageType = ClsMvCamCtrl.MV_SAVE_IAMGE_TYPE.MV_Image_Tif
                Else
                    stSaveFileParam.enImageType = ClsMvCamCtrl.MV_SAVE_IAMGE_TYPE.MV_Image_Bmp
                End If

            End If
            ' The caller's buffer, size, pixel type and geometry go through unchanged, so
            ' ImgBufferSize must match the data at ImgBufAddr.
            stSaveFileParam.pData = imgInfo.ImgBufAddr
            stSaveFileParam.nDataLen = imgInfo.ImgBufferSize
            stSaveFileParam.enPixelType = imgInfo.ImgPixelType
            stSaveFileParam.nWidth = imgInfo.ImgWidth
            stSaveFileParam.nHeight = imgInfo.ImgHeight

            stSaveFileParam.pImagePath = imgInfo.ImgPath
            stSaveFileParam.iMethodValue = 2

            ' The SDK status stays in nRet and is returned after the If block.
            nRet = ClsMvCamCtrl.MV_CC_SaveImageToFile(m_ICamHandle, stSaveFileParam)
        ElseIf m_DeviceInfo.DeviceType = DeviceTypeEnum.CNICAM Then

            Dim strImageFileName As String = ""

            ' The CNICAM branch works on a local copy of the frame header taken from imgInfo.
            Dim stFrameHead As ClsChinaVision.tSdkFrameHead = imgInfo.FrameInfo
            Dim iImageType As UInteger
            Dim pFrameBuffer As IntPtr
            Dim pImagePath As Byte()
            Dim iQuality As Byte

            ' A type outside Jpeg, Bmp and Png leaves iImageType at 0.
            If ICamImageFileTypeEnum.Jpeg = imgInfo.ImgType Then
                iImageType = emSdkFileType.FILE_JPG
            ElseIf ICamImageFileTypeEnum.Bmp = imgInfo.ImgType Then
                iImageType = emSdkFileType.FILE_BMP
            ElseIf ICamImageFileTypeEnum.Png = imgInfo.ImgType Then
                iImageType = emSdkFileType.FILE_PNG
            End If

            ' This SDK uses a 0–100 style scale: Best gives 100, Preferably 66, Normal 33. Any
            ' other level leaves iQuality at 0.
            If imgInfo.ImgQuality = PictureQualityEnum.Best Then
                iQuality = 100
            ElseIf imgInfo.ImgQuality = PictureQualityEnum.Preferably Then
                iQuality = 66
            ElseIf imgInfo.ImgQuality = PictureQualityEnum.Normal Then
                iQuality = 33
            End If

            ' The path is null-terminated the same way as in StartRecord before its first byte is
            ' passed by reference.
            pImagePath = Encoding.Default.GetBytes(imgInfo.ImgPath)
            pImagePath(UBound(pImagePath)) = 0

            ' The scratch buffer holds four bytes per pixel and is aligned to 16 bytes, e.g. 1920
            ' × 1080 gives 8,294,400 bytes. The status of the conversion call on the next line is
            ' not checked.
            pFrameBuffer = ClsChinaVision.CameraAlignMalloc(stFrameHead.iWidth * stFrameHead.iHeight * 4, 16)
            ClsChinaVision.CameraImageProcess(CNICamHandle, imgInfo.ImgBufAddr, pFrameBuffer, stFrameHead)

            ' The save reads the processed pixels from the scratch buffer. The buffer is freed
            ' right after, whether the save succeeded or not, and only the save status is kept.
            nRet = ClsChinaVision.CameraSaveImage(CNICamHandle, pImagePath(0), pFrameBuffer, stFrameHead, iImageType, iQuality)
            ClsChinaVision.CameraAlignFree(pFrameBuffer)

            ' The code builds a second name from the requested path by adding a two-letter tag and
            ' an uppercase extension, e.g. D:\pics\cam1.jpg becomes D:\pics\cam1.JP.JPG. The
            ' If(...) turns a Nothing from GetDirectoryName into an empty string, because
            ' Path.Combine throws on Nothing.
            If ICamImageFileTypeEnum.Jpeg = imgInfo.ImgType Then
                strImageFileName = Path.Combine(If(Path.GetDirectoryName(imgInfo.ImgPath), ""), Path.GetFileNameWithoutExtension(imgInfo.ImgPath) & ".JP.JPG")
            ElseIf ICamImageFileTypeEnum.Bmp = imgInfo.ImgType Then
                strImageFileName = Path.Combine(If(Path.GetDirectoryName(imgInfo.ImgPath), ""), Path.GetFileNameWithoutExtension(imgInfo.ImgPath) & ".BM.BMP")
            ElseIf ICamImageFileTypeEnum.Png = imgInfo.ImgType Then
                strImageFileName = Path.Combine(If(Path.GetDirectoryName(imgInfo.ImgPath), ""), Path.GetFileNameWithoutExtension(imgInfo.ImgPath) & ".PN.PNG")
            End If

            ' A file already at the requested path is replaced. The rename's outcome does not
            ' change nRet. The value returned is the CameraSaveImage status.
            If NorneTia.ModUtility.ExistsFile(strImageFileName) Then
                ' The old file must be deleted first, because the Visual Basic Rename fails when
                ' the target name already exists.
                NorneTia.ModUtility.DeleteFile(imgInfo.ImgPath)
                Rename(strImageFileName, imgInfo.ImgPath)
            End If

        Else

            ' Device types with no save path get -1 at once, without touching the image buffer.
            Return -1

        End If

        Return nRet
    End Function

    ''' <summary>
    ''' The frame's bytes are written as-is, with no header. A template such as D:\raw\img_#x#.raw
    ''' with FrameID 42 becomes D:\raw\img_42.raw. picInfo is filled before the write, so it is set
    ''' even if the write throws. The method returns True whenever it returns, and failures surface
    ''' only as exceptions.
    ''' </summary>
    Public Function SaveImageRAW(frame As ICamFrameInfoStructure, imgPath As String, ByRef picInfo As ClsPictures.PictureInfoStructure) As Boolean
        imgPath = imgPath.Replace("#x#", frame.FrameID)
        picInfo = GeneratePictureInfo(frame, imgPath)

        ' The upper bound FrameLen - 1 gives exactly FrameLen bytes. A FrameLen of 0 gives an
        ' empty array and an empty file.
        Dim data(frame.FrameLen - 1) As Byte
        ' Marshal.Copy reads from unmanaged memory, so FrameRawBuf must point to at least FrameLen
        ' readable bytes.
        Copy(frame.FrameRawBuf, data, 0, frame.FrameLen)

        ' FileMode.Create overwrites any existing file of that name from the start.
        Using fs As New IO.FileStream(imgPath, IO.FileMode.Create)
            fs.Write(data, 0, data.Length)
            fs.Close()
        End Using

        Return True
    End Function

    ''' <summary>
    ''' This rebuilds a frame record from a stored picture record, the reverse of
    ''' GeneratePictureInfo. The SDK header is rebuilt from the PicFrameInfo string by the class
    ''' that matches the device type. Other device types leave FrameInfo unset, yet the frame is
    ''' still marked valid.
    ''' </summary>
    Public Function GenerateICamFrameInfo(picInfo As ClsPictures.PictureInfoStructure) As ICamFrameInfoStructure

        Dim frameInfo As New ICamFrameInfoStructure

        If m_DeviceInfo.DeviceType = DeviceTypeEnum.ICAM Then
            frameInfo.FrameInfo = New ClsMvCamCtrl.MV_FRAME_OUT With {.stFrameInfo = ClsMvCamCtrl.GenerateFrameInfo(picInfo.PicFrameInfo)}
        ElseIf m_DeviceInfo.DeviceType = DeviceTypeEnum.CNICAM Then
            frameInfo.FrameInfo = ClsChinaVision.GenerateFrameInfo(picInfo.PicFrameInfo)
        End If

        frameInfo.FrameValid = True
        ' PicTime is parsed back into a date with the yyyyMMddHHmmssfff2Date extension.
        frameInfo.FrameTime = picInfo.PicTime.yyyyMMddHHmmssfff2Date
        frameInfo.FramePixelType = picInfo.PicPixelType
        ' FrameLen comes back from PicFileSize. GeneratePictureInfo stores FrameLen there, so a
        ' RAW record round-trips to the same length.
        frameInfo.FrameLen = picInfo.PicFileSize
        frameInfo.FrameID = picInfo.PicID
        frameInfo.FrameWidth = picInfo.PicWidth
        frameInfo.FrameHeight = picInfo.PicHeight

        Return frameInfo
    End Function

    ''' <summary>
    ''' This applies the same "#x#" substitution as SaveImageRAW. Passing the template or the
    ''' already substituted path gives the same result, since the second Replace finds nothing.
    ''' </summary>
    Public Function GeneratePictureInfo(frame As ICamFrameInfoStructure, imgPath As String) As ClsPictures.PictureInfoStructure

        Dim result As New ClsPictures.PictureInfoStructure
        imgPath = imgPath.Replace("#x#", frame.FrameID)

        result.PicID = frame.FrameID
        ' PicName drops the extension while PicFileName keeps it, e.g. img_42 and img_42.raw.
        result.PicName = Path.GetFileNameWithoutExtension(imgPath)
        result.PicWidth = frame.FrameWidth
        result.PicHeight = frame.FrameHeight
        result.PicPixelType = frame.FramePixelType
        ' The file type is always recorded as RAW, matching what SaveImageRAW writes.
        result.PicFileType = "RAW"
        result.PicFileSize = frame.FrameLen
        result.PicFileName = Path.GetFileName(imgPath)
        result.PicFilePath = imgPath
        result.PicFrameInfo = GeneratePicFrameInfo(frame)
        ' Format turns FrameTime into a compact string of digits with no separators, which is
        ' stored as the picture time.
        result.PicTime = Format(frame.FrameTime, "yyyyMMddHHmmssffff")

        Return result
    End Function

    ''' <summary>
    ''' Builds a single string from the SDK frame header. Every value is followed by ";", the last
    ''' one included, so a non-empty result always ends in a semicolon. Device types other than ICAM
    ''' and CNICAM return an empty string.
    ''' </summary>
    Public Function GeneratePicFrameInfo(frame As ICamFrameInfoStructure) As String
        Dim result As String = ""

        If m_DeviceInfo.DeviceType = DeviceTypeEnum.ICAM Then

            Dim pFrameInfo As ClsMvCamCtrl.MV_FRAME_OUT = frame.FrameInfo
            With pFrameInfo.stFrameInfo
                ' The leading "1;" tags the ClsMvCamCtrl layout, followed by 28 fields in a fixed
                ' order. GenerateICamFrameInfo passes this string to
                ' ClsMvCamCtrl.GenerateFrameInfo, so keep the order and count in step with that
                ' reader.
                result = "1;"
                result &= .nWidth & ";"
                result &= .nHeight & ";"
                result &= .enPixelType & ";"
                result &= .nFrameNum & ";"
                result &= .nDevTimeStampHigh & ";"
                result &= .nDevTimeStampLow & ";"
                result &= .nHostTimeStamp & ";"
                result &= .nFrameLen & ";"
                result &= .nSecondCount & ";"
                result &= .nCycleCount & ";"
                result &= .nCycleOffset & ";"
                result &= .fGain & ";"
                result &= .fExposureTime & ";"
                result &= .nRed & ";"
                result &= .nGreen & ";"
                result &= .nBlue & ";"
                result &= .nFrameCounter & ";"
                result &= .nTriggerIndex & ";"
                result &= .nInput & ";"
                result &= .nOutput & ";"
                result &= .nOffsetX & ";"
                result &= .nOffsetY & ";"
                result &= .nChunkWidth & ";"
                result &= .nChunkHeight & ";"
                result &= .nLostPacket & ";"
                result &= .nUnparsedChunkNum & ";"
                result &= .nExtendWidth & ";"
                result &= .nExtendHeight & ";"
            End With

        ElseIf m_DeviceInfo.DeviceType = DeviceTypeEnum.CNICAM Then
            Dim FrameInfo As ClsChinaVision.tSdkFrameHead = frame.FrameInfo
            ' The leading "3;" tags the ClsChinaVision layout with 16 fields. A 640 × 480 frame
            ' reads "3;<media>;<bytes>;640;480;…" and ends with the blue gain and a semicolon.
            result = "3;"
            result &= FrameInfo.uiMediaType & ";"
            result &= FrameInfo.uBytes & ";"
            result &= FrameInfo.iWidth & ";"
            result &= FrameInfo.iHeight & ";"
            result &= FrameInfo.iWidthZoomSw & ";"
            result &= FrameInfo.iHeightZoomSw & ";"
            result &= FrameInfo.bIsTrigger & ";"
            result &= FrameInfo.uiTimeStamp & ";"
            result &= FrameInfo.uiExpTime & ";"
            result &= FrameInfo.fAnalogGain & ";"
            result &= FrameInfo.iGamma & ";"
            result &= FrameInfo.iContrast & ";"
            result &= FrameInfo.iSaturation & ";"
            result &= FrameInfo.fRgain & ";"
            result &= FrameInfo.fGgain & ";"
            result &= FrameInfo.fBgain & ";"
        End If

        Return result
    End Function

    ''' <summary>
    ''' 强制分配Gige相机IP
    ''' </summary>
    ''' <param name="nIP">IP地址</param>
    ''' <param name="nSubNetMask">子网掩码</param>
    ''' <param name="nDefaultGateWay">网关地址</param>
    ''' <returns></returns>
    Public Function GIGE_ForceIpEx(ByVal nIP As UInt32, ByVal nSubNetMask As UInt32, ByVal nDefaultGateWay As UInt32) As Integer

        ' This and every pass-through below check only m_ICamHandle, not DeviceType.
        ' Integer.MinValue means no handle; any other value is the ClsMvCamCtrl status.
        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_GIGE_ForceIpEx(m_ICamHandle, nIP, nSubNetMask, nDefaultGateWay)

        Return nRet
    End Function

    ''' <summary>
    ''' 判断相机是否处于连接状态
    ''' </summary>
    ''' <returns></returns>
    Public Function MV_CC_IsDeviceConnected() As Boolean

        ' With no handle the method answers False without asking the SDK. Otherwise any nonzero
        ' SDK result counts as connected.
        If m_ICamHandle = IntPtr.Zero Then Return False

        If ClsMvCamCtrl.MV_CC_IsDeviceConnected(m_ICamHandle) <> 0 Then

            Return True

        Else

            Return False

        End If

    End Function


    ''' <summary>
    ''' 注册图像数据回调 传入该回调函数指针之前，需先创建好指向图像信息结构体的指针，注意在P/Invoke中回调函数的声明与调用约定
    ''' </summary>
    ''' <param name="cbOutput">回调函数指针</param>
    ''' <param name="pUser">用户自定义变量</param>
    ''' <returns></returns>
    Public Function RegisterImageCallBackEx(ByVal cbOutput As ClsMvCamCtrl.cbOutputExdelegate, ByVal pUser As IntPtr) As Integer

        ' Native code keeps the delegate, so the caller must hold a reference to cbOutput for as
        ' long as it stays registered, or the garbage collector may reclaim it.
        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_CC_RegisterImageCallBackEx(m_ICamHandle, cbOutput, pUser)

        Return nRet
    End Function

    ''' <summary>
    ''' 注册RGB图像数据的回调。设备开始取流后，SDK会收到图像后调用此函数将图像传到应用层
    ''' </summary>
    ''' <param name="cbOutput">回调函数指针</param>
    ''' <param name="pUser">用户自定义变量</param>
    ''' <returns></returns>
    Public Function RegisterImageCallBackForRGB(ByVal cbOutput As ClsMvCamCtrl.cbOutputExdelegate, ByVal pUser As IntPtr) As Integer

        ' The same delegate-lifetime rule as in RegisterImageCallBackEx applies here.
        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_CC_RegisterImageCallBackForRGB(m_ICamHandle, cbOutput, pUser)

        Return nRet
    End Function

    ''' <summary>
    ''' 注册BGR图像数据的回调。设备开始取流后，SDK会收到图像后调用此函数将图像传到应用层
    ''' </summary>
    ''' <param name="cbOutput">回调函数指针</param>
    ''' <param name="pUser">用户自定义变量</param>
    ''' <returns></returns>
    Public Function RegisterImageCallBackForBGR(ByVal cbOutput As ClsMvCamCtrl.cbOutputExdelegate, ByVal pUser As IntPtr) As Integer

        ' The same delegate-lifetime rule as in RegisterImageCallBackEx applies here.
        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_CC_RegisterImageCallBackForBGR(m_ICamHandle, cbOutput, pUser)

        Return nRet
    End Function

    ''' <summary>
    ''' 获取一帧RGB数据
    ''' </summary>
    ''' <param name="pData">数据接收缓存</param>
    ''' <param name="nDataSize">数据缓存大小</param>
    ''' <param name="pFrameInfo">收到的帧信息</param>
    ''' <param name="nMsec">等待超时时间</param>
    ''' <returns></returns>
    Public Function GetImageForRGB(pData As IntPtr, nDataSize As Integer, ByRef pFrameInfo As ClsMvCamCtrl.MV_FRAME_OUT_INFO_EX, nMsec As Integer) As Integer

        ' The caller owns pData and must size it with nDataSize. The frame details come back
        ' through pFrameInfo, and the return value is only the status.
        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_CC_GetImageForRGB(m_ICamHandle, pData, nDataSize, pFrameInfo, nMsec)

        Return nRet
    End Function

    ''' <summary>
    ''' 获取一帧BGR数据
    ''' </summary>
    ''' <param name="pData">数据接收缓存</param>
    ''' <param name="nDataSize">数据缓存大小</param>
    ''' <param name="pFrameInfo">收到的帧信息</param>
    ''' <param name="nMsec">等待超时时间</param>
    ''' <returns></returns>
    Public Function GetImageForBGR(pData As IntPtr, nDataSize As Integer, ByRef pFrameInfo As ClsMvCamCtrl.MV_FRAME_OUT_INFO_EX, nMsec As Integer) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The arguments go unchanged to the SDK's BGR variant of the RGB call above.
        nRet = ClsMvCamCtrl.MV_CC_GetImageForBGR(m_ICamHandle, pData, nDataSize, pFrameInfo, nMsec)

        Return nRet
    End Function


    ''' <summary>
    ''' 从指定流通道获取一帧原始图像数据（旧版，不建议使用）
    ''' </summary>
    ''' <param name="pData">图像数据缓存地址，需用户分配</param>
    ''' <param name="nDataSize">图像数据缓冲大小，请大于一帧图像大小</param>
    ''' <param name="pFrameInfo">图像属性，用于带出宽，高和格式化类型 请参阅MV_FRAME_OUT_INFO相关</param>
    ''' <param name="nMsec">超时时间，推荐设置为大于1000 如果在超时时间内没有获取到数据，函数会返回错误</param>
    ''' <returns></returns>
    Public Function GetOneFrameTimeout(pData As IntPtr, nDataSize As Integer, ByRef pFrameInfo As ClsMvCamCtrl.MV_FRAME_OUT_INFO_EX, nMsec As Integer) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The call follows the same buffer and timeout contract as GetImageForRGB, but returns the
        ' frame without conversion.
        nRet = ClsMvCamCtrl.MV_CC_GetOneFrameTimeout(m_ICamHandle, pData, nDataSize, pFrameInfo, nMsec)

        Return nRet
    End Function

    ''' <summary>
    ''' 清除图像缓存区
    ''' </summary>
    ''' <returns></returns>
    Public Function ClearImageBuffer() As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The SDK's acquisition buffer is emptied; frames still in it are lost.
        nRet = ClsMvCamCtrl.MV_CC_ClearImageBuffer(m_ICamHandle)

        Return nRet
    End Function

    ''' <summary>
    ''' 获取采集缓存中已有帧数
    ''' </summary>
    ''' <param name="pnValidImageNum">当前采集缓存中已有帧数</param>
    ''' <returns></returns>
    Public Function GetValidImageNum(ByRef pnValidImageNum As UInt32) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The frame count comes back through pnValidImageNum. The return value is the status, not
        ' the count.
        nRet = ClsMvCamCtrl.MV_CC_GetValidImageNum(m_ICamHandle, pnValidImageNum)

        Return nRet
    End Function

    ''' <summary>
    ''' 显示一帧图像
    ''' </summary>
    ''' <param name="hWnd">显示窗口句柄</param>
    ''' <param name="pDisplayInfoEx">显示信息</param>
    ''' <returns></returns>
    Public Function DisplayOneFrameEx(hWnd As IntPtr, ByRef pDisplayInfoEx As ClsMvCamCtrl.MV_DISPLAY_FRAME_INFO_EX) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The display details go to the SDK by reference, along with the target window handle.
        nRet = ClsMvCamCtrl.MV_CC_DisplayOneFrameEx(m_ICamHandle, hWnd, pDisplayInfoEx)

        Return nRet
    End Function


    ''' <summary>
    ''' 设置采集图像节点数量
    ''' </summary>
    ''' <param name="nNum"> 图像节点个数（大于等于1 启动采集时，库会分配NodeNum个缓存节点用于采集。</param>
    ''' <returns></returns>
    Public Function SetImageNodeNum(nNum As UInt32) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' nNum goes to the SDK unchecked, so values outside its range come back only as an error
        ' status.
        nRet = ClsMvCamCtrl.MV_CC_SetImageNodeNum(m_ICamHandle, nNum)

        Return nRet
    End Function

    ''' <summary>
    ''' 设置取流策略
    ''' </summary>
    ''' <param name="enGrabStrategy">取流策略枚举</param>
    ''' <returns></returns>
    Public Function SetGrabStrategy(enGrabStrategy As ClsMvCamCtrl.MV_GRAB_STRATEGY) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The strategy value is forwarded as-is.
        nRet = ClsMvCamCtrl.MV_CC_SetGrabStrategy(m_ICamHandle, enGrabStrategy)

        Return nRet
    End Function


    ''' <summary>
    ''' 设置输出缓存大小
    ''' </summary>
    ''' <param name="nOutputQueueSize">缓存数量 大于1</param>
    ''' <returns></returns>
    Public Function SetOutputQueueSize(nOutputQueueSize As UInt32) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The queue size is forwarded unchecked.
        nRet = ClsMvCamCtrl.MV_CC_SetOutputQueueSize(m_ICamHandle, nOutputQueueSize)

        Return nRet
    End Function

    ''' <summary>
    ''' 获取设备信息
    ''' </summary>
    ''' <param name="stDevInfo">设备信息结构体指针</param>
    ''' <returns></returns>
    Public Function GetDeviceInfo(ByRef stDevInfo As ClsMvCamCtrl.MV_CC_DEVICE_INFO) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' stDevInfo is filled through the reference on success.
        nRet = ClsMvCamCtrl.MV_CC_GetDeviceInfo(m_ICamHandle, stDevInfo)

        Return nRet
    End Function

    ''' <summary>
    ''' 获取所有匹配信息
    ''' </summary>
    ''' <param name="stInfo">二级指针（所有匹配的信息）</param>
    ''' <returns></returns>
    Public Function GetAllMatchInfo(ByRef stInfo As ClsMvCamCtrl.MV_ALL_MATCH_INFO) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' stInfo is passed by reference and filled by the SDK.
        nRet = ClsMvCamCtrl.MV_CC_GetAllMatchInfo(m_ICamHandle, stInfo)

        Return nRet
    End Function


    ''' <summary>
    ''' 注册所有的设备事件回调
    ''' </summary>
    ''' <param name="cbEvent">回调函数指针</param>
    ''' <param name="pUser">用户自定义变量</param>
    ''' <returns></returns>
    Public Function RegisterAllEventCallBack(ByVal cbEvent As ClsMvCamCtrl.cbEventdelegateEx, ByVal pUser As IntPtr) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The same delegate-lifetime rule as for the image callbacks applies to cbEvent.
        nRet = ClsMvCamCtrl.MV_CC_RegisterAllEventCallBack(m_ICamHandle, cbEvent, pUser)

        Return nRet
    End Function

    ''' <summary>
    ''' 本地升级
    ''' </summary>
    ''' <param name="strFilePathName">文件名</param>
    ''' <returns></returns>
    Public Function LocalUpgrade(ByVal strFilePathName As String) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The path string goes to the SDK unchanged. Progress can then be polled with
        ' GetUpgradeProcess.
        nRet = ClsMvCamCtrl.MV_CC_LocalUpgrade(m_ICamHandle, strFilePathName)

        Return nRet
    End Function

    ''' <summary>
    ''' 获取升级进度
    ''' </summary>
    ''' <param name="pnProcess">升级进度指针（0-100）</param>
    ''' <returns></returns>
    Public Function GetUpgradeProcess(ByRef pnProcess As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' Progress comes back through pnProcess, and the return value is only the status.
        nRet = ClsMvCamCtrl.MV_CC_GetUpgradeProcess(m_ICamHandle, pnProcess)

        Return nRet
    End Function

    ''' <summary>
    ''' 读内存
    ''' </summary>
    ''' <param name="pBuffer">保存数据的缓存指针</param>
    ''' <param name="nAddress">要读取的起始地址</param>
    ''' <param name="nLength">要读取的长度</param>
    ''' <returns></returns>
    Public Function ReadMemory(ByVal pBuffer As IntPtr, ByVal nAddress As Long, ByVal nLength As Long) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' pBuffer must hold at least nLength bytes, because the SDK writes that many into it.
        nRet = ClsMvCamCtrl.MV_CC_ReadMemory(m_ICamHandle, pBuffer, nAddress, nLength)

        Return nRet
    End Function

    ''' <summary>
    ''' 写内存
    ''' </summary>
    ''' <param name="pBuffer">待写入数据的缓存指针</param>
    ''' <param name="nAddress">要写入的起始地址</param>
    ''' <param name="nLength">要写入的长度</param>
    ''' <returns></returns>
    Public Function WriteMemory(ByVal pBuffer As IntPtr, ByVal nAddress As Long, ByVal nLength As Long) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' nLength bytes are read from pBuffer and written to the device at nAddress.
        nRet = ClsMvCamCtrl.MV_CC_WriteMemory(m_ICamHandle, pBuffer, nAddress, nLength)

        Return nRet
    End Function


    ''' <summary>
    ''' 注册异常消息回调
    ''' </summary>
    ''' <param name="cbException">回调函数指针</param>
    ''' <param name="pUser">用户自定义变量</param>
    ''' <returns></returns>
    Public Function RegisterExceptionCallBack(ByVal cbException As ClsMvCamCtrl.cbExceptiondelegate, ByVal pUser As IntPtr) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The same delegate-lifetime rule applies to cbException.
        nRet = ClsMvCamCtrl.MV_CC_RegisterExceptionCallBack(m_ICamHandle, cbException, pUser)

        Return nRet
    End Function


    ''' <summary>
    ''' 注册单个事件回调
    ''' </summary>
    ''' <param name="strEventName">事件名称</param>
    ''' <param name="cbEvent">回调函数指针</param>
    ''' <param name="pUser">用户自定义变量</param>
    ''' <returns></returns>
    Public Function RegisterEventCallBackEx(ByVal strEventName As String, ByVal cbEvent As ClsMvCamCtrl.cbEventdelegateEx, ByVal pUser As IntPtr) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The event name is forwarded as a string along with the callback, which must stay
        ' referenced while registered.
        nRet = ClsMvCamCtrl.MV_CC_RegisterEventCallBackEx(m_ICamHandle, strEventName, cbEvent, pUser)

        Return nRet
    End Function

    Public Function GIGE_SetIpConfig(ByVal nType As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' nType is forwarded without any check.
        nRet = ClsMvCamCtrl.MV_GIGE_SetIpConfig(m_ICamHandle, nType)

        Return nRet
    End Function

    Public Function GIGE_SetNetTransMode(nType As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_GIGE_SetNetTransMode(m_ICamHandle, nType)

        Return nRet
    End Function

    Public Function GIGE_GetNetTransInfo(ByRef stInfo As ClsMvCamCtrl.MV_NETTRANS_INFO) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The SDK fills stInfo through the reference.
        nRet = ClsMvCamCtrl.MV_GIGE_GetNetTransInfo(m_ICamHandle, stInfo)

        Return nRet
    End Function

    Public Function GIGE_SetGvspTimeout(ByVal nMillisec As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_GIGE_SetGvspTimeout(m_ICamHandle, nMillisec)

        Return nRet
    End Function

    Public Function GIGE_GetGvspTimeout(ByRef pMillisec As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The timeout comes back through pMillisec.
        nRet = ClsMvCamCtrl.MV_GIGE_GetGvspTimeout(m_ICamHandle, pMillisec)

        Return nRet
    End Function

    Public Function GIGE_SetGvcpTimeout(nMillisec As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_GIGE_SetGvcpTimeout(m_ICamHandle, nMillisec)

        Return nRet
    End Function

    Public Function GIGE_GetGvcpTimeout(ByRef pMillisec As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The timeout comes back through pMillisec.
        nRet = ClsMvCamCtrl.MV_GIGE_GetGvcpTimeout(m_ICamHandle, pMillisec)

        Return nRet
    End Function

    Public Function GIGE_SetRetryGvcpTimes(ByVal nRetryGvcpTimes As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The retry count is forwarded unchecked.
        nRet = ClsMvCamCtrl.MV_GIGE_SetRetryGvcpTimes(m_ICamHandle, nRetryGvcpTimes)

        Return nRet
    End Function


    Public Function GIGE_GetRetryGvcpTimes(ByRef pRetryGvcpTimes As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_GIGE_GetRetryGvcpTimes(m_ICamHandle, pRetryGvcpTimes)

        Return nRet
    End Function


    Public Function GIGE_SetResend(ByVal bEnable As UInteger, ByVal nMaxResendPercent As UInteger, ByVal nResendTimeout As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' All three values go straight to the SDK with no range checks.
        nRet = ClsMvCamCtrl.MV_GIGE_SetResend(m_ICamHandle, bEnable, nMaxResendPercent, nResendTimeout)

        Return nRet
    End Function

    Public Function GIGE_SetResendMaxRetryTimes(ByVal nRetryTimes As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_GIGE_SetResendMaxRetryTimes(m_ICamHandle, nRetryTimes)

        Return nRet
    End Function

    Public Function GIGE_GetResendMaxRetryTimes(ByRef pnRetryTimes As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The current count comes back through pnRetryTimes.
        nRet = ClsMvCamCtrl.MV_GIGE_GetResendMaxRetryTimes(m_ICamHandle, pnRetryTimes)

        Return nRet
    End Function

    Public Function GIGE_SetResendTimeInterval(nMillisec As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        nRet = ClsMvCamCtrl.MV_GIGE_SetResendTimeInterval(m_ICamHandle, nMillisec)

        Return nRet
    End Function

    Public Function GIGE_GetResendTimeInterval(ByRef pnMillisec As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The interval comes back through pnMillisec.
        nRet = ClsMvCamCtrl.MV_GIGE_GetResendTimeInterval(m_ICamHandle, pnMillisec)

        Return nRet
    End Function


    Public Function GIGE_SetTransmissionType(ByRef stTransmissionType As ClsMvCamCtrl.MV_TRANSMISSION_TYPE) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The structure is passed by reference to the SDK.
        nRet = ClsMvCamCtrl.MV_GIGE_SetTransmissionType(m_ICamHandle, stTransmissionType)

        Return nRet
    End Function

    Public Function CAML_SetDeviceBauderate(nBaudrate As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The baud rate is forwarded unchecked.
        nRet = ClsMvCamCtrl.MV_CAML_SetDeviceBaudrate(m_ICamHandle, nBaudrate)

        Return nRet

    End Function

    Public Function CAML_GetDeviceBauderate(ByRef pnCurrentBaudrate As UInteger) As Integer

        If m_ICamHandle = IntPtr.Zero Then Return Integer.MinValue

        Dim nRet As Integer

        ' The current rate comes back through pnCurrentBaudrate, and the return value is only the
        ' status.
        nRet = ClsMvCamCtrl.MV_CAML_GetDeviceBaudrate(m_ICamHandle, pnCurrentBaudrate)

        Return nRet

    End Function


#End Region

End Class

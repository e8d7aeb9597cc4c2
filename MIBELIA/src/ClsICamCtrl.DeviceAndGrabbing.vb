' Opens, configures and streams from one camera through one of two native wrappers: ClsMvCamCtrl
' when DeviceType is ICAM and ClsChinaVision when it is CNICAM. Nearly every method branches on
' DeviceType. CreateDeviceEx finds the serial number in the wrapper's ICamInfoList, creates the
' native handle in m_ICamHandle, and opens or attaches the camera; for CNICAM it also copies the
' capability structure into the class's range and option fields and registers the frame callback.
' The grabbing, buffer and display methods return an error code until a handle exists. For CNICAM,
' frames reach GetImageBuffer only through the m_FrameInfoCQ queue that the callback fills.
Imports System.ComponentModel
Imports System.Collections.Concurrent
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text


Imports GSDBLib.GSDbCtrl

Partial Public Class ClsICamCtrl

    'China Vision 

    '************************************************
    '設定GigE IP位址
    '目前的IP位址
    '目前Subnet mask碼
    '目前預設閘道


    '相機內設設定
    '觸發模式
    '影像解析度
    '色溫
    '輸出格式
    'FPS
    'Packet長度
    'BultinLut
    '輸入端子
    '輸出端子
    '曝光上下限
    '影像解析度上下限
    'RGB Gain上下限
    '飽和度上下限
    'Gamma上下限
    '對比度上下限
    '銳利度上下限
    '如果Feature.xml中有些旗標為真，代表硬體支援ICam的特性

    Public Function CreateDeviceEx(ByVal sn As String) As Integer

        '建立Device Handle
        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM AndAlso ClsMvCamCtrl.ICamInfoList IsNot Nothing Then
            ' Serial numbers match by prefix in either direction: sn "12345" matches list entries
            ' "123" and "123456". The first matching entry is used, so a short entry can claim a
            ' longer serial.
            For i = 0 To ClsMvCamCtrl.ICamInfoList.Length - 1
                Dim s = ClsMvCamCtrl.ICamInfoList(i).sn
                If sn.StartsWith(s) OrElse s.StartsWith(sn) Then
                    Dim ret As Integer
                    ' An entry with type 1 is created through the GenTL device info, and any other
                    ' type through the plain device info. Whichever info was used is kept in
                    ' m_ICamInfo for later calls.
                    If ClsMvCamCtrl.ICamInfoList(i).type = 1 Then
                        Dim device = ClsMvCamCtrl.ICamInfoList(i).stGentlDevInfo
                        ret = CreateDeviceByGenTL(device)
                        m_ICamInfo.stGentlDevInfo = device
                    Else
                        Dim device = ClsMvCamCtrl.ICamInfoList(i).stDevInfo
                        ret = CreateDevice(device)
                        m_ICamInfo.stDevInfo = device
                    End If
                    ' The device is opened in exclusive mode only if handle creation succeeded.
                    ' Both feature loads below run whatever ret holds.
                    If (ret = ClsMvCamCtrl.MV_OK) Then
                        ret = OpenDevice()
                    End If
                    LoadICAMFeatureXML()
                    LoadICAMFeatures()
                    ' DeviceType is tested again after the feature loads. The Else branch runs
                    ' only if those loads changed it away from ICAM. In that case the device is
                    ' closed, its handle destroyed, and the search moves on to later entries.
                    If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                        Return ret
                    Else
                        ClsMvCamCtrl.MV_CC_CloseDevice(m_ICamHandle)
                        DestroyHandle()
                    End If
                End If
            Next
        End If

        ' This branch can still run after the ICAM loop if DeviceType was changed to CNICAM during
        ' that loop's feature loading.
        If DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM AndAlso ClsChinaVision.ICamInfoList IsNot Nothing Then
            For i = 0 To ClsChinaVision.ICamInfoList.Length - 1
                Dim s = ClsChinaVision.ICamInfoList(i).sn
                If sn.StartsWith(s) OrElse s.StartsWith(sn) Then
                    Dim ret As Integer
                    If ClsChinaVision.ICamInfoList(i).type = 1 Then
                    Else
                        Dim device = ClsChinaVision.ICamInfoList(i).sdkCameraDevInfo
                        ' Two handles are kept. The grabber goes in m_ICamHandle and drives live
                        ' capture and the display window. The camera handle taken from it goes in
                        ' m_CNICamHandle and is used for image processing and parameter calls.
                        ret = ClsChinaVision.CameraGrabber_Create(m_ICamHandle, device)
                        If (ret = CAMERA_STATUS_SUCCESS) Then
                            ret = ClsChinaVision.CameraGrabber_GetCameraHandle(m_ICamHandle, m_CNICamHandle)
                            m_ICamInfo.sdkCameraDevInfo = device
                        End If
                    End If
                    ' Capability parsing and frame-callback registration happen only after a
                    ' successful create. Without them, no frames are ever queued for
                    ' GetImageBuffer.
                    If ret = CAMERA_STATUS_SUCCESS Then
                        LoadICAMFeatures()
                        AnalyzeCapability()
                    End If
                    ' The first matching entry ends the search, whether or not creation succeeded.
                    Return ret
                End If
            Next
        End If

        ' -1 means no entry matched, or neither list was available for the current DeviceType.
        Return -1
    End Function
    ''' <summary>
    ''' Any existing handle is destroyed first so that creating a new one does not leave the old
    ''' native handle open.
    ''' </summary>
    Public Function CreateDevice(ByRef stDevInfo As ClsMvCamCtrl.MV_CC_DEVICE_INFO) As Integer
        If (Not m_ICamHandle = IntPtr.Zero) Then
            ClsMvCamCtrl.MV_CC_DestroyHandle(m_ICamHandle)
            m_ICamHandle = IntPtr.Zero
        End If

        Return ClsMvCamCtrl.MV_CC_CreateHandle(m_ICamHandle, stDevInfo)
    End Function
    ''' <summary>
    ''' Same replace-then-create rule as CreateDevice, but the handle is built from GenTL device
    ''' info.
    ''' </summary>
    Public Function CreateDeviceByGenTL(ByRef stDevInfo As ClsMvCamCtrl.MV_GENTL_DEV_INFO) As Integer

        If (Not IntPtr.Zero = m_ICamHandle) Then
            ClsMvCamCtrl.MV_CC_DestroyHandle(m_ICamHandle)
            m_ICamHandle = IntPtr.Zero
        End If


        Return ClsMvCamCtrl.MV_CC_CreateHandleByGenTL(m_ICamHandle, stDevInfo)
    End Function
    ''' <summary>
    ''' Same replace-then-create rule as CreateDevice, using the SDK's create call without logging.
    ''' </summary>
    Public Function CreateDeviceWithoutLog(ByRef stDevInfo As ClsMvCamCtrl.MV_CC_DEVICE_INFO) As Integer
        If (Not m_ICamHandle = IntPtr.Zero) Then
            ClsMvCamCtrl.MV_CC_DestroyHandle(m_ICamHandle)
            m_ICamHandle = IntPtr.Zero
        End If

        Return ClsMvCamCtrl.MV_CC_CreateHandleWithoutLog(m_ICamHandle, stDevInfo)
    End Function

    ''' <summary>
    ''' Integer.MinValue is returned without calling the SDK when no handle has been created.
    ''' Otherwise the device opens with exclusive access and a switchover key of 0.
    ''' </summary>
    Private Function OpenDevice() As Integer
        If (IntPtr.Zero = m_ICamHandle) Then
            Return Integer.MinValue
        End If

        Return ClsMvCamCtrl.MV_CC_OpenDevice(m_ICamHandle, ClsMvCamCtrl.MV_ACCESS_Exclusive, 0)
    End Function
    ''' <summary>
    ''' Same as the parameterless overload, but the caller chooses the access mode and switchover
    ''' key.
    ''' </summary>
    Private Function OpenDevice(ByVal nAccessMode As Integer, ByVal nSwitchoverKey As Short) As Integer
        If (IntPtr.Zero = m_ICamHandle) Then
            Return Integer.MinValue
        End If

        Return ClsMvCamCtrl.MV_CC_OpenDevice(m_ICamHandle, nAccessMode, nSwitchoverKey)
    End Function
    ''' <summary>
    ''' Returns 0 when there is no handle. For ICAM it returns the SDK's destroy result; for CNICAM
    ''' it returns 0 regardless of the uninit call. Both paths clear m_ICamHandle, so a second call
    ''' does nothing.
    ''' </summary>
    Public Function DestroyDevice() As Integer
        Dim nRet As Integer = 0

        If Not m_ICamHandle = IntPtr.Zero Then
            If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                nRet = ClsMvCamCtrl.MV_CC_DestroyHandle(m_ICamHandle)
                m_ICamHandle = IntPtr.Zero
            ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                ' The CNICAM camera is released through CNICamHandle, and the result of
                ' CameraUnInit is not kept.
                ClsChinaVision.CameraUnInit(CNICamHandle)
                m_ICamHandle = IntPtr.Zero
            End If
        End If

        Return nRet
    End Function
    ''' <summary>
    ''' Calls the SDK destroy without checking for a zero handle, then clears the field.
    ''' </summary>
    Public Function DestroyHandle() As Integer
        Dim nRet As Integer = ClsMvCamCtrl.MV_CC_DestroyHandle(m_ICamHandle)
        m_ICamHandle = IntPtr.Zero
        Return nRet
    End Function
    '分析CapPility這個結構來設置介面上的顯示
    Private Sub AnalyzeCapability()

        Dim strName As String = ""
        Dim strGevCurrentIPAddress As String = ""
        Dim strGevCurrentSubnetMask As String = ""
        Dim strGevCurrentDefaultGateway As String = ""
        Dim strManufacturerName As String = ""
        Dim strModelName As String = ""
        Dim strDeviceVersion As String = ""
        Dim strSerialNumber As String = ""

        Dim iStatus As Integer
        Dim stCapability As ClsChinaVision.tSdkCameraCapbility


        '更新 CapPility
        iStatus = ClsChinaVision.CameraGetCapability(CNICamHandle, stCapability)

        ' The frame callback registered below runs on the SDK's thread, and m_GetImageBufferObj is
        ' recreated here for it to use.
        m_GetImageBufferObj = New Object
        ' The delegate is stored in a field so the garbage collector cannot reclaim it while
        ' native code still holds its address.
        m_FrameCallback = New ClsChinaVision.CB_CameraGrabberFrameListener(AddressOf CNICamFrameCallback)
        ClsChinaVision.CameraGrabber_SetFrameListener(m_ICamHandle, m_FrameCallback, IntPtr.Zero)
        ' One aligned output buffer sized for the largest frame at 4 bytes per pixel is reused by
        ' DisplayOneFrame for every frame. For example, 1920 by 1080 gives 8,294,400 bytes,
        ' aligned to 16.
        m_pFrameBuffer = ClsChinaVision.CameraAlignMalloc(stCapability.sResolutionRange.iWidthMax * stCapability.sResolutionRange.iHeightMax * 4, 16)
        ' Mono sensors are switched to 8-bit mono ISP output.
        If stCapability.sIspCapacity.bMonoSensor Then
            CameraSetIspOutFormat(ClsChinaVision.CAMERA_MEDIA_TYPE_MONO8)
        End If
        'GETTrigger
        Dim nSizeOneStruct As Integer = Marshal.SizeOf(GetType(ClsChinaVision.tSdkTrigger))
        ' Each descriptor list is a native array of iTriggerDesc-style counts of structs. The
        ' pointer is advanced by Marshal.SizeOf of the struct after each copy. The same walk
        ' repeats for every list below.
        Dim pStructure As IntPtr = stCapability.pTriggerDesc
        For i = 0 To stCapability.iTriggerDesc - 1
            Dim stStructure = Marshal.PtrToStructure(Of ClsChinaVision.tSdkTrigger)(pStructure)
            pStructure = IntPtr.Add(pStructure, nSizeOneStruct)
            ' Descriptions are fixed-size byte arrays decoded with the system default encoding.
            ' Padding NUL characters are trimmed from both ends.
            strName = System.Text.Encoding.Default.GetString(stStructure.acDescription).Trim(vbNullChar)
            ' The array grows by one element per entry: Nothing becomes length 1, and ReDim to the
            ' current Length adds one slot. Existing entries are kept, so calling this method
            ' again appends to what is already there.
            If m_ICamTriggers Is Nothing Then
                ReDim Preserve m_ICamTriggers(0)                    '宣告單一
            Else
                ReDim Preserve m_ICamTriggers(m_ICamTriggers.Length)
            End If
            m_ICamTriggers(m_ICamTriggers.Length - 1).Index = stStructure.iIndex
            m_ICamTriggers(m_ICamTriggers.Length - 1).Description = strName
        Next

        'GetImageSize
        nSizeOneStruct = Marshal.SizeOf(GetType(ClsChinaVision.tSdkImageResolution))
        ' Resolution entries also carry the bin, skip and resample modes, the field-of-view
        ' offsets and size, the output size, and the hardware and software zoom sizes.
        pStructure = stCapability.pImageSizeDesc
        For i = 0 To stCapability.iImageSizeDesc - 1
            Dim stStructure = Marshal.PtrToStructure(Of ClsChinaVision.tSdkImageResolution)(pStructure)
            pStructure = IntPtr.Add(pStructure, nSizeOneStruct)
            strName = System.Text.Encoding.Default.GetString(stStructure.acDescription).Trim(vbNullChar)
            If m_ICamImageResolutions Is Nothing Then
                ReDim Preserve m_ICamImageResolutions(0)
            Else
                ReDim Preserve m_ICamImageResolutions(m_ICamImageResolutions.Length)
            End If
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).Index = stStructure.iIndex
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).Description = strName
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).BinSumMode = stStructure.uBinSumMode
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).BinAverageMode = stStructure.uBinAverageMode
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).SkipMode = stStructure.uSkipMode
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).ResampleMask = stStructure.uResampleMask
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).HOffsetFOV = stStructure.iHOffsetFOV
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).VOffsetFOV = stStructure.iVOffsetFOV
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).WidthFOV = stStructure.iWidthFOV
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).HeightFOV = stStructure.iHeightFOV
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).Width = stStructure.iWidth
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).Height = stStructure.iHeight
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).WidthZoomHd = stStructure.iWidthZoomHd
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).HeightZoomHd = stStructure.iHeightZoomHd
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).WidthZoomSw = stStructure.iWidthZoomSw
            m_ICamImageResolutions(m_ICamImageResolutions.Length - 1).HeightZoomSw = stStructure.iHeightZoomSw
        Next

        'GetColorTemperature
        nSizeOneStruct = Marshal.SizeOf(GetType(ClsChinaVision.tSdkColorTemperatureDes))
        pStructure = stCapability.pClrTempDesc
        For i = 0 To stCapability.iClrTempDesc - 1
            Dim stStructure = Marshal.PtrToStructure(Of ClsChinaVision.tSdkColorTemperatureDes)(pStructure)
            pStructure = IntPtr.Add(pStructure, nSizeOneStruct)
            strName = System.Text.Encoding.Default.GetString(stStructure.acDescription).Trim(vbNullChar)
            If m_ICamColorTemperatures Is Nothing Then
                ReDim Preserve m_ICamColorTemperatures(0)
            Else
                ReDim Preserve m_ICamColorTemperatures(m_ICamColorTemperatures.Length)
            End If
            m_ICamColorTemperatures(m_ICamColorTemperatures.Length - 1).Index = stStructure.iIndex
            m_ICamColorTemperatures(m_ICamColorTemperatures.Length - 1).Description = strName
        Next

        'GetMediaType
        nSizeOneStruct = Marshal.SizeOf(GetType(ClsChinaVision.tSdkMediaType))
        ' Each media-type entry keeps the SDK's media type code alongside its index and
        ' description.
        pStructure = stCapability.pMediaTypeDesc
        For i = 0 To stCapability.iMediaTypdeDesc - 1
            Dim stStructure = Marshal.PtrToStructure(Of ClsChinaVision.tSdkMediaType)(pStructure)
            pStructure = IntPtr.Add(pStructure, nSizeOneStruct)
            strName = System.Text.Encoding.Default.GetString(stStructure.acDescription).Trim(vbNullChar)
            If m_ICamMediaTypes Is Nothing Then
                ReDim Preserve m_ICamMediaTypes(0)
            Else
                ReDim Preserve m_ICamMediaTypes(m_ICamMediaTypes.Length)
            End If
            m_ICamMediaTypes(m_ICamMediaTypes.Length - 1).Index = stStructure.iIndex
            m_ICamMediaTypes(m_ICamMediaTypes.Length - 1).Description = strName
            m_ICamMediaTypes(m_ICamMediaTypes.Length - 1).MediaType = stStructure.iMediaType
        Next

        'GetFingSpeed
        nSizeOneStruct = Marshal.SizeOf(GetType(ClsChinaVision.tSdkFrameSpeed))
        pStructure = stCapability.pFrameSpeedDesc
        For i = 0 To stCapability.iFrameSpeedDesc - 1
            Dim stStructure = Marshal.PtrToStructure(Of ClsChinaVision.tSdkFrameSpeed)(pStructure)
            pStructure = IntPtr.Add(pStructure, nSizeOneStruct)
            strName = System.Text.Encoding.Default.GetString(stStructure.acDescription).Trim(vbNullChar)
            If m_ICamFrameSpeeds Is Nothing Then
                ReDim Preserve m_ICamFrameSpeeds(0)
            Else
                ReDim Preserve m_ICamFrameSpeeds(m_ICamFrameSpeeds.Length)
            End If
            m_ICamFrameSpeeds(m_ICamFrameSpeeds.Length - 1).Index = stStructure.iIndex
            m_ICamFrameSpeeds(m_ICamFrameSpeeds.Length - 1).Description = strName
        Next

        'GetPackLength
        nSizeOneStruct = Marshal.SizeOf(GetType(ClsChinaVision.tSdkPackLength))
        pStructure = stCapability.pPackLenDesc
        For i = 0 To stCapability.iPackLenDesc - 1
            Dim stStructure = Marshal.PtrToStructure(Of ClsChinaVision.tSdkPackLength)(pStructure)
            pStructure = IntPtr.Add(pStructure, nSizeOneStruct)
            strName = System.Text.Encoding.Default.GetString(stStructure.acDescription).Trim(vbNullChar)
            If m_ICamPackLength Is Nothing Then
                ReDim Preserve m_ICamPackLength(0)
            Else
                ReDim Preserve m_ICamPackLength(m_ICamPackLength.Length)
            End If
            m_ICamPackLength(m_ICamPackLength.Length - 1).Index = stStructure.iIndex
            m_ICamPackLength(m_ICamPackLength.Length - 1).Description = strName
        Next

        'GetPresetLut
        nSizeOneStruct = Marshal.SizeOf(GetType(ClsChinaVision.tSdkPresetLut))
        pStructure = stCapability.pPresetLutDesc
        For i = 0 To stCapability.iPresetLutDesc - 1
            Dim stStructure = Marshal.PtrToStructure(Of ClsChinaVision.tSdkPresetLut)(pStructure)
            pStructure = IntPtr.Add(pStructure, nSizeOneStruct)
            strName = System.Text.Encoding.Default.GetString(stStructure.acDescription).Trim(vbNullChar)
            If m_ICamPresetLuts Is Nothing Then
                ReDim Preserve m_ICamPresetLuts(0)
            Else
                ReDim Preserve m_ICamPresetLuts(m_ICamPresetLuts.Length)
            End If
            m_ICamPresetLuts(m_ICamPresetLuts.Length - 1).Index = stStructure.iIndex
            m_ICamPresetLuts(m_ICamPresetLuts.Length - 1).Description = strName
        Next

        'IO
        m_ICamOutputIoCounts = stCapability.iOutputIoCounts
        m_ICamInputIoCounts = stCapability.iInputIoCounts

        'ExposeRange
        m_ICamExposeRange.TargetMin = stCapability.sExposeDesc.uiTargetMin
        m_ICamExposeRange.TargetMax = stCapability.sExposeDesc.uiTargetMax
        m_ICamExposeRange.AnalogGainMin = stCapability.sExposeDesc.uiAnalogGainMin
        m_ICamExposeRange.AnalogGainMax = stCapability.sExposeDesc.uiAnalogGainMax
        m_ICamExposeRange.AnalogGainStep = stCapability.sExposeDesc.fAnalogGainStep
        m_ICamExposeRange.ExposeTimeMin = stCapability.sExposeDesc.uiExposeTimeMin
        m_ICamExposeRange.ExposeTimeMax = stCapability.sExposeDesc.uiExposeTimeMax

        'Resolution
        m_ICamResolutionRange.HeightMax = stCapability.sResolutionRange.iHeightMax
        m_ICamResolutionRange.HeightMin = stCapability.sResolutionRange.iHeightMin
        m_ICamResolutionRange.WidthMax = stCapability.sResolutionRange.iWidthMax
        m_ICamResolutionRange.WidthMin = stCapability.sResolutionRange.iWidthMin
        m_ICamResolutionRange.SkipModeMask = stCapability.sResolutionRange.uSkipModeMask
        m_ICamResolutionRange.BinSumModeMask = stCapability.sResolutionRange.uBinSumModeMask
        m_ICamResolutionRange.BinAverageModeMask = stCapability.sResolutionRange.uBinAverageModeMask
        m_ICamResolutionRange.ResampleMask = stCapability.sResolutionRange.uResampleMask

        'RGBGain
        m_ICamRGBGainRange.RGainMin = stCapability.sRgbGainRange.iRGainMin
        m_ICamRGBGainRange.RGainMax = stCapability.sRgbGainRange.iRGainMax
        m_ICamRGBGainRange.GGainMin = stCapability.sRgbGainRange.iGGainMin
        m_ICamRGBGainRange.GGainMax = stCapability.sRgbGainRange.iGGainMax
        m_ICamRGBGainRange.BGainMin = stCapability.sRgbGainRange.iBGainMin
        m_ICamRGBGainRange.BGainMax = stCapability.sRgbGainRange.iBGainMax

        'Saturation
        m_ICamSaturationRange.Min = stCapability.sSaturationRange.iMin
        m_ICamSaturationRange.Max = stCapability.sSaturationRange.iMax

        'Gamma
        m_ICamGammaRange.Min = stCapability.sGammaRange.iMin
        m_ICamGammaRange.Max = stCapability.sGammaRange.iMax

        'Contrast
        m_ICamContrastRange.Min = stCapability.sContrastRange.iMin
        m_ICamContrastRange.Max = stCapability.sContrastRange.iMax

        'Sharpness
        m_ICamSharpnessRange.Min = stCapability.sSharpnessRange.iMin
        m_ICamSharpnessRange.Max = stCapability.sSharpnessRange.iMax

        'ISP
        m_ICamISPCapacity.MonoSensor = stCapability.sIspCapacity.bMonoSensor
        m_ICamISPCapacity.WbOnce = stCapability.sIspCapacity.bWbOnce
        m_ICamISPCapacity.AutoWb = stCapability.sIspCapacity.bAutoWb
        m_ICamISPCapacity.AutoExposure = stCapability.sIspCapacity.bAutoExposure
        m_ICamISPCapacity.ManualExposure = stCapability.sIspCapacity.bManualExposure
        m_ICamISPCapacity.AntiFlick = stCapability.sIspCapacity.bAntiFlick
        m_ICamISPCapacity.DeviceISP = stCapability.sIspCapacity.bDeviceIsp
        m_ICamISPCapacity.ForceUseDeviceIsp = stCapability.sIspCapacity.bForceUseDeviceIsp
        m_ICamISPCapacity.ZoomHD = stCapability.sIspCapacity.bZoomHD

        '取得Camera的相關資訊
        ClsChinaVision.CameraGetEnumInfo(CNICamHandle, m_ICamInfo.sdkCameraDevInfo)

        ' iStatus is not checked. The three network fields below are assigned from whatever the
        ' call left in the strings.
        iStatus = ClsChinaVision.CameraGigeGetIp(m_ICamInfo.sdkCameraDevInfo, strGevCurrentIPAddress, strGevCurrentSubnetMask, strGevCurrentDefaultGateway, strManufacturerName, strModelName, strDeviceVersion)

        m_GevCurrentIPAddress = strGevCurrentIPAddress
        m_GevCurrentSubnetMask = strGevCurrentSubnetMask
        m_GevCurrentDefaultGateway = strGevCurrentDefaultGateway

    End Sub

    ''' <summary>
    ''' Forwards the output format to the SDK through CNICamHandle and returns the SDK's status.
    ''' </summary>
    Public Function CameraSetIspOutFormat(ByVal uFormat As Integer) As Integer
        Return ClsChinaVision.CameraSetIspOutFormat(CNICamHandle, uFormat)
    End Function
    '建立相機視窗
    Public Function CameraDisplayInit(ByVal hWndDisplay As IntPtr) As Integer
        ' The window handle is stored for both device types. ICAM uses it later in
        ' DisplayOneFrame, so nothing more is needed here for ICAM.
        ICamDisplayHandle = hWndDisplay
        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            Return 0
        ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            ' For CNICAM, the grabber is bound to the window only once a camera handle exists;
            ' otherwise -1 is returned.
            If CNICamHandle = 0 Then
                Return -1
            Else
                Return ClsChinaVision.CameraGrabber_SetHWnd(m_ICamHandle, hWndDisplay)
            End If
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Passes the display size straight to the SDK through CNICamHandle.
    ''' </summary>
    Public Function CameraSetDisplaySize(ByVal iDisWidth As Integer, iDisHeight As Integer) As Integer
        Return ClsChinaVision.CameraSetDisplaySize(CNICamHandle, iDisWidth, iDisHeight)
    End Function
    ''' <summary>
    ''' Passes all arguments straight to the SDK's settings-page call, adding CNICamHandle.
    ''' </summary>
    Public Function CameraCreateSettingPage(ByVal hParent As IntPtr, ByRef pWinText As Byte, ByVal pCallbackFunc As IntPtr, ByVal pCallbackCtx As IntPtr, ByVal uReserved As Integer) As Integer
        Return ClsChinaVision.CameraCreateSettingPage(CNICamHandle, hParent, pWinText, pCallbackFunc, pCallbackCtx, uReserved)
    End Function

    ''' <summary>
    ''' ICAM returns Integer.MinValue without a handle. CNICAM returns -1 without a camera handle,
    ''' and any other device type also returns -1.
    ''' </summary>
    Public Function StartGrabbing() As Integer
        Dim nRet As Integer

        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If (IntPtr.Zero = m_ICamHandle) Then
                Return Integer.MinValue
            End If
            nRet = ClsMvCamCtrl.MV_CC_StartGrabbing(m_ICamHandle)
            Return nRet
        ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            If CNICamHandle = 0 Then
                Return -1
            Else
                ' The discarded-frame counter is reset each time live capture starts, so it counts
                ' only the current session.
                m_ICamDiscarded = 0
                Return ClsChinaVision.CameraGrabber_StartLive(m_ICamHandle)
            End If
        Else
            Return -1
        End If

    End Function
    ''' <summary>
    ''' Uses the same handle checks and return codes as StartGrabbing.
    ''' </summary>
    Public Function StopGrabbing() As Integer
        Dim nRet As Integer

        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If (IntPtr.Zero = m_ICamHandle) Then
                Return Integer.MinValue
            End If
            nRet = ClsMvCamCtrl.MV_CC_StopGrabbing(m_ICamHandle)
            Return nRet
        ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            If CNICamHandle = 0 Then
                Return -1
            Else
                Return ClsChinaVision.CameraGrabber_StopLive(m_ICamHandle)
            End If
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' For ICAM, the SDK waits up to nMsec for a frame. Every returned frame must be handed to
    ''' FreeImageBuffer.
    ''' </summary>
    Public Function GetImageBuffer(ByRef pFrame As ICamFrameInfoStructure, ByVal nMsec As Integer) As Integer
        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If (IntPtr.Zero = m_ICamHandle) Then
                Return Integer.MinValue
            End If
            ' pFrame is filled from stOutFrame even when nRet reports failure, so callers must
            ' check the return value first.
            Dim stOutFrame = New ClsMvCamCtrl.MV_FRAME_OUT
            Dim nRet As Integer = ClsMvCamCtrl.MV_CC_GetImageBuffer(m_ICamHandle, stOutFrame, nMsec)
            pFrame.FrameInfo = stOutFrame
            ' FrameTime is the local clock at retrieval, not a camera timestamp.
            pFrame.FrameTime = Now
            pFrame.FramePixelType = stOutFrame.stFrameInfo.enPixelType
            pFrame.FrameLen = stOutFrame.stFrameInfo.nFrameLen
            pFrame.FrameID = stOutFrame.stFrameInfo.nFrameNum
            pFrame.FrameWidth = stOutFrame.stFrameInfo.nWidth
            pFrame.FrameHeight = stOutFrame.stFrameInfo.nHeight
            pFrame.FrameRawBuf = stOutFrame.pBufAddr

            Return nRet
        ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            Dim nRet As Integer = 0
            ' FrameValid starts False so that a frame that is not dequeued is never freed by
            ' FreeImageBuffer.
            pFrame.FrameValid = False
            If CNICamHandle = 0 Then
                Return -1
            Else
                ' For CNICAM, frames come only from the queue filled by the frame callback. nMsec
                ' is not used here: an empty queue returns -1 at once.
                If m_FrameInfoCQ.Count > 0 Then
                    ' TryDequeue still guards the read in case another consumer empties the queue
                    ' after the Count check.
                    If m_FrameInfoCQ.TryDequeue(pFrame) Then
                        pFrame.FrameValid = True
                    End If
                    If pFrame.FrameValid Then
                        Return 0
                    Else
                        Return -1
                    End If
                Else
                    Return -1
                End If
            End If
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' For ICAM, the SDK buffer described by FrameInfo is returned. For CNICAM, only the raw buffer
    ''' of a successfully dequeued frame is released.
    ''' </summary>
    Public Function FreeImageBuffer(ByRef pFrame As ICamFrameInfoStructure) As Integer
        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If (IntPtr.Zero = m_ICamHandle) Then
                Return Integer.MinValue
            End If
            Dim stOutFrame As ClsMvCamCtrl.MV_FRAME_OUT = pFrame.FrameInfo
            Return ClsMvCamCtrl.MV_CC_FreeImageBuffer(m_ICamHandle, stOutFrame)
        ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            ' FreeHGlobal expects memory from Marshal.AllocHGlobal. Freeing the same frame twice
            ' would release that memory twice.
            If pFrame.FrameValid Then
                Marshal.FreeHGlobal(pFrame.FrameRawBuf)
            End If
            Return 0
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' For ICAM, the SDK renders the frame into the window stored by CameraDisplayInit, and the
    ''' handle check matches the other methods.
    ''' </summary>
    Public Function DisplayOneFrame(ByVal pFrame As ICamFrameInfoStructure) As Integer
        If DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If (IntPtr.Zero = m_ICamHandle) Then
                Return Integer.MinValue
            End If
            Dim stOutFrame As ClsMvCamCtrl.MV_FRAME_OUT = pFrame.FrameInfo
            ' Size, length and pixel type come from the stored frame info, while the data pointer
            ' comes from FrameRawBuf.
            Dim info As New ClsMvCamCtrl.MV_DISPLAY_FRAME_INFO()
            info.hWnd = ICamDisplayHandle
            info.pData = pFrame.FrameRawBuf
            info.nDataLen = stOutFrame.stFrameInfo.nFrameLen
            info.nWidth = stOutFrame.stFrameInfo.nWidth
            info.nHeight = stOutFrame.stFrameInfo.nHeight
            info.enPixelType = stOutFrame.stFrameInfo.enPixelType
            Return ClsMvCamCtrl.MV_CC_DisplayOneFrame(m_ICamHandle, info)
        ElseIf DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            Dim stOutFrame As ClsChinaVision.tSdkFrameHead = pFrame.FrameInfo
            ' The CNICAM path runs three steps: the raw frame is processed into the shared
            ' m_pFrameBuffer, overlays are drawn, and the result is shown as RGB24. Each step runs
            ' only if the previous one returned 0.
            Dim nRet As Integer = ClsChinaVision.CameraImageProcess(m_CNICamHandle, pFrame.FrameRawBuf, m_pFrameBuffer, stOutFrame)
            If nRet = 0 Then
                nRet = ClsChinaVision.CameraImageOverlay(m_CNICamHandle, m_pFrameBuffer, stOutFrame)
            End If
            If nRet = 0 Then
                nRet = ClsChinaVision.CameraDisplayRGB24(m_CNICamHandle, m_pFrameBuffer, stOutFrame)
            End If
            ' The frame header, possibly updated by the processing calls, is kept even when a step
            ' failed.
            m_CNICamFrameInfo = stOutFrame
            Return nRet
        Else
            Return -1
        End If
    End Function
End Class

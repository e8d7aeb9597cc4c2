' Stand-in for the industrial camera SDK (MvCameraControl) and its cameras: the MV_* functions.
' Each works on the cameras of icams.xml and on the open handles (see MvCamDevices.vb); the calls
' the program only wraps and never uses are declared and answer MV_E_SUPPORT.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports T = MIBELIA.MvCamCtrlSDK.MV_XML_InterfaceType

Partial Public Class MvCamCtrlSDK

    Private Shared ReadOnly m_EnumBlocks As New List(Of IntPtr)

#Region "Enumeration, handles, open/close"
    ''' <summary>Lists the cameras of the transport layers in nTLayerType (MV_GIGE_DEVICE,
    ''' MV_USB_DEVICE, or both). The blocks stay valid until the next enumeration.</summary>
    Public Shared Function MV_CC_EnumDevices(nTLayerType As UInteger, ByRef stDevList As MV_CC_DEVICE_INFO_LIST) As Integer
        SyncLock Gate
            For Each p In m_EnumBlocks
                Marshal.FreeHGlobal(p)
            Next
            m_EnumBlocks.Clear()
            stDevList.nDeviceNum = 0
            stDevList.pDeviceInfo = New IntPtr(MV_MAX_DEVICE_NUM - 1) {}
            For Each cam In Cameras()
                If (cam.TLayer And nTLayerType) = 0 OrElse stDevList.nDeviceNum = MV_MAX_DEVICE_NUM Then Continue For
                Dim info = DeviceInfo(cam)
                Dim p = Marshal.AllocHGlobal(Marshal.SizeOf(info))
                Marshal.StructureToPtr(info, p, False)
                m_EnumBlocks.Add(p)
                stDevList.pDeviceInfo(CInt(stDevList.nDeviceNum)) = p
                stDevList.nDeviceNum += 1UI
            Next
        End SyncLock
        Return MV_OK
    End Function

    Private Shared Function DeviceInfo(cam As MvCamera) As MV_CC_DEVICE_INFO
        Dim info As New MV_CC_DEVICE_INFO With {.nTLayerType = cam.TLayer, .nMacAddrHigh = CUInt(cam.Mac >> 32), .nMacAddrLow = CUInt(cam.Mac And &HFFFFFFFFUL)}
        Dim user As String = If(cam.Feature("DeviceUserID") Is Nothing, "", cam.Feature("DeviceUserID").Text)
        If cam.TLayer = MV_GIGE_DEVICE Then
            info.stGigEInfo = New MV_GIGE_DEVICE_INFO With {.nCurrentIp = cam.Ip, .nCurrentSubNetMask = cam.Mask, .nDefaultGateWay = cam.Gateway,
                .chManufacturerName = cam.Vendor, .chModelName = cam.Model, .chDeviceVersion = cam.Version, .chSerialNumber = cam.Serial, .chUserDefinedName = user}
        Else
            info.stUsb3VInfo = New MV_USB3_DEVICE_INFO With {.chVendorName = cam.Vendor, .chModelName = cam.Model, .chDeviceVersion = cam.Version, .chSerialNumber = cam.Serial, .chUserDefinedName = user}
        End If
        Return info
    End Function

    Private Shared Function CameraOf(ByRef info As MV_CC_DEVICE_INFO) As MvCamera
        Return FindCamera(If(info.nTLayerType = MV_USB_DEVICE, info.stUsb3VInfo.chSerialNumber, info.stGigEInfo.chSerialNumber))
    End Function

    Public Shared Function MV_CC_CreateHandle(ByRef handle As IntPtr, ByRef stDevInfo As MV_CC_DEVICE_INFO) As Integer
        Dim cam = CameraOf(stDevInfo)
        If cam Is Nothing Then Return MV_E_PARAMETER
        handle = NewHandle(cam)
        Return MV_OK
    End Function

    Public Shared Function MV_CC_CreateHandleByGenTL(ByRef handle As IntPtr, ByRef stDevInfo As MV_GENTL_DEV_INFO) As Integer
        Dim cam = FindCamera(stDevInfo.chSerialNumber)
        If cam Is Nothing Then Return MV_E_PARAMETER
        handle = NewHandle(cam)
        Return MV_OK
    End Function

    ''' <summary>1 when the camera exists and no handle has it open, else 0.</summary>
    Public Shared Function MV_CC_IsDeviceAccessible(ByRef stDevInfo As MV_CC_DEVICE_INFO, nAccessMode As UInteger) As Integer
        ' nAccessMode is not read, so the answer is the same for every access mode, whereas the
        ' SDK judges whether the camera can be opened in the mode that is asked.
        Dim cam = CameraOf(stDevInfo)
        Return If(cam IsNot Nothing AndAlso cam.Owner Is Nothing, 1, 0)
    End Function

    ''' <summary>Opens the camera for this handle; every access mode is exclusive here.</summary>
    Public Shared Function MV_CC_OpenDevice(handle As IntPtr, Optional nAccessMode As UInteger = MV_ACCESS_Exclusive, Optional nSwitchoverKey As UShort = 0) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        SyncLock Gate
            If h.Opened Then Return MV_E_CALLORDER
            If h.Cam.Owner IsNot Nothing Then Return MV_E_ACCESS_DENIED
            h.Opened = True
            h.Cam.Owner = h
        End SyncLock
        Return MV_OK
    End Function

    Public Shared Function MV_CC_IsDeviceConnected(handle As IntPtr) As Integer
        Dim h = Find(handle)
        Return If(h IsNot Nothing AndAlso h.Opened, 1, 0)
    End Function

    Public Shared Function MV_CC_CloseDevice(handle As IntPtr) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        If Not h.Opened Then Return MV_E_CALLORDER
        Close(h)
        Return MV_OK
    End Function

    ''' <summary>Ends recording and grabbing and gives the camera free.</summary>
    Private Shared Sub Close(h As MvHandle)
        SyncLock h
            If h.Recorder IsNot Nothing Then h.Recorder.Close()
            h.Recorder = Nothing
            h.Grabbing = False
            SyncLock h.Cam
                Monitor.PulseAll(h.Cam)
            End SyncLock
        End SyncLock
        SyncLock Gate
            If h.Opened Then h.Cam.Owner = Nothing
            h.Opened = False
        End SyncLock
    End Sub

    Public Shared Function MV_CC_DestroyHandle(handle As IntPtr) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        Close(h)
        SyncLock Gate
            HandleTable.Remove(handle)
        End SyncLock
        SyncLock h
            For Each p In h.AllBufs
                Marshal.FreeHGlobal(p)
            Next
            h.AllBufs.Clear() : h.FreeBufs.Clear() : h.OutBufs.Clear()
        End SyncLock
        Return MV_OK
    End Function

    ''' <summary>Gives the GigE camera a new address, mask and gateway (kept until the program
    ''' ends, as a forced address is); the next enumeration reports them.</summary>
    Public Shared Function MV_GIGE_ForceIpEx(handle As IntPtr, nIP As UInteger, nSubNetMask As UInteger, nDefaultGateWay As UInteger) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        If h.Cam.TLayer <> MV_GIGE_DEVICE Then Return MV_E_SUPPORT
        Dim hostBits As UInteger = Not nSubNetMask
        If nSubNetMask = 0 OrElse (hostBits And (hostBits + 1UI)) <> 0 Then Return MV_E_FORCEIP_MASK
        Dim host As UInteger = nIP And hostBits
        If (nIP >> 24) = 0 OrElse (nIP >> 24) >= 224 OrElse (hostBits > 1 AndAlso (host = 0 OrElse host = hostBits)) Then Return MV_E_FORCEIP_ADDRESS
        If nDefaultGateWay <> 0 AndAlso ((nDefaultGateWay And nSubNetMask) <> (nIP And nSubNetMask) OrElse nDefaultGateWay = nIP) Then Return MV_E_FORCEIP_GATEWAY
        SyncLock Gate
            If h.Cam.Owner IsNot Nothing AndAlso h.Cam.Owner IsNot h Then Return MV_E_ACCESS_DENIED
            h.Cam.Ip = nIP : h.Cam.Mask = nSubNetMask : h.Cam.Gateway = nDefaultGateWay
        End SyncLock
        Return MV_OK
    End Function
#End Region

#Region "Grabbing and display"
    Private Const BufferCount As Integer = 4

    Public Shared Function MV_CC_StartGrabbing(handle As IntPtr) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        SyncLock h
            If Not h.Opened OrElse h.Grabbing Then Return MV_E_CALLORDER
            Dim size = CInt(h.Cam.CurrentInt(h.Cam.Feature("PayloadSize")))
            If size <= 0 Then Return MV_E_PARAMETER
            If size <> h.BufSize Then
                ' Buffers of the former size stay allocated (and acceptable to FreeImageBuffer)
                ' until the handle is destroyed.
                h.FreeBufs.Clear() : h.OutBufs.Clear()
                h.BufSize = size
                For i = 1 To BufferCount
                    Dim p = Marshal.AllocHGlobal(size)
                    h.AllBufs.Add(p) : h.FreeBufs.Enqueue(p)
                Next
            End If
            h.Cam.Triggers = 0
            h.FrameNum = 0
            h.NextDue = h.Clock.Elapsed.TotalMilliseconds
            h.Grabbing = True
        End SyncLock
        Return MV_OK
    End Function

    Public Shared Function MV_CC_StopGrabbing(handle As IntPtr) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        SyncLock h
            If Not h.Grabbing Then Return MV_E_CALLORDER
            h.Grabbing = False
            SyncLock h.Cam
                Monitor.PulseAll(h.Cam)
            End SyncLock
        End SyncLock
        Return MV_OK
    End Function

    ''' <summary>Waits up to nMsec for the next frame (the frame period in free run; a software
    ''' trigger in trigger mode) and hands out a buffer holding it, to be given back with
    ''' MV_CC_FreeImageBuffer.</summary>
    Public Shared Function MV_CC_GetImageBuffer(handle As IntPtr, ByRef pFrame As MV_FRAME_OUT, nMsec As Integer) As Integer
        pFrame = New MV_FRAME_OUT
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        If Not h.Grabbing Then Return MV_E_CALLORDER
        Dim cam = h.Cam
        Dim triggerIndex As UInteger = 0
        ' Only MV_CC_SetCommandValue with TriggerSoftware raises cam.Triggers, and TriggerSource
        ' is not read. In trigger mode, therefore, only software triggers release frames here,
        ' while a real camera in trigger mode can also be fired from its hardware lines.
        If cam.Num("TriggerMode", 0) = 1 Then
            SyncLock cam
                Dim deadline = h.Clock.Elapsed.TotalMilliseconds + nMsec
                While cam.Triggers = 0 AndAlso h.Grabbing AndAlso h.Clock.Elapsed.TotalMilliseconds < deadline
                    Monitor.Wait(cam, Math.Max(1, CInt(deadline - h.Clock.Elapsed.TotalMilliseconds)))
                End While
                If cam.Triggers = 0 Then Return MV_E_NODATA
                cam.Triggers -= 1
            End SyncLock
            triggerIndex = h.FrameNum + 1UI
        Else
            Dim period = 1000.0 / Math.Max(0.01, cam.FrameRate())
            Dim wait = h.NextDue - h.Clock.Elapsed.TotalMilliseconds
            If wait > nMsec Then
                Thread.Sleep(Math.Max(0, nMsec))
                Return MV_E_NODATA
            End If
            If wait > 0 Then Thread.Sleep(CInt(wait))
            h.NextDue = Math.Max(h.NextDue + period, h.Clock.Elapsed.TotalMilliseconds)
        End If
        SyncLock h
            If Not h.Grabbing Then Return MV_E_CALLORDER
            If h.FreeBufs.Count = 0 Then Return MV_E_NODATA
            Dim w = CInt(cam.Num("Width", 0)), ht = CInt(cam.Num("Height", 0)), fmt = CInt(cam.Num("PixelFormat", 0))
            Dim exposure = cam.Num("ExposureTime", 10000), gain = cam.Num("Gain", 0)
            Dim buf = h.FreeBufs.Dequeue()
            h.OutBufs.Add(buf)
            h.FrameNum += 1UI
            ' The frame is drawn by RenderFrame rather than taken from a sensor. The factor it is
            ' given is exposure / 10000 × 10^(gain / 20), so an exposure of 10000 at a gain of 6
            ' gives about 2.0.
            RenderFrame(cam.Serial, w, ht, fmt, h.FrameNum, exposure / 10000 * Math.Pow(10, gain / 20), cam.Num("ReverseX", 0) <> 0, buf)
            ' The device timestamp is the handle's stopwatch converted to nanoseconds (100 ns
            ' ticks × 100), not a clock counted inside a camera.
            Dim ns = CULng(h.Clock.Elapsed.Ticks) * 100UL
            pFrame.pBufAddr = buf
            pFrame.stFrameInfo = New MV_FRAME_OUT_INFO_EX With {
                .nWidth = CUShort(w), .nHeight = CUShort(ht), .enPixelType = CType(fmt, MvGvspPixelType),
                .nFrameNum = h.FrameNum, .nFrameCounter = h.FrameNum, .nTriggerIndex = triggerIndex,
                .nDevTimeStampHigh = CUInt(ns >> 32), .nDevTimeStampLow = CUInt(ns And &HFFFFFFFFUL),
                .nHostTimeStamp = DateTimeOffset.Now.ToUnixTimeMilliseconds(), .nFrameLen = CUInt(h.BufSize),
                .fGain = CSng(gain), .fExposureTime = CSng(exposure)}
        End SyncLock
        Return MV_OK
    End Function

    Public Shared Function MV_CC_FreeImageBuffer(handle As IntPtr, ByRef pFrame As MV_FRAME_OUT) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        SyncLock h
            If h.OutBufs.Remove(pFrame.pBufAddr) Then
                h.FreeBufs.Enqueue(pFrame.pBufAddr)
                Return MV_OK
            End If
            Return If(pFrame.pBufAddr <> IntPtr.Zero AndAlso h.AllBufs.Contains(pFrame.pBufAddr), MV_OK, MV_E_PARAMETER)
        End SyncLock
    End Function

    Public Shared Function MV_CC_DisplayOneFrame(handle As IntPtr, ByRef pDisplayInfo As MV_DISPLAY_FRAME_INFO) As Integer
        Return Display(handle, pDisplayInfo.hWnd, pDisplayInfo.pData, pDisplayInfo.nDataLen, pDisplayInfo.nWidth, pDisplayInfo.nHeight, pDisplayInfo.enPixelType)
    End Function

    Public Shared Function MV_CC_DisplayOneFrameEx(handle As IntPtr, hWnd As IntPtr, ByRef pDisplayInfo As MV_DISPLAY_FRAME_INFO_EX) As Integer
        Return Display(handle, hWnd, pDisplayInfo.pData, pDisplayInfo.nDataLen, CInt(pDisplayInfo.nWidth), CInt(pDisplayInfo.nHeight), pDisplayInfo.enPixelType)
    End Function

    Private Shared Function Display(handle As IntPtr, hWnd As IntPtr, data As IntPtr, len As UInteger, w As Integer, h As Integer, fmt As MvGvspPixelType) As Integer
        If Find(handle) Is Nothing Then Return MV_E_HANDLE
        If hWnd = IntPtr.Zero Then Return MV_E_PARAMETER
        Dim bgr = ToBgr(data, len, w, h, fmt)
        If bgr Is Nothing Then Return MV_E_PARAMETER
        Paint(hWnd, ToBitmap(bgr, w, h))
        Return MV_OK
    End Function
#End Region

#Region "Record and save"
    ''' <summary>Starts an uncompressed AVI of the given size and pixel format.</summary>
    Public Shared Function MV_CC_StartRecord(handle As IntPtr, ByRef pstRecordParam As MV_CC_RECORD_PARAM) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        Dim p = pstRecordParam
        If p.enRecordFmtType <> MV_RECORD_FORMAT_TYPE.MV_FormatType_AVI Then Return MV_E_SUPPORT
        If BytesPerPixel(p.enPixelType) = 0 OrElse p.nWidth = 0 OrElse p.nHeight = 0 OrElse Not p.fFrameRate > 0 OrElse String.IsNullOrEmpty(p.strFilePath) Then Return MV_E_PARAMETER
        SyncLock h
            If h.Recorder IsNot Nothing Then Return MV_E_CALLORDER
            Try
                h.Recorder = New MvAviWriter(HostPath(p.strFilePath), p.nWidth, p.nHeight, p.fFrameRate, IsMono(p.enPixelType))
            Catch ex As Exception
                Return MV_E_RESOURCE
            End Try
            h.RecWidth = p.nWidth : h.RecHeight = p.nHeight : h.RecFormat = p.enPixelType
        End SyncLock
        Return MV_OK
    End Function

    Public Shared Function MV_CC_InputOneFrame(handle As IntPtr, ByRef pstInputFrameInfo As MV_CC_INPUT_FRAME_INFO) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        SyncLock h
            If h.Recorder Is Nothing Then Return MV_E_CALLORDER
            Dim bgr = ToBgr(pstInputFrameInfo.pData, pstInputFrameInfo.nDataLen, h.RecWidth, h.RecHeight, h.RecFormat)
            If bgr Is Nothing Then Return MV_E_PARAMETER
            Try
                h.Recorder.WriteFrame(bgr)
            Catch ex As IO.IOException
                Return MV_E_RESOURCE
            End Try
        End SyncLock
        Return MV_OK
    End Function

    Public Shared Function MV_CC_StopRecord(handle As IntPtr) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        SyncLock h
            If h.Recorder Is Nothing Then Return MV_E_CALLORDER
            h.Recorder.Close()
            h.Recorder = Nothing
        End SyncLock
        Return MV_OK
    End Function

    ''' <summary>Writes the frame in pData as a BMP, JPEG (quality 50-99), PNG or TIFF file.</summary>
    Public Shared Function MV_CC_SaveImageToFile(handle As IntPtr, ByRef pstSaveFileParam As MV_SAVE_IMG_TO_FILE_PARAM) As Integer
        If Find(handle) Is Nothing Then Return MV_E_HANDLE
        Dim p = pstSaveFileParam
        If String.IsNullOrEmpty(p.pImagePath) Then Return MV_E_PARAMETER
        Dim bgr = ToBgr(p.pData, p.nDataLen, p.nWidth, p.nHeight, p.enPixelType)
        If bgr Is Nothing Then Return MV_E_PARAMETER
        Using bmp = ToBitmap(bgr, p.nWidth, p.nHeight)
            Return SaveImage(bmp, HostPath(p.pImagePath), p.enImageType, p.nQuality)
        End Using
    End Function
#End Region

#Region "Features"
    ''' <summary>Finds feature key of the given kind on the opened camera of handle and checks
    ''' that it can be read (write = False) or written now.</summary>
    Private Shared Function Lookup(handle As IntPtr, key As String, kind As T, write As Boolean, ByRef cam As MvCamera, ByRef f As MvFeature) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        If Not h.Opened Then Return MV_E_CALLORDER
        cam = h.Cam
        f = cam.Feature(key)
        If f Is Nothing Then Return MV_E_GC_NODE
        If f.Kind <> kind Then Return MV_E_GC_TYPE
        Dim am = cam.Access(f)
        Dim ok = If(write, am = MV_XML_AccessMode.AM_RW OrElse am = MV_XML_AccessMode.AM_WO, am = MV_XML_AccessMode.AM_RW OrElse am = MV_XML_AccessMode.AM_RO)
        Return If(ok, MV_OK, MV_E_GC_ACCESS)
    End Function

    Public Shared Function MV_CC_GetIntValueEx(handle As IntPtr, strKey As String, ByRef pstValue As MVCC_INTVALUE_EX) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IInteger, False, cam, f)
        If ret = MV_OK Then pstValue = New MVCC_INTVALUE_EX With {.nCurValue = cam.CurrentInt(f), .nMin = CLng(f.Min), .nMax = CLng(f.Max), .nInc = f.Inc}
        Return ret
    End Function

    Public Shared Function MV_CC_SetIntValueEx(handle As IntPtr, strKey As String, nValue As Long) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IInteger, True, cam, f)
        If ret <> MV_OK Then Return ret
        If nValue < f.Min OrElse nValue > f.Max OrElse (nValue - CLng(f.Min)) Mod f.Inc <> 0 Then Return MV_E_GC_RANGE
        f.Value = nValue
        Return MV_OK
    End Function

    Public Shared Function MV_CC_GetEnumValue(handle As IntPtr, strKey As String, ByRef pstValue As MVCC_ENUMVALUE) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IEnumeration, False, cam, f)
        If ret <> MV_OK Then Return ret
        Dim values(MV_MAX_XML_SYMBOLIC_NUM - 1) As UInteger
        Dim n = Math.Min(f.Entries.Count, MV_MAX_XML_SYMBOLIC_NUM)
        For i = 0 To n - 1
            values(i) = f.Entries(i).Value
        Next
        pstValue = New MVCC_ENUMVALUE With {.nCurValue = CUInt(f.Value), .nSupportedNum = CUInt(n), .nSupportValue = values}
        Return MV_OK
    End Function

    Public Shared Function MV_CC_SetEnumValue(handle As IntPtr, strKey As String, nValue As UInteger) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IEnumeration, True, cam, f)
        If ret <> MV_OK Then Return ret
        If Not f.Entries.Any(Function(e) e.Value = nValue) Then Return MV_E_GC_RANGE
        f.Value = nValue
        Return MV_OK
    End Function

    ''' <summary>The symbolic name of the entry whose value is in pstEnumEntry.nValue.</summary>
    Public Shared Function MV_CC_GetEnumEntrySymbolic(handle As IntPtr, strKey As String, ByRef pstEnumEntry As MVCC_ENUMENTRY) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IEnumeration, False, cam, f)
        If ret <> MV_OK Then Return ret
        Dim value = pstEnumEntry.nValue
        Dim entry = f.Entries.FirstOrDefault(Function(e) e.Value = value)
        If entry.Key Is Nothing Then Return MV_E_GC_RANGE
        pstEnumEntry.chSymbolic = entry.Key
        Return MV_OK
    End Function

    Public Shared Function MV_CC_GetFloatValue(handle As IntPtr, strKey As String, ByRef pstValue As MVCC_FLOATVALUE) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IFloat, False, cam, f)
        If ret = MV_OK Then pstValue = New MVCC_FLOATVALUE With {.fCurValue = CSng(cam.CurrentFloat(f)), .fMin = CSng(f.Min), .fMax = CSng(f.Max)}
        Return ret
    End Function

    Public Shared Function MV_CC_SetFloatValue(handle As IntPtr, strKey As String, fValue As Single) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IFloat, True, cam, f)
        If ret <> MV_OK Then Return ret
        If Not (fValue >= CSng(f.Min) AndAlso fValue <= CSng(f.Max)) Then Return MV_E_GC_RANGE
        f.FloatValue = fValue
        Return MV_OK
    End Function

    Public Shared Function MV_CC_GetBoolValue(handle As IntPtr, strKey As String, ByRef pbValue As Boolean) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IBoolean, False, cam, f)
        If ret = MV_OK Then pbValue = f.Value <> 0
        Return ret
    End Function

    Public Shared Function MV_CC_SetBoolValue(handle As IntPtr, strKey As String, bValue As Boolean) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IBoolean, True, cam, f)
        If ret = MV_OK Then f.Value = If(bValue, 1, 0)
        Return ret
    End Function

    Public Shared Function MV_CC_GetStringValue(handle As IntPtr, strKey As String, ByRef pstValue As MVCC_STRINGVALUE) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IString, False, cam, f)
        If ret = MV_OK Then pstValue = New MVCC_STRINGVALUE With {.chCurValue = f.Text, .nMaxLength = CLng(f.Max)}
        Return ret
    End Function

    Public Shared Function MV_CC_SetStringValue(handle As IntPtr, strKey As String, strValue As String) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_IString, True, cam, f)
        If ret <> MV_OK Then Return ret
        If strValue Is Nothing OrElse strValue.Length > f.Max Then Return MV_E_GC_RANGE
        f.Text = strValue
        Return MV_OK
    End Function

    ''' <summary>Runs a command feature; TriggerSoftware releases one frame in trigger mode.</summary>
    Public Shared Function MV_CC_SetCommandValue(handle As IntPtr, strKey As String) As Integer
        Dim cam As MvCamera = Nothing, f As MvFeature = Nothing
        Dim ret = Lookup(handle, strKey, T.IFT_ICommand, True, cam, f)
        ' Any command other than TriggerSoftware passes Lookup, returns MV_OK and changes nothing
        ' here, whereas on a real camera the command runs on the device.
        If ret = MV_OK AndAlso f.Name = "TriggerSoftware" AndAlso cam.Grabbing Then
            SyncLock cam
                cam.Triggers += 1
                Monitor.PulseAll(cam)
            End SyncLock
        End If
        Return ret
    End Function
#End Region

#Region "GenICam description and nodes"
    Private Shared Function OpenedCamera(handle As IntPtr, ByRef cam As MvCamera) As Integer
        Dim h = Find(handle)
        If h Is Nothing Then Return MV_E_HANDLE
        If Not h.Opened Then Return MV_E_CALLORDER
        cam = h.Cam
        Return MV_OK
    End Function

    ''' <summary>Copies the camera's GenICam XML (zero-terminated) into pData; pnDataLen gets
    ''' its length, also when the buffer is too small.</summary>
    Public Shared Function MV_XML_GetGenICamXML(handle As IntPtr, pData As IntPtr, nDataSize As UInteger, ByRef pnDataLen As UInteger) As Integer
        Dim cam As MvCamera = Nothing
        Dim ret = OpenedCamera(handle, cam)
        If ret <> MV_OK Then Return ret
        Dim bytes = Text.Encoding.UTF8.GetBytes(GenICamXml(cam) & vbNullChar)
        pnDataLen = CUInt(bytes.Length)
        If pData = IntPtr.Zero Then Return MV_E_PARAMETER
        If nDataSize < bytes.Length Then Return MV_E_BUFOVER
        Marshal.Copy(bytes, 0, pData, bytes.Length)
        Return MV_OK
    End Function

    Public Shared Function MV_XML_GetRootNode(handle As IntPtr, ByRef pstNode As MV_XML_NODE_FEATURE) As Integer
        Dim cam As MvCamera = Nothing
        Dim ret = OpenedCamera(handle, cam)
        If ret = MV_OK Then pstNode = Node(cam, "Root")
        Return ret
    End Function

    ''' <summary>Writes the children of a category node as an MV_XML_NODES_LIST into
    ''' pstNodesList (other nodes have none).</summary>
    Public Shared Function MV_XML_GetChildren(handle As IntPtr, ByRef pstNode As MV_XML_NODE_FEATURE, pstNodesList As IntPtr) As Integer
        Dim cam As MvCamera = Nothing
        Dim ret = OpenedCamera(handle, cam)
        If ret <> MV_OK Then Return ret
        If pstNodesList = IntPtr.Zero Then Return MV_E_PARAMETER
        Dim list As New MV_XML_NODES_LIST With {.stNodes = New MV_XML_NODE_FEATURE(MV_MAX_XML_NODE_NUM - 1) {}}
        If pstNode.enType = T.IFT_ICategory Then
            For Each name In Children(cam, pstNode.strName).Take(MV_MAX_XML_NODE_NUM)
                list.stNodes(CInt(list.nNodeNum)) = Node(cam, name)
                list.nNodeNum += 1UI
            Next
        End If
        Marshal.StructureToPtr(list, pstNodesList, False)
        Return MV_OK
    End Function

    Public Shared Function MV_XML_GetNodeAccessMode(handle As IntPtr, strName As String, ByRef pAccessMode As MV_XML_AccessMode) As Integer
        Dim cam As MvCamera = Nothing
        Dim ret = OpenedCamera(handle, cam)
        If ret <> MV_OK Then Return ret
        Dim f = cam.Feature(strName)
        If f IsNot Nothing Then
            pAccessMode = cam.Access(f)
        ElseIf strName = "Root" OrElse cam.Categories.Contains(strName) Then
            pAccessMode = MV_XML_AccessMode.AM_RO
        Else
            pAccessMode = MV_XML_AccessMode.AM_NI
            Return MV_E_GC_NODE
        End If
        Return MV_OK
    End Function
#End Region

#Region "Calls the program only wraps and never makes: not supported"
    Public Shared Function MV_CC_CreateHandleWithoutLog(ByRef handle As IntPtr, ByRef stDevInfo As MV_CC_DEVICE_INFO) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetOptimalPacketSize(handle As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_RegisterImageCallBackEx(handle As IntPtr, cbOutput As cbOutputExdelegate, pUser As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_RegisterImageCallBackForRGB(handle As IntPtr, cbOutput As cbOutputExdelegate, pUser As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_RegisterImageCallBackForBGR(handle As IntPtr, cbOutput As cbOutputExdelegate, pUser As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetImageForRGB(handle As IntPtr, pData As IntPtr, nDataSize As UInteger, ByRef pFrameInfo As MV_FRAME_OUT_INFO_EX, nMsec As Integer) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetImageForBGR(handle As IntPtr, pData As IntPtr, nDataSize As UInteger, ByRef pFrameInfo As MV_FRAME_OUT_INFO_EX, nMsec As Integer) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetOneFrameTimeout(handle As IntPtr, pData As IntPtr, nDataSize As UInteger, ByRef pFrameInfo As MV_FRAME_OUT_INFO_EX, nMsec As Integer) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_ClearImageBuffer(handle As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetValidImageNum(handle As IntPtr, ByRef pnValidImageNum As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetImageNodeNum(handle As IntPtr, nNum As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetGrabStrategy(handle As IntPtr, enGrabStrategy As MV_GRAB_STRATEGY) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetOutputQueueSize(handle As IntPtr, nOutputQueueSize As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetDeviceInfo(handle As IntPtr, ByRef stDevInfo As MV_CC_DEVICE_INFO) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetAllMatchInfo(handle As IntPtr, ByRef stInfo As MV_ALL_MATCH_INFO) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_RegisterAllEventCallBack(handle As IntPtr, cbEvent As cbEventdelegateEx, pUser As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_RegisterEventCallBackEx(handle As IntPtr, strEventName As String, cbEvent As cbEventdelegateEx, pUser As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_RegisterExceptionCallBack(handle As IntPtr, cbException As cbExceptiondelegate, pUser As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_LocalUpgrade(handle As IntPtr, strFilePathName As String) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetUpgradeProcess(handle As IntPtr, ByRef pnProcess As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_ReadMemory(handle As IntPtr, pBuffer As IntPtr, nAddress As Long, nLength As Long) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_WriteMemory(handle As IntPtr, pBuffer As IntPtr, nAddress As Long, nLength As Long) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetIpConfig(handle As IntPtr, nType As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetNetTransMode(handle As IntPtr, nType As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_GetNetTransInfo(handle As IntPtr, ByRef stInfo As MV_NETTRANS_INFO) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetGvspTimeout(handle As IntPtr, nMillisec As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_GetGvspTimeout(handle As IntPtr, ByRef pMillisec As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetGvcpTimeout(handle As IntPtr, nMillisec As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_GetGvcpTimeout(handle As IntPtr, ByRef pMillisec As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetRetryGvcpTimes(handle As IntPtr, nRetryGvcpTimes As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_GetRetryGvcpTimes(handle As IntPtr, ByRef pRetryGvcpTimes As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetResend(handle As IntPtr, bEnable As UInteger, nMaxResendPercent As UInteger, nResendTimeout As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetResendMaxRetryTimes(handle As IntPtr, nRetryTimes As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_GetResendMaxRetryTimes(handle As IntPtr, ByRef pnRetryTimes As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetResendTimeInterval(handle As IntPtr, nMillisec As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_GetResendTimeInterval(handle As IntPtr, ByRef pnMillisec As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_GIGE_SetTransmissionType(handle As IntPtr, ByRef stTransmissionType As MV_TRANSMISSION_TYPE) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CAML_SetDeviceBaudrate(handle As IntPtr, nBaudrate As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CAML_GetDeviceBaudrate(handle As IntPtr, ByRef pnCurrentBaudrate As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CAML_GetSupportBaudrates(handle As IntPtr, ByRef pnBaudrateAblity As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CAML_SetGenCPTimeOut(handle As IntPtr, nMillisec As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_SetTransferSize(handle As IntPtr, nTransferSize As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_GetTransferSize(handle As IntPtr, ByRef pTransferSize As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_SetTransferWays(handle As IntPtr, nTransferWays As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_GetTransferWays(handle As IntPtr, ByRef pTransferWays As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_RegisterStreamExceptionCallBack(handle As IntPtr, cbException As cbStreamException, pUser As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_SetEventNodeNum(handle As IntPtr, nEventNodeNum As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_SetSyncTimeOut(handle As IntPtr, nMills As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_USB_GetSyncTimeOut(handle As IntPtr, ByRef pnMills As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SaveImageEx2(handle As IntPtr, ByRef stSaveParam As MV_SAVE_IMAGE_PARAM_EX) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SavePointCloudData(handle As IntPtr, ByRef stPointDataParam As MV_SAVE_POINT_CLOUD_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_RotateImage(handle As IntPtr, ByRef stRotateParam As MV_CC_ROTATE_IMAGE_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_FlipImage(handle As IntPtr, ByRef stFlipParam As MV_CC_FLIP_IMAGE_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_ConvertPixelType(handle As IntPtr, ByRef stCvtParam As MV_CC_PIXEL_CONVERT_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetBayerCvtQuality(handle As IntPtr, nBayerCvtQuality As UInteger) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetBayerFilterEnable(handle As IntPtr, bFilterEnable As Boolean) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetGammaValue(handle As IntPtr, enSrcPixelType As MvGvspPixelType, fGammaValue As Single) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetBayerGammaParam(handle As IntPtr, ByRef stGammaParam As MV_CC_GAMMA_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetBayerCCMParam(handle As IntPtr, ByRef stCCMParam As MV_CC_CCM_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetBayerCCMParamEx(handle As IntPtr, ByRef stCCMParam As MV_CC_CCM_PARAM_EX) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_ImageContrast(handle As IntPtr, ByRef stContrastParam As MV_CC_CONTRAST_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_HB_Decode(handle As IntPtr, ByRef stDecodeParam As MV_CC_HB_DECODE_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_DrawRect(handle As IntPtr, ByRef stRectInfo As MVCC_RECT_INFO) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_DrawCircle(handle As IntPtr, ByRef stCircleInfo As MVCC_CIRCLE_INFO) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_DrawLines(handle As IntPtr, ByRef stLinesInfo As MVCC_LINES_INFO) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_FeatureSave(handle As IntPtr, strFileName As String) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_FeatureLoad(handle As IntPtr, strFileName As String) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_FileAccessRead(handle As IntPtr, ByRef stFileAccess As MV_CC_FILE_ACCESS) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_FileAccessReadEx(handle As IntPtr, ByRef stFileAccessEx As MV_CC_FILE_ACCESS_EX) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_FileAccessWrite(handle As IntPtr, ByRef stFileAccess As MV_CC_FILE_ACCESS) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_FileAccessWriteEx(handle As IntPtr, ByRef stFileAccessEx As MV_CC_FILE_ACCESS_EX) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_GetFileAccessProgress(handle As IntPtr, ByRef stFileAccessProgress As MV_CC_FILE_ACCESS_PROGRESS) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_OpenParamsGUI(handle As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_ReconstructImage(handle As IntPtr, ByRef stReconstructParam As MV_RECONSTRUCT_IMAGE_PARAM) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_SetEnumValueByString(handle As IntPtr, strKey As String, strValue As String) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_CC_InvalidateNodes(handle As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_XML_GetNodeFeature(handle As IntPtr, ByRef pstNode As MV_XML_NODE_FEATURE, ByRef pstFeature As IntPtr) As Integer
        Return MV_E_SUPPORT : End Function
    Public Shared Function MV_XML_GetNodeInterfaceType(handle As IntPtr, strName As String, ByRef pInterfaceType As MV_XML_InterfaceType) As Integer
        Return MV_E_SUPPORT : End Function
#End Region

End Class

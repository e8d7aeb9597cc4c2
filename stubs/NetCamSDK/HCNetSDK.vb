' Stand-in for the vendor's network-camera SDK (HCNetSDK, the NET_DVR_* functions) that the program
' reaches as ClsHCNet, together with the cameras behind it (SimDevices.vb, devices.xml): login checks the
' configured address, port, user and password; live view paints generated frames into the given window
' or hands stream data to the REALDATACALLBACK; snapshots write real BMP/JPEG files; recording writes the
' stand-in's own stream format (SimFrames.vb), split by the local record-file size; PTZ moves the
' simulated head and keeps presets; device configuration, abilities and ISAPI requests work on the
' device's state. Sound and talk succeed without audio. Only the members the program calls are here.
' Error numbers follow the SDK's: 1 wrong user name or password, 3 not initialised, 4 wrong channel,
' 7 cannot connect, 12 wrong order/handle, 17 parameter error, 23 not supported, 34 cannot create file,
' 43 buffer too small, 47 no such user (login) ID.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml

Public Class HCNetSDK
#Region "Constants, delegates, structures"
    Public Const DEVICE_ABILITY_INFO As UInteger = 17
    Public Const SET_PRESET As UInteger = 8
    Public Const CLE_PRESET As UInteger = 9
    Public Const GOTO_PRESET As UInteger = 39
    Public Const NET_DVR_GET_SHOWSTRING_V30 As UInteger = 1030
    Public Const NET_DVR_SET_SHOWSTRING_V30 As UInteger = 1031
    Public Const NET_DVR_GET_DEVICECFG_V40 As UInteger = 1100
    Public Const NET_DVR_SET_DEVICECFG_V40 As UInteger = 1101

    Private Const NOERROR As UInteger = 0, PASSWORD_ERROR As UInteger = 1, NOINIT As UInteger = 3, CHANNEL_ERROR As UInteger = 4,
        NETWORK_FAIL_CONNECT As UInteger = 7, ORDER_ERROR As UInteger = 12, PARAMETER_ERROR As UInteger = 17,
        NOSUPPORT As UInteger = 23, CREATEFILE_ERROR As UInteger = 34, NOENOUGH_BUF As UInteger = 43, USERNOTEXIST As UInteger = 47
    Private Const GET_NETCFG_V30 As UInteger = 1000, SET_NETCFG_V30 As UInteger = 1001, GET_TIMECFG As UInteger = 118, SET_TIMECFG As UInteger = 119,
        GET_CAMERA_SETUPCFG As UInteger = 3007, SET_CAMERA_SETUPCFG As UInteger = 3008, GET_CORRIDOR_MODE As UInteger = 3354, SET_CORRIDOR_MODE As UInteger = 3355
    Private Const LOCAL_CFG_TYPE_GENERAL As Integer = 17

    Public Enum CAPTURE_MODE
        BMP_MODE = 0
        JPEG_MODE = 1
    End Enum

    Public Delegate Sub REALDATACALLBACK(lRealHandle As Integer, dwDataType As UInteger, pBuffer As IntPtr, dwBufSize As UInteger, pUser As IntPtr)
    Public Delegate Sub DRAWFUN(lRealHandle As Integer, hDc As IntPtr, dwUser As UInteger)
    Public Delegate Sub VOICEDATACALLBACKV30(lVoiceComHandle As Integer, pRecvDataBuffer As IntPtr, dwBufSize As UInteger, byAudioFlag As Byte, pUser As IntPtr)

    ''' <summary>
    ''' These structures carry only some of the SDK's fields. For example, the SDK's
    ''' NET_DVR_DEVICEINFO_V30 has alarm-port, disk and device-type bytes between sSerialNumber and
    ''' byChanNum. Their marshalled sizes and field offsets therefore differ from the SDK's, and so
    ''' do the dwSize values computed from them here.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_USER_LOGIN_INFO
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=129)> Public sDeviceAddress As Byte()
        Public wPort As UShort
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> Public sUserName As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> Public sPassword As Byte()
        <MarshalAs(UnmanagedType.Bool)> Public bUseAsynLogin As Boolean
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_DEVICEINFO_V30
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> Public sSerialNumber As Byte()
        Public byChanNum As Byte
        Public byStartChan As Byte
        Public byIPChanNum As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_DEVICEINFO_V40
        Public struDeviceV30 As NET_DVR_DEVICEINFO_V30
        Public byPasswordLevel As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_IPCHANINFO
        Public byEnable As Byte
        Public byIPID As Byte
        Public byChannel As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_DEVICECFG_V40
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Public sDVRName As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> Public sSerialNumber As Byte()
        Public dwSoftwareVersion As UInteger
        Public dwSoftwareBuildDate As UInteger
        Public byAlarmInPortNum As Byte
        Public byAlarmOutPortNum As Byte
        Public byNetworkPortNum As Byte
        Public byChanNum As Byte
        Public byIPChanNum As Byte
        Public byZeroChanNum As Byte
        Public byHighIPChanNum As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=24)> Public byDevTypeName As Byte()
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_IPADDR
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Public sIpV4 As Byte()
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_ETHERNET_V30
        Public struDVRIP As NET_DVR_IPADDR
        Public struDVRIPMask As NET_DVR_IPADDR
        Public wDVRPort As UShort
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_PPPOECFG
        Public dwPPPOE As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Public sPPPoEUser As Byte()
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public sPPPoEPassword As String
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_NETCFG_V30
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public struEtherNet As NET_DVR_ETHERNET_V30()
        Public struGatewayIpAddr As NET_DVR_IPADDR
        Public struDnsServer1IpAddr As NET_DVR_IPADDR
        Public struAlarmHostIpAddr As NET_DVR_IPADDR
        Public wAlarmHostIpPort As UShort
        Public byUseDhcp As Byte
        Public struPPPoE As NET_DVR_PPPOECFG
        Public wHttpPortNo As UShort
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_TIME
        Public dwYear As UInteger
        Public dwMonth As UInteger
        Public dwDay As UInteger
        Public dwHour As UInteger
        Public dwMinute As UInteger
        Public dwSecond As UInteger
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_PREVIEWINFO
        Public lChannel As Integer
        Public dwStreamType As UInteger
        Public dwLinkMode As UInteger
        Public hPlayWnd As IntPtr
        <MarshalAs(UnmanagedType.Bool)> Public bBlocked As Boolean
        Public dwDisplayBufNum As UInteger
        Public byProtoType As Byte
        Public byPreviewMode As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_JPEGPARA
        Public wPicSize As UShort
        Public wPicQuality As UShort
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_LOCAL_GENERAL_CFG
        Public byExceptionCbDirectly As Byte
        Public byNotSplitRecordFile As Byte
        Public byResumeUpgradeEnable As Byte
        Public byAlarmJsonPictureSeparate As Byte
        Public i64FileSize As ULong
        Public dwResumeUpgradeTimeout As UInteger
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_XML_CONFIG_INPUT
        Public dwSize As UInteger
        Public lpRequestUrl As IntPtr
        Public dwRequestUrlLen As UInteger
        Public lpInBuffer As IntPtr
        Public dwInBufferSize As UInteger
        Public dwRecvTimeOut As UInteger
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_XML_CONFIG_OUTPUT
        Public dwSize As UInteger
        Public lpOutBuffer As IntPtr
        Public dwOutBufferSize As UInteger
        Public dwReturnedXMLSize As UInteger
        Public lpStatusBuffer As IntPtr
        Public dwStatusSize As UInteger
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_SHOWSTRINGINFO
        Public wShowString As UShort
        Public wStringSize As UShort
        Public wShowStringTopLeftX As UShort
        Public wShowStringTopLeftY As UShort
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> Public sString As String
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_SHOWSTRING_V30
        Public dwSize As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> Public struStringInfo As NET_DVR_SHOWSTRINGINFO()
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_CAMERA_SETUPCFG
        Public dwSize As UInteger
        Public fRotateAngle As Single
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure NET_DVR_CORRIDOR_MODE
        Public dwSize As UInteger
        Public byEnableCorridorMode As Byte
    End Structure
#End Region

    Private Shared m_Init As Boolean
    <ThreadStatic> Private Shared m_LastError As UInteger
    Private Shared ReadOnly m_Log As New SdkLog("HCNetSDK")
    Private Shared ReadOnly m_Logins As New Dictionary(Of Integer, SimDevice)
    Private Shared ReadOnly m_Sessions As New Dictionary(Of Integer, LiveSession)
    Private Shared ReadOnly m_Talks As New HashSet(Of Integer)
    Private Shared ReadOnly m_ErrTexts As New Dictionary(Of UInteger, IntPtr)
    Private Shared m_NextUser, m_NextPlay, m_NextTalk As Integer
    Private Shared m_SoundHandle As Integer = -1
    Private Shared m_CaptureMode As CAPTURE_MODE = CAPTURE_MODE.BMP_MODE
    Friend Shared LocalCfg As NET_DVR_LOCAL_GENERAL_CFG

#Region "Errors"
    Private Shared Function Fail(err As UInteger) As Boolean
        m_LastError = err
        m_Log.Write(2, "error " & err & " in " & New StackTrace().GetFrames().Select(Function(f) f.GetMethod().Name).FirstOrDefault(Function(n) n.StartsWith("NET_DVR_")))
        Return False
    End Function

    Private Shared Function Ok() As Boolean
        m_LastError = NOERROR
        Return True
    End Function

    Public Shared Function NET_DVR_GetLastError() As UInteger
        Return m_LastError
    End Function

    ''' <summary>The SDK's own (English) text for an error number, as a pointer to ANSI text that stays valid.</summary>
    Public Shared Function NET_DVR_GetErrorMsg(ByRef pErrorNo As UInteger) As IntPtr
        pErrorNo = m_LastError
        SyncLock m_ErrTexts
            If Not m_ErrTexts.ContainsKey(pErrorNo) Then
                Dim t As String
                Select Case pErrorNo
                    Case NOERROR : t = "No error."
                    Case PASSWORD_ERROR : t = "User name or password error."
                    Case NOINIT : t = "The SDK is not initialised."
                    Case CHANNEL_ERROR : t = "Channel number error."
                    Case NETWORK_FAIL_CONNECT : t = "Failed to connect to the device."
                    Case ORDER_ERROR : t = "Calling order error."
                    Case PARAMETER_ERROR : t = "Parameter error."
                    Case NOSUPPORT : t = "Not supported by the device."
                    Case CREATEFILE_ERROR : t = "Failed to create the file."
                    Case NOENOUGH_BUF : t = "The buffer is too small."
                    Case USERNOTEXIST : t = "The user ID does not exist."
                    Case Else : t = "Error " & pErrorNo & "."
                End Select
                m_ErrTexts(pErrorNo) = Marshal.StringToHGlobalAnsi(t)
            End If
            Return m_ErrTexts(pErrorNo)
        End SyncLock
    End Function
#End Region

#Region "SDK, login"
    Public Shared Function NET_DVR_Init() As Boolean
        m_Init = True
        Return Ok()
    End Function

    Public Shared Function NET_DVR_Cleanup() As Boolean
        If Not m_Init Then Return Fail(NOINIT)
        For Each s In Sessions()
            NET_DVR_StopRealPlay(s.Handle)
        Next
        SyncLock m_Logins
            m_Logins.Clear()
            m_Talks.Clear()
        End SyncLock
        m_Init = False
        Return Ok()
    End Function

    Public Shared Function NET_DVR_SetLogToFile(nLogLevel As Integer, strLogDir As String, bAutoDel As Boolean) As Boolean
        ' bAutoDel is ignored in this stub, while the SDK uses it to delete its old log files
        ' itself; only the level and folder reach the log.
        Return If(m_Log.Open(nLogLevel, strLogDir), Ok(), Fail(PARAMETER_ERROR))
    End Function

    Public Shared Function NET_DVR_GetSDKLocalCfg(enumType As Integer, lpOutBuff As IntPtr) As Boolean
        If enumType <> LOCAL_CFG_TYPE_GENERAL OrElse lpOutBuff = IntPtr.Zero Then Return Fail(PARAMETER_ERROR)
        Marshal.StructureToPtr(LocalCfg, lpOutBuff, False)
        Return Ok()
    End Function

    Public Shared Function NET_DVR_SetSDKLocalCfg(enumType As Integer, lpInBuff As IntPtr) As Boolean
        If enumType <> LOCAL_CFG_TYPE_GENERAL OrElse lpInBuff = IntPtr.Zero Then Return Fail(PARAMETER_ERROR)
        LocalCfg = CType(Marshal.PtrToStructure(lpInBuff, GetType(NET_DVR_LOCAL_GENERAL_CFG)), NET_DVR_LOCAL_GENERAL_CFG)
        Return Ok()
    End Function

    ''' <summary>Logs in to the device configured at that address and port with that user and password.</summary>
    Public Shared Function NET_DVR_Login_V40(ByRef pLoginInfo As NET_DVR_USER_LOGIN_INFO, ByRef lpDeviceInfo As NET_DVR_DEVICEINFO_V40) As Integer
        ' bUseAsynLogin is never read, so this stub always finishes the login before returning the
        ' user ID. The SDK's asynchronous mode instead reports the login result through a
        ' callback.
        If Not m_Init Then Fail(NOINIT) : Return -1
        Dim address As String = FromBytes(pLoginInfo.sDeviceAddress).Trim()
        Dim dev As SimDevice = SimDevices.Find(address, pLoginInfo.wPort)
        If dev Is Nothing Then Fail(NETWORK_FAIL_CONNECT) : Return -1
        SyncLock SimDevices.Lock
            If FromBytes(pLoginInfo.sUserName, Text.Encoding.Default) <> dev.Text("user") OrElse
               FromBytes(pLoginInfo.sPassword, Text.Encoding.Default) <> dev.Text("password") Then
                Fail(PASSWORD_ERROR) : Return -1
            End If
            lpDeviceInfo = New NET_DVR_DEVICEINFO_V40 With {.byPasswordLevel = 2,
                .struDeviceV30 = New NET_DVR_DEVICEINFO_V30 With {.sSerialNumber = ToBytes(dev.Text("serial"), 48), .byChanNum = CByte(dev.Channels), .byStartChan = 1}}
        End SyncLock
        Dim id As Integer
        SyncLock m_Logins
            id = m_NextUser
            m_NextUser += 1
            m_Logins(id) = dev
        End SyncLock
        m_Log.Write(1, "login " & id & " to " & address & ":" & pLoginInfo.wPort)
        Ok()
        Return id
    End Function

    Public Shared Function NET_DVR_Logout(lUserID As Integer) As Boolean
        If Device(lUserID) Is Nothing Then Return False
        For Each s In Sessions().Where(Function(x) x.UserID = lUserID)
            NET_DVR_StopRealPlay(s.Handle)
        Next
        SyncLock m_Logins
            m_Logins.Remove(lUserID)
        End SyncLock
        Return Ok()
    End Function

    Public Shared Function NET_DVR_Logout_V30(lUserID As Integer) As Boolean
        Return NET_DVR_Logout(lUserID)
    End Function

    ''' <summary>The device behind a login, or Nothing with the error set.</summary>
    Private Shared Function Device(lUserID As Integer, Optional channel As Integer = 0) As SimDevice
        If Not m_Init Then Fail(NOINIT) : Return Nothing
        Dim dev As SimDevice = Nothing
        SyncLock m_Logins
            If Not m_Logins.TryGetValue(lUserID, dev) Then Fail(USERNOTEXIST) : Return Nothing
        End SyncLock
        If channel <> 0 AndAlso (channel < 1 OrElse channel > dev.Channels) Then Fail(CHANNEL_ERROR) : Return Nothing
        Return dev
    End Function
#End Region

#Region "Live view, recording, snapshots"
    Private Shared Function Sessions() As List(Of LiveSession)
        SyncLock m_Sessions
            Return m_Sessions.Values.ToList()
        End SyncLock
    End Function

    Private Shared Function Session(lRealHandle As Integer) As LiveSession
        Dim s As LiveSession = Nothing
        SyncLock m_Sessions
            If Not m_Sessions.TryGetValue(lRealHandle, s) Then Fail(ORDER_ERROR)
        End SyncLock
        Return s
    End Function

    ''' <summary>Starts a live stream: painted into hPlayWnd when given, handed to fRealDataCallBack when given.</summary>
    Public Shared Function NET_DVR_RealPlay_V40(iUserID As Integer, ByRef lpPreviewInfo As NET_DVR_PREVIEWINFO, fRealDataCallBack As REALDATACALLBACK, pUser As IntPtr) As Integer
        ' Only lChannel, dwStreamType and hPlayWnd are read from the preview info. dwLinkMode,
        ' bBlocked, dwDisplayBufNum, byProtoType and byPreviewMode have no effect here, unlike the
        ' SDK, which uses them to choose the transport and display buffering.
        Dim dev As SimDevice = Device(iUserID, lpPreviewInfo.lChannel)
        If dev Is Nothing Then Return -1
        Dim s As LiveSession
        SyncLock m_Sessions
            s = New LiveSession(m_NextPlay, iUserID, dev, lpPreviewInfo.lChannel, CInt(lpPreviewInfo.dwStreamType), lpPreviewInfo.hPlayWnd, fRealDataCallBack, pUser)
            m_Sessions(s.Handle) = s
            m_NextPlay += 1
        End SyncLock
        s.Start()
        m_Log.Write(1, "real play " & s.Handle & " user " & iUserID & " channel " & lpPreviewInfo.lChannel)
        Ok()
        Return s.Handle
    End Function

    Public Shared Function NET_DVR_StopRealPlay(lRealHandle As Integer) As Boolean
        Dim s As LiveSession = Session(lRealHandle)
        If s Is Nothing Then Return False
        SyncLock m_Sessions
            m_Sessions.Remove(lRealHandle)
        End SyncLock
        If m_SoundHandle = lRealHandle Then m_SoundHandle = -1
        s.StopPlay()
        Return Ok()
    End Function

    Public Shared Function NET_DVR_GetRealPlayerIndex(lRealHandle As Integer) As Integer
        Dim s As LiveSession = Session(lRealHandle)
        If s Is Nothing Then Return -1
        Ok()
        Return s.Port
    End Function

    ''' <summary>Every frame of the stand-in's stream is a whole picture, so this only checks the login and channel.</summary>
    Public Shared Function NET_DVR_MakeKeyFrame(lUserID As Integer, lChannel As Integer) As Boolean
        Return Device(lUserID, lChannel) IsNot Nothing AndAlso Ok()
    End Function

    Public Shared Function NET_DVR_SaveRealData_V30(lRealHandle As Integer, dwTransType As UInteger, sFileName As String) As Boolean
        Dim s As LiveSession = Session(lRealHandle)
        If s Is Nothing Then Return False
        ' dwTransType is ignored. The file is always written in this stub's own stream format
        ' rather than in the transport type the SDK would save.
        Dim err As UInteger = s.StartRecord(LocalPath(sFileName))
        Return If(err = NOERROR, Ok(), Fail(err))
    End Function

    Public Shared Function NET_DVR_StopSaveRealData(lRealHandle As Integer) As Boolean
        Dim s As LiveSession = Session(lRealHandle)
        If s Is Nothing Then Return False
        Return If(s.StopRecord(), Ok(), Fail(ORDER_ERROR))
    End Function

    Public Shared Function NET_DVR_SetCapturePictureMode(dwCaptureMode As CAPTURE_MODE) As Boolean
        If dwCaptureMode <> CAPTURE_MODE.BMP_MODE AndAlso dwCaptureMode <> CAPTURE_MODE.JPEG_MODE Then Return Fail(PARAMETER_ERROR)
        m_CaptureMode = dwCaptureMode
        Return Ok()
    End Function

    ''' <summary>Saves the frame shown by a live stream, as BMP or JPEG by the capture mode.</summary>
    Public Shared Function NET_DVR_CapturePicture(lRealHandle As Integer, sPicFileName As String) As Boolean
        Dim s As LiveSession = Session(lRealHandle)
        If s Is Nothing Then Return False
        Using frame As Bitmap = If(PlayCtrlSDK.CurrentFrame(s.Port), SimFrames.Render(s.Dev, s.Channel, s.Size))
            Dim data As Byte() = If(m_CaptureMode = CAPTURE_MODE.JPEG_MODE, SimFrames.EncodeJpeg(frame, 90), SimFrames.EncodeBmp(frame))
            Return If(SimFrames.WriteFile(sPicFileName, data), Ok(), Fail(CREATEFILE_ERROR))
        End Using
    End Function

    ''' <summary>Has the device take a JPEG of a channel (main-stream size; quality 0 best, 1 better, 2 normal).</summary>
    Public Shared Function NET_DVR_CaptureJPEGPicture(lUserID As Integer, lChannel As Integer, ByRef lpJpegPara As NET_DVR_JPEGPARA, sPicFileName As String) As Boolean
        Dim dev As SimDevice = Device(lUserID, lChannel)
        If dev Is Nothing Then Return False
        If lpJpegPara.wPicQuality > 2 Then Return Fail(PARAMETER_ERROR)
        ' lpJpegPara.wPicSize is ignored. The picture is always rendered at the main-stream size,
        ' whereas the SDK uses wPicSize to pick the resolution of the JPEG.
        Using frame As Bitmap = SimFrames.Render(dev, lChannel, SimFrames.StreamSize(dev, 0))
            Dim data As Byte() = SimFrames.EncodeJpeg(frame, 90 - 20 * lpJpegPara.wPicQuality)
            Return If(SimFrames.WriteFile(sPicFileName, data), Ok(), Fail(CREATEFILE_ERROR))
        End Using
    End Function

    Public Shared Function NET_DVR_ClientGetVideoEffect(lRealHandle As Integer, ByRef pBrightValue As UInteger, ByRef pContrastValue As UInteger, ByRef pSaturationValue As UInteger, ByRef pHueValue As UInteger) As Boolean
        Dim s As LiveSession = Session(lRealHandle)
        If s Is Nothing Then Return False
        Dim e As Integer() = PlayCtrlSDK.Effect(s.Port)
        If e Is Nothing Then Return Fail(ORDER_ERROR)   ' the stream is being stopped
        pBrightValue = CUInt(e(0)) : pContrastValue = CUInt(e(1)) : pSaturationValue = CUInt(e(2)) : pHueValue = CUInt(e(3))
        Return Ok()
    End Function

    ''' <summary>Colour adjustment (1..10 each, 5 = unchanged) applied to the frames painted for this stream.</summary>
    Public Shared Function NET_DVR_ClientSetVideoEffect(lRealHandle As Integer, dwBrightValue As Integer, dwContrastValue As Integer, dwSaturationValue As Integer, dwHueValue As Integer) As Boolean
        Dim s As LiveSession = Session(lRealHandle)
        If s Is Nothing Then Return False
        Dim e As Integer() = {dwBrightValue, dwContrastValue, dwSaturationValue, dwHueValue}
        If e.Any(Function(v) v < 1 OrElse v > 10) Then Return Fail(PARAMETER_ERROR)
        PlayCtrlSDK.Effect(s.Port) = e
        Return Ok()
    End Function

    Public Shared Function NET_DVR_OpenSound(lRealHandle As Integer) As Boolean
        If Session(lRealHandle) Is Nothing Then Return False
        m_SoundHandle = lRealHandle
        Return Ok()
    End Function

    Public Shared Function NET_DVR_CloseSound() As Boolean
        If m_SoundHandle < 0 Then Return Fail(ORDER_ERROR)
        m_SoundHandle = -1
        Return Ok()
    End Function

    Public Shared Function NET_DVR_StartVoiceCom(lUserID As Integer, fVoiceDataCallBack As VOICEDATACALLBACKV30, dwUser As UInteger) As Integer
        If Device(lUserID) Is Nothing Then Return -1
        SyncLock m_Logins
            m_Talks.Add(m_NextTalk)
            m_NextTalk += 1
            Ok()
            Return m_NextTalk - 1
        End SyncLock
    End Function

    Public Shared Function NET_DVR_StopVoiceCom(lVoiceComHandle As Integer) As Boolean
        SyncLock m_Logins
            Return If(m_Talks.Remove(lVoiceComHandle), Ok(), Fail(ORDER_ERROR))
        End SyncLock
    End Function
#End Region

#Region "PTZ"
    ''' <summary>Starts (dwStop 0) or stops (1) a move of the head: 11/12 zoom, 13/14 focus, 15/16 iris, 21-24 up/down/left/right, 29 auto pan; speed 1..7.</summary>
    Public Shared Function NET_DVR_PTZControlWithSpeed_Other(lUserID As Integer, lChannel As Integer, dwPTZCommand As UInteger, dwStop As UInteger, dwSpeed As UInteger) As Boolean
        Dim dev As SimDevice = Device(lUserID, lChannel)
        If dev Is Nothing Then Return False
        If Not dev.HasPTZ Then Return Fail(NOSUPPORT)
        ' The SDK also defines the diagonal moves 25 to 28 (up-left, up-right, down-left,
        ' down-right). This stub rejects them with error 17.
        If Not ({11, 12, 13, 14, 15, 16, 21, 22, 23, 24, 29}.Contains(CInt(dwPTZCommand))) OrElse dwSpeed < 1 OrElse dwSpeed > 7 Then Return Fail(PARAMETER_ERROR)
        dev.Move(CInt(dwPTZCommand), CInt(dwSpeed), dwStop = 0)
        Return Ok()
    End Function

    ''' <summary>Sets (8), clears (9) or goes to (39) a preset; presets are kept in the devices file.</summary>
    Public Shared Function NET_DVR_PTZPreset_Other(lUserID As Integer, lChannel As Integer, dwPTZPresetCmd As UInteger, dwPresetIndex As UInteger) As Boolean
        Dim dev As SimDevice = Device(lUserID, lChannel)
        If dev Is Nothing Then Return False
        If Not dev.HasPTZ Then Return Fail(NOSUPPORT)
        If dwPresetIndex < 1 OrElse dwPresetIndex > dev.MaxPresets Then Return Fail(PARAMETER_ERROR)
        dev.UpdateHead()
        SyncLock SimDevices.Lock
            Dim p As XmlElement = dev.Child("preset", CInt(dwPresetIndex), dwPTZPresetCmd = SET_PRESET)
            Select Case dwPTZPresetCmd
                Case SET_PRESET
                    p.SetAttribute("pan", dev.Pan.ToString("0.0", Globalization.CultureInfo.InvariantCulture))
                    p.SetAttribute("tilt", dev.Tilt.ToString("0.0", Globalization.CultureInfo.InvariantCulture))
                    p.SetAttribute("zoom", dev.Zoom.ToString("0.0", Globalization.CultureInfo.InvariantCulture))
                Case CLE_PRESET
                    If p IsNot Nothing Then p.ParentNode.RemoveChild(p)
                Case GOTO_PRESET
                    If p Is Nothing Then Return Fail(PARAMETER_ERROR)
                    Dim v = Function(n As String) Double.Parse(p.GetAttribute(n), Globalization.CultureInfo.InvariantCulture)
                    dev.Place(v("pan"), v("tilt"), v("zoom"))
                Case Else
                    Return Fail(PARAMETER_ERROR)
            End Select
        End SyncLock
        If dwPTZPresetCmd <> GOTO_PRESET Then SimDevices.Save()
        Return Ok()
    End Function
#End Region

#Region "Configuration"
    ''' <summary>Device (1100), network (1000), time (118), camera set-up (3007), corridor mode (3354) and OSD strings (1030).</summary>
    Public Shared Function NET_DVR_GetDVRConfig(lUserID As Integer, dwCommand As UInteger, lChannel As Integer, lpOutBuffer As IntPtr, dwOutBufferSize As UInteger, ByRef lpBytesReturned As UInteger) As Boolean
        Dim channelCmd As Boolean = {GET_CAMERA_SETUPCFG, GET_CORRIDOR_MODE, NET_DVR_GET_SHOWSTRING_V30}.Contains(dwCommand)
        Dim dev As SimDevice = Device(lUserID, If(channelCmd, lChannel, 0))
        If dev Is Nothing Then Return False
        Dim cfg As Object
        SyncLock SimDevices.Lock
            Select Case dwCommand
                Case NET_DVR_GET_DEVICECFG_V40
                    Dim ver As String() = (dev.Text("firmware", "1.0.0") & ".0.0").Split("."c)
                    Dim built As Date = Date.Parse(dev.Text("build", "2024-01-01"), Globalization.CultureInfo.InvariantCulture)
                    cfg = New NET_DVR_DEVICECFG_V40 With {.dwSize = CUInt(Marshal.SizeOf(GetType(NET_DVR_DEVICECFG_V40))),
                        .sDVRName = ToBytes(dev.Name, 32, Gbk()), .sSerialNumber = ToBytes(dev.Text("serial"), 48),
                        .dwSoftwareVersion = CUInt(CInt(ver(0)) << 24 Or CInt(ver(1)) << 16 Or CInt(ver(2))),
                        .dwSoftwareBuildDate = CUInt(built.Year << 16 Or built.Month << 8 Or built.Day),
                        .byChanNum = CByte(dev.Channels), .byNetworkPortNum = 1, .byAlarmInPortNum = CByte(dev.Int("alarmIn")),
                        .byAlarmOutPortNum = CByte(dev.Int("alarmOut")), .byDevTypeName = ToBytes(dev.Text("model"), 24, Text.Encoding.UTF8)}
                Case GET_NETCFG_V30
                    Dim eth As New NET_DVR_ETHERNET_V30 With {.struDVRIP = Ip(dev.Text("ip")), .struDVRIPMask = Ip(dev.Text("mask")), .wDVRPort = CUShort(dev.Int("port"))}
                    cfg = New NET_DVR_NETCFG_V30 With {.dwSize = CUInt(Marshal.SizeOf(GetType(NET_DVR_NETCFG_V30))),
                        .struEtherNet = {eth, New NET_DVR_ETHERNET_V30 With {.struDVRIP = Ip(""), .struDVRIPMask = Ip("")}},
                        .struGatewayIpAddr = Ip(dev.Text("gateway")), .struDnsServer1IpAddr = Ip(dev.Text("dns")),
                        .struAlarmHostIpAddr = Ip(dev.Text("alarmHost")), .wAlarmHostIpPort = CUShort(dev.Int("alarmPort")),
                        .byUseDhcp = CByte(dev.Int("dhcp")), .wHttpPortNo = CUShort(dev.Int("httpPort", 80)),
                        .struPPPoE = New NET_DVR_PPPOECFG With {.dwPPPOE = CUInt(dev.Int("pppoe")), .sPPPoEUser = ToBytes(dev.Text("pppoeUser"), 32), .sPPPoEPassword = dev.Text("pppoePassword")}}
                Case GET_TIMECFG
                    Dim t As Date = dev.DeviceTime
                    cfg = New NET_DVR_TIME With {.dwYear = CUInt(t.Year), .dwMonth = CUInt(t.Month), .dwDay = CUInt(t.Day), .dwHour = CUInt(t.Hour), .dwMinute = CUInt(t.Minute), .dwSecond = CUInt(t.Second)}
                Case GET_CAMERA_SETUPCFG
                    cfg = New NET_DVR_CAMERA_SETUPCFG With {.dwSize = CUInt(Marshal.SizeOf(GetType(NET_DVR_CAMERA_SETUPCFG))), .fRotateAngle = dev.Int("rotate")}
                Case GET_CORRIDOR_MODE
                    cfg = New NET_DVR_CORRIDOR_MODE With {.dwSize = CUInt(Marshal.SizeOf(GetType(NET_DVR_CORRIDOR_MODE))), .byEnableCorridorMode = CByte(dev.Int("corridor"))}
                Case NET_DVR_GET_SHOWSTRING_V30
                    Dim info(7) As NET_DVR_SHOWSTRINGINFO
                    For i As Integer = 0 To 7
                        Dim e As XmlElement = dev.Child("osd", i, False, lChannel)
                        If e IsNot Nothing Then info(i) = New NET_DVR_SHOWSTRINGINFO With {.wShowString = CUShort(Val(e.GetAttribute("show"))),
                            .wStringSize = CUShort(e.InnerText.Length * 2), .wShowStringTopLeftX = CUShort(Val(e.GetAttribute("x"))), .wShowStringTopLeftY = CUShort(Val(e.GetAttribute("y"))), .sString = e.InnerText}
                    Next
                    cfg = New NET_DVR_SHOWSTRING_V30 With {.dwSize = CUInt(Marshal.SizeOf(GetType(NET_DVR_SHOWSTRING_V30))), .struStringInfo = info}
                Case Else
                    Return Fail(NOSUPPORT)
            End Select
        End SyncLock
        Dim size As Integer = Marshal.SizeOf(cfg)
        If lpOutBuffer = IntPtr.Zero OrElse dwOutBufferSize < size Then Return Fail(PARAMETER_ERROR)
        Marshal.StructureToPtr(cfg, lpOutBuffer, False)
        lpBytesReturned = CUInt(size)
        Return Ok()
    End Function

    ''' <summary>The settable counterparts (1101 name, 1001 network, 119 time, 3008, 3355, 1031); kept in the devices file.</summary>
    Public Shared Function NET_DVR_SetDVRConfig(lUserID As Integer, dwCommand As UInteger, lChannel As Integer, lpInBuffer As IntPtr, dwInBufferSize As UInteger) As Boolean
        Dim channelCmd As Boolean = {SET_CAMERA_SETUPCFG, SET_CORRIDOR_MODE, NET_DVR_SET_SHOWSTRING_V30}.Contains(dwCommand)
        Dim dev As SimDevice = Device(lUserID, If(channelCmd, lChannel, 0))
        If dev Is Nothing Then Return False
        Dim type As Type = Nothing
        Select Case dwCommand
            Case NET_DVR_SET_DEVICECFG_V40 : type = GetType(NET_DVR_DEVICECFG_V40)
            Case SET_NETCFG_V30 : type = GetType(NET_DVR_NETCFG_V30)
            Case SET_TIMECFG : type = GetType(NET_DVR_TIME)
            Case SET_CAMERA_SETUPCFG : type = GetType(NET_DVR_CAMERA_SETUPCFG)
            Case SET_CORRIDOR_MODE : type = GetType(NET_DVR_CORRIDOR_MODE)
            Case NET_DVR_SET_SHOWSTRING_V30 : type = GetType(NET_DVR_SHOWSTRING_V30)
            Case Else : Return Fail(NOSUPPORT)
        End Select
        If lpInBuffer = IntPtr.Zero OrElse dwInBufferSize < Marshal.SizeOf(type) Then Return Fail(PARAMETER_ERROR)
        Dim cfg As Object = Marshal.PtrToStructure(lpInBuffer, type)
        SyncLock SimDevices.Lock
            Select Case dwCommand
                Case NET_DVR_SET_DEVICECFG_V40
                    ' Only sDVRName is taken from the structure. The other fields passed with 1101
                    ' are discarded in this stub.
                    dev.SetText("name", FromBytes(DirectCast(cfg, NET_DVR_DEVICECFG_V40).sDVRName, Gbk()))
                Case SET_NETCFG_V30
                    Dim n As NET_DVR_NETCFG_V30 = DirectCast(cfg, NET_DVR_NETCFG_V30)
                    Dim ip As String = FromBytes(n.struEtherNet(0).struDVRIP.sIpV4)
                    ' The stub accepts only a loopback address and a non-zero port, and fails any
                    ' other address with error 17. A real device takes any valid IPv4 address.
                    If Not SimDevices.IsLoopback(ip) OrElse n.struEtherNet(0).wDVRPort = 0 Then Return Fail(PARAMETER_ERROR)
                    dev.SetText("ip", ip) : dev.SetText("mask", FromBytes(n.struEtherNet(0).struDVRIPMask.sIpV4))
                    dev.SetText("port", n.struEtherNet(0).wDVRPort) : dev.SetText("gateway", FromBytes(n.struGatewayIpAddr.sIpV4))
                    dev.SetText("dns", FromBytes(n.struDnsServer1IpAddr.sIpV4)) : dev.SetText("alarmHost", FromBytes(n.struAlarmHostIpAddr.sIpV4))
                    dev.SetText("alarmPort", n.wAlarmHostIpPort) : dev.SetText("httpPort", n.wHttpPortNo) : dev.SetText("dhcp", n.byUseDhcp)
                    dev.SetText("pppoe", n.struPPPoE.dwPPPOE) : dev.SetText("pppoeUser", FromBytes(n.struPPPoE.sPPPoEUser))
                    dev.SetText("pppoePassword", n.struPPPoE.sPPPoEPassword)
                Case SET_TIMECFG
                    Dim t As NET_DVR_TIME = DirectCast(cfg, NET_DVR_TIME)
                    Try
                        Dim d As New Date(CInt(t.dwYear), CInt(t.dwMonth), CInt(t.dwDay), CInt(t.dwHour), CInt(t.dwMinute), CInt(t.dwSecond))
                        dev.SetText("timeOffset", CLng((d - Now).TotalSeconds))
                    Catch ex As ArgumentOutOfRangeException
                        Return Fail(PARAMETER_ERROR)
                    End Try
                Case SET_CAMERA_SETUPCFG
                    dev.SetText("rotate", CInt(DirectCast(cfg, NET_DVR_CAMERA_SETUPCFG).fRotateAngle))
                Case SET_CORRIDOR_MODE
                    dev.SetText("corridor", DirectCast(cfg, NET_DVR_CORRIDOR_MODE).byEnableCorridorMode)
                Case NET_DVR_SET_SHOWSTRING_V30
                    Dim info As NET_DVR_SHOWSTRINGINFO() = DirectCast(cfg, NET_DVR_SHOWSTRING_V30).struStringInfo
                    For i As Integer = 0 To info.Length - 1
                        Dim e As XmlElement = dev.Child("osd", i, True, lChannel)
                        e.SetAttribute("show", CStr(info(i).wShowString))
                        e.SetAttribute("x", CStr(info(i).wShowStringTopLeftX))
                        e.SetAttribute("y", CStr(info(i).wShowStringTopLeftY))
                        If String.IsNullOrEmpty(info(i).sString) Then e.IsEmpty = True Else e.InnerText = info(i).sString
                    Next
            End Select
        End SyncLock
        SimDevices.Save()
        Return Ok()
    End Function

    Private Shared Function Ip(address As String) As NET_DVR_IPADDR
        Return New NET_DVR_IPADDR With {.sIpV4 = ToBytes(address, 16)}
    End Function

    ''' <summary>Ability XML (type 17) for a PTZAbility or VideoPicAbility request, from the device's state.</summary>
    Public Shared Function NET_DVR_GetDeviceAbility(lUserID As Integer, dwAbilityType As UInteger, pInBuf As IntPtr, dwInLength As UInteger, pOutBuf As IntPtr, dwOutLength As UInteger) As Boolean
        Dim dev As SimDevice = Device(lUserID)
        If dev Is Nothing Then Return False
        If dwAbilityType <> DEVICE_ABILITY_INFO Then Return Fail(NOSUPPORT)
        Dim req As New XmlDocument()
        Try
            req.LoadXml(Marshal.PtrToStringAnsi(pInBuf, CInt(dwInLength)))
        Catch ex As Exception
            Return Fail(PARAMETER_ERROR)
        End Try
        Dim ch As Integer = CInt(Val(req.DocumentElement.SelectSingleNode("channelNO")?.InnerText))
        If ch < 1 OrElse ch > dev.Channels Then Return Fail(CHANNEL_ERROR)
        Dim x As String
        Select Case req.DocumentElement.Name
            Case "PTZAbility"
                x = "<PTZAbility version=""2.0""><channelNO>" & ch & "</channelNO>"
                If dev.HasPTZ Then
                    x &= "<PTZControl><controlType opt=""pan,tilt,zoom,focus,iris,autoPan""/><speed min=""1"" max=""7""/></PTZControl>" &
                         "<Preset><presetNum min=""1"" max=""" & dev.MaxPresets & """/><nameLen max=""32""/></Preset>"
                End If
                x &= "</PTZAbility>"
            Case "VideoPicAbility"
                x = "<VideoPicAbility version=""2.0""><channelNO>" & ch & "</channelNO><OSD><ChannelName><enabled>true</enabled></ChannelName>" &
                    "<Week><enabled>true</enabled></Week><OSDCharactersNum>43</OSDCharactersNum><lowLeftTextNumber min=""0"" max=""8""/></OSD></VideoPicAbility>"
            Case Else
                Return Fail(NOSUPPORT)
        End Select
        Return If(WriteText("<?xml version=""1.0"" encoding=""UTF-8""?>" & x, pOutBuf, dwOutLength, Nothing), Ok(), Fail(NOENOUGH_BUF))
    End Function

    ''' <summary>The ISAPI requests the program sends ("METHOD /uri"): System/time (GET, PUT), System/deviceInfo, PTZCtrl/channels/N/capabilities.</summary>
    Public Shared Function NET_DVR_STDXMLConfig(lUserID As Integer, ByRef lpInputParam As NET_DVR_XML_CONFIG_INPUT, ByRef lpOutputParam As NET_DVR_XML_CONFIG_OUTPUT) As Boolean
        Dim dev As SimDevice = Device(lUserID)
        If dev Is Nothing Then Return False
        Dim request As String() = Marshal.PtrToStringAnsi(lpInputParam.lpRequestUrl, CInt(lpInputParam.dwRequestUrlLen)).Trim().Split({" "c}, 2)
        If request.Length < 2 Then Return Fail(PARAMETER_ERROR)
        Dim method As String = request(0).ToUpperInvariant(), uri As String = request(1).Trim().Split("?"c)(0)
        Dim body As String = If(lpInputParam.lpInBuffer = IntPtr.Zero OrElse lpInputParam.dwInBufferSize = 0, "", Marshal.PtrToStringAnsi(lpInputParam.lpInBuffer, CInt(lpInputParam.dwInBufferSize)))
        Dim reply As String = "", found As Boolean = True
        Dim ptz As Match = Regex.Match(uri, "^/ISAPI/PTZCtrl/channels/(\d+)/capabilities$", RegexOptions.IgnoreCase)
        SyncLock SimDevices.Lock
            If uri.Equals("/ISAPI/System/time", StringComparison.OrdinalIgnoreCase) AndAlso method = "GET" Then
                reply = "<Time version=""2.0""><timeMode>manual</timeMode><localTime>" & New DateTimeOffset(dev.DeviceTime).ToString("yyyy-MM-dd'T'HH:mm:sszzz") & "</localTime></Time>"
            ElseIf uri.Equals("/ISAPI/System/time", StringComparison.OrdinalIgnoreCase) AndAlso method = "PUT" Then
                Dim t As DateTimeOffset
                Dim m As Match = Regex.Match(body, "<localTime>([^<]+)</localTime>")
                If Not m.Success OrElse Not DateTimeOffset.TryParse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, t) Then Return Status(lpOutputParam, uri, False, PARAMETER_ERROR)
                dev.SetText("timeOffset", CLng((t.LocalDateTime - Now).TotalSeconds))
            ElseIf uri.Equals("/ISAPI/System/deviceInfo", StringComparison.OrdinalIgnoreCase) AndAlso method = "GET" Then
                reply = "<DeviceInfo version=""2.0""><deviceName>" & SecurityElement(dev.Name) & "</deviceName><model>" & SecurityElement(dev.Text("model")) &
                        "</model><serialNumber>" & dev.Text("serial") & "</serialNumber><macAddress>" & dev.Text("mac") & "</macAddress><firmwareVersion>V" &
                        dev.Text("firmware") & "</firmwareVersion><firmwareReleasedDate>" & dev.Text("build") & "</firmwareReleasedDate></DeviceInfo>"
            ElseIf ptz.Success AndAlso method = "GET" AndAlso dev.HasPTZ AndAlso CInt(ptz.Groups(1).Value) >= 1 AndAlso CInt(ptz.Groups(1).Value) <= dev.Channels Then
                reply = "<PTZChanelCap version=""2.0""><maxPresetNum>" & dev.MaxPresets & "</maxPresetNum><maxPatrolNum>0</maxPatrolNum>" &
                        "<presetNameSupport>true</presetNameSupport><isSupportPosition3D>false</isSupportPosition3D></PTZChanelCap>"
            Else
                found = False
            End If
        End SyncLock
        If method = "PUT" AndAlso found Then SimDevices.Save()
        If Not found Then Return Status(lpOutputParam, uri, False, NOSUPPORT)
        If reply <> "" AndAlso Not WriteText("<?xml version=""1.0"" encoding=""UTF-8""?>" & reply, lpOutputParam.lpOutBuffer, lpOutputParam.dwOutBufferSize, lpOutputParam.dwReturnedXMLSize) Then Return Fail(NOENOUGH_BUF)
        Return Status(lpOutputParam, uri, True, NOERROR)
    End Function

    Private Shared Function SecurityElement(s As String) As String
        Return Security.SecurityElement.Escape(s)
    End Function

    ''' <summary>Writes the ResponseStatus XML of an ISAPI request and sets the result.</summary>
    Private Shared Function Status(ByRef o As NET_DVR_XML_CONFIG_OUTPUT, uri As String, success As Boolean, err As UInteger) As Boolean
        Dim x As String = "<?xml version=""1.0"" encoding=""UTF-8""?><ResponseStatus version=""2.0""><requestURL>" & SecurityElement(uri) & "</requestURL>" &
            If(success, "<statusCode>1</statusCode><statusString>OK</statusString><subStatusCode>ok</subStatusCode>",
               If(err = NOSUPPORT, "<statusCode>4</statusCode><statusString>Invalid Operation</statusString><subStatusCode>notSupport</subStatusCode>",
                  "<statusCode>6</statusCode><statusString>Invalid Content</statusString><subStatusCode>badXmlContent</subStatusCode>")) & "</ResponseStatus>"
        WriteText(x, o.lpStatusBuffer, o.dwStatusSize, Nothing)
        Return If(success, Ok(), Fail(err))
    End Function

    ''' <summary>NUL-terminated UTF-8 text into a caller's buffer; False when it does not fit.</summary>
    Private Shared Function WriteText(s As String, buf As IntPtr, size As UInteger, ByRef written As UInteger) As Boolean
        Dim b As Byte() = Text.Encoding.UTF8.GetBytes(s & vbNullChar)
        If buf = IntPtr.Zero OrElse b.Length > size Then Return False
        Marshal.Copy(b, 0, buf, b.Length)
        written = CUInt(b.Length - 1)
        Return True
    End Function
#End Region
End Class

''' <summary>One live stream of the HCNetSDK stand-in: a thread that renders the device's frames at its frame rate.</summary>
Friend Class LiveSession
    Friend ReadOnly Handle, UserID, Channel, Port As Integer
    Friend ReadOnly Dev As SimDevice
    Friend ReadOnly Size As Size
    Private ReadOnly m_Fps As Integer
    Private ReadOnly m_Callback As HCNetSDK.REALDATACALLBACK, m_User As IntPtr
    Private m_Thread As Thread, m_Running As Boolean
    ' recording
    Private ReadOnly m_RecLock As New Object
    Private m_Rec As FileStream, m_RecBase As String, m_RecPart As Integer
    Private m_RecStart As Long, m_RecFrame As UInteger

    Friend Sub New(handle As Integer, user As Integer, dev As SimDevice, channel As Integer, streamType As Integer, hWnd As IntPtr, cb As HCNetSDK.REALDATACALLBACK, pUser As IntPtr)
        Me.Handle = handle : UserID = user : Me.Dev = dev : Me.Channel = channel
        Size = SimFrames.StreamSize(dev, streamType)
        m_Fps = Math.Max(1, Math.Min(30, dev.Int("fps", 10)))
        m_Callback = cb : m_User = pUser
        Port = PlayCtrlSDK.OpenLive(hWnd)
    End Sub

    Friend Sub Start()
        m_Running = True
        m_Thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "RealPlay " & Handle}
        m_Thread.Start()
    End Sub

    Friend Sub StopPlay()
        m_Running = False
        If m_Thread IsNot Thread.CurrentThread Then m_Thread.Join(2000)
        StopRecord()
        PlayCtrlSDK.PlayM4_FreePort(Port)
    End Sub

    Private Sub Run()
        Dim clock As Stopwatch = Stopwatch.StartNew(), frameNo As UInteger = 0
        If m_Callback IsNot Nothing Then Deliver(1, SimFrames.MakeHeader(Size, m_Fps, Now))
        Do While m_Running
            Try
                Dim frame As Bitmap = SimFrames.Render(Dev, Channel, Size)
                Dim recording As Boolean
                SyncLock m_RecLock
                    recording = m_Rec IsNot Nothing
                End SyncLock
                If m_Callback IsNot Nothing OrElse recording Then
                    Dim jpeg As Byte() = SimFrames.EncodeJpeg(frame, 80)
                    If m_Callback IsNot Nothing Then Deliver(2, SimFrames.MakePacket(frameNo, clock.ElapsedMilliseconds, jpeg))
                    If recording Then WriteRecord(jpeg, clock.ElapsedMilliseconds)
                End If
                PlayCtrlSDK.ShowLive(Port, frame)
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is InvalidOperationException
            End Try
            frameNo += 1UI
            Dim wait As Long = CLng(frameNo * 1000L / m_Fps) - clock.ElapsedMilliseconds
            If wait > 0 Then Thread.Sleep(CInt(wait))
        Loop
    End Sub

    ''' <summary>Hands one block to the program's callback (1 = stream header, 2 = stream data).</summary>
    Private Sub Deliver(dataType As UInteger, data As Byte())
        Dim p As IntPtr = Marshal.AllocHGlobal(data.Length)
        Try
            Marshal.Copy(data, 0, p, data.Length)
            m_Callback(Handle, dataType, p, CUInt(data.Length), m_User)
        Catch ex As Exception                          ' a failing callback must not stop the stream
        Finally
            Marshal.FreeHGlobal(p)
        End Try
    End Sub

    Friend Function StartRecord(fileName As String) As UInteger
        SyncLock m_RecLock
            If m_Rec IsNot Nothing Then Return 12UI
            m_RecBase = fileName : m_RecPart = 0
            Return If(OpenPart(), 0UI, 34UI)
        End SyncLock
    End Function

    ''' <summary>Opens the record file, or its next part (name_1.ext, name_2.ext...) when the size limit splits it.</summary>
    Private Function OpenPart() As Boolean
        Dim name As String = If(m_RecPart = 0, m_RecBase, Path.Combine(Path.GetDirectoryName(m_RecBase),
            Path.GetFileNameWithoutExtension(m_RecBase) & "_" & m_RecPart & Path.GetExtension(m_RecBase)))
        Try
            m_Rec = New FileStream(name, FileMode.Create, FileAccess.Write, FileShare.Read Or FileShare.Delete)
        Catch ex As Exception
            m_Rec = Nothing
            Return False
        End Try
        Dim head As Byte() = SimFrames.MakeHeader(Size, m_Fps, Now)
        m_Rec.Write(head, 0, head.Length)
        m_RecStart = -1 : m_RecFrame = 0
        Return True
    End Function

    Private Sub WriteRecord(jpeg As Byte(), ms As Long)
        SyncLock m_RecLock
            If m_Rec Is Nothing Then Return
            If m_RecStart < 0 Then m_RecStart = ms
            Dim pk As Byte() = SimFrames.MakePacket(m_RecFrame, ms - m_RecStart, jpeg)
            m_Rec.Write(pk, 0, pk.Length)
            m_Rec.Flush()
            m_RecFrame += 1UI
            Dim cfg As HCNetSDK.NET_DVR_LOCAL_GENERAL_CFG = HCNetSDK.LocalCfg
            If cfg.byNotSplitRecordFile = 0 AndAlso cfg.i64FileSize > 0 AndAlso CULng(m_Rec.Length) >= cfg.i64FileSize Then
                m_Rec.Dispose()
                m_RecPart += 1
                OpenPart()
            End If
        End SyncLock
    End Sub

    Friend Function StopRecord() As Boolean
        SyncLock m_RecLock
            If m_Rec Is Nothing Then Return False
            m_Rec.Dispose()
            m_Rec = Nothing
            Return True
        End SyncLock
    End Function
End Class

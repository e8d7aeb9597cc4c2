' Exposes camera settings as properties that branch on the device type held in m_DeviceInfo. The
' CNICAM branch calls ClsChinaVision functions with CNICamHandle, a few members also serve ICAM
' through m_DeviceInfo.ICam, and other types get a fallback value ("", 0, 1 or -1) while their
' setters do nothing. Every setter first reads the current value through its own getter and skips
' the device call when nothing would change, so one write costs at least one read. Some features
' go through CameraCommonCallEx text commands whose string replies are parsed with IsNumeric.
' Option Compare Text makes the string "=" tests here case-insensitive, including the user-ID
' check and the "true" reply check.
Option Compare Text

Imports System.Collections.Concurrent
Imports System.Text
Imports System.Xml.XPath
Imports NorneTia.NorneTia
Imports GSXml

Partial Public Class ClsICamCtrl


#Region "机器视觉相机变量定义"

    ''' <summary>
    ''' Zero means no handle is open; GIGE_GetOptimalPacketSize tests for it before calling the SDK.
    ''' </summary>
    Private m_ICamHandle As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Integer handle passed, through CNICamHandle, as the first argument of the ClsChinaVision
    ''' calls below.
    ''' </summary>
    Private m_CNICamHandle As Integer

    Private m_FrameCallback As ClsChinaVision.CB_CameraGrabberFrameListener
    Private m_GetImageBufferObj As Object

    ''' <summary>
    ''' Frame records waiting to be handled; as a ConcurrentQueue it can be counted by
    ''' ICamImgBuffUsage while other threads enqueue or dequeue.
    ''' </summary>
    Private m_FrameInfoCQ As New ConcurrentQueue(Of ICamFrameInfoStructure)
    ''' <summary>
    ''' Running count exposed read-only through ICamDiscarded.
    ''' </summary>
    Private m_ICamDiscarded As Long

    Private m_pFrameBuffer As IntPtr
    Private m_CNICamFrameInfo As ClsChinaVision.tSdkFrameHead

    Private m_DeviceInfo As ClsDBDevices.DBDeviceInfo

    ''' <summary>
    ''' Starts as a new instance so ICamInfo and DeviceDriverVersion have a value to read before any
    ''' assignment.
    ''' </summary>
    Private m_ICamInfo As ICamInfoStructure = New ICamInfoStructure
    Private m_ICAMFeatureXML As String
    Private m_ICAMFeatureDoc As GSXml.ClsXmlDocument
    Private m_ICAMRegisterDescription As RegisterDescription

    ''' <summary>
    ''' Feature names built by InitValidICAMFeatures; left Nothing when the device type is not
    ''' CNICAM.
    ''' </summary>
    Private m_ICAMValidFeatures As List(Of String)
    Private m_ICAMExistsFeatures As List(Of String)

    Private m_RootNode As FeatureNode

    Private m_ICamTriggers() As ICamTriggerStructure
    Private m_ICamImageResolutions() As ICamImageResolutionStructure
    Private m_ICamColorTemperatures() As ICamColorTemperatureStructure
    Private m_ICamMediaTypes() As ICamMediaTypeStructure
    Private m_ICamFrameSpeeds() As ICamFrameSpeedStructure
    Private m_ICamPackLength() As ICamPackLengthStructure
    Private m_ICamInputIoCounts As Integer
    Private m_ICamOutputIoCounts As Integer
    Private m_ICamPresetLuts() As ICamPresetLutStructure
    Private m_ICamExposeRange As ICamExposeRangeStructure
    Private m_ICamResolutionRange As ICamResolutionRangeStructure
    Private m_ICamRGBGainRange As ICamRGBGainRangeStructure
    Private m_ICamSaturationRange As ICamSaturationRangeStructure
    Private m_ICamGammaRange As ICamGammaRangeStructure
    Private m_ICamContrastRange As ICamContrastRangeStructure
    Private m_ICamSharpnessRange As ICamSharpnessRangeStructure
    Private m_ICamISPCapacity As ICamISPCapacityStructure

    Private m_FrameRateWatch As Stopwatch
    Private m_FrameRateCount As Long = 0

#End Region

    ''' <summary>
    ''' Passes through the type stored at construction; this same value selects the branch in every
    ''' feature property below.
    ''' </summary>
    Public ReadOnly Property DeviceType As ClsDBDevices.DeviceTypeEnum
        Get
            Return m_DeviceInfo.DeviceType
        End Get
    End Property

    Public ReadOnly Property DeviceSN As String
        Get
            Return m_DeviceInfo.DeviceSN
        End Get
    End Property

    Public ReadOnly Property ICamDiscarded As Long
        Get
            Return m_ICamDiscarded
        End Get
    End Property

    ''' <summary>
    ''' LongCount enumerates a snapshot of the queue, so the number may already differ by the time
    ''' the caller uses it.
    ''' </summary>
    Public ReadOnly Property ICamImgBuffUsage As Long
        Get
            Return m_FrameInfoCQ.LongCount()
        End Get
    End Property

    ''' <summary>
    ''' Leaves m_DeviceInfo unassigned, so the feature properties need an instance built with the
    ''' DBDeviceInfo overload.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(deviceInfo As ClsDBDevices.DBDeviceInfo)
        Me.New()
        ' Must be assigned before InitValidICAMFeatures runs, because that method branches on
        ' m_DeviceInfo.DeviceType.
        m_DeviceInfo = deviceInfo
        InitValidICAMFeatures()
    End Sub

    ''' <summary>
    ''' Fills m_ICAMValidFeatures with feature names taken from enum member names via ToString,
    ''' grouped by category; renaming an enum member therefore changes the stored string. For a
    ''' non-CNICAM device the list is never created.
    ''' </summary>
    Private Sub InitValidICAMFeatures()
        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            m_ICAMValidFeatures = New List(Of String)

            m_ICAMValidFeatures.Add(DeviceControlEnum.DeviceFirmwareVersion.ToString())
            m_ICAMValidFeatures.Add(DeviceControlEnum.DeviceInterfaceVersion.ToString())
            m_ICAMValidFeatures.Add(DeviceControlEnum.DevicePlatformVersion.ToString())
            m_ICAMValidFeatures.Add(DeviceControlEnum.DeviceDriverVersion.ToString())
            m_ICAMValidFeatures.Add(DeviceControlEnum.DeviceUserID.ToString())
            m_ICAMValidFeatures.Add(DeviceControlEnum.DeviceSerialNumber.ToString())

            ' Transport-layer names; the three GevCurrent* entries are served from stored fields
            ' rather than from device queries.
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevSCPD.ToString())
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevSCPSPacketSize.ToString())
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevGVCPHeartbeatDisable.ToString())
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevHeartbeatTimeout.ToString())
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevLinkSpeed.ToString())
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevCurrentIPAddress.ToString())
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevCurrentSubnetMask.ToString())
            m_ICAMValidFeatures.Add(TransportLayerControlEnum.GevCurrentDefaultGateway.ToString())

            m_ICAMValidFeatures.Add(ImageFormatControlEnum.WidthMax.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.HeightMax.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.ResolutionPresetSel.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.PixelFormat.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.PixelSize.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.ReverseX.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.ReverseY.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.Rotate.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.MonochromeMode.ToString())
            m_ICAMValidFeatures.Add(ImageFormatControlEnum.NegativesMode.ToString())

            ' Acquisition names are listed here although no matching property appears in this
            ' file.
            m_ICAMValidFeatures.Add(AcquisitionControlEnum.AcquisitionStart.ToString())
            m_ICAMValidFeatures.Add(AcquisitionControlEnum.AcquisitionStop.ToString())
            m_ICAMValidFeatures.Add(AcquisitionControlEnum.AcquisitionMode.ToString())
            m_ICAMValidFeatures.Add(AcquisitionControlEnum.AcquisitionFrameRate.ToString())

            m_ICAMValidFeatures.Add(ExposureControlEnum.ExposureAuto.ToString())
            m_ICAMValidFeatures.Add(ExposureControlEnum.AutoExposureTarget.ToString())
            m_ICAMValidFeatures.Add(ExposureControlEnum.AutoExposureThreshold.ToString())
            m_ICAMValidFeatures.Add(ExposureControlEnum.ExposureTimeMin.ToString())
            m_ICAMValidFeatures.Add(ExposureControlEnum.ExposureTimeMax.ToString())
            m_ICAMValidFeatures.Add(ExposureControlEnum.ExposureTime.ToString())
            m_ICAMValidFeatures.Add(ExposureControlEnum.AntiFlick.ToString())
            m_ICAMValidFeatures.Add(ExposureControlEnum.AntiFlickFreq.ToString())

            m_ICAMValidFeatures.Add(TriggerControlEnum.TriggerMode.ToString())
            m_ICAMValidFeatures.Add(TriggerControlEnum.StrobeMode.ToString())

            m_ICAMValidFeatures.Add(AnalogControlEnum.AutoGainLowerLimit.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.AutoGainUpperLimit.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.AnalogGain.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.LUTModeSelector.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.Gamma.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.Denoise2D.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.Denoise3D.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.ISPNR2Enable.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.ISPNR2Alg.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.ISPNR2AlgParam.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.ISPNR2AlgParamVal.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.Contrast.ToString())
            m_ICAMValidFeatures.Add(AnalogControlEnum.Sharpness.ToString())

            m_ICAMValidFeatures.Add(ColorControlEnum.ISPVersion.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.WBAuto.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.ColorTemperatureIndex.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.WBOnce.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.WBWindow.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.RGain.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.GGain.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.BGain.ToString())
            m_ICAMValidFeatures.Add(ColorControlEnum.Saturation.ToString())

            m_ICAMValidFeatures.Add(ShadowCorrectionEnum.LensDistortionCorrectionEnable.ToString())
            m_ICAMValidFeatures.Add(ShadowCorrectionEnum.LensDistortionCorrection.ToString())
            m_ICAMValidFeatures.Add(ShadowCorrectionEnum.DeadPixelCorrectionEnable.ToString())
            m_ICAMValidFeatures.Add(ShadowCorrectionEnum.DeadPixelCorrection.ToString())
            m_ICAMValidFeatures.Add(ShadowCorrectionEnum.FlatFieldCorrectionEnable.ToString())
            m_ICAMValidFeatures.Add(ShadowCorrectionEnum.FlatFieldCorrection.ToString())

            ' Digital I/O and user-set names follow; like the acquisition group they have no
            ' property in this file.
            m_ICAMValidFeatures.Add(DigitalIOControlEnum.LineSelector.ToString())
            m_ICAMValidFeatures.Add(DigitalIOControlEnum.LineMode.ToString())
            m_ICAMValidFeatures.Add(DigitalIOControlEnum.LineStatus.ToString())

            m_ICAMValidFeatures.Add(UserSetControlEnum.UserSetSelector.ToString())
            m_ICAMValidFeatures.Add(UserSetControlEnum.UserSetSave.ToString())
            m_ICAMValidFeatures.Add(UserSetControlEnum.UserSetDefault.ToString())
            m_ICAMValidFeatures.Add(UserSetControlEnum.UserSetLoadMode.ToString())
            m_ICAMValidFeatures.Add(UserSetControlEnum.SaveOnExitProgram.ToString())
        End If
    End Sub

#Region "SDK 句柄"
    ''' <summary>
    ''' 相机句柄，打开相机时返回相机句柄，用于其他操作
    ''' </summary>
    Public ReadOnly Property ICamHandle As IntPtr
        Get
            Return m_ICamHandle
        End Get
    End Property

    ''' <summary>
    ''' Every CNICAM branch below reads the handle through this property.
    ''' </summary>
    Public ReadOnly Property CNICamHandle As Integer
        Get
            Return m_CNICamHandle
        End Get
    End Property

    '显示窗口句柄，使用SDK的显示功能时需要设置
    Public Property ICamDisplayHandle As IntPtr
#End Region

#Region "SDK函数"

    '一种检测网络最优包长的方法(只支持GigE相机）
    Public Function GIGE_GetOptimalPacketSize() As Integer
        ' Integer.MinValue marks that no handle is open, so callers must check for it before
        ' treating the result as a packet size.
        If m_ICamHandle = IntPtr.Zero Then Return (Integer.MinValue)

        ' Uses the IntPtr handle and the ClsMvCamCtrl SDK, not the CNICAM integer handle.
        Return (ClsMvCamCtrl.MV_CC_GetOptimalPacketSize(m_ICamHandle))

    End Function

#End Region

#Region "ICam 属性"

    Public Property ICamInfo As ICamInfoStructure
        Get
            Return (m_ICamInfo)
        End Get
        Set(value As ICamInfoStructure)
            m_ICamInfo = value
        End Set
    End Property

#End Region

#Region "CNICam 相机功能定义"

#Region "Device 相机功能定义"

    Public ReadOnly Property DeviceFirmwareVersion As String
        Get
            ' Only CNICAM devices report a firmware version; other types get an empty string.
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim Value(31) As Byte
                    ' The 32-byte buffer (indices 0 to 31) is handed over through Value(0);
                    ' decoding uses the first 31 bytes and trims trailing Chr(0), so "1.2"
                    ' followed by zeros comes back as "1.2", and bytes above 127 decode as "?".
                    ClsChinaVision.CameraGetFirmwareVision(CNICamHandle, Value(0))

                    '兼容回非Unicode
                    Return System.Text.ASCIIEncoding.ASCII.GetString(Value, 0, 31).TrimEnd(Microsoft.VisualBasic.Chr(0))

                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    Public ReadOnly Property DeviceInterfaceVersion As String
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim Value(31) As Byte
                    ' Same 32-byte buffer and 31-byte ASCII decode as the firmware version; the
                    ' SDK return code is ignored, so a failed call yields an empty string.
                    ClsChinaVision.CameraGetInerfaceVersion(CNICamHandle, Value(0))

                    '兼容回非Unicode
                    Return System.Text.ASCIIEncoding.ASCII.GetString(Value, 0, 31).TrimEnd(Microsoft.VisualBasic.Chr(0))

                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    Public ReadOnly Property DeviceDriverVersion As String
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    ' Reads the cached device-info record rather than the camera, so it reflects
                    ' whatever ICamInfo last held; acDriverVersion must hold at least 31 bytes or
                    ' GetString throws.
                    Return System.Text.ASCIIEncoding.ASCII.GetString(m_ICamInfo.sdkCameraDevInfo.acDriverVersion, 0, 31).TrimEnd(Microsoft.VisualBasic.Chr(0))

                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    Public ReadOnly Property DevicePlatformVersion As String
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim Value(31) As Byte
                    ' SDK-wide version query that takes no camera handle, so it works before a
                    ' camera is opened.
                    Call ClsChinaVision.CameraSdkGetVersionString(Value(0))

                    '兼容回非Unicode
                    Return System.Text.ASCIIEncoding.ASCII.GetString(Value, 0, 31).TrimEnd(Microsoft.VisualBasic.Chr(0))

                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Serves both device families: ICAM through the named string feature and CNICAM through
    ''' CameraReadSN; a failure in either returns "".
    ''' </summary>
    Public ReadOnly Property DeviceSerialNumber As String
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.ICAM

                    Dim sName As New ClsMvCamCtrl.MVCC_STRINGVALUE

                    Dim rtnCode As Integer

                    ' Looks the value up by feature name; any code other than MV_OK yields ""
                    ' instead of a partial string.
                    rtnCode = m_DeviceInfo.ICam.GetStringValue("DeviceSerialNumber", sName)

                    If rtnCode <> ClsMvCamCtrl.MV_OK Then Return ("")

                    Return (sName.chCurValue)

                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim rtnCode As Integer
                    Dim Value(31) As Byte

                    ' The third argument is passed as 0; the status is checked against
                    ' CAMERA_STATUS_SUCCESS before the buffer is used.
                    rtnCode = ClsChinaVision.CameraReadSN(CNICamHandle, Value(0), 0)

                    If rtnCode <> CAMERA_STATUS_SUCCESS Then Return ("")

                    ' Unlike the other getters, this decodes all 32 bytes and removes every null
                    ' character, embedded ones included, so "AB" followed by 30 zero bytes returns
                    ' "AB".
                    Return Replace(System.Text.ASCIIEncoding.ASCII.GetString(Value), vbNullChar, "")

                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' 相机ID，最大32个字符
    ''' </summary>
    Public Property DeviceUserID As String
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim Value(31) As Byte
                    ' Reads the friendly name into a 32-byte buffer and decodes the first 31
                    ' bytes, trimming trailing nulls.
                    ClsChinaVision.CameraGetFriendlyName(CNICamHandle, Value(0))

                    '兼容回非Unicode
                    Return System.Text.ASCIIEncoding.ASCII.GetString(Value, 0, 31).TrimEnd(Microsoft.VisualBasic.Chr(0))

                Case Else
                    Return ("")
            End Select
        End Get
        Set(value As String)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    ' Under Option Compare Text, "Cam1" and "CAM1" compare equal, so a change in
                    ' letter case alone is never written.
                    If DeviceUserID = value Then Exit Property
                    Dim nameBytes(31) As Byte
                    Dim srcBytes As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(value)
                    ' At most 31 bytes are copied into the 32-byte buffer, so the last byte stays
                    ' zero; a 40-character name is cut to its first 31 characters, and non-ASCII
                    ' characters become "?".
                    Array.Copy(srcBytes, nameBytes, Math.Min(srcBytes.Length, 31))
                    ClsChinaVision.CameraSetFriendlyName(CNICamHandle, nameBytes(0))
            End Select
        End Set
    End Property

#End Region

#Region "TransportLayer 相机功能定义"

    ''' <summary>
    ''' Read and written as text commands; a reply that is not numeric, or a non-CNICAM device,
    ''' gives 0.
    ''' </summary>
    Public Property GevSCPD As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_gev_scpd()", strRtn)
                    If IsNumeric(strRtn) Then
                        ' CInt rounds a numeric reply with a fraction to the nearest even integer,
                        ' so "2.5" becomes 2.
                        Return CInt(strRtn)
                    Else
                        Return 0
                    End If

                Case Else
                    Return (0)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If GevSCPD = value Then Exit Property
                    Dim strRtn As String = ""
                    ' The integer is concatenated into the command text, so 1000 sends
                    ' "set_gev_scpd(1000)"; the reply is not checked.
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "set_gev_scpd(" & value & ")", strRtn)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Falls back to 1 rather than 0, both for a non-numeric reply and for other device types.
    ''' </summary>
    Public ReadOnly Property GevSCPSPacketSize As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_gev_packet_size()", strRtn)
                    If IsNumeric(strRtn) Then
                        Return CInt(strRtn)
                    Else
                        Return 1
                    End If

                Case Else
                    Return (1)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same get/set text-command pattern as GevSCPD; a non-numeric reply reads as 0.
    ''' </summary>
    Public Property GevGVCPHeartbeatDisable As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_gev_heartbeat_disable()", strRtn)
                    If IsNumeric(strRtn) Then
                        Return CInt(strRtn)
                    Else
                        Return 0
                    End If

                Case Else
                    Return (0)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If GevGVCPHeartbeatDisable = value Then Exit Property
                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "set_gev_heartbeat_disable(" & value & ")", strRtn)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Same pattern again; the timeout is passed to the device as the integer text, with no range
    ''' check here.
    ''' </summary>
    Public Property GevHeartbeatTimeout As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_gev_heartbeat_timeout()", strRtn)
                    If IsNumeric(strRtn) Then
                        Return CInt(strRtn)
                    Else
                        Return 0
                    End If
                Case Else
                    Return (0)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If GevHeartbeatTimeout = value Then Exit Property
                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "set_gev_heartbeat_timeout(" & value & ")", strRtn)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw reply text without numeric parsing, so its format is whatever the device
    ''' sends.
    ''' </summary>
    Public ReadOnly Property GevLinkSpeed As String
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_gev_link_speed()", strRtn)
                    Return strRtn

                Case Else
                    Return ("")
            End Select
        End Get
    End Property

    Private m_GevCurrentIPAddress As String

    ''' <summary>
    ''' Returns the stored text without querying the camera; the same holds for the subnet mask and
    ''' gateway properties below.
    ''' </summary>
    Public ReadOnly Property GevCurrentIPAddress As String
        Get
            Return m_GevCurrentIPAddress
        End Get
    End Property

    Private m_GevCurrentSubnetMask As String

    Public ReadOnly Property GevCurrentSubnetMask As String
        Get
            Return m_GevCurrentSubnetMask
        End Get
    End Property

    Private m_GevCurrentDefaultGateway As String

    Public ReadOnly Property GevCurrentDefaultGateway As String
        Get
            Return m_GevCurrentDefaultGateway
        End Get
    End Property

#End Region

#Region "ImageFormat 相机功能定义"

    ''' <summary>
    ''' Horizontal mirror state from the SDK; -1 for other device types distinguishes "not
    ''' supported" from the 0 or 1 a CNICAM reports.
    ''' </summary>
    Public Property ReverseX As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim bEnable As Integer
                    ClsChinaVision.CameraGetMirror(CNICamHandle, ClsChinaVision.MIRROR_DIRECTION_HORIZONTAL, bEnable)
                    Return bEnable

                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If ReverseX = value Then Exit Property
                    ' The integer is passed straight to the SDK as the enable flag, with no check
                    ' that it is 0 or 1.
                    ClsChinaVision.CameraSetMirror(CNICamHandle, ClsChinaVision.MIRROR_DIRECTION_HORIZONTAL, value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Same as ReverseX but for the vertical direction.
    ''' </summary>
    Public Property ReverseY As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim bEnable As Integer
                    ClsChinaVision.CameraGetMirror(CNICamHandle, ClsChinaVision.MIRROR_DIRECTION_VERTICAL, bEnable)
                    Return bEnable

                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If ReverseY = value Then Exit Property
                    ClsChinaVision.CameraSetMirror(CNICamHandle, ClsChinaVision.MIRROR_DIRECTION_VERTICAL, value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Rotation value as reported by the SDK; the SDK return code is ignored, so a failed read
    ''' returns 0 from the uninitialized local.
    ''' </summary>
    Public Property Rotate As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim Value As Integer
                    ClsChinaVision.CameraGetRotate(CNICamHandle, Value)

                    Return (Value)
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If Rotate = value Then Exit Property
                    ClsChinaVision.CameraSetRotate(CNICamHandle, value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Same get/compare/set pattern as Rotate, using the monochrome functions.
    ''' </summary>
    Public Property MonochromeMode As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim Value As Integer
                    ClsChinaVision.CameraGetMonochrome(CNICamHandle, Value)

                    Return (Value)

                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If MonochromeMode = value Then Exit Property
                    ClsChinaVision.CameraSetMonochrome(CNICamHandle, value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Backed by the SDK's inverse functions; -1 again means the device type is not CNICAM.
    ''' </summary>
    Public Property NegativesMode As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    Dim Value As Integer
                    ClsChinaVision.CameraGetInverse(CNICamHandle, Value)

                    Return (Value)

                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM

                    If NegativesMode = value Then Exit Property
                    ClsChinaVision.CameraSetInverse(CNICamHandle, value)
            End Select
        End Set
    End Property

#End Region

#Region "TriggerControl 相机功能定义"

    ''' <summary>
    ''' The only feature property here with an ICAM branch besides DeviceSerialNumber; ICAM reads
    ''' the enum feature by name and returns -1 on failure.
    ''' </summary>
    Public Property TriggerMode As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.ICAM

                    Dim sName As New ClsMvCamCtrl.MVCC_ENUMVALUE

                    Dim rtnCode As Integer

                    rtnCode = m_DeviceInfo.ICam.GetEnumValue("TriggerMode", sName)

                    If rtnCode <> ClsMvCamCtrl.MV_OK Then Return (-1)

                    ' nCurValue is converted with CInt, which throws OverflowException if it
                    ' exceeds Integer.MaxValue.
                    Return CInt(sName.nCurValue)
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim Value As Integer
                    ClsChinaVision.CameraGetTriggerMode(CNICamHandle, Value)
                    Return Value
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(Value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.ICAM

                    If TriggerMode = Value Then Exit Property
                    ' CUInt throws OverflowException for a negative Value, so ICAM callers must
                    ' pass 0 or more; the SDK return code is discarded.
                    Call m_DeviceInfo.ICam.SetEnumValue("TriggerMode", CUInt(Value))
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If TriggerMode = Value Then Exit Property
                    ' The CNICAM write runs after the same equality check as the ICAM branch.
                    Call ClsChinaVision.CameraSetTriggerMode(CNICamHandle, Value)
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Strobe mode follows the CNICAM-only pattern; other types read -1 and ignore writes.
    ''' </summary>
    Public Property StrobeMode As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim Value As Integer
                    ClsChinaVision.CameraGetStrobeMode(CNICamHandle, Value)
                    Return Value
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(Value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If StrobeMode = Value Then Exit Property
                    Call ClsChinaVision.CameraSetStrobeMode(CNICamHandle, Value)
            End Select
        End Set
    End Property


#End Region

#Region "Analog 相机功能定义"

    ''' <summary>
    ''' The SDK stores lower and upper auto-gain limits as one pair, so this getter reads both and
    ''' returns the minimum.
    ''' </summary>
    Public Property AutoGainLowerLimit As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim valMin As Integer
                    Dim valMax As Integer
                    ClsChinaVision.CameraGetAeAnalogGainRange(CNICamHandle, valMin, valMax)
                    Return valMin
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If AutoGainLowerLimit = value Then Exit Property
                    ' Re-reads the upper limit so the pair is written back with only the lower end
                    ' changed: with a range of 1 to 8, setting 2 reads 1, then 8, and writes (2,
                    ' 8).
                    Dim valMax As Integer = AutoGainUpperLimit
                    ClsChinaVision.CameraSetAeAnalogGainRange(CNICamHandle, value, valMax)
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Mirror of AutoGainLowerLimit: returns the maximum of the pair read from the SDK.
    ''' </summary>
    Public Property AutoGainUpperLimit As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim valMin As Integer
                    Dim valMax As Integer
                    ClsChinaVision.CameraGetAeAnalogGainRange(CNICamHandle, valMin, valMax)
                    Return valMax
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If AutoGainUpperLimit = value Then Exit Property
                    ' Keeps the current lower limit; a set therefore costs two range reads and one
                    ' write, and no check keeps min below max.
                    Dim valMin As Integer = AutoGainLowerLimit
                    ClsChinaVision.CameraSetAeAnalogGainRange(CNICamHandle, valMin, value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Analog gain passed through as an integer in the SDK's own units.
    ''' </summary>
    Public Property AnalogGain As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim Value As Integer
                    ClsChinaVision.CameraGetAnalogGain(CNICamHandle, Value)
                    Return Value
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(Value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If AnalogGain = Value Then Exit Property
                    ClsChinaVision.CameraSetAnalogGain(CNICamHandle, Value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Gamma passed through as an integer in the SDK's own units; the setter skips the call when
    ''' the value is unchanged.
    ''' </summary>
    Public Property Gamma As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim Value As Integer
                    ClsChinaVision.CameraGetGamma(CNICamHandle, Value)
                    Return Value
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If Gamma = value Then Exit Property
                    ClsChinaVision.CameraSetGamma(CNICamHandle, value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The getter uses the noise-filter state call and the setter uses the noise-filter set call;
    ''' both exchange a single integer.
    ''' </summary>
    Public Property Denoise2D As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim Value As Integer
                    ClsChinaVision.CameraGetNoiseFilterState(CNICamHandle, Value)
                    Return Value
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If Denoise2D = value Then Exit Property
                    ClsChinaVision.CameraSetNoiseFilter(CNICamHandle, value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Packs enable and mode into one integer: 0 means disabled, any other value is the mode; frame
    ''' and weight are read but discarded.
    ''' </summary>
    Public Property Denoise3D As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim bEnable As Integer
                    Dim mode As Integer
                    Dim frame As Integer
                    Dim weight As Single
                    ClsChinaVision.CameraGetDenoise3DParams(CNICamHandle, bEnable, mode, frame, weight)
                    ' A device that is enabled with mode 0 also reads as 0, the same as disabled.
                    If bEnable = 0 Then
                        Return bEnable
                    Else
                        Return mode
                    End If
                Case Else
                    Return (-1)
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    If Denoise3D = value Then Exit Property
                    Dim bEnable As Integer
                    Dim mode As Integer
                    Dim weight As Single = 0.0
                    ' Setting 0 writes (0, 2, 0.0); setting 3 writes (1, 3, 0.0), so any write
                    ' also resets the weight to 0.0.
                    If value = 0 Then
                        bEnable = 0
                        mode = 2
                    Else
                        bEnable = 1
                        mode = value
                    End If
                    ClsChinaVision.CameraSetDenoise3DParams(CNICamHandle, bEnable, mode, weight)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Maps the text reply to 1 or 0; the setter sends the integer inside the command text.
    ''' </summary>
    Public Property IspNr2Enable As Integer
        Get
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "get_isp_nr2_enable()", strRtn)
                    ' Under Option Compare Text, "TRUE" or "True" also gives 1, and any other
                    ' reply, including an empty one, gives 0.
                    If strRtn = "true" Then Return 1 Else Return 0
                Case Else
                    Return 0
            End Select
        End Get
        Set(value As Integer)
            Select Case m_DeviceInfo.DeviceType
                Case ClsDBDevices.DeviceTypeEnum.CNICAM
                    ' The getter returns only 0 or 1, so writing 2 never matches and is sent on
                    ' each call as "set_isp_nr2_enable(2)".
                    If IspNr2Enable = value Then Exit Property
                    Dim strRtn As String = ""
                    Call ClsChinaVision.CameraCommonCallEx(CNICamHandle, "set_isp_nr2_enable(" & value & ")", strRtn)
            End Select
        End Set
    End Property

#End Region

#End Region

End Class

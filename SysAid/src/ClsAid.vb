' Controls networked devices over UDP with a framed binary protocol. Commands are built into AA 55
' frames that carry the device's IP and MAC, and each frame is sent through one ClsUdp per
' registered local address. Every received frame is checked, then dispatched by its command byte.
' Search replies update the MAC-keyed m_Aids table, status replies become localized messages from
' the language tree given to Init, and info replies are parsed block by block into a ClsAidInfo. A
' firmware upgrade is a reply-driven exchange whose state lives in the device's m_Aids entry. Init
' must run before any send or receive, and AddUdpIP before any send.
Imports GSLang
Imports NorsaLia
Imports NorneTia

Public Class ClsAid

    ''' <summary>
    ''' Every local socket is initialised with this port in AddUdpIP, so replies from a device must
    ''' be addressed to it.
    ''' </summary>
    Public Const UDP_LISTEN_PORT As Integer = 26177

    ''' <summary>
    ''' Destination port of every outgoing frame, whether broadcast or sent to a single
    ''' TargetAddress. It differs from the listen port, so outgoing and incoming traffic use
    ''' separate port numbers.
    ''' </summary>
    Public Const UDP_TARGET_PORT As Integer = 17166

    ''' <summary>
    ''' First of the two head bytes that open every UDP frame, both in GetNetCmd and in the check at
    ''' the top of m_Udp_UDPReceivedEvent. GetTcpNetCmd uses the same two values the other way
    ''' round, starting with &amp;H55.
    ''' </summary>
    Public Const CMD_HEAD1 As Byte = &HAA

    Public Const CMD_HEAD2 As Byte = &H55

#Region "设备命令"

    '设备命令
    Public Const NET_CMD_MCU As Byte = &H20

    ''' <summary>
    ''' Sent with the payload from GetAidVerifyBytes instead of the caller's data. The 16-bit value
    ''' in the reply's bytes 14-15 is compared with the VerifyValue that UdpSend stored.
    ''' </summary>
    Public Const NET_CMD_VERIFY As Byte = &H21

    Public Const NET_CMD_RECOVER_DEFAULT As Byte = &H30

    Public Const NET_CMD_SET_SYSTEM As Byte = &H31

    Public Const NET_CMD_SET_TIME As Byte = &H32

    Public Const NET_CMD_SET_NET As Byte = &H33

    Public Const NET_CMD_RESET As Byte = &H35

    Public Const NET_CMD_COMPUTER_TIME As Byte = &H36

    Public Const NET_CMD_LEDPARAMETER_SET As Byte = &H37

    ''' <summary>
    ''' The reply carries the info blocks from byte 14, which ParseAidInfo reads into a fresh
    ''' ClsAidInfo for AidInfoParsedEvent.
    ''' </summary>
    Public Const NET_CMD_INFO_INQUIRE As Byte = &H50

    ''' <summary>
    ''' Sent to the broadcast MAC and IP by UdpAidSearch. Replies with status 0 fill m_Aids through
    ''' ParseSeekAidInfo and raise AidSoughtEvent, with no response message.
    ''' </summary>
    Public Const NET_CMD_SEEK_EQUIPMENT As Byte = &H51

    ''' <summary>
    ''' Sending this stores the caller's data as the upgrade file and checks its header. The frame
    ''' itself goes out with no payload.
    ''' </summary>
    Public Const NET_CMD_UPGRADE_RESET As Byte = &H59

    ''' <summary>
    ''' Device reply that starts the upgrade. Its IP is read from byte 14, not from the usual offset
    ''' 2. The first such reply while no upgrade is running sends the 128-byte file header with
    ''' UPGRADE_CHECK.
    ''' </summary>
    Public Const NET_CMD_BOOTUPGRADE_AFFIRM As Byte = &H60

    ''' <summary>
    ''' Carries the 128-byte header out and comes back with a status byte at 14. Only
    ''' UPGRADE_CHECK_OK starts the data packages.
    ''' </summary>
    Public Const NET_CMD_UPGRADE_CHECK As Byte = &H61

    ''' <summary>
    ''' Data frames carry a two-byte big-endian package number plus up to 128 file bytes. The reply
    ''' returns the status at byte 14 and the acknowledged package number at bytes 15-16.
    ''' </summary>
    Public Const NET_CMD_UPGRADE_DATA As Byte = &H62

    ''' <summary>
    ''' Final reply of an upgrade. Whatever its status, it clears UpgradeStarted for that MAC.
    ''' </summary>
    Public Const NET_CMD_UPGRADE_RESULT As Byte = &H63


    ''' <summary>
    ''' Status byte 14 of an UPGRADE_CHECK reply.
    ''' </summary>
    Public Const UPGRADE_CHECK_OK As Byte = &H0

    ''' <summary>
    ''' Status values 1 to 4 map to language units "1" to "4" under NET_CMD_UPGRADE_CHECK; any other
    ''' value gives the "other" text.
    ''' </summary>
    Public Const UPGRADE_CHECK_ERROR_HANDWARE As Byte = &H1

    Public Const UPGRADE_CHECK_ERROR_LEN As Byte = &H2

    Public Const UPGRADE_CHECK_ERROR_CRC As Byte = &H3

    Public Const UPGRADE_CHECK_ERROR_HEADSTR As Byte = &H4


    ''' <summary>
    ''' Status byte 14 of an UPGRADE_DATA reply. Only UPGRADE_DATA_OK moves the package transfer on;
    ''' other values only produce a message.
    ''' </summary>
    Public Const UPGRADE_DATA_OK As Byte = &H0

    Public Const UPGRADE_DATA_ERROR_PACKAGE As Byte = &H1

    Public Const UPGRADE_DATA_ERROR_OVERTIME As Byte = &H2

    ''' <summary>
    ''' Status byte 14 of an UPGRADE_RESULT reply, passed unchanged as the result argument of
    ''' AidUpgradeResultEvent.
    ''' </summary>
    Public Const UPGRADE_RESULT_OK As Byte = &H0

    Public Const UPGRADE_RESULT_ERROR_CHECK As Byte = &H1

    Public Const UPGRADE_RESULT_ERROR_PACKAGE As Byte = &H2

    Public Const UPGRADE_RESULT_ERROR_LEN As Byte = &H3

    Public Const UPGRADE_RESULT_ERROR_OVERTIME As Byte = &H4


    '灯光控制
    Public Const NET_CMD_COLOUR_MODEL As Byte = &H70

    Public Const NET_CMD_COLOUR_VALUE As Byte = &H71

    Public Const NET_CMD_COLOUR_WAY As Byte = &H72

    Public Const NET_CMD_COLOUR_TIME As Byte = &H73

    Public Const NET_CMD_COLOUR_RGB As Byte = &H74

    ''' <summary>
    ''' Size of the file header and of every upgrade data package. The header is sent whole with
    ''' UPGRADE_CHECK, and package n carries the file bytes starting at (n + 1) * 128.
    ''' </summary>
    Private Const UPGRADE_UNIT_PKG_SIZE As Integer = 128

    '拍照视频
    Public Const NET_CMD_CAPTURE_TIME As Byte = &H80

    Public Const NET_CMD_CAPTURE_TIME_UNIT As Byte = &HD1

    Public Const NET_CMD_CAPTURE_LOOP As Byte = &H81

    Public Const NET_CMD_CAPTURE_PROMPTLY As Byte = &H82

    Public Const NET_CMD_CAPTURE_STOP As Byte = &H83

    '雨刮
    Public Const NET_CMD_WIPER_CONSET As Byte = &H90

    Public Const NET_CMD_WIPER_TIME As Byte = &H91

    Public Const NET_CMD_WIPER_PROMPTLY As Byte = &H92

    Public Const NET_CMD_PERIODIC_LED_SET As Byte = &HD7

    '镜头
    Public Const NET_CMD_APERTURE_ADD As Byte = &HA0

    ''' <summary>
    ''' Each *_END code in the lens group is its start code plus &amp;H10, from A0/B0 up to A6/B6.
    ''' ParseAidResponseData has texts only for the start codes, so a reply to an *_END code arrives
    ''' with an empty message.
    ''' </summary>
    Public Const NET_CMD_APERTURE_ADD_END As Byte = &HB0

    Public Const NET_CMD_APERTURE_SUB As Byte = &HA1

    Public Const NET_CMD_APERTURE_SUB_END As Byte = &HB1

    Public Const NET_CMD_FOCUS_ADD As Byte = &HA2

    Public Const NET_CMD_FOCUS_ADD_END As Byte = &HB2

    Public Const NET_CMD_FOCUS_SUB As Byte = &HA3

    Public Const NET_CMD_FOCUS_SUB_END As Byte = &HB3

    Public Const NET_CMD_SHOT_RESET As Byte = &HA4

    Public Const NET_CMD_ZOOM_ADD As Byte = &HA5

    Public Const NET_CMD_ZOOM_ADD_END As Byte = &HB5

    Public Const NET_CMD_ZOOM_SUB As Byte = &HA6

    Public Const NET_CMD_ZOOM_SUB_END As Byte = &HB6

    Public Const NET_CMD_GRADE_SET As Byte = &HA8

    '云台
    Public Const NET_CMD_CLOUD_STOP As Byte = &HC0

    Public Const NET_CMD_CLOUD_MOVE As Byte = &HC1

    Public Const NET_CMD_CLOUD_HOMING As Byte = &HC2

    '颜色模式相关常量
    Public Const COLOUR_MODEL_ALLCLOSE As Byte = &H0

    ''' <summary>
    ''' &amp;H1 to &amp;H6 are the RGB effects, &amp;H80 to &amp;H86 the single colours and
    ''' &amp;HE0/&amp;HE1 the RGB modes; &amp;H0 closes everything.
    ''' </summary>
    Public Const COLOUR_MODEL_BREATHLAMP As Byte = &H1

    Public Const COLOUR_MODEL_HORSERACE1 As Byte = &H2

    Public Const COLOUR_MODEL_HORSERACE2 As Byte = &H3

    Public Const COLOUR_MODEL_ALLROLL As Byte = &H4

    Public Const COLOUR_MODEL_LEFTROLL As Byte = &H5

    Public Const COLOUR_MODEL_RIGHTROLL As Byte = &H6

    Public Const COLOUR_MODEL_RED As Byte = &H80

    Public Const COLOUR_MODEL_ORANGE As Byte = &H81

    Public Const COLOUR_MODEL_YELLOW As Byte = &H82

    Public Const COLOUR_MODEL_GREEN As Byte = &H83

    Public Const COLOUR_MODEL_BLUE As Byte = &H84

    Public Const COLOUR_MODEL_INDIGO As Byte = &H85

    Public Const COLOUR_MODEL_PURPLE As Byte = &H86

    Public Const COLOUR_MODEL_RGB1 As Byte = &HE0

    Public Const COLOUR_MODEL_RGB2 As Byte = &HE1

    ''' <summary>
    ''' The colour panel's item values and command bytes. Its item values are decimal text: the
    ''' colour radios' tags and the RGB effects are the COLOUR_MODEL_* mode bytes, the colour mode
    ''' items 0-3 (all closed, single colour, RGB effect, custom) and the control ways 0-3 (manual
    ''' open, manual close, light sensor, time) are sent or shown as they stand.
    ''' </summary>
    Public Shared ReadOnly g_CmdSelect_Red As String = CStr(COLOUR_MODEL_RED)
    ''' <summary>
    ''' CStr gives the decimal text of the byte, so COLOUR_MODEL_RED becomes "128" and
    ''' COLOUR_MODEL_ORANGE "129". These texts turn back into the mode byte only when parsed as
    ''' decimal, not hex.
    ''' </summary>
    Public Shared ReadOnly g_CmdSelect_Orange As String = CStr(COLOUR_MODEL_ORANGE)
    Public Shared ReadOnly g_CmdSelect_Yellow As String = CStr(COLOUR_MODEL_YELLOW)
    Public Shared ReadOnly g_CmdSelect_Green As String = CStr(COLOUR_MODEL_GREEN)
    Public Shared ReadOnly g_CmdSelect_Blue As String = CStr(COLOUR_MODEL_BLUE)
    Public Shared ReadOnly g_CmdSelect_Indigo As String = CStr(COLOUR_MODEL_INDIGO)
    Public Shared ReadOnly g_CmdSelect_Purple As String = CStr(COLOUR_MODEL_PURPLE)

    Public Shared ReadOnly g_CmdSelect_RGBEect_Breathing_Lamp As String = CStr(COLOUR_MODEL_BREATHLAMP)
    Public Shared ReadOnly g_CmdSelect_RGBEect_Left_Running_Water_Light As String = CStr(COLOUR_MODEL_HORSERACE1)
    Public Shared ReadOnly g_CmdSelect_RGBEect_Right_Running_Water_Light As String = CStr(COLOUR_MODEL_HORSERACE2)
    Public Shared ReadOnly g_CmdSelect_RGBEect_FullColorScroll As String = CStr(COLOUR_MODEL_ALLROLL)
    Public Shared ReadOnly g_CmdSelect_RGBEect_Left_Full_Color_Scroll As String = CStr(COLOUR_MODEL_LEFTROLL)
    Public Shared ReadOnly g_CmdSelect_RGBEect_Right_Full_Color_Scroll As String = CStr(COLOUR_MODEL_RIGHTROLL)

    Public Shared ReadOnly g_ColorMode_AllClosed As String = CStr(COLOUR_MODEL_ALLCLOSE)
    Public Const g_ColorMode_AloneColor As String = "1"
    Public Const g_ColorMode_RGBEffect As String = "2"
    Public Const g_ColorMode_Custom As String = "3"

    Public Const g_ColorControl_ManualOpen As String = "0"
    Public Const g_ColorControl_ManualClose As String = "1"
    Public Const g_ColorControl_LuminosityAuto As String = "2"
    Public Const g_ColorControl_TimeControl As String = "3"

    ''' <summary>
    ''' Aliases of the colour command bytes: g_cmdColorInfo sends NET_CMD_COLOUR_TIME (&amp;H73) and
    ''' g_cmdBrightness sends NET_CMD_COLOUR_RGB (&amp;H74).
    ''' </summary>
    Public Const g_cmdColorMode As Byte = NET_CMD_COLOUR_MODEL
    Public Const g_cmdColorControl As Byte = NET_CMD_COLOUR_WAY
    Public Const g_cmdColorInfo As Byte = NET_CMD_COLOUR_TIME
    Public Const g_cmdBrightness As Byte = NET_CMD_COLOUR_RGB

#End Region

#Region "设备命令"

    Public Const NET_CMD_STEP_DOWN As Byte = &HD0

    ''' <summary>
    ''' When received, this raises AidCaptureSignalEvent with the sender's MAC and IP, besides the
    ''' usual response message. Only status &amp;H2 has its own text.
    ''' </summary>
    Public Const NET_CMD_CAPTURE_SIG As Byte = &HD3

    ''' <summary>
    ''' When received, byte 14 is passed as cmdvalue of AidUWFuncSignalEvent. In its message, "#x#"
    ''' is replaced by the license's ProductName.
    ''' </summary>
    Public Const NET_CMD_UW_FUNC_SIG As Byte = &HD4

#End Region

    Public Const UPDATA_IDLE As Byte = 0

    Public Const UPDATA_START As Byte = 1

    Public Const UPDATA_DATA As Byte = 2

    Public Const UPDATA_ERROR As Byte = 255

    ''' <summary>
    ''' One device's light state from an info reply. The fields through Altitude come from the
    ''' flag-0 block in GetLightInfo. The RedWhitePeriodic* and Uv* fields are filled later from the
    ''' flag-4 block by GetExtendInfo, when that block is at least 41 bytes long.
    ''' </summary>
    Public Structure LightInfoStructure

        ''' <summary>
        ''' Byte count of the block after its flag and length bytes. ParseAidInfo adds it plus 2 to
        ''' find where the next block starts.
        ''' </summary>
        Public Len As Integer

        Public LightMode As Integer

        Public ControlMode As Integer

        Public ManualBrightness As Integer

        Public AutoBrightness As Integer

        Public AutoLuxLow As Integer

        Public AutoLuxHigh As Integer

        Public TimeBrightness As Integer

        Public TimeLowH As Integer

        Public TimeLowM As Integer

        Public TimeHighH As Integer

        Public TimeHighM As Integer

        ''' <summary>
        ''' Temperature and the other Decimal readings here are four-byte big-endian floats decoded
        ''' by GetBinaryValue.
        ''' </summary>
        Public Temperature As Decimal

        Public IO33 As Integer

        ''' <summary>
        ''' Three bytes as two-digit decimal text, e.g. 9, 5, 30 gives "090530".
        ''' </summary>
        Public DeviceTime As String

        Public Humidity As Decimal

        Public RollAngle As Decimal

        Public PitchAngle As Decimal

        Public HeadingAngle As Decimal

        Public HorizontalCorner As Decimal

        Public VerticalCorner As Decimal

        Public GyroscopeTemperature As Decimal

        ''' <summary>
        ''' Barometric and Altitude are four-byte big-endian integers. A first byte of &amp;H80 or
        ''' more sets the sign bit after the shift, so the value comes out negative.
        ''' </summary>
        Public Barometric As Integer

        Public Altitude As Integer

        Public RedWhitePeriodicBrightness As Integer

        ''' <summary>
        ''' The periodic on and off times and the progress values are two-byte numbers, high byte
        ''' first, from 0 to 65535.
        ''' </summary>
        Public RedWhitePeriodicOnTime As Integer

        Public RedWhitePeriodicOffTime As Integer

        Public RedWhitePeriodicStart As Integer

        Public RedWhitePeriodicStatus As Integer

        Public RedWhitePeriodicProgress As Integer

        Public UvLightMode As Integer

        Public UvControlMode As Integer

        Public UvManualBrightness As Integer

        Public UvAutoBrightness As Integer

        Public UvAutoLuxLow As Integer

        Public UvAutoLuxHigh As Integer

        Public UvTimeBrightness As Integer

        Public UvTimeLowH As Integer

        Public UvTimeLowM As Integer

        Public UvTimeHighH As Integer

        Public UvTimeHighM As Integer

        Public UvPeriodicBrightness As Integer

        Public UvPeriodicOnTime As Integer

        Public UvPeriodicOffTime As Integer

        Public UvPeriodicStart As Integer

        Public UvPeriodicStatus As Integer

        Public UvPeriodicProgress As Integer

    End Structure

    ''' <summary>
    ''' Colour block (flag 1) of an info reply; every field stays 0 when its length byte is 0.
    ''' ColorR, ColorG and ColorB each hold a single byte although typed UInt32.
    ''' </summary>
    Public Structure ColorInfoStructure

        Public Len As Integer

        Public ColorControl As Integer

        Public ColorSpeed As Integer

        Public ColorMode As Integer

        Public ColorType As Integer

        Public ColorR As UInt32

        Public ColorG As UInt32

        Public ColorB As UInt32

        Public EnableTimeH As Integer

        Public EnableTimeM As Integer

        Public DisableTimeH As Integer

        Public DisableTimeM As Integer

        Public RGBBrightness As Integer

    End Structure

    ''' <summary>
    ''' Capture block (flag 2): three six-digit time strings and four 32-bit big-endian millisecond
    ''' counts.
    ''' </summary>
    Public Structure CaptureInfoStructure

        Public Len As Integer

        Public ControlMode As Integer

        Public GetTimeMode As Integer

        Public CaptureTimeMode As Integer

        Public EnableTime As String

        Public DisableTime As String

        Public ContinuousTime As String

        Public ContinuousMS As Integer

        Public LoopEnableMS As Integer

        Public LoopDisableMS As Integer

        Public PromptlyMS As Integer

    End Structure

    ''' <summary>
    ''' Wiper block (flag 3). WiperTimeH and WiperTimeM are each two bytes, high byte first.
    ''' </summary>
    Public Structure WiperInfoStructure

        Public Len As Integer

        Public WiperStatus As Integer

        Public WiperTimeH As UInt16

        Public WiperTimeM As UInt16

        Public WiperTimes As Integer

        Public WiperSpeed As Integer

    End Structure

    ''' <summary>
    ''' Extend block (flag 4). Its longer form also carries the periodic and UV light values, which
    ''' GetExtendInfo writes into LightInfoStructure rather than here.
    ''' </summary>
    Public Structure ExtendInfoStructure

        Public Len As Integer

        Public StepDown As Integer

        Public FlashBrightness As Integer

        Public Leak As Integer

        Public Temperature2 As Decimal

        Public Humidity2 As Decimal

        Public CapTimeUnit As Integer

    End Structure

    Public Structure UpdataFileStructure

        Public openFileFlag As Boolean

        Public filelen As UInt32

        Public filePackageLen As UInt32

        Public fileDataLen As UInt32

        Public fileCheckSum As UInt32

        Public updataFlag As Boolean

        Public updataIp As Byte()

        Public updataMac As Byte()

        Public updataSta As Byte

        Public updtaCheckFlag As Boolean

        Public updataPackage As UInt16

        Public updataDataLen As UInt32

        Public updataOverTime As UInt32

        Public updataRetryTime As UInt32

        Public empty As Byte()

    End Structure

    ''' <summary>
    ''' Per-device record kept in m_Aids under the MAC text. Being a class, an instance taken from
    ''' the dictionary is the stored one, so changes to it are seen by every later lookup.
    ''' ParseAidInfo instead builds a fresh one that is raised but never stored.
    ''' </summary>
    Public Class ClsAidInfo

        Public Property IP As String

        Public Property Mask As String

        Public Property Gateway As String

        Public Property DNS As String

        Public Property MAC As String

        Public Property Port As Integer

        ''' <summary>
        ''' Set by UdpSend when a NET_CMD_VERIFY frame is built, and compared with the value in the
        ''' device's reply.
        ''' </summary>
        Public Property VerifyValue As UInt16

        Public Property LightInfo As LightInfoStructure

        Public Property ColorInfo As ColorInfoStructure

        Public Property CaptureInfo As CaptureInfoStructure

        Public Property WiperInfo As WiperInfoStructure

        Public Property ExtendInfo As ExtendInfoStructure

        ''' <summary>
        ''' Whole upgrade file as passed to UdpSend with NET_CMD_UPGRADE_RESET: a 128-byte header
        ''' followed by the data that the packages carry.
        ''' </summary>
        Public Property UpgradeFileBuffer As Byte()

        ''' <summary>
        ''' True from the first BOOTUPGRADE_AFFIRM until an UPGRADE_RESULT arrives. While it is
        ''' True, a repeated affirm does nothing.
        ''' </summary>
        Public Property UpgradeStarted As Boolean

        ''' <summary>
        ''' Read from header bytes 32-35 by UpgradeFileCheck. It sizes the last package and is the
        ''' total reported by AidUpgradeProgressEvent.
        ''' </summary>
        Public Property UpgradeFileDataLen As Integer

        ''' <summary>
        ''' Package count from header bytes 36-39; package numbers run from 0 to this value minus 1.
        ''' </summary>
        Public Property UpgradeFilePackage As Integer

        Public Property UpgradeFileCheckSum As Integer

        ''' <summary>
        ''' Bytes counted as sent, reported as the progress of AidUpgradeProgressEvent. It ends
        ''' equal to UpgradeFileDataLen once the last package goes out.
        ''' </summary>
        Public Property UploadedLen As Integer

        ''' <summary>
        ''' Number of the package last sent, which the next acknowledgement is expected to match.
        ''' </summary>
        Public Property UploadedPackage As Integer

        Public Property LastUpdatedTime As Date

    End Class

    ''' <summary>
    ''' One socket per local address added by AddUdpIP. UdpSend sends every frame through each of
    ''' them.
    ''' </summary>
    Private m_Udps() As ClsUdp

    ''' <summary>
    ''' Devices keyed by MAC text. Keys come both from the mac argument of UdpSend and from
    ''' GetMacFormat on received frames. Both must give the same text, or upgrade and verify replies
    ''' will not find the entry.
    ''' </summary>
    Private m_Aids As Dictionary(Of String, ClsAidInfo)

    ''' <summary>
    ''' 辅助设备信息
    ''' </summary>
    Public ReadOnly Property Aids As Dictionary(Of String, ClsAidInfo)
        Get
            Return m_Aids
        End Get
    End Property

    ''' <summary>
    ''' The address every frame is sent to on UDP_TARGET_PORT. The broadcast address reaches every
    ''' box on the local networks; a single address (127.0.0.1 for a box stand-in on this
    ''' machine) is sent to directly.
    ''' </summary>
    Public Property TargetAddress As String = "255.255.255.255"

    ''' <summary>
    ''' 辅助设备信息解析完成事件
    ''' </summary>
    Public Event AidInfoParsedEvent(ByVal aidInfo As ClsAidInfo)

    ''' <summary>
    ''' 辅助设备搜索完成事件
    ''' </summary>
    Public Event AidSoughtEvent(ByVal mac As String, ByVal ip As String,
                                ByVal mask As String, ByVal gateway As String, ByVal dns As String, ByVal port As Integer)

    ''' <summary>
    ''' Passed ByRef, so a handler that changes mac, ip or msg also changes what the upgrade events
    ''' raised right after it receive.
    ''' </summary>
    Public Event AidResponseParsedEvent(ByRef mac As String, ByRef ip As String, ByRef msg As String)

    Public Event AidCaptureSignalEvent(ByVal mac As String, ByVal ip As String)

    Public Event AidUWFuncSignalEvent(ByVal mac As String, ByVal ip As String, ByVal cmdvalue As Integer)

    ''' <summary>
    ''' result is the raw status byte 14, comparable with the UPGRADE_RESULT_* values.
    ''' </summary>
    Public Event AidUpgradeResultEvent(ByVal mac As String, ByVal ip As String, ByVal result As Integer, ByVal msg As String)

    ''' <summary>
    ''' total is the entry's UpgradeFileDataLen and progress its UploadedLen, both in bytes.
    ''' </summary>
    Public Event AidUpgradeProgressEvent(ByVal mac As String, ByVal ip As String, ByVal total As Integer, ByVal progress As Integer, ByVal msg As String)

    Public Event AidUpgardeAffirmEvent(ByVal mac As String, ByVal ip As String, ByVal msg As String)

    Public Event AidUpgardeCheckEvent(ByVal mac As String, ByVal ip As String, ByVal msg As String)

    Public Event AidUdpSendEvent(ByVal targetmac As String, ByVal targetip As String, ByVal cmd As Byte, ByVal data As Byte())

    ''' <summary>
    ''' errorCode is 9 for send and socket failures raised in this class, and the command byte when
    ''' a response message fails to build. Otherwise it is whatever code ClsUdp reports.
    ''' </summary>
    Public Event AidExceptionEvent(ByVal errorCode As Integer, ByVal errorMsg As String)

    ''' <summary>
    ''' Creates the module-wide license object whose ProductName later replaces "#x#" in
    ''' NET_CMD_UW_FUNC_SIG messages.
    ''' </summary>
    Public Sub New()

        ModAid.G_License = New ClsLicense("LICENSE_KEY_PLACEHOLDER")

    End Sub

    ''' <summary>
    ''' Must run before any frame is sent or received. It creates m_Aids, which UdpSend and the
    ''' receive handler use without a check. It also stores the language worker that response
    ''' messages are read from.
    ''' </summary>
    Public Sub Init(ByVal langwk As ClsLangWorker)

        G_LangWK = langwk

        m_Aids = New Dictionary(Of String, ClsAidInfo)

    End Sub

    ''' <summary>
    ''' 添加UDP的设置
    ''' </summary>
    Public Sub AddUdpIP(ByVal ip As String)

        ' One ClsUdp per local address, each initialised with UDP_LISTEN_PORT; an address already
        ' registered is ignored. Failures are reported as AidExceptionEvent, code 0 when the address
        ' cannot be bound and 9 otherwise, not thrown.
        Try

            ' The first address creates a one-slot array. Each later address is checked for
            ' duplicates, then grows the array by one slot, which the new ClsUdp fills.
            If m_Udps Is Nothing Then
                ReDim m_Udps(0)
            Else
                Dim find As Boolean = False
                For Each udp As ClsUdp In m_Udps
                    ' Addresses compare as exact text, so the same address written differently
                    ' opens a second socket.
                    If udp.IP = ip Then
                        find = True
                        Exit For
                    End If
                Next
                If find Then
                    Exit Sub
                End If
                ReDim Preserve m_Udps(m_Udps.Length)
            End If

            m_Udps(m_Udps.Length - 1) = New ClsUdp
            ' Handlers are attached before Init, so any exception event ClsUdp raises while
            ' binding already reaches AidExceptionEvent.
            AddHandler m_Udps(m_Udps.Length - 1).UDPReceivedEvent, AddressOf m_Udp_UDPReceivedEvent
            AddHandler m_Udps(m_Udps.Length - 1).UDPExceptionEvent, AddressOf m_Udp_UDPExceptionEvent
            m_Udps(m_Udps.Length - 1).Init(ip, UDP_LISTEN_PORT)

        Catch ex As Exception

            RaiseEvent AidExceptionEvent(9, ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' 添加一个辅助设备
    ''' </summary>
    Private Sub AddAid(ByVal mac As String, ByVal ip As String)
        ' An existing entry keeps its IP; only ParseSeekAidInfo updates the IP of a known MAC.
        If m_Aids.ContainsKey(mac) = False Then
            Dim aid As New ClsAidInfo
            aid.IP = ip
            aid.MAC = mac
            m_Aids.Add(mac, aid)
        End If
    End Sub

    ''' <summary>
    ''' Each socket is detached and closed on its own, so a failure on one is reported with code 9
    ''' and the rest are still closed. m_Udps keeps the closed sockets, so a later AddUdpIP for the
    ''' same address finds it and returns without opening a new one.
    ''' </summary>
    Public Sub Close()

        If m_Udps IsNot Nothing Then
            For Each udp As ClsUdp In m_Udps
                Try
                    RemoveHandler udp.UDPReceivedEvent, AddressOf m_Udp_UDPReceivedEvent
                    RemoveHandler udp.UDPExceptionEvent, AddressOf m_Udp_UDPExceptionEvent
                    udp.UDPClose()
                Catch ex As Exception
                    RaiseEvent AidExceptionEvent(9, ex.Message)
                End Try
            Next
        End If

    End Sub

    ''' <summary>
    ''' Checks and dispatches one received datagram. A frame needs at least 14 bytes, the AA 55 head
    ''' and a matching two-byte checksum; anything else is dropped without an event.
    ''' Command-specific work runs first (search, upgrade steps, info parsing, signals). Then, for
    ''' every command except info and search, a localized message is built and the response and
    ''' upgrade events are raised.
    ''' </summary>
    Private Sub m_Udp_UDPReceivedEvent(ByVal receivedBytes() As Byte)

        ' Byte 13 holds the command, so at least 14 bytes are needed. A frame long enough to pass
        ' here but too short for a later index read is dropped by the IndexOutOfRangeException
        ' catch.
        If receivedBytes.Length <= 13 Then
            Exit Sub
        End If

        Dim revmsg As String = Text.Encoding.UTF32.GetString(receivedBytes)
        Dim revmsglen As Long = receivedBytes(12)
        Dim revmsgcmd As Byte = receivedBytes(13)
        Dim revchcksum As UInt16 = 0

        Dim ip As String = ""
        Dim mac As String = ""
        Dim msg As String = ""

        ' Bytes 0 and 1 must be &HAA and &H55, as GetNetCmd writes them.
        If receivedBytes(0) <> CMD_HEAD1 OrElse receivedBytes(1) <> CMD_HEAD2 Then
            Exit Sub
        End If

        Try

        '计算校验和
        For i As Integer = 2 To receivedBytes.Length - 3
            ' Sums every byte from the IP at offset 2 up to the byte before the two checksum
            ' bytes, the same range GetNetCmd sums. The sum is kept in a UInt16, so a total above
            ' 65535 raises OverflowException and the frame is dropped by the final catch.
            revchcksum += receivedBytes(i)
        Next

        ' The second-to-last byte must be the high byte of the sum. For example, a sum of &H01F4
        ' needs &H01 here and &HF4 in the last byte.
        If receivedBytes(receivedBytes.Length - 2) <> (&HFF And revchcksum >> 8) Then
            Exit Sub
        End If

        ' The expected low byte is rebuilt through ClsUtility's binary text conversions, keeping
        ' the last eight binary digits of the sum.
        If receivedBytes(receivedBytes.Length - 1) <> ClsUtility.Bin2Dec(Right(ClsUtility.Dec2Bin(revchcksum), 8)) Then
            Exit Sub
        End If

        Select Case revmsgcmd

            Case NET_CMD_RESET

                If receivedBytes(14) = &H0 Then

                End If

            Case NET_CMD_SEEK_EQUIPMENT

                ' Status 0 marks a valid search answer; other statuses are ignored. Search replies
                ' get no message and no response event below.
                If receivedBytes(14) = &H0 Then
                    ParseSeekAidInfo(receivedBytes)
                End If

            Case NET_CMD_BOOTUPGRADE_AFFIRM

                ' The affirm reply carries the device IP at byte 14 rather than at offset 2.
                ip = GetIPFormat(receivedBytes, 14)
                mac = GetMacFormat(receivedBytes, 6)
                BootUpgardeAffirm(mac, ip)

            Case NET_CMD_UPGRADE_CHECK

                Try
                    ip = GetIPFormat(receivedBytes, 2)
                    mac = GetMacFormat(receivedBytes, 6)
                    ' Only a passing header check starts the packages. A failure is reported only
                    ' through the message and AidUpgardeCheckEvent below.
                    If receivedBytes(14) = UPGRADE_CHECK_OK Then
                        UpgardeCheck(mac, ip)
                    End If
                Catch ex As Exception
                    ' Exceptions other than the two types caught at the end leave this handler for
                    ' the ClsUdp that raised the event.
                    Throw ex
                End Try


            Case NET_CMD_UPGRADE_DATA

                Try
                    If receivedBytes(14) = UPGRADE_DATA_OK Then

                        ' The package number is big-endian, e.g. &H01 &H02 gives 258, and is
                        ' matched against UploadedPackage.
                        Dim package As Integer = receivedBytes(15) * 256 + receivedBytes(16)

                        ip = GetIPFormat(receivedBytes, 2)
                        mac = GetMacFormat(receivedBytes, 6)
                        UpgradeDataResposed(mac, ip, package)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try


            Case NET_CMD_UPGRADE_RESULT

                Dim value As Integer = receivedBytes(14)
                ip = GetIPFormat(receivedBytes, 2)
                mac = GetMacFormat(receivedBytes, 6)
                ' Clearing UpgradeStarted lets a later BOOTUPGRADE_AFFIRM start a new upgrade. The
                ' status itself is only reported through AidUpgradeResultEvent.
                If m_Aids.ContainsKey(mac) Then
                    Dim aid As ClsAidInfo = m_Aids(mac)
                    aid.UpgradeStarted = False
                    m_Aids(mac) = aid
                End If

            Case NET_CMD_INFO_INQUIRE

                ' The parsed info goes only to AidInfoParsedEvent; the device's m_Aids entry is
                ' not updated.
                Dim aid As New ClsAidInfo()
                ParseAidInfo(receivedBytes, aid)

                RaiseEvent AidInfoParsedEvent(aid)

            Case NET_CMD_CAPTURE_SIG

                ip = GetIPFormat(receivedBytes, 2)
                mac = GetMacFormat(receivedBytes, 6)
                RaiseEvent AidCaptureSignalEvent(mac, ip)

            Case NET_CMD_UW_FUNC_SIG

                ip = GetIPFormat(receivedBytes, 2)
                mac = GetMacFormat(receivedBytes, 6)
                RaiseEvent AidUWFuncSignalEvent(mac, ip, receivedBytes(14))

        End Select

        ' Info and search replies raise their own events above and get no message. For the rest,
        ' when a language worker exists, ParseAidResponseData also overwrites ip and mac from
        ' offsets 2 and 6, so the affirm reply's byte-14 IP is replaced before the events below.
        ' Without a language worker, msg stays empty but the events are still raised.
        If revmsgcmd <> NET_CMD_INFO_INQUIRE AndAlso revmsgcmd <> NET_CMD_SEEK_EQUIPMENT Then
            If G_LangWK IsNot Nothing Then
                ParseAidResponseData(G_LangWK.GetUnit("sysaid").GetUnit("msgs"), receivedBytes, ip, mac, revmsgcmd, msg)
            End If
            RaiseEvent AidResponseParsedEvent(mac, ip, msg)

            If revmsgcmd = NET_CMD_BOOTUPGRADE_AFFIRM Then

                RaiseEvent AidUpgardeAffirmEvent(mac, ip, msg)

            ElseIf revmsgcmd = NET_CMD_UPGRADE_CHECK Then

                RaiseEvent AidUpgardeCheckEvent(mac, ip, msg)

            ElseIf revmsgcmd = NET_CMD_UPGRADE_DATA AndAlso m_Aids.ContainsKey(mac) Then

                ' Runs after UpgradeDataResposed, so UploadedLen already counts any package just
                ' sent in reply.
                Dim aid As ClsAidInfo = m_Aids(mac)
                RaiseEvent AidUpgradeProgressEvent(aid.MAC, aid.IP, aid.UpgradeFileDataLen, aid.UploadedLen, msg)

            ElseIf revmsgcmd = NET_CMD_UPGRADE_RESULT Then

                Dim value As Integer = receivedBytes(14)

                RaiseEvent AidUpgradeResultEvent(mac, ip, value, msg)

            End If
        End If

        Catch ex As IndexOutOfRangeException
            ' Short or truncated frames end here without any event.
            Exit Sub
        Catch ex As OverflowException
            ' Reached when the checksum sum passes 65535, or when a NaN or infinite float cannot
            ' become Decimal in ParseAidInfo. The frame is dropped.
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Reads a search reply: status at byte 14, port big-endian at 15-16, mask at 17, gateway at
    ''' 21, DNS at 25, MAC at 29 and device IP at 35. An existing entry is updated in place, so its
    ''' upgrade and verify state survives a new search.
    ''' </summary>
    Private Sub ParseSeekAidInfo(ByVal receivedBytes() As Byte)

        ' For example, &H1F &H90 gives port 8080.
        Dim aidPort As Integer = receivedBytes(15) * 256 + receivedBytes(16)
        Dim aidMask As String = GetIPFormat(receivedBytes, 17)
        Dim aidGateWay As String = GetIPFormat(receivedBytes, 21)
        Dim aidDNS As String = GetIPFormat(receivedBytes, 25)
        Dim aidDeviceIP As String = GetIPFormat(receivedBytes, 35)
        Dim aidDeviceMAC As String = GetMacFormat(receivedBytes, 29)
        Dim aid As ClsAidInfo

        If m_Aids.ContainsKey(aidDeviceMAC) Then
            aid = m_Aids(aidDeviceMAC)
        Else
            aid = New ClsAidInfo
            m_Aids.Add(aidDeviceMAC, aid)
        End If

        aid.IP = aidDeviceIP
        aid.Mask = aidMask
        aid.Gateway = aidGateWay
        aid.MAC = aidDeviceMAC
        aid.Port = aidPort
        aid.DNS = aidDNS

        m_Aids(aidDeviceMAC) = aid

        RaiseEvent AidSoughtEvent(aidDeviceMAC, aidDeviceIP, aidMask, aidGateWay, aidDNS, aidPort)

    End Sub

    Private Sub m_Udp_UDPExceptionEvent(ByVal errorCode As Integer, ByVal errorMsg As String)

        RaiseEvent AidExceptionEvent(errorCode, errorMsg)

    End Sub

    ''' <summary>
    ''' 通过UDP进行搜索
    ''' </summary>
    Public Sub UdpAidSearch()

        ' The broadcast MAC and IP inside the frame address every device. The MAC text also
        ' becomes an m_Aids key through UdpSend.
        Dim targetMac As String = "FF:FF:FF:FF:FF:FF"
        Dim targetIp As String = "255.255.255.255"

        Dim data(2) As Byte
        Dim nowTime As Date = Now()

        ' The payload is the current hour, minute and second, one byte each, taken as the first of
        ' BitConverter's bytes, which on a little-endian machine is the low byte. For example,
        ' 14:05:09 gives &H0E &H05 &H09, in a 19-byte frame whose length byte is 6.
        data(0) = BitConverter.GetBytes(nowTime.Hour)(0)
        data(1) = BitConverter.GetBytes(nowTime.Minute)(0)
        data(2) = BitConverter.GetBytes(nowTime.Second)(0)

        UdpSend(targetMac, targetIp, NET_CMD_SEEK_EQUIPMENT, data)

    End Sub

    ''' <summary>
    ''' Every frame goes out through every registered ClsUdp to TargetAddress on UDP_TARGET_PORT,
    ''' so the device is picked by the MAC and IP inside the frame. Sent to a single address, the
    ''' frame leaves from a passing socket on the same local address, and the box answers to
    ''' UDP_LISTEN_PORT there. AddUdpIP must have run first: with no sockets,
    ''' the loop throws inside the Try and only AidExceptionEvent code 9 reports it. Init must have
    ''' run too, since m_Aids is used outside the Try.
    ''' </summary>
    Public Sub UdpSend(ByVal targetmac As String, ByVal targetip As String, ByVal cmd As Byte, ByVal data() As Byte)

        ' GetIPBytes and GetMacBytes need to give 4 and 6 bytes, so the length byte lands at
        ' offset 12 where the receiver reads it.
        Dim byteIp() As Byte = GetIPBytes(targetip)
        Dim byteMac() As Byte = GetMacBytes(targetmac)
        Dim datasend() As Byte
        Dim verifyValue As UInt16

        ' Any target, including the broadcast one from UdpAidSearch, gets an m_Aids entry before
        ' the command-specific steps that read it.
        If m_Aids.ContainsKey(targetmac) = False Then
            AddAid(targetmac, targetip)
        End If

        If cmd = NET_CMD_VERIFY Then

            ' The caller's data is replaced by GetAidVerifyBytes. Its GetAidVerify value is stored
            ' on the entry so ParseAidResponseData can compare it with the device's reply.
            Dim verifyData() As Byte = GetAidVerifyBytes()
            verifyValue = GetAidVerify(verifyData)

            Dim aid As ClsAidInfo = m_Aids(targetmac)

            data = verifyData
            aid.VerifyValue = verifyValue

            m_Aids(targetmac) = aid

        ElseIf cmd = NET_CMD_UPGRADE_RESET Then

            Dim aid As ClsAidInfo = m_Aids(targetmac)
            ' The file is stored before UpgradeFileCheck reads its header. The check's result is
            ' not used here: the reset frame is sent either way. A buffer that fails the check
            ' leaves the header fields on the entry as they were.
            aid.UpgradeFileBuffer = data
            m_Aids(targetmac) = aid

            UpgradeFileCheck(targetmac, targetip)

            ' The reset frame itself carries no payload.
            data = Nothing

        End If

        ' With no payload the frame is 16 bytes and its length byte is 3.
        If data Is Nothing Then
            datasend = GetNetCmd(byteMac, byteIp, cmd, Nothing, 0)
        Else
            datasend = GetNetCmd(byteMac, byteIp, cmd, data, data.Length)
        End If

        Try

            For Each item As ClsUdp In m_Udps
                If Me.TargetAddress = Net.IPAddress.Broadcast.ToString Then
                    item.BroadcastSend(UDP_TARGET_PORT, datasend)
                Else
                    ' Port 0 lets the system pick a free port on the same local address, while the
                    ' ClsUdp keeps UDP_LISTEN_PORT for the replies.
                    Using sender As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse(item.IP), 0))
                        sender.Send(datasend, datasend.Length, Me.TargetAddress, UDP_TARGET_PORT)
                    End Using
                End If

                System.Threading.Thread.Sleep(1)
            Next

            ' Raised once, after every socket has sent, with the complete frame including head and
            ' checksum.
            RaiseEvent AidUdpSendEvent(targetmac, targetip, cmd, datasend)

        Catch ex As Exception

            RaiseEvent AidExceptionEvent(9, ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Builds a UDP frame in a 256-byte scratch array: head AA 55, the 4-byte IP, the 6-byte MAC, a
    ''' length byte of len + 3, the command and len data bytes. Then comes the 16-bit sum of bytes 2
    ''' through the last data byte, high byte first. The result is trimmed to pos + 1 bytes, so 3
    ''' data bytes give 19.
    ''' </summary>
    Private Function GetNetCmd(ByVal mac() As Byte, ByVal goalIp() As Byte, ByVal cmd As Byte, ByVal data As Byte(), ByVal len As Integer) As Byte()

        Dim tem(255) As Byte
        Dim frame As Byte()
        Dim chksum As UInt16 = 0

        Dim pos As Integer = 0

        tem(pos) = CMD_HEAD1
        pos += 1
        tem(pos) = CMD_HEAD2

        For Each item As Byte In goalIp
            pos += 1
            tem(pos) = item
        Next

        For Each item As Byte In mac
            pos += 1
            tem(pos) = item
        Next

        pos += 1
        ' Fourteen header bytes, the data and two checksum bytes must fit in 256, so len can be at
        ' most 240. More data runs past the scratch array.
        tem(pos) = len + 3
        pos += 1
        tem(pos) = cmd

        ' len must not exceed data.Length. With Nothing data only len 0 works, which skips the
        ' loop.
        For i = 0 To len - 1
            pos += 1
            tem(pos) = data(i)
        Next

        ' At most 252 bytes are summed (offsets 2 to 253 when len is 240), and 252 * 255 = 64260,
        ' so the UInt16 sum stays in range.
        For i = 2 To pos
            chksum += tem(i)
        Next

        pos += 1
        tem(pos) = &HFF And chksum >> 8
        pos += 1
        ' The low byte goes through the same ClsUtility binary-text route that the receiver checks
        ' against.
        tem(pos) = ClsUtility.Bin2Dec(Right(ClsUtility.Dec2Bin(chksum), 8))

        ReDim frame(pos)
        For i = 0 To pos
            frame(i) = tem(i)
        Next

        Return frame

    End Function

    ''' <summary>
    ''' Builds the shorter frame of the other format: &amp;H55, len itself (not len + 3), the
    ''' command and the data, in a 256-byte scratch array, with no address and no checksum.
    ''' </summary>
    Public Function GetTcpNetCmd(ByVal cmd As Byte, ByVal data As Byte(), ByVal len As Integer) As Byte()

        Dim tem(255) As Byte
        Dim frame As Byte()
        Dim pos As Integer = 0

        tem(pos) = &H55
        pos += 1
        tem(pos) = len
        pos += 1
        tem(pos) = cmd

        For i = 0 To len - 1
            pos += 1
            tem(pos) = data(i)
        Next

        ReDim frame(pos)
        For i = 0 To pos
            frame(i) = tem(i)
        Next

        frame(pos) = &HAA

        Return frame

    End Function

    ''' <summary>
    ''' Reads the light block starting at startIndex with flag 0. It holds a length byte and eleven
    ''' one-byte settings, then floats, the device time and two 32-bit integers up to startIndex +
    ''' 56, which a length byte of 55 covers. Any other flag ends the function without a Return,
    ''' giving a default structure with Len 0.
    ''' </summary>
    Public Function GetLightInfo(ByVal receivedBytes() As Byte, ByVal startIndex As Integer) As LightInfoStructure

        Dim startflag As Integer = receivedBytes(startIndex)

        If startflag = &H0 Then

            Dim len = receivedBytes(startIndex + 1)

            Dim light As New LightInfoStructure()
            light.Len = len
            light.LightMode = receivedBytes(startIndex + 2)
            light.ControlMode = receivedBytes(startIndex + 3)
            light.ManualBrightness = receivedBytes(startIndex + 4)
            light.AutoBrightness = receivedBytes(startIndex + 5)
            light.AutoLuxLow = receivedBytes(startIndex + 6)
            light.AutoLuxHigh = receivedBytes(startIndex + 7)
            light.TimeBrightness = receivedBytes(startIndex + 8)
            light.TimeLowH = receivedBytes(startIndex + 9)
            light.TimeLowM = receivedBytes(startIndex + 10)
            light.TimeHighH = receivedBytes(startIndex + 11)
            light.TimeHighM = receivedBytes(startIndex + 12)

            ' Temperature, humidity, the angles and the gyro temperature are four-byte big-endian
            ' floats, each 4 bytes after the last.
            light.Temperature = GetBinaryValue(receivedBytes, startIndex + 13, 4)

            light.IO33 = receivedBytes(startIndex + 17)

            light.DeviceTime = receivedBytes(startIndex + 18).ToString.PadLeft(2, "0") &
                               receivedBytes(startIndex + 19).ToString.PadLeft(2, "0") &
                               receivedBytes(startIndex + 20).ToString.PadLeft(2, "0")

            light.Humidity = GetBinaryValue(receivedBytes, startIndex + 21, 4)
            light.RollAngle = GetBinaryValue(receivedBytes, startIndex + 25, 4)
            light.PitchAngle = GetBinaryValue(receivedBytes, startIndex + 29, 4)
            light.HeadingAngle = GetBinaryValue(receivedBytes, startIndex + 33, 4)
            light.HorizontalCorner = GetBinaryValue(receivedBytes, startIndex + 37, 4)
            light.VerticalCorner = GetBinaryValue(receivedBytes, startIndex + 41, 4)
            light.GyroscopeTemperature = GetBinaryValue(receivedBytes, startIndex + 45, 4)
            ' Big-endian, e.g. &H00 &H01 &H86 &HA0 gives 100000.
            light.Barometric = CInt(receivedBytes(startIndex + 49)) << 24 Or CInt(receivedBytes(startIndex + 50)) << 16 _
                    Or CInt(receivedBytes(startIndex + 51)) << 8 Or CInt(receivedBytes(startIndex + 52)) << 0
            light.Altitude = CInt(receivedBytes(startIndex + 53)) << 24 Or CInt(receivedBytes(startIndex + 54)) << 16 _
                    Or CInt(receivedBytes(startIndex + 55)) << 8 Or CInt(receivedBytes(startIndex + 56)) << 0

            Return light

        End If

    End Function

    ''' <summary>
    ''' Turns four big-endian bytes at pos into a Single. They are packed into a UInt32, written by
    ''' BitConverter in machine order, and read back by BinaryReader as a little-endian Single; on a
    ''' little-endian machine this keeps the original bit pattern, so &amp;H41 &amp;HC8 &amp;H00
    ''' &amp;H00 gives 25.0. The length argument only sets the stream's initial capacity; four bytes
    ''' are always read.
    ''' </summary>
    Private Function GetBinaryValue(ByVal receivedBytes() As Byte, ByVal pos As Integer, ByVal length As Integer) As Decimal

        Dim IOStream As New IO.MemoryStream(length)
        Dim IOWriter As New IO.BinaryWriter(IOStream)
        Dim IOReader As New IO.BinaryReader(IOStream)
        Dim tempNumber As UInt32

        tempNumber = Val(receivedBytes(pos)) << 24 Or Val(receivedBytes(pos + 1)) << 16 _
               Or Val(receivedBytes(pos + 2)) << 8 Or Val(receivedBytes(pos + 3)) << 0

        IOWriter.Write(BitConverter.GetBytes(tempNumber))
        IOStream.Position = 0

        ' The Single widens to Decimal on return, and a NaN or infinity throws OverflowException
        ' at that point.
        Return IOReader.ReadSingle

    End Function

    ''' <summary>
    ''' Colour block, flag 1. Fields are read only when the length byte is above 0, so a zero-length
    ''' block gives an all-zero structure. Any other flag returns the default structure with Len 0.
    ''' </summary>
    Public Function GetColorInfo(ByVal receivedBytes() As Byte, ByVal startIndex As Integer) As ColorInfoStructure

        Dim startflag As Integer = receivedBytes(startIndex)

        If startflag = &H1 Then

            Dim len As Integer = receivedBytes(startIndex + 1)

            Dim colorInfo As New ColorInfoStructure()

            colorInfo.Len = len

            If len > 0 Then

                colorInfo.ColorMode = receivedBytes(startIndex + 2)
                colorInfo.ColorSpeed = receivedBytes(startIndex + 3)
                colorInfo.ColorControl = receivedBytes(startIndex + 4)
                colorInfo.ColorR = receivedBytes(startIndex + 5)
                colorInfo.ColorG = receivedBytes(startIndex + 6)
                colorInfo.ColorB = receivedBytes(startIndex + 7)
                colorInfo.EnableTimeH = receivedBytes(startIndex + 8)
                colorInfo.EnableTimeM = receivedBytes(startIndex + 9)
                colorInfo.DisableTimeH = receivedBytes(startIndex + 10)
                colorInfo.DisableTimeM = receivedBytes(startIndex + 11)
                colorInfo.RGBBrightness = receivedBytes(startIndex + 12)

            End If

            Return colorInfo

        End If

    End Function

    ''' <summary>
    ''' Capture block, flag 2, read up to startIndex + 29, which a length byte of 28 covers. Any
    ''' other flag returns the default structure with Len 0.
    ''' </summary>
    Public Function GetCaptureInfo(ByVal receivedBytes() As Byte, ByVal startIndex As Integer) As CaptureInfoStructure

        Dim startflag As Integer = receivedBytes(startIndex)

        If startflag = &H2 Then

            Dim len = receivedBytes(startIndex + 1)

            Dim captureInfo As New CaptureInfoStructure()
            captureInfo.Len = len
            captureInfo.ControlMode = receivedBytes(startIndex + 2)
            captureInfo.GetTimeMode = receivedBytes(startIndex + 3)
            captureInfo.CaptureTimeMode = receivedBytes(startIndex + 4)
            ' Each time is three bytes as two-digit text, e.g. 8, 0, 0 gives "080000".
            captureInfo.EnableTime = receivedBytes(startIndex + 5).ToString.PadLeft(2, "0") &
                                    receivedBytes(startIndex + 6).ToString.PadLeft(2, "0") &
                                    receivedBytes(startIndex + 7).ToString.PadLeft(2, "0")
            captureInfo.DisableTime = receivedBytes(startIndex + 8).ToString.PadLeft(2, "0") &
                                    receivedBytes(startIndex + 9).ToString.PadLeft(2, "0") &
                                    receivedBytes(startIndex + 10).ToString.PadLeft(2, "0")
            captureInfo.ContinuousTime = receivedBytes(startIndex + 11).ToString.PadLeft(2, "0") &
                                        receivedBytes(startIndex + 12).ToString.PadLeft(2, "0") &
                                        receivedBytes(startIndex + 13).ToString.PadLeft(2, "0")
            ' Four 32-bit big-endian millisecond counts follow, e.g. &H00 &H00 &H03 &HE8 gives
            ' 1000.
            captureInfo.ContinuousMS = CInt(receivedBytes(startIndex + 14)) << 24 Or CInt(receivedBytes(startIndex + 15)) << 16 _
                    Or CInt(receivedBytes(startIndex + 16)) << 8 Or CInt(receivedBytes(startIndex + 17)) << 0
            captureInfo.LoopEnableMS = CInt(receivedBytes(startIndex + 18)) << 24 Or CInt(receivedBytes(startIndex + 19)) << 16 _
                    Or CInt(receivedBytes(startIndex + 20)) << 8 Or CInt(receivedBytes(startIndex + 21)) << 0
            captureInfo.LoopDisableMS = CInt(receivedBytes(startIndex + 22)) << 24 Or CInt(receivedBytes(startIndex + 23)) << 16 _
                    Or CInt(receivedBytes(startIndex + 24)) << 8 Or CInt(receivedBytes(startIndex + 25)) << 0
            captureInfo.PromptlyMS = CInt(receivedBytes(startIndex + 26)) << 24 Or CInt(receivedBytes(startIndex + 27)) << 16 _
                    Or CInt(receivedBytes(startIndex + 28)) << 8 Or CInt(receivedBytes(startIndex + 29)) << 0

            Return captureInfo

        End If

    End Function

    ''' <summary>
    ''' Wiper block, flag 3, read up to startIndex + 8. Any other flag returns the default structure
    ''' with Len 0.
    ''' </summary>
    Public Function GetWiperInfo(ByVal receivedBytes() As Byte, ByVal startIndex As Integer) As WiperInfoStructure

        Dim startflag As Integer = receivedBytes(startIndex)

        If startflag = &H3 Then

            Dim len = receivedBytes(startIndex + 1)

            Dim wiperInfo As New WiperInfoStructure()
            wiperInfo.Len = len
            wiperInfo.WiperStatus = receivedBytes(startIndex + 2)
            ' High byte first, e.g. &H01 &H2C gives 300, which fits the UInt16 field.
            wiperInfo.WiperTimeH = CInt(receivedBytes(startIndex + 3)) << 8 Or receivedBytes(startIndex + 4)
            wiperInfo.WiperTimeM = CInt(receivedBytes(startIndex + 5)) << 8 Or receivedBytes(startIndex + 6)
            wiperInfo.WiperTimes = receivedBytes(startIndex + 7)
            wiperInfo.WiperSpeed = receivedBytes(startIndex + 8)

            Return wiperInfo

        End If

    End Function

    ''' <summary>
    ''' Extend block, flag 4, whose first 12 bytes after the length byte fill this structure. When
    ''' the length byte is 41 or more, bytes +14 to +42 fill the periodic and UV fields of lightInfo
    ''' instead. ParseAidInfo passes its LightInfo property ByRef, and VB copies the changed
    ''' structure back into the property after the call.
    ''' </summary>
    Public Function GetExtendInfo(ByVal receivedBytes() As Byte, ByVal startIndex As Integer, ByRef lightInfo As LightInfoStructure) As ExtendInfoStructure

        Dim startflag As Integer = receivedBytes(startIndex)

        If startflag = &H4 Then

            Dim len As Integer = receivedBytes(startIndex + 1)

            Dim extendInfo As New ExtendInfoStructure()
            extendInfo.Len = len
            extendInfo.StepDown = receivedBytes(startIndex + 2)
            extendInfo.FlashBrightness = receivedBytes(startIndex + 3)
            extendInfo.Leak = receivedBytes(startIndex + 4)

            extendInfo.Temperature2 = GetBinaryValue(receivedBytes, startIndex + 5, 4)
            extendInfo.Humidity2 = GetBinaryValue(receivedBytes, startIndex + 9, 4)
            extendInfo.CapTimeUnit = receivedBytes(startIndex + 13)

            ' 41 bytes after the length byte reach startIndex + 42, the last byte read below.
            If len >= 41 Then

                lightInfo.RedWhitePeriodicBrightness = receivedBytes(startIndex + 14)
                ' The two-byte values are high byte first, e.g. &H00 &H3C gives 60.
                lightInfo.RedWhitePeriodicOnTime = CInt(receivedBytes(startIndex + 15)) << 8 Or receivedBytes(startIndex + 16)
                lightInfo.RedWhitePeriodicOffTime = CInt(receivedBytes(startIndex + 17)) << 8 Or receivedBytes(startIndex + 18)
                lightInfo.RedWhitePeriodicStart = receivedBytes(startIndex + 19)
                lightInfo.RedWhitePeriodicStatus = receivedBytes(startIndex + 20)
                lightInfo.RedWhitePeriodicProgress = CInt(receivedBytes(startIndex + 21)) << 8 Or receivedBytes(startIndex + 22)

                lightInfo.UvLightMode = receivedBytes(startIndex + 23)
                lightInfo.UvControlMode = receivedBytes(startIndex + 24)
                lightInfo.UvManualBrightness = receivedBytes(startIndex + 25)
                lightInfo.UvAutoBrightness = receivedBytes(startIndex + 26)
                lightInfo.UvAutoLuxLow = receivedBytes(startIndex + 27)
                lightInfo.UvAutoLuxHigh = receivedBytes(startIndex + 28)
                lightInfo.UvTimeBrightness = receivedBytes(startIndex + 29)
                lightInfo.UvTimeLowH = receivedBytes(startIndex + 30)
                lightInfo.UvTimeLowM = receivedBytes(startIndex + 31)
                lightInfo.UvTimeHighH = receivedBytes(startIndex + 32)
                lightInfo.UvTimeHighM = receivedBytes(startIndex + 33)
                lightInfo.UvPeriodicBrightness = receivedBytes(startIndex + 34)
                lightInfo.UvPeriodicOnTime = CInt(receivedBytes(startIndex + 35)) << 8 Or receivedBytes(startIndex + 36)
                lightInfo.UvPeriodicOffTime = CInt(receivedBytes(startIndex + 37)) << 8 Or receivedBytes(startIndex + 38)
                lightInfo.UvPeriodicStart = receivedBytes(startIndex + 39)
                lightInfo.UvPeriodicStatus = receivedBytes(startIndex + 40)
                lightInfo.UvPeriodicProgress = CInt(receivedBytes(startIndex + 41)) << 8 Or receivedBytes(startIndex + 42)

            End If

            Return extendInfo

        End If

    End Function

    ''' <summary>
    ''' Returns the trimmed value of the first NAME=VALUE line whose name matches configName,
    ''' ignoring case. Lines without exactly one '=' are skipped. A missing file or no match gives
    ''' "".
    ''' </summary>
    Public Function GetConfigValue(ByVal configFile As String, ByVal configName As String) As String

        If ExistsFile(configFile) Then

            Using sr As New IO.StreamReader(configFile)

                While sr.EndOfStream = False

                    '#默认有勾选钟表
                    'CLOCK=FALSE
                    Dim strline As String = sr.ReadLine()
                    Dim arr() As String = Split(strline, "=")
                    If arr.Length = 2 Then
                        ' The file's name is trimmed before comparing but configName is not, so a
                        ' configName with surrounding spaces never matches.
                        If UCase(arr(0)).Trim = UCase(configName) Then
                            Return arr(1).Trim
                        End If
                    End If

                End While

            End Using

        End If

        Return ""

    End Function

    ''' <summary>
    ''' Rewrites the file with every line kept in order and each matching line replaced by the new
    ''' pair. When an existing file has no match, the pair is appended with the name as given.
    ''' WriteAllLines creates or overwrites the file, and its exceptions reach the caller; otherwise
    ''' the result is True.
    ''' </summary>
    Public Function SetConfigValue(ByVal configFile As String, ByVal configName As String, ByVal configValue As String) As Boolean

        Dim configs As New List(Of String)
        Dim hadItem As Boolean = False

        If ExistsFile(configFile) = True Then

            Using sr As New IO.StreamReader(configFile)

                While sr.EndOfStream = False

                    '#默认有勾选钟表
                    'CLOCK=FALSE
                    Dim strline As String = sr.ReadLine()
                    Dim arr() As String = Split(strline, "=")
                    If arr.Length = 2 Then
                        If UCase(arr(0)).Trim = UCase(configName) Then
                            hadItem = True
                            ' The name is written back upper-cased, whatever case it had in the
                            ' file.
                            strline = UCase(configName) & "=" & configValue
                        End If
                    End If
                    ' Lines that are not NAME=VALUE pairs, such as comment lines, are kept
                    ' unchanged.
                    configs.Add(strline)

                End While

            End Using

        Else
            configs.Add(configName & "=" & configValue)
        End If

        If hadItem = False Then
            configs.Add(configName & "=" & configValue)
        End If

        IO.File.WriteAllLines(configFile, configs.ToArray)

        Return True

    End Function

    ''' <summary>
    ''' Parses an info reply into a new ClsAidInfo, replacing whatever the caller passed in. IP and
    ''' MAC come from offsets 2 and 6, then the light, colour, capture, wiper and extend blocks are
    ''' read in that order from byte 14. Each block starts where the previous one ended, so one
    ''' wrong length byte shifts every later block.
    ''' </summary>
    Public Sub ParseAidInfo(ByVal receivedBytes() As Byte, ByRef deviceInfo As ClsAidInfo)

        deviceInfo = New ClsAidInfo
        deviceInfo.IP = GetIPFormat(receivedBytes, 2)
        deviceInfo.MAC = GetMacFormat(receivedBytes, 6)

        '灯光的信息
        Dim pos As Integer = 14
        deviceInfo.LightInfo = GetLightInfo(receivedBytes, pos)
        ' The next block starts after the flag, the length byte and Len data bytes, e.g. Len 55 at
        ' 14 moves pos to 71. A block with an unexpected flag yields Len 0, so pos moves by only
        ' 2.
        pos += deviceInfo.LightInfo.Len + 2

        '颜色的信息
        deviceInfo.ColorInfo = GetColorInfo(receivedBytes, pos)
        pos += deviceInfo.ColorInfo.Len + 2

        '摄影的信息
        deviceInfo.CaptureInfo = GetCaptureInfo(receivedBytes, pos)
        pos += deviceInfo.CaptureInfo.Len + 2

        '雨刷的信息
        deviceInfo.WiperInfo = GetWiperInfo(receivedBytes, pos)
        pos += deviceInfo.WiperInfo.Len + 2

        '扩展数据的信息
        deviceInfo.ExtendInfo = GetExtendInfo(receivedBytes, pos, deviceInfo.LightInfo)

        deviceInfo.LastUpdatedTime = Now

    End Sub

    ''' <summary>
    ''' Turns a reply into text from langUnit. The command's unit gives the prefix, and its sub-unit
    ''' named by status byte 14 in hex digits gives the detail, joined by " - ". For example, status
    ''' &amp;H5D of NET_CMD_LEDPARAMETER_SET uses sub-unit "5D". Unlisted statuses use unit "other",
    ''' and unlisted commands leave msg empty. ip, mac and cmdType are overwritten from the frame.
    ''' </summary>
    Public Sub ParseAidResponseData(ByVal langUnit As ClsLangUnit, ByVal receivedBytes() As Byte, ByRef ip As String, ByRef mac As String, ByRef cmdType As Byte, ByRef msg As String)

        ip = GetIPFormat(receivedBytes, 2)
        mac = GetMacFormat(receivedBytes, 6)
        cmdType = receivedBytes(13)
        msg = ""

        Try

            Select Case cmdType

                Case NET_CMD_SEEK_EQUIPMENT

                    msg = langUnit.GetUnit("NET_CMD_MCU").GetText()

                Case NET_CMD_MCU

                    ' Only statuses 0 and 1 have texts here, so any other status leaves nothing
                    ' after the dash.
                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_MCU").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_MCU").GetUnit("1").GetText()

                    End Select

                    msg = langUnit.GetUnit("NET_CMD_MCU").GetText() & " - " & msg

                Case NET_CMD_VERIFY

                    ' Big-endian 16-bit value from bytes 14-15, compared with the VerifyValue that
                    ' UdpSend stored for this MAC. An unknown MAC leaves msg empty.
                    Dim verifyValue As UInt16 = Val(receivedBytes(14)) * 256 + Val(receivedBytes(15))
                    verifyValue = verifyValue Mod &H10000

                    If m_Aids.ContainsKey(mac) Then

                        Dim aid As ClsAidInfo = m_Aids(mac)
                        If verifyValue = aid.VerifyValue Then
                            msg = langUnit.GetUnit("NET_CMD_VERIFY").GetUnit("true").GetText()
                        Else
                            msg = langUnit.GetUnit("NET_CMD_VERIFY").GetUnit("false").GetText()
                        End If

                        msg = langUnit.GetUnit("NET_CMD_VERIFY").GetText() & " - " & msg

                    End If

                Case NET_CMD_RECOVER_DEFAULT
                    Select Case receivedBytes(14)
                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_RECOVER_DEFAULT").GetUnit("0").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_RECOVER_DEFAULT").GetText() & " - " & msg

                Case NET_CMD_SET_SYSTEM
                    Select Case receivedBytes(14)
                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_SET_SYSTEM").GetUnit("0").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_SET_SYSTEM").GetText() & " - " & msg

                Case NET_CMD_RESET
                    Select Case receivedBytes(14)
                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_RESET").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_RESET").GetUnit("1").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select

                    msg = langUnit.GetUnit("NET_CMD_RESET").GetText() & " - " & msg

                Case NET_CMD_SET_TIME
                    Select Case receivedBytes(14)
                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("1").GetText()

                        ' Statuses &H50 to &H55 look up units named "50" to "55", the hex digits
                        ' of the byte.
                        Case &H50

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("50").GetText()

                        Case &H51

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("51").GetText()

                        Case &H52

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("52").GetText()

                        Case &H53

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("53").GetText()

                        Case &H54

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("54").GetText()

                        Case &H55

                            msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetUnit("55").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select

                    msg = langUnit.GetUnit("NET_CMD_SET_TIME").GetText() & " - " & msg

                Case NET_CMD_COMPUTER_TIME
                    Select Case receivedBytes(14)
                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_COMPUTER_TIME").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_COMPUTER_TIME").GetUnit("1").GetText()

                        Case &H53

                            msg = langUnit.GetUnit("NET_CMD_COMPUTER_TIME").GetUnit("53").GetText()

                        Case &H54

                            msg = langUnit.GetUnit("NET_CMD_COMPUTER_TIME").GetUnit("54").GetText()

                        Case &H55

                            msg = langUnit.GetUnit("NET_CMD_COMPUTER_TIME").GetUnit("55").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_COMPUTER_TIME").GetText() & " - " & msg

                Case NET_CMD_LEDPARAMETER_SET

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("1").GetText()

                        Case &H5D

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("5D").GetText()

                        Case &H5E

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("5E").GetText()

                        Case &H5F

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("5F").GetText()

                        Case &H60

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("60").GetText()

                        Case &H61

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("61").GetText()

                        Case &H62

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("62").GetText()

                        Case &H63

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("63").GetText()

                        Case &H64

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("64").GetText()

                        Case &H65

                            msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetUnit("65").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_LEDPARAMETER_SET").GetText() & " - " & msg

                Case NET_CMD_PERIODIC_LED_SET
                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetUnit("1").GetText()

                        Case &H2

                            msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetUnit("2").GetText()

                        Case &H3

                            msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetUnit("3").GetText()

                        Case &H4

                            msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetUnit("4").GetText()

                        Case &H5

                            msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetUnit("5").GetText()

                        Case &H6

                            msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetUnit("6").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_PERIODIC_LED_SET").GetText() & " - " & msg

                Case NET_CMD_BOOTUPGRADE_AFFIRM

                    msg = langUnit.GetUnit("NET_CMD_BOOTUPGRADE_AFFIRM").GetText()

                Case NET_CMD_COLOUR_MODEL

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_MODEL").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_MODEL").GetUnit("1").GetText()

                        Case &H66

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_MODEL").GetUnit("66").GetText()

                        Case &H67

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_MODEL").GetUnit("67").GetText()


                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_COLOUR_MODEL").GetText() & " - " & msg

                Case NET_CMD_COLOUR_WAY

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_WAY").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_WAY").GetUnit("1").GetText()

                        Case &H68

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_WAY").GetUnit("68").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_COLOUR_WAY").GetText() & " - " & msg

                Case NET_CMD_COLOUR_TIME

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_TIME").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_TIME").GetUnit("1").GetText()

                        Case &H69

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_TIME").GetUnit("69").GetText()

                        Case &H6A

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_TIME").GetUnit("6A").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_COLOUR_TIME").GetText() & " - " & msg

                Case NET_CMD_COLOUR_RGB

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_RGB").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_RGB").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_COLOUR_RGB").GetUnit("76").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_COLOUR_RGB").GetText() & " - " & msg

                Case NET_CMD_CAPTURE_TIME

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME").GetUnit("1").GetText()

                        Case &H6B

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME").GetUnit("6B").GetText()

                        Case &H6C

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME").GetUnit("6C").GetText()


                        Case &H6D

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME").GetUnit("6D").GetText()

                        Case &H6E

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME").GetUnit("6E").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME").GetText() & " - " & msg

                Case NET_CMD_CAPTURE_TIME_UNIT

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME_UNIT").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME_UNIT").GetUnit("1").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CAPTURE_TIME_UNIT").GetText() & " - " & msg

                Case NET_CMD_CAPTURE_LOOP

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_LOOP").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_LOOP").GetUnit("1").GetText()

                        Case &H6F

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_LOOP").GetUnit("6F").GetText()

                        Case &H70

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_LOOP").GetUnit("70").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CAPTURE_LOOP").GetText() & " - " & msg

                Case NET_CMD_CAPTURE_PROMPTLY

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_PROMPTLY").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_PROMPTLY").GetUnit("1").GetText()

                        Case &H71

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_PROMPTLY").GetUnit("71").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CAPTURE_PROMPTLY").GetText() & " - " & msg

                Case NET_CMD_CAPTURE_STOP

                    Select Case receivedBytes(14)

                        Case &H0
                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_STOP").GetUnit("0").GetText()
                        Case Else
                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CAPTURE_STOP").GetText() & " - " & msg

                Case NET_CMD_WIPER_TIME

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_WIPER_TIME").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_WIPER_TIME").GetUnit("1").GetText()

                        Case &H73

                            msg = langUnit.GetUnit("NET_CMD_WIPER_TIME").GetUnit("73").GetText()

                        Case &H74

                            msg = langUnit.GetUnit("NET_CMD_WIPER_TIME").GetUnit("74").GetText()

                        Case &H75

                            msg = langUnit.GetUnit("NET_CMD_WIPER_TIME").GetUnit("75").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_WIPER_TIME").GetText() & " - " & msg

                Case NET_CMD_WIPER_PROMPTLY

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_WIPER_PROMPTLY").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_WIPER_PROMPTLY").GetUnit("1").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_WIPER_PROMPTLY").GetText() & " - " & msg

                Case NET_CMD_WIPER_CONSET

                    Select Case receivedBytes(14)
                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_WIPER_CONSET").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_WIPER_CONSET").GetUnit("1").GetText()

                        Case &H72

                            msg = langUnit.GetUnit("NET_CMD_WIPER_CONSET").GetUnit("72").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_WIPER_CONSET").GetText() & " - " & msg

                Case NET_CMD_APERTURE_ADD

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_ADD").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_ADD").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_ADD").GetUnit("76").GetText()

                        Case &H77

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_ADD").GetUnit("77").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_APERTURE_ADD").GetText() & " - " & msg

                Case NET_CMD_APERTURE_SUB

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_SUB").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_SUB").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_SUB").GetUnit("76").GetText()

                        Case &H77

                            msg = langUnit.GetUnit("NET_CMD_APERTURE_SUB").GetUnit("77").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_APERTURE_SUB").GetText() & " - " & msg

                Case NET_CMD_FOCUS_ADD

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_ADD").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_ADD").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_ADD").GetUnit("76").GetText()

                        Case &H77

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_ADD").GetUnit("77").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_FOCUS_ADD").GetText() & " - " & msg

                Case NET_CMD_FOCUS_SUB

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_SUB").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_SUB").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_SUB").GetUnit("76").GetText()

                        Case &H77

                            msg = langUnit.GetUnit("NET_CMD_FOCUS_SUB").GetUnit("77").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_FOCUS_SUB").GetText() & " - " & msg

                Case NET_CMD_ZOOM_ADD

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_ADD").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_ADD").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_ADD").GetUnit("76").GetText()

                        Case &H77

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_ADD").GetUnit("77").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_ZOOM_ADD").GetText() & " - " & msg

                Case NET_CMD_ZOOM_SUB

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_SUB").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_SUB").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_SUB").GetUnit("76").GetText()

                        Case &H77

                            msg = langUnit.GetUnit("NET_CMD_ZOOM_SUB").GetUnit("77").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_ZOOM_SUB").GetText() & " - " & msg

                Case NET_CMD_SHOT_RESET

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_SHOT_RESET").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_SHOT_RESET").GetUnit("1").GetText()

                        Case &H76

                            msg = langUnit.GetUnit("NET_CMD_SHOT_RESET").GetUnit("76").GetText()

                        Case &H77

                            msg = langUnit.GetUnit("NET_CMD_SHOT_RESET").GetUnit("77").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_SHOT_RESET").GetText() & " - " & msg

                Case NET_CMD_GRADE_SET

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_GRADE_SET").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_GRADE_SET").GetUnit("1").GetText()

                        Case &H78

                            msg = langUnit.GetUnit("NET_CMD_GRADE_SET").GetUnit("78").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_GRADE_SET").GetText() & " - " & msg

                Case NET_CMD_CLOUD_MOVE

                    Select Case receivedBytes(14)
                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_CLOUD_MOVE").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_CLOUD_MOVE").GetUnit("1").GetText()

                        Case &H78

                            msg = langUnit.GetUnit("NET_CMD_CLOUD_MOVE").GetUnit("78").GetText()

                        Case &H79

                            msg = langUnit.GetUnit("NET_CMD_CLOUD_MOVE").GetUnit("79").GetText()

                        Case &H7A

                            msg = langUnit.GetUnit("NET_CMD_CLOUD_MOVE").GetUnit("7A").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CLOUD_MOVE").GetText() & " - " & msg

                Case NET_CMD_CLOUD_STOP

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_CLOUD_STOP").GetUnit("0").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CLOUD_STOP").GetText() & " - " & msg

                Case NET_CMD_CLOUD_HOMING

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_CLOUD_HOMING").GetUnit("0").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CLOUD_HOMING").GetText() & " - " & msg

                Case NET_CMD_STEP_DOWN

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_STEP_DOWN").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_STEP_DOWN").GetUnit("1").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_STEP_DOWN").GetText() & " - " & msg

                Case NET_CMD_CAPTURE_SIG

                    Select Case receivedBytes(14)

                        Case &H2

                            msg = langUnit.GetUnit("NET_CMD_CAPTURE_SIG").GetUnit("2").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_CAPTURE_SIG").GetText() & " - " & msg

                Case NET_CMD_UW_FUNC_SIG

                    Select Case receivedBytes(14)

                        Case &H0

                            msg = langUnit.GetUnit("NET_CMD_UW_FUNC_SIG").GetUnit("0").GetText()

                        Case &H1

                            msg = langUnit.GetUnit("NET_CMD_UW_FUNC_SIG").GetUnit("1").GetText()

                        Case &H2

                            msg = langUnit.GetUnit("NET_CMD_UW_FUNC_SIG").GetUnit("2").GetText()

                        Case &H3

                            msg = langUnit.GetUnit("NET_CMD_UW_FUNC_SIG").GetUnit("3").GetText()

                        Case &H4

                            msg = langUnit.GetUnit("NET_CMD_UW_FUNC_SIG").GetUnit("4").GetText()

                        Case &H5

                            msg = langUnit.GetUnit("NET_CMD_UW_FUNC_SIG").GetUnit("5").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_UW_FUNC_SIG").GetText() & " - " & msg
                    ' "#x#" placeholders in the text are replaced with the license's product name.
                    msg = Replace(msg, "#x#", G_License.ProductName)

                Case NET_CMD_UPGRADE_CHECK

                    Select Case receivedBytes(14)

                        Case UPGRADE_CHECK_OK

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_CHECK").GetUnit("0").GetText()

                        Case UPGRADE_CHECK_ERROR_HANDWARE

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_CHECK").GetUnit("1").GetText()

                        Case UPGRADE_CHECK_ERROR_LEN

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_CHECK").GetUnit("2").GetText()

                        Case UPGRADE_CHECK_ERROR_CRC

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_CHECK").GetUnit("3").GetText()

                        Case UPGRADE_CHECK_ERROR_HEADSTR

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_CHECK").GetUnit("4").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_UPGRADE_CHECK").GetText() & " - " & msg

                Case NET_CMD_UPGRADE_DATA

                    Select Case receivedBytes(14)

                        Case UPGRADE_DATA_OK

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_DATA").GetUnit("0").GetText()

                        Case UPGRADE_DATA_ERROR_PACKAGE

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_DATA").GetUnit("1").GetText()

                        Case UPGRADE_DATA_ERROR_OVERTIME

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_DATA").GetUnit("2").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_UPGRADE_DATA").GetText() & " - " & msg

                Case NET_CMD_UPGRADE_RESULT

                    Select Case receivedBytes(14)

                        Case UPGRADE_RESULT_OK

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_RESULT").GetUnit("0").GetText()

                        Case UPGRADE_RESULT_ERROR_CHECK

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_RESULT").GetUnit("1").GetText()

                        Case UPGRADE_RESULT_ERROR_PACKAGE

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_RESULT").GetUnit("2").GetText()

                        Case UPGRADE_RESULT_ERROR_LEN

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_RESULT").GetUnit("3").GetText()

                        Case UPGRADE_RESULT_ERROR_OVERTIME

                            msg = langUnit.GetUnit("NET_CMD_UPGRADE_RESULT").GetUnit("4").GetText()

                        Case Else

                            msg = langUnit.GetUnit("other").GetText()

                    End Select
                    msg = langUnit.GetUnit("NET_CMD_UPGRADE_RESULT").GetText() & " - " & msg

            End Select

        Catch ex As Exception

            ' Any exception, such as a frame too short for byte 14, becomes the message and is
            ' also raised with the command byte as the error code.
            msg = "错误: " & ex.Message

            RaiseEvent AidExceptionEvent(cmdType, msg)

        End Try

    End Sub

    ''' <summary>
    ''' Starts an upgrade on the device's first affirm: it marks the upgrade started, then sends the
    ''' first 128 bytes of the stored file, its header, with UPGRADE_CHECK. It needs
    ''' UpgradeFileBuffer from an earlier UPGRADE_RESET send. A missing or shorter buffer makes
    ''' Buffer.BlockCopy throw, and that exception leaves the receive handler.
    ''' </summary>
    Private Sub BootUpgardeAffirm(ByVal mac As String, ByVal ip As String)

        If m_Aids.ContainsKey(mac) Then

            Dim aid As ClsAidInfo = m_Aids(mac)

            If aid.UpgradeStarted = False Then

                Dim cmdData(UPGRADE_UNIT_PKG_SIZE - 1) As Byte

                ' Set before sending, so an affirm arriving again meanwhile does not send the
                ' header a second time.
                aid.UpgradeStarted = True
                m_Aids(mac) = aid

                Buffer.BlockCopy(aid.UpgradeFileBuffer, 0, cmdData, 0, UPGRADE_UNIT_PKG_SIZE)

                UdpSend(mac, ip, NET_CMD_UPGRADE_CHECK, cmdData)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs on a passing header check. It resets both counters and sends package 0, but only if the
    ''' affirm has started an upgrade.
    ''' </summary>
    Private Sub UpgardeCheck(ByVal mac As String, ByVal ip As String)

        If m_Aids.ContainsKey(mac) Then

            Dim aid As ClsAidInfo = m_Aids(mac)

            If aid.UpgradeStarted Then

                aid.UploadedLen = 0
                aid.UploadedPackage = 0
                UpgardeData(aid)

                m_Aids(mac) = aid

            End If

        End If

    End Sub

    ''' <summary>
    ''' Checks the stored file's header: the first six bytes must match the marker string, and the
    ''' CRC of bytes 0-125 must equal byte 126 (high) and byte 127 (low). On success it reads the
    ''' data length, package count and checksum from header bytes 32-43, four bytes each, high
    ''' first. It returns False for an unknown MAC, a buffer under six bytes or a failed check.
    ''' </summary>
    Private Function UpgradeFileCheck(ByVal mac As String, ByVal ip As String) As Boolean

        If m_Aids.ContainsKey(mac) Then

            Dim aid As ClsAidInfo = m_Aids(mac)
            Dim checkBuff() As Byte = aid.UpgradeFileBuffer
            Dim flagstring As String = "_JYZF_"

            ' A Nothing buffer throws here, and a 6- to 127-byte buffer that matches the marker
            ' throws IndexOutOfRangeException in the CRC step. Either exception leaves UdpSend,
            ' which calls this outside its Try.
            If aid.UpgradeFileBuffer.Length < 6 Then

                Return False

            End If

            For i = 0 To flagstring.Length - 1
                ' Chr of each byte is compared with the marker's character at the same position.
                If Chr(aid.UpgradeFileBuffer(i)) <> Mid(flagstring, i + 1, 1) Then
                    Return False
                End If
            Next

            Dim checkValue As UInt16 = Crc16Check(checkBuff, 126)

            If checkBuff(126) <> checkValue >> 8 OrElse checkBuff(127) <> (checkValue And &HFF) Then
                Return False
            Else

                ' Built with 2 ^ n as Double, e.g. &H00 &H00 &H01 &H2C gives 300. A value of 2^31
                ' or more cannot go into the Integer property and throws OverflowException.
                aid.UpgradeFileDataLen = checkBuff(32) * 2 ^ 24 + checkBuff(33) * 2 ^ 16 + checkBuff(34) * 2 ^ 8 + checkBuff(35)
                aid.UpgradeFilePackage = checkBuff(36) * 2 ^ 24 + checkBuff(37) * 2 ^ 16 + checkBuff(38) * 2 ^ 8 + checkBuff(39)
                aid.UpgradeFileCheckSum = checkBuff(40) * 2 ^ 24 + checkBuff(41) * 2 ^ 16 + checkBuff(42) * 2 ^ 8 + checkBuff(43)

                m_Aids(mac) = aid

                Return True

            End If

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' Table-driven 16-bit CRC using the CRCHTalbe and CRCLTalbe lookups, with both registers
    ''' starting at &amp;HFF. Bytes are read at 126 - wDataLen while wDataLen counts down, so only a
    ''' length of 126 starts at byte 0. chCRCHi becomes the high byte of the result.
    ''' </summary>
    Private Function Crc16Check(ByVal pchMsg() As Byte, ByVal wDataLen As Integer) As UInt16

        Dim chCRCHi As Byte = &HFF
        Dim chCRCLo As Byte = &HFF

        ' A negative length returns 1 without reading anything; a length of 0 skips the loop and
        ' returns &HFFFF.
        If wDataLen < 0 Then
            Return &H1
        End If

        ' A nonzero Integer counts as True, so the loop runs wDataLen times.
        While wDataLen
            Dim wIndex As UInt16 = chCRCLo Xor pchMsg(126 - wDataLen)
            chCRCLo = chCRCHi Xor CRCHTalbe(wIndex)
            chCRCHi = CRCLTalbe(wIndex)
            wDataLen -= 1
        End While

        Return CInt(chCRCHi) << 8 Or chCRCLo

    End Function

    ''' <summary>
    ''' An acknowledgement of the package last sent (package equals UploadedPackage) sends the next
    ''' one. An older number rewinds to that package and sends it again. A higher number is ignored.
    ''' Nothing is sent once the last package (UpgradeFilePackage - 1) is acknowledged.
    ''' </summary>
    Private Sub UpgradeDataResposed(ByVal mac As String, ByVal ip As String, ByVal package As Integer)

        If m_Aids.ContainsKey(mac) Then

            Dim aid As ClsAidInfo = m_Aids(mac)
            Dim fileBuffer() As Byte = aid.UpgradeFileBuffer

            If aid.UpgradeStarted Then

                ' For example, with UpgradeFilePackage 10, acknowledging 4 sends package 5, while
                ' acknowledging 9 sends nothing.
                If package = aid.UploadedPackage Then

                    '将文件的内容每128字节截取上传
                    If aid.UploadedPackage + 1 < aid.UpgradeFilePackage Then

                        aid.UploadedPackage += 1
                        UpgardeData(aid)

                        m_Aids(mac) = aid

                    End If

                Else

                    If package < aid.UploadedPackage Then

                        ' Rewind example: an acknowledgement of 5 while at 8 sets UploadedLen to
                        ' 640. UpgardeData then resends package 5 and raises UploadedLen to 768,
                        ' unless 5 is the last package.
                        aid.UploadedPackage = package
                        aid.UploadedLen = package * UPGRADE_UNIT_PKG_SIZE
                        UpgardeData(aid)

                        m_Aids(mac) = aid

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends package UploadedPackage: two bytes of package number, high first, then the file bytes
    ''' from (UploadedPackage + 1) * 128, so the header is never resent. Full packages carry 128
    ''' bytes; the last carries UpgradeFileDataLen mod 128, or 128 when that is 0. UploadedLen is
    ''' raised before the send. A file too short for the offsets ends in AidExceptionEvent code 9
    ''' without a send.
    ''' </summary>
    Private Sub UpgardeData(ByRef aid As ClsAidInfo)

        Dim fileBuffer() As Byte = aid.UpgradeFileBuffer

        If aid.UpgradeStarted Then

            Dim package(1) As Byte

            ' For example, package 300 gives &H01 &H2C.
            package(0) = aid.UploadedPackage \ 256
            package(1) = aid.UploadedPackage Mod 256

            Try

                ' Example with UpgradeFileDataLen 300 and UpgradeFilePackage 3: package 0 carries
                ' bytes 128-255, package 1 bytes 256-383, and package 2 the last 300 mod 128 = 44
                ' bytes from 384. UploadedLen goes 128, 256, then 300.
                If (aid.UploadedPackage + 1) < aid.UpgradeFilePackage Then

                    ' 130 bytes: the two-byte number plus 128 data bytes.
                    ReDim Preserve package(129)
                    Buffer.BlockCopy(fileBuffer, (aid.UploadedPackage + 1) * UPGRADE_UNIT_PKG_SIZE, package, 2, UPGRADE_UNIT_PKG_SIZE)
                    aid.UploadedLen += UPGRADE_UNIT_PKG_SIZE

                Else

                    Try

                        Dim len As Integer

                        If (aid.UpgradeFileDataLen Mod UPGRADE_UNIT_PKG_SIZE) = 0 Then
                            len = UPGRADE_UNIT_PKG_SIZE
                        Else
                            len = aid.UpgradeFileDataLen Mod UPGRADE_UNIT_PKG_SIZE
                        End If

                        ReDim Preserve package(len + 1)

                        Buffer.BlockCopy(fileBuffer, (aid.UploadedPackage + 1) * UPGRADE_UNIT_PKG_SIZE, package, 2, len)
                        aid.UploadedLen = aid.UpgradeFileDataLen

                    Catch ex As Exception
                        Throw ex
                    End Try

                End If

                ' Sent to the MAC and IP stored on the entry, which came from the UdpSend that
                ' carried the file or from a search.
                UdpSend(aid.MAC, aid.IP, NET_CMD_UPGRADE_DATA, package)


            Catch ex As Exception

                RaiseEvent AidExceptionEvent(9, ex.Message)

            End Try

        End If

    End Sub

    Public Sub AidNetworkModify(ByVal mac As String, ByVal ip As String, ByVal newip As String,
                                ByVal newmask As String, ByVal newgateway As String)

        Dim netData() As Byte
        Dim tempArray() As String

        Dim byteIp(3) As Byte
        Dim byteMac(5) As Byte
        Dim byteNewIp(3) As Byte
        Dim byteNewMask(3) As Byte
        Dim byteNewGateway(3) As Byte

        ReDim netData(11)

        tempArray = Split(ip, ".")
        For i As Integer = 0 To tempArray.Length - 1
            byteIp(i) = tempArray(i)
        Next

        tempArray = Split(mac, ":")
        For i As Integer = 0 To tempArray.Length - 1
            byteMac(i) = Val("&H" & tempArray(i))
        Next

        tempArray = Split(newip, ".")
        For i As Integer = 0 To tempArray.Length - 1
            byteNewIp(i) = Trim(tempArray(i))
        Next

        tempArray = Split(newmask, ".")
        For i As Integer = 0 To tempArray.Length - 1
            byteNewMask(i) = Trim(tempArray(i))
        Next

        tempArray = Split(newgateway, ".")
        For i As Integer = 0 To tempArray.Length - 1
            byteNewGateway(i) = Trim(tempArray(i))
        Next

        byteNewIp.CopyTo(netData, 0)
        byteNewMask.CopyTo(netData, byteNewIp.Length)
        byteNewGateway.CopyTo(netData, byteNewIp.Length + byteNewMask.Length)

        UdpSend(mac, ip, NET_CMD_SET_NET, netData)

    End Sub

    ''' <summary>
    ''' Sends NET_CMD_RESET with no payload, which makes a 16-byte frame.
    ''' </summary>
    Public Sub AidRestart(ByVal mac As String, ByVal ip As String)

        UdpSend(mac, ip, NET_CMD_RESET, Nothing)

    End Sub

End Class

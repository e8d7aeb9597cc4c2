' Declares the value types, XML feature node classes and enumerations that the rest of ClsICamCtrl
' passes between its camera routines, so no method runs here. The structures group device
' identity, acquisition statistics, image and recording parameters, frame metadata and the ranges
' of adjustable settings, and several embed SDK records from ClsMvCamCtrl and ClsChinaVision.
' FeatureNode and EnumEntryNode form a tree, since each node may hold child nodes and a
' string-keyed table of enumeration entries. The enumerations take implicit values counting up
' from zero unless a member sets one, so their order fixes their numbers.
Imports System.ComponentModel
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows

Imports MIBELIA.My
Imports MIBELIA.ClsMvCamCtrl.MvGvspPixelType

Partial Public Class ClsICamCtrl

#Region "接口结构体定义"

    ''' <summary>
    ''' Gathers one device's identity as text alongside the raw SDK device records; because it is a
    ''' structure, assigning it to another variable or list slot gives a separate copy, so changing
    ''' id or ip on the copy leaves the original unchanged.
    ''' </summary>
    Public Structure ICamInfoStructure

        Public id As Integer        '序号 从 1 开始
        Public ip As String
        Public mask As String
        Public gateway As String
        Public mac As String
        Public version As String    '版本
        Public sn As String         '序列号
        Public type As Integer
        Public vendor As String
        Public stDevInfo As ClsMvCamCtrl.MV_CC_DEVICE_INFO
        Public stGigeInfo As ClsMvCamCtrl.MV_GIGE_DEVICE_INFO
        Public stGentlDevInfo As ClsMvCamCtrl.MV_GENTL_DEV_INFO
        Public stUsbInfo As ClsMvCamCtrl.MV_USB3_DEVICE_INFO
        Public sdkCameraDevInfo As ClsChinaVision.tSdkCameraDevInfo

    End Structure

    ''' <summary>
    ''' Holds acquisition statistics: rates and bandwidth are Decimal and the counters are Long,
    ''' while Resolution, Location, RGB, YUV, Zoom and Temperature are strings, so they carry text
    ''' rather than values that can be compared or summed.
    ''' </summary>
    Public Structure PicNStructure

        Public AcquisitionRate As Decimal
        Public ImageNumber As Long
        Public Bandwidth As Decimal
        Public Resolution As String
        Public Errors As Long
        Public PacketsLost As Long
        Public PacketsRequestedToResend As Long
        Public PacketResent As Long
        Public DisplayRate As Decimal
        Public Location As String
        Public RGB As String
        Public YUV As String
        Public Zoom As String
        Public Temperature As String

    End Structure

    ''' <summary>
    ''' Describes one image in memory and how to save it. ImgBufAddr is only an address, so copying
    ''' the structure copies the pointer and not the pixel data; every copy refers to the same
    ''' buffer.
    ''' </summary>
    Public Structure ICamImageInfoStructure

        Public ImgPixelType As Integer
        ''' <summary>
        ''' Short limits width and height to at most 32767, so a 40000-pixel-wide image cannot be
        ''' held in ImgWidth.
        ''' </summary>
        Public ImgWidth As Short
        Public ImgHeight As Short
        Public ImgImageID As UInteger
        Public ImgBufAddr As IntPtr
        Public ImgBufferSize As Integer
        Public ImgQuality As Integer                '图片质量等级 0-100
        Public ImgType As ICamImageFileTypeEnum     '保存文件类型
        Public ImgPath As String                    '图片保存路径
        ''' <summary>
        ''' FrameInfo is typed as Object so it can carry whichever frame record the camera returns;
        ''' readers must cast it back, and copies of the structure share the same object reference.
        ''' </summary>
        Public FrameInfo As Object                  '相机返回图片信息

    End Structure
    ''' <summary>
    ''' Pairs a raw frame address with its byte length and frame metadata for recording;
    ''' RecFrameDataLen has to describe the bytes behind RecFrameData, since the pointer carries no
    ''' size of its own.
    ''' </summary>
    Public Structure ICamRecordFrameInfoStructure

        Public RecFrameData As IntPtr
        Public RecFrameDataLen As Integer
        Public RecFrameInfo As ICamFrameInfoStructure

    End Structure
    ''' <summary>
    ''' A new instance has RecFileType at 0, which is ICamRecordFileTypeEnum.Undefined, until a type
    ''' is assigned; RecFrameRate is Decimal, so a fractional rate such as 29.97 is kept exactly.
    ''' </summary>
    Public Structure ICamRecordParamStructure

#Region "录像参数"

        Public RecPixelType As Integer
        Public RecWidth As Integer
        Public RecHeight As Integer
        Public RecFrameRate As Decimal
        Public RecBitRate As Integer
        Public RecFileType As ICamRecordFileTypeEnum
        Public RecFilePath As String
        Public RecQuality As Integer

#End Region

    End Structure
    ''' <summary>
    ''' 连续抓图
    ''' </summary>
    Public Structure ICamPicNConfigStructure

#Region "连续抓图"

        ''' <summary>
        ''' PicNMode is free text and PicNUnit and PicNStopUnit are bare Integers, so no enum here
        ''' limits which modes or units a caller stores.
        ''' </summary>
        Public PicNMode As String
        Public PicNStop As Boolean
        Public PicNEv As Long
        Public PicNUnit As Integer

        ''' <summary>
        ''' PicNStopVal is read together with PicNStopUnit; PicNStop is a separate flag, so a stop
        ''' value stays stored even while PicNStop is False.
        ''' </summary>
        Public PicNStopVal As Long
        Public PicNStopUnit As Integer

#End Region

    End Structure
    ''' <summary>
    ''' Holds an integer setting with its bounds and step, all as Long so 64-bit values fit; nothing
    ''' here keeps CurValue between Min and Max or on an Inc step, so code that sets CurValue has to
    ''' check them.
    ''' </summary>
    Public Structure ICamIntValueStructure

        Public CurValue As Long
        Public Max As Long
        Public Min As Long
        Public Inc As Long

    End Structure
    ''' <summary>
    ''' FrameInfo keeps the camera's own frame record as Object, while the typed fields give a
    ''' common form that code can read without casting it.
    ''' </summary>
    Public Structure ICamFrameInfoStructure

        Public FrameInfo As Object
        ''' <summary>
        ''' ICam自定义返回帧信息
        ''' GigE接口定义，仅供参考
        ''' </summary>
        Public FrameValid As Boolean          '数据帧是否满足结构图状态30代表正常
        Public FrameTime As Date        '数据帧获取时间戳
        Public FramePixelType As Integer      '数据帧像素类型
        Public FrameLen As Integer            '数据帧长度
        ''' <summary>
        ''' FrameID is UInteger, so it ranges from 0 to 4294967295 and is never negative.
        ''' </summary>
        Public FrameID As UInteger            '数据帧ID
        Public FrameWidth As Integer          '数据帧宽
        Public FrameHeight As Integer         '数据帧高

        ''' <summary>
        ''' FrameRawBuf is an address only; FrameLen is the length that goes with it, and copies of
        ''' the structure point at the same memory.
        ''' </summary>
        Public FrameRawBuf As IntPtr

    End Structure
    Public Structure ICamFrameSpeedStructure

        Public Index As Integer
        Public Description As String

    End Structure
    ''' <summary>
    ''' MediaType adds a numeric code beside the Index and Description pair, so an entry's position
    ''' in a list and its media code are stored separately and can differ.
    ''' </summary>
    Public Structure ICamMediaTypeStructure

        Public Index As Integer
        Public Description As String
        Public MediaType As Integer

    End Structure
    Public Structure ICamPackLengthStructure

        Public Index As Integer
        Public Description As String

    End Structure
    ''' <summary>
    ''' Each capability is an Integer rather than a Boolean, so test it against zero: in Visual
    ''' Basic True converts to -1, and a capability stored as 1 compared with True gives False.
    ''' </summary>
    Public Structure ICamISPCapacityStructure

        Public MonoSensor As Integer

        Public WbOnce As Integer
        Public AutoWb As Integer

        Public AutoExposure As Integer
        Public ManualExposure As Integer
        Public AntiFlick As Integer

        Public DeviceISP As Integer
        Public ForceUseDeviceIsp As Integer

        Public ZoomHD As Integer

    End Structure
    ''' <summary>
    ''' AnalogGainStep is Single, so the step can be fractional while the gain bounds themselves are
    ''' whole numbers.
    ''' </summary>
    Public Structure ICamExposeRangeStructure

        Public TargetMin As Integer
        Public TargetMax As Integer
        Public AnalogGainMin As Integer
        Public AnalogGainMax As Integer
        Public AnalogGainStep As Single
        Public ExposeTimeMin As Integer
        Public ExposeTimeMax As Integer
    End Structure
    ''' <summary>
    ''' Each colour channel has its own Min and Max, so the R, G and B gains are bounded separately.
    ''' </summary>
    Public Structure ICamRGBGainRangeStructure

        Public RGainMin As Integer
        Public RGainMax As Integer

        Public GGainMin As Integer
        Public GGainMax As Integer

        Public BGainMin As Integer
        Public BGainMax As Integer
    End Structure
    ''' <summary>
    ''' Like the contrast, saturation and sharpness ranges, only Min and Max are held and no step is
    ''' given.
    ''' </summary>
    Public Structure ICamGammaRangeStructure

        Public Min As Integer
        Public Max As Integer

    End Structure
    Public Structure ICamContrastRangeStructure

        Public Min As Integer
        Public Max As Integer

    End Structure
    Public Structure ICamSaturationRangeStructure

        Public Min As Integer
        Public Max As Integer

    End Structure
    Public Structure ICamSharpnessRangeStructure

        Public Min As Integer
        Public Max As Integer

    End Structure

    ''' <summary>
    ''' 相机触发功能
    ''' </summary>
    Public Structure ICamTriggerStructure

#Region "相机触发功能"

        Public Index As Integer
        Public Description As String

#End Region

    End Structure
    Public Structure ICamColorTemperatureStructure

        Public Index As Integer
        Public Description As String

    End Structure
    Public Structure ICamPresetLutStructure

        Public Index As Integer
        Public Description As String

    End Structure
    ''' <summary>
    ''' Edges are found by adding size to offset: Left 100, Top 50, Width 640, Height 480 covers x
    ''' from 100 to 739 and y from 50 to 529.
    ''' </summary>
    Public Structure ICamRectStructure

#Region "Left,Top,Width,Height"

        Public Left As Integer
        Public Top As Integer
        Public Width As Integer
        Public Height As Integer

#End Region

    End Structure
    Public Structure ICamResolutionRangeStructure

        Public HeightMax As Integer
        Public HeightMin As Integer

        Public WidthMax As Integer
        Public WidthMin As Integer

        '屏蔽位
        Public SkipModeMask As Integer           '相机是否支持跳采
        Public BinSumModeMask As Integer         '相机是否支持求和
        Public BinAverageModeMask As Integer     '相机是否支持平均
        Public ResampleMask As Integer           '相机是否支持重采样

    End Structure
    ''' <summary>
    ''' HOffsetFOV, VOffsetFOV, WidthFOV and HeightFOV locate a region by horizontal and vertical
    ''' offset plus size, kept apart from the Width and Height fields and the two zoom size pairs.
    ''' </summary>
    Public Structure ICamImageResolutionStructure

        Public Index As Integer
        Public Description As String

        'General settings
        Public BinSumMode As Long
        Public BinAverageMode As Integer
        Public SkipMode As Integer

        Public ResampleMask As Integer

        Public HOffsetFOV As Integer
        Public VOffsetFOV As Integer
        Public WidthFOV As Integer
        Public HeightFOV As Integer

        Public Width As Integer
        Public Height As Integer

        Public WidthZoomHd As Integer
        Public HeightZoomHd As Integer

        Public WidthZoomSw As Integer            '软件放大宽度
        Public HeightZoomSw As Integer           '软件放大高度

    End Structure

#End Region

#Region "Xml节点"

    ''' <summary>
    ''' One feature from a camera's XML description; Features holds child nodes, which forms the
    ''' tree, and EnumEntries holds EnumEntryNode objects keyed by string for enumeration features.
    ''' </summary>
    Public Class FeatureNode

        Public Property FeatureName As String
        Public Property FeatureDisplayName As String
        Public Property FeatureTypeStr As String
        ''' <summary>
        ''' Enum properties start at zero, so a new node has FeatureType IValue, FeatureIntValueType
        ''' Int rather than NotInt, FeatureVisibility Beginner rather than Undefined, and
        ''' FeatureAccessMode NotImplemented until assigned.
        ''' </summary>
        Public Property FeatureType As FeatureTypeEnum
        Public Property FeatureIntValueType As FeatureIntValueTypeEnum
        Public Property FeatureNameSpace As String
        Public Property FeatureDescription As String
        Public Property FeatureToolTip As String
        Public Property FeatureVisibilityStr As String
        Public Property FeatureVisibility As FeatureVisibilityEnum
        Public Property FeatureAccessMode As FeatureAccessModeEnum
        ''' <summary>
        ''' Features is not created by the constructor, so it stays Nothing on a node whose children
        ''' were never set and must be checked before looping over it.
        ''' </summary>
        Public Property Features As FeatureNode()
        Public Property Feature As ClsMvCamCtrl.MV_XML_NODE_FEATURE
        Public Property Attributes As Dictionary(Of String, String)
        Public Property EnumEntries As Dictionary(Of String, EnumEntryNode)

        ''' <summary>
        ''' Creating both dictionaries here lets callers add attributes and entries at once; Add
        ''' raises ArgumentException on a duplicate key, while assigning through the indexer
        ''' overwrites the existing value.
        ''' </summary>
        Public Sub New()

            Attributes = New Dictionary(Of String, String)
            EnumEntries = New Dictionary(Of String, EnumEntryNode)

        End Sub

    End Class

    Public Class EnumEntryNode

        Public Property EnumEntryName As String
        Public Property EnumEntryNameSpace As String
        Public Property EnumEntryValue As String
        Public Property ToolTip As String
        Public Property Description As String
        Public Property DisplayName As String

        ''' <summary>
        ''' The empty constructor leaves every property Nothing until it is set.
        ''' </summary>
        Public Sub New()

        End Sub

    End Class

#End Region

#Region "枚举定义"

    ''' <summary>
    ''' Undefined comes first so it is 0, the value an ImgType field holds before assignment; Bmp is
    ''' 1 and Tif is 4.
    ''' </summary>
    Public Enum ICamImageFileTypeEnum

        Undefined
        Bmp
        Jpeg
        Png
        Tif

    End Enum
    Public Enum ICamRecordFileTypeEnum

        Undefined
        AVI
        MP4

    End Enum
    ''' <summary>
    ''' Undefined sits at 5, between ReadWrite 4 and CycleDetect 6, so a range test such as greater
    ''' than IsReadOnly (3) also takes in Undefined and CycleDetect.
    ''' </summary>
    Public Enum FeatureAccessModeEnum

        NotImplemented
        NotAvailable
        IsWriteOnly
        IsReadOnly
        ReadWrite
        Undefined
        CycleDetect

    End Enum
    Public Enum FeatureIntValueTypeEnum

        ''' <summary>
        ''' NotInt is set to -1 so that Int falls at 0, followed by Text 1, Ip 2, Mac 3 and Hex 4.
        ''' </summary>
        NotInt = -1
        Int
        Text
        Ip
        Mac
        Hex

    End Enum
    ''' <summary>
    ''' Members run from IValue 0 to IPort 11; inserting or reordering members would change the
    ''' number of every later one wherever integers are converted to this type.
    ''' </summary>
    Public Enum FeatureTypeEnum As Integer
        IValue = 0
        IBase
        IInteger
        IBoolean
        ICommand
        IFloat
        IString
        IRegister
        ICategory
        IEnumeration
        IEnumEntry
        IPort
    End Enum
    Public Enum FeatureVisibilityEnum

        Beginner
        Expert
        Guru
        Invisible
        ''' <summary>
        ''' Undefined is pinned at 99 while Beginner to Invisible take 0 to 3, so a value from 4 to
        ''' 98 matches no named member.
        ''' </summary>
        Undefined = 99

    End Enum

    ''' <summary>
    ''' The comment lines inside only group members and do not restart numbering: TriggerSelector is
    ''' 7, ExposureMode 13 and FullFrameTransmission 19.
    ''' </summary>
    Public Enum AcquisitionControlEnum

        AcquisitionMode
        AcquisitionStart
        AcquisitionStop
        AcquisitionBurstFrameCount
        AcquisitionFrameRate
        AcquisitionFrameRateEnable
        ResultingFrameRate

        'Trigger
        TriggerSelector
        TriggerMode
        TriggerSource
        TriggerActivation
        TriggerDelay
        TriggerCacheEnable   '触发缓存模式

        'Exposure
        ExposureMode
        ExposureTimeMode
        ExposureTime
        ExposureAuto
        AutoExposureTimeLowerLimit
        AutoExposureTimeUpperLimit

        FullFrameTransmission
    End Enum
    Public Enum ActionControlEnum

        ActionDeviceKey
        ActionQueueSize
        ActionSelector
        ActionGroupMask
        ActionGroupKey

    End Enum
    ''' <summary>
    ''' Numbering continues across the grouping comments, so DigitalShift is 4, BalanceWhiteAuto 8
    ''' and AnalogGain 19.
    ''' </summary>
    Public Enum AnalogControlEnum

        Gain
        GainAuto
        AutoGainLowerLimit
        AutoGainUpperLimit

        '数字偏移
        DigitalShift
        DigitalShiftEnable

        '黑电平
        BlackLevel
        BlackLevelEnable

        '白平衡
        BalanceWhiteAuto
        BalanceColorTemperatureMode
        BalanceRatioSelector
        BalanceRatio

        AutoFunctionAOISelector
        AutoFunctionAOIWidth
        AutoFunctionAOIHeight
        AutoFunctionAOIOffsetX
        AutoFunctionAOIOffsetY
        AutoFunctionAOIUsageIntensity
        AutoFunctionAOIUsageWhiteBalance

        'Analogy
        AnalogGain
        LUTModeSelector
        Gamma
        Denoise2D
        Denoise3D
        ISPNR2Enable
        ISPNR2Alg
        ISPNR2AlgParam
        ISPNR2AlgParamVal
        Contrast
        Sharpness

    End Enum
    Public Enum ChunkDataControl

        ChunkModeActive

    End Enum
    Public Enum ColorControlEnum

        ISPVersion
        WBAuto
        ColorTemperatureAutoSel
        ColorTemperatureIndex

        WBWindow

        RGain
        GGain
        BGain
        WBOnce
        Saturation

    End Enum
    Public Enum CounterAndTimerControlEnum

        CounterSelector
        CounterEventSource
        CounterResetSource
        CounterValue
        CounterCurrentValue

    End Enum
    ''' <summary>
    ''' Values run from DeviceType 0 to DeviceDriverVersion 30, with DeviceReset at 24 and FindMe at
    ''' 25.
    ''' </summary>
    Public Enum DeviceControlEnum

        DeviceType
        DeviceScanType
        DeviceVendorName
        DeviceModelName
        DeviceManufacturerInfo
        DeviceFirmwareVersion
        DeviceSerialNumber
        DeviceUserID
        DeviceUptime
        BoardDeviceType
        DeviceConnectionSelector
        DeviceConnectionSpeed
        DeviceLinkSelector
        DeviceLinkSpeed
        DeviceLinkConnectionCount
        DeviceLinkHeartbeatMode
        DeviceStreamChannelCount
        DeviceStreamChannelSelector
        DeviceStreamChannelType
        DeviceStreamChannelLink
        DeviceStreamChannelEndianness
        DeviceStreamChannelPacketSize
        DeviceEventChannelCount
        DeviceCharacterSet
        DeviceReset
        FindMe '闪烁
        DeviceMaxThroughput
        DevicePJNumber
        DeviceInterfaceVersion
        DevicePlatformVersion
        DeviceDriverVersion

    End Enum
    Public Enum DigitalIOControlEnum

        LineSelector
        LineMode
        LineStatus
        LineStatusAll
        LineDebouncerTime

    End Enum
    Public Enum EventControlEnum

        EventSelector
        EventNotification

    End Enum
    ''' <summary>
    ''' Shares names such as ExposureAuto and ExposureTime with AcquisitionControlEnum but numbers
    ''' them separately: ExposureTime is 2 here and 15 there, so the two enums cannot be swapped
    ''' through their values.
    ''' </summary>
    Public Enum ExposureControlEnum

        ExposureAuto
        AutoExposureTarget
        ExposureTime
        ExposureTimeMin
        ExposureTimeMax
        AntiFlick    '抗频闪
        AntiFlickFreq
        AutoExposureThreshold  '自动曝光门限

    End Enum
    Public Enum FileAccessControlEnum

        FileSelector
        FileOperationSelector
        FileOperationExecute
        FileOpenMode
        FileOperationStatus
        FileOperationResult
        FileSize

    End Enum
    ''' <summary>
    ''' Blank lines do not affect numbering; PixelFormat is 10 and NegativesMode 25.
    ''' </summary>
    Public Enum ImageFormatControlEnum

        WidthMax
        HeightMax
        RegionSelector
        RegionDestination
        Width
        Height
        OffsetX
        OffsetY
        ReverseX
        ReverseY
        PixelFormat
        SuperBayerEnable
        PixelSize

        TestPatternGeneratorSelector
        TestPattern

        BinningSelector
        BinningHorizontal
        BinningVertical
        DecimationHorizontal
        DecimationVertical
        FrameSpecInfoSelector
        FrameSpecInfo
        ResolutionPresetSel

        Rotate
        MonochromeMode

        NegativesMode   '负片模式

    End Enum
    Public Enum SequencerControlEnum

        SequencerMode
        SequencerConfigurationMode
        SequencerSetActive

    End Enum
    Public Enum ShadowCorrectionEnum

        LensDistortionCorrectionEnable
        LensDistortionCorrection
        DeadPixelCorrectionEnable
        DeadPixelCorrection
        FlatFieldCorrectionEnable
        FlatFieldCorrection

    End Enum
    Public Enum TransferControlEnum

        TransferControlMode    '传送模式

    End Enum
    ''' <summary>
    ''' Numbering runs on through the grouping comments: GevCCP opens the message channel group at
    ''' 32, GevStreamChannelSelector opens the stream channel group at 38, and GevGVSPExtendedIDMode
    ''' ends the list at 51.
    ''' </summary>
    Public Enum TransportLayerControlEnum

        PayloadSize
        GevVersionMajor
        GevVersionMinor
        GevDeviceModeIsBigEndian
        GevDeviceModeCharacterSet
        GevInterfaceSelector
        GevMACAddress
        GevSupportedOptionSelector
        GevSupportedOption
        GevCurrentIPConfigurationLLA
        GevCurrentIPConfigurationDHCP
        GevCurrentIPConfigurationPersistentIP
        GevPAUSEFrameReception
        GevCurrentIPAddress
        GevCurrentSubnetMask
        GevCurrentDefaultGateway
        GevFirstURL
        GevSecondURL
        GevNumberOfInterfaces
        GevPersistentIPAddress
        GevPersistentSubnetMask
        GevPersistentDefaultGateway
        GevLinkSpeed
        GevMessageChannelCount
        GevStreamChannelCount
        GevHeartbeatTimeout
        GevGVCPHeartbeatDisable 'Boolean
        GevTimestampTickFrequency
        GevTimestampControlLatch
        GevTimestampControlReset
        GevTimestampControlLatchReset
        GevTimestampValue

        'Message Channel
        GevCCP
        GevMCPHostPort
        GevMCDA
        GevMCTT
        GevMCRC
        GevMCSP

        'GevSCxinStreamChannel
        GevStreamChannelSelector
        GevSCPInterfaceIndex
        GevSCPHostPort
        GevSCPDirection
        GevSCPSFireTestPacket
        GevSCPSDoNotFragment
        GevSCPSBigEndian
        GevSCPSPacketSize
        AutoSCPD
        GevSCPD
        GevSCDA
        GevSCSP

        GevIEEE1588

        GevGVSPExtendedIDMode

    End Enum
    ''' <summary>
    ''' TriggerMode is 0 here but 8 in AcquisitionControlEnum, so the same name carries different
    ''' numbers in the two types.
    ''' </summary>
    Public Enum TriggerControlEnum

        TriggerMode
        StrobeMode

    End Enum
    ''' <summary>
    ''' Members count from UserSetCurrent 0 to SaveOnExitProgram 6.
    ''' </summary>
    Public Enum UserSetControlEnum

        UserSetCurrent
        UserSetSelector
        UserSetLoad
        UserSetDefault
        UserSetSave
        UserSetLoadMode
        SaveOnExitProgram '软件安全退出时自动保存参数

    End Enum

#End Region

End Class

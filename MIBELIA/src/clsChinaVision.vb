' Wraps a native camera SDK for .NET. It declares the SDK's status codes, mode values and
' pixel-format bit masks as constants, and mirrors the SDK's structures in field order so they can
' be marshaled. Each native entry point is exposed as a DllImport that returns an Integer status.
' A thin managed layer sits on top: byte/string helpers convert between .NET strings and
' null-terminated byte buffers, and wrappers adapt the private imports that take raw buffers. A
' shared BackgroundWorker enumerates cameras, queries each one's network settings and stores the
' results in a shared list read through ICamInfoList, so EnumDevices must run and its worker must
' finish before that list holds anything.
Option Compare Text
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Public Class ClsChinaVision
    ''' <summary>
    ''' Every import below names this relative path, and the runtime loads the DLL only when the
    ''' first import is called. If the file or an entry point can't be found, the error appears at
    ''' that call as DllNotFoundException or EntryPointNotFoundException, not when the class is
    ''' first used.
    ''' </summary>
    Private Const CN_VISION_LIB_PATH = ".\SDK\X64\MVCAMSDK_X64.dll"
#Region "Define"

    'function return code define
    Public Const CAMERA_STATUS_SUCCESS = 0
    ''' <summary>
    ''' Zero, on the line above, is the only success code and each failure is a distinct negative
    ''' number, so a result is tested for equality with CAMERA_STATUS_SUCCESS, as
    ''' CameraEnumerateDevice does. A result that is merely non-negative is not proof of success,
    ''' because the protocol codes below are positive.
    ''' </summary>
    Public Const CAMERA_STATUS_FAILED = -1
    Public Const CAMERA_STATUS_INTERNAL_ERROR = -2
    Public Const CAMERA_STATUS_UNKNOW = -3
    Public Const CAMERA_STATUS_NOT_SUPPORTED = -4
    Public Const CAMERA_STATUS_NOT_INITIALIZED = -5
    Public Const CAMERA_STATUS_PARAMETER_INVALID = -6
    Public Const CAMERA_STATUS_PARAMETER_OUT_OF_BOUND = -7
    Public Const CAMERA_STATUS_UNENABLED = -8
    Public Const CAMERA_STATUS_USER_CANCEL = -9
    Public Const CAMERA_STATUS_PATH_NOT_FOUND = -10
    Public Const CAMERA_STATUS_SIZE_DISMATCH = -11
    Public Const CAMERA_STATUS_TIME_OUT = -12
    Public Const CAMERA_STATUS_IO_ERROR = -13
    Public Const CAMERA_STATUS_COMM_ERROR = -14
    Public Const CAMERA_STATUS_BUS_ERROR = -15
    Public Const CAMERA_STATUS_NO_DEVICE_FOUND = -16
    Public Const CAMERA_STATUS_NO_LOGIC_DEVICE_FOUND = -17
    Public Const CAMERA_STATUS_DEVICE_IS_OPENED = -18
    Public Const CAMERA_STATUS_DEVICE_IS_CLOSED = -19
    Public Const CAMERA_STATUS_DEVICE_VEDIO_CLOSED = -20
    Public Const CAMERA_STATUS_NO_MEMORY = -21
    Public Const CAMERA_STATUS_FILE_CREATE_FAILED = -22
    Public Const CAMERA_STATUS_FILE_INVALID = -23
    Public Const CAMERA_STATUS_WRITE_PROTECTED = -24
    Public Const CAMERA_STATUS_GRAB_FAILED = -25
    Public Const CAMERA_STATUS_LOST_DATA = -26
    Public Const CAMERA_STATUS_EOF_ERROR = -27
    Public Const CAMERA_STATUS_BUSY = -28
    Public Const CAMERA_STATUS_WAIT = -29
    Public Const CAMERA_STATUS_IN_PROCESS = -30
    Public Const CAMERA_STATUS_IIC_ERROR = -31
    Public Const CAMERA_STATUS_SPI_ERROR = -32
    Public Const CAMERA_STATUS_USB_CONTROL_ERROR = -33
    Public Const CAMERA_STATUS_USB_BULK_ERROR = -34
    Public Const CAMERA_STATUS_SOCKET_INIT_ERROR = -35
    Public Const CAMERA_STATUS_GIGE_FILTER_INIT_ERROR = -36
    Public Const CAMERA_STATUS_NET_SEND_ERROR = -37
    Public Const CAMERA_STATUS_DEVICE_LOST = -38
    Public Const CAMERA_STATUS_DATA_RECV_LESS = -39
    Public Const CAMERA_STATUS_FUNCTION_LOAD_FAILED = -40
    Public Const CAMERA_STATUS_CRITICAL_FILE_LOST = -41
    Public Const CAMERA_STATUS_SENSOR_ID_DISMATCH = -42
    Public Const CAMERA_STATUS_OUT_OF_RANGE = -43
    Public Const CAMERA_STATUS_REGISTRY_ERROR = -44
    Public Const CAMERA_STATUS_ACCESS_DENY = -45
    ' AIA Related Protocol define
    Public Const CAMERA_AIA_PACKET_RESEND = &H100
    ''' <summary>
    ''' These protocol codes are positive hex values, so they never collide with the negative
    ''' CAMERA_STATUS codes and a returned Integer can be sorted into one group or the other by its
    ''' sign.
    ''' </summary>
    Public Const CAMERA_AIA_NOT_IMPLEMENTED = &H8001
    Public Const CAMERA_AIA_INVALID_PARAMETER = &H8002
    Public Const CAMERA_AIA_INVALID_ADDRESS = &H8003
    Public Const CAMERA_AIA_WRITE_PROTECT = &H8004
    Public Const CAMERA_AIA_BAD_ALIGNMENT = &H8005
    Public Const CAMERA_AIA_ACCESS_DENIED = &H8006
    Public Const CAMERA_AIA_BUSY = &H8007
    Public Const CAMERA_AIA_DEPRECATED = &H8008
    Public Const CAMERA_AIA_PACKET_UNAVAILABLE = &H800C
    Public Const CAMERA_AIA_DATA_OVERRUN = &H800D
    Public Const CAMERA_AIA_INVALID_HEADER = &H800E
    Public Const CAMERA_AIA_PACKET_NOT_YET_AVAILABLE = &H8010
    Public Const CAMERA_AIA_PACKET_AND_PREV_REMOVED_FROM_MEMORY = &H8011
    Public Const CAMERA_AIA_PACKET_REMOVED_FROM_MEMORY = &H8012
    Public Const CAMERA_AIA_NO_REF_TIME = &H813
    Public Const CAMERA_AIA_PACKET_TEMPORARILY_UNAVAILABLE = &H814
    Public Const CAMERA_AIA_OVERFLOW = &H815
    Public Const CAMERA_AIA_ACTION_LATE = &H816
    Public Const CAMERA_AIA_ERROR = &H8FFF
    ' Lut Mode define
    Public Const LUTMODE_PARAM_GEN = 0
    ''' <summary>
    ''' Values for the emLutMode argument of CameraSetLutMode and the value written by
    ''' CameraGetLutMode. The LUT itself is chosen through CameraSelectLutPreset or supplied through
    ''' CameraSetCustomLut, which are separate calls.
    ''' </summary>
    Public Const LUTMODE_PRESET = 1
    Public Const LUTMODE_USER_DEF = 2
    ' Run Mode define
    Public Const RUNMODE_PLAY = 0
    ''' <summary>
    ''' CameraPlay, CameraPause and CameraStop are separate imports that take only the handle, so
    ''' these numbers are never passed to them. They are for code that stores or compares a run
    ''' state as an Integer.
    ''' </summary>
    Public Const RUNMODE_PAUSE = 1
    Public Const RUNMODE_STOP = 2
    ' Display Mode define
    Public Const DISPLAYMODE_SCALE = 0
    Public Const DISPLAYMODE_REAL = 1
    ' Record Mode define
    Public Const RECORD_STOP = 0
    Public Const RECORD_START = 1
    Public Const RECORD_PAUSE = 2
    ' Mirror define
    Public Const MIRROR_DIRECTION_HORIZONTAL = 0
    Public Const MIRROR_DIRECTION_VERTICAL = 1
    ' Frame Speed define
    Public Const FRAME_SPEED_LOW = 0
    Public Const FRAME_SPEED_NORMAL = 1
    Public Const FRAME_SPEED_HIGH = 2
    Public Const FRAME_SPEED_SUPER = 3
    ' File Format define
    Public Const FILE_JPG = 1
    ''' <summary>
    ''' Each file format is a distinct single bit (1, 2, 4, 8). CameraSaveImage takes one of them in
    ''' its Byte argument byFileType, and CameraSaveImageEx takes the same value as a UInt32.
    ''' </summary>
    Public Const FILE_BMP = 2
    Public Const FILE_RAW = 4
    Public Const FILE_PNG = 8
    ' Trig Mode define
    Public Const CONTINUATION = 0         '连续采集模式
    ''' <summary>
    ''' Values for the iModeSel argument of CameraSetTriggerMode and for what CameraGetTriggerMode
    ''' writes back. Continuous capture is 0, so an Integer left at its default selects it.
    ''' </summary>
    Public Const SOFT_TRIGGER = 1      '软件触发模式
    Public Const EXTERNAL_TRIGGER = 2   '硬件触发模式
    ' Light Frequency 
    Public Const LIGHT_FREQUENCY_50HZ = 0
    Public Const LIGHT_FREQUENCY_60HZ = 1
    ' Parameter Team define
    Public Const PARAMETER_TEAM_DEFAULT = &HFF
    ''' <summary>
    ''' Groups A to D are the consecutive values 0 to 3, while the default group sits apart at
    ''' &amp;HFF (255). A team number therefore can't be range-checked as one block from 0 to 4.
    ''' These go to the emTeam of CameraInit and CameraInitEx, and to the iTeam of
    ''' CameraSaveParameter and CameraLoadParameter.
    ''' </summary>
    Public Const PARAMETER_TEAM_A = &H0
    Public Const PARAMETER_TEAM_B = &H1
    Public Const PARAMETER_TEAM_C = &H2
    Public Const PARAMETER_TEAM_D = &H3
    ' Parameter Mode define
    ' by model: use the model name to distinct the parameter group,
    ' the camera's parameter will lose after update the application.
    Public Const PARAM_MODE_BY_MODEL = 0
    ' by name: use the custom name to distinct the parameter group,
    ' the camera's parameter will not lose after update the application.
    Public Const PARAM_MODE_BY_NAME = 1
    ' by sn, use the sn(serial number) to distinct the parameter group,
    ' the camera's parameter will not lose after update the application.
    Public Const PARAM_MODE_BY_SN = 2
    ' in device.
    Public Const PARAM_MODE_IN_DEVICE = 3

    'Property Sheet Page Index
    Public Const PROP_SHEET_INDEX_EXPOSURE = 0
    ''' <summary>
    ''' Page indexes 0 to 9 for the index argument of CameraSetActiveSettingSubPage, in the order
    ''' the constants are listed.
    ''' </summary>
    Public Const PROP_SHEET_INDEX_ISP_COLOR = 1
    Public Const PROP_SHEET_INDEX_ISP_LUT = 2
    Public Const PROP_SHEET_INDEX_ISP_SHAPE = 3
    Public Const PROP_SHEET_INDEX_VIDEO_FORMAT = 4
    Public Const PROP_SHEET_INDEX_RESOLUTION = 5
    Public Const PROP_SHEET_INDEX_IO_CTRL = 6
    Public Const PROP_SHEET_INDEX_TRIGGER_SET = 7
    Public Const PROP_SHEET_INDEX_OVERLAY = 8
    Public Const PROP_SHEET_INDEX_DEVICE_INFO = 9
    'Property Sheet Message define
    Public Const SHEET_MSG_LOAD_PARAM_DEFAULT = 0
    Public Const SHEET_MSG_LOAD_PARAM_GROUP = 1
    Public Const SHEET_MSG_LOAD_PARAM_FROMFILE = 2
    Public Const SHEET_MSG_SAVE_PARAM_GROUP = 3
    'Reference Window Type define
    Public Const REF_WIN_AUTO_EXPOSURE = 0
    Public Const REF_WIN_WHITE_BALANCE = 1
    'Resolution Mode define
    Public Const RES_MODE_PREVIEW = 0
    Public Const RES_MODE_SNAPSHOT = 1
    'Color Temperature Mode define
    Public Const CT_MODE_AUTO = 0
    Public Const CT_MODE_PRESET = 1
    Public Const CT_MODE_USER_DEF = 2
    'Lut Channel define 
    Public Const LUT_CHANNEL_ALL = 0
    ''' <summary>
    ''' Values for the iChannel argument of CameraSetCustomLut, CameraGetCustomLut and
    ''' CameraGetCurrentLut. Channel 0 is the all-channels value, and 1 to 3 pick single channels.
    ''' </summary>
    Public Const LUT_CHANNEL_RED = 1
    Public Const LUT_CHANNEL_GREEN = 2
    Public Const LUT_CHANNEL_BLUE = 3
    ' Isp data processor define
    Public Const ISP_PROCESSSOR_PC = 0
    ''' <summary>
    ''' Values for CameraSetIspProcessor and for the iIspProcessor argument of the AE-algorithm and
    ''' Bayer-algorithm calls, which take the processor choice alongside the algorithm index.
    ''' </summary>
    Public Const ISP_PROCESSSOR_DEVICE = 1
    'STROBE SYNC width external trig mode
    Public Const STROBE_SYNC_WITH_TRIG_AUTO = 0
    ''' <summary>
    ''' Values for CameraSetStrobeMode, numbered 0 to 3. The delay, pulse-width and polarity calls
    ''' take their own Integers rather than these constants.
    ''' </summary>
    Public Const STROBE_SYNC_WITH_TRIG_MANUAL = 1
    Public Const STROBE_ALWAYS_HIGH = 2
    Public Const STROBE_ALWAYS_LOW = 3
    ' External Trig Signal define
    Public Const EXT_TRIG_LEADING_EDGE = 0
    ''' <summary>
    ''' Values for CameraSetExtTrigSignalType, 0 to 3. The shutter type for
    ''' CameraSetExtTrigShutterType uses the separate EXT_TRIG_EXP_ pair below.
    ''' </summary>
    Public Const EXT_TRIG_TRAILING_EDGE = 1
    Public Const EXT_TRIG_HIGH_LEVEL = 2
    Public Const EXT_TRIG_LOW_LEVEL = 3
    ' External Trig Shutter define
    Public Const EXT_TRIG_EXP_STANDARD = 0
    Public Const EXT_TRIG_EXP_GRR = 1

    ' media type, is a 32bit mask. the hight 8bit indicate the color style,the low 24bit indicate the pixel occupy bit count
    Public Const CAMERA_MEDIA_TYPE_MONO = &H1000000
    ''' <summary>
    ''' CAMERA_MEDIA_TYPE_COLOR below has exactly the same value as RGB. A test on the colour byte
    ''' therefore cannot tell RGB formats from the YUV and YCbCr ones; only the ID in the low 16
    ''' bits separates them.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_RGB = &H2000000
    Public Const CAMERA_MEDIA_TYPE_COLOR = &H2000000
    ''' <summary>
    ''' In VB, &amp;H80000000 and &amp;HFF000000 are Integer literals with the sign bit set, so both
    ''' constants are negative. And-masking an Integer media type with COLOR_MASK still isolates the
    ''' top byte. A comparison against a UInt32 such as tSdkMediaType.iMediaType needs care, because
    ''' CUInt of a negative Integer throws OverflowException.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_CUSTOM = &H80000000
    Public Const CAMERA_MEDIA_TYPE_COLOR_MASK = &HFF000000
    ''' <summary>
    ''' Each OCCUPY constant stores a bit count in bits 16 to 23. Shifting &amp;HC0000 right by 16
    ''' gives &amp;HC, which is 12 bits; &amp;H180000 gives &amp;H18, which is 24 bits; &amp;H300000
    ''' gives &amp;H30, which is 48 bits.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_OCCUPY1BIT = &H10000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY2BIT = &H20000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY4BIT = &H40000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY8BIT = &H80000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY10BIT = &HA0000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY12BIT = &HC0000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY16BIT = &H100000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY24BIT = &H180000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY32BIT = &H200000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY36BIT = &H240000
    Public Const CAMERA_MEDIA_TYPE_OCCUPY48BIT = &H300000
    ''' <summary>
    ''' A pixel's bit count is (mediaType And EFFECTIVE_PIXEL_SIZE_MASK) &gt;&gt;
    ''' EFFECTIVE_PIXEL_SIZE_SHIFT. For MONO8, &amp;H1080001 And &amp;HFF0000 is &amp;H80000, and
    ''' shifting right by &amp;H10 (16) leaves 8.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_MASK = &HFF0000
    Public Const CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT = &H10
    ''' <summary>
    ''' The low 16 bits hold the format ID. COUNT (&amp;H46) is one more than the largest ID used in
    ''' the definitions below, &amp;H45.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_ID_MASK = &HFFFF
    Public Const CAMERA_MEDIA_TYPE_COUNT = &H46

    ''' <summary>
    ''' Each format ORs a colour group, an occupy size and an ID, and the three fields don't
    ''' overlap, so Or works like addition. MONO8 is &amp;H1000000 Or &amp;H80000 Or &amp;H1, which
    ''' is &amp;H1080001. RGB8 is &amp;H2000000 Or &amp;H180000 Or &amp;H14, which is &amp;H2180014.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_MONO1P = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY1BIT Or (&H37))
    Public Const CAMERA_MEDIA_TYPE_MONO2P = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY2BIT Or (&H38))
    Public Const CAMERA_MEDIA_TYPE_MONO4P = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY4BIT Or (&H39))
    Public Const CAMERA_MEDIA_TYPE_MONO8 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY8BIT Or (&H1))
    Public Const CAMERA_MEDIA_TYPE_MONO8S = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY8BIT Or (&H2))
    ''' <summary>
    ''' MONO10, MONO12, MONO14 and MONO16 all use the 16-bit occupy field and differ only by ID, so
    ''' each pixel takes two bytes. The two _PACKED mono forms use the 12-bit field instead.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_MONO10 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H3))
    Public Const CAMERA_MEDIA_TYPE_MONO10_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H4))
    Public Const CAMERA_MEDIA_TYPE_MONO12 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H5))
    Public Const CAMERA_MEDIA_TYPE_MONO12_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H6))
    Public Const CAMERA_MEDIA_TYPE_MONO14 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H25))
    Public Const CAMERA_MEDIA_TYPE_MONO16 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H7))
    ''' <summary>
    ''' The Bayer formats carry the MONO group bits, so a test on the colour byte counts them as
    ''' mono. Only the ID in the low 16 bits distinguishes BAYGR8 (&amp;H8) from MONO8 (&amp;H1).
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_BAYGR8 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY8BIT Or (&H8))
    Public Const CAMERA_MEDIA_TYPE_BAYRG8 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY8BIT Or (&H9))
    Public Const CAMERA_MEDIA_TYPE_BAYGB8 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY8BIT Or (&HA))
    Public Const CAMERA_MEDIA_TYPE_BAYBG8 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY8BIT Or (&HB))
    ''' <summary>
    ''' The four MIPI formats use IDs &amp;H26 to &amp;H29, and the 10-bit PACKED Bayer formats
    ''' further down use the same IDs. The two sets differ only in the occupy field (10 bits against
    ''' 12), so a lookup must compare the whole value and not just the value And
    ''' CAMERA_MEDIA_TYPE_ID_MASK.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_BAYGR10_MIPI = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY10BIT Or (&H26))
    Public Const CAMERA_MEDIA_TYPE_BAYRG10_MIPI = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY10BIT Or (&H27))
    Public Const CAMERA_MEDIA_TYPE_BAYGB10_MIPI = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY10BIT Or (&H28))
    Public Const CAMERA_MEDIA_TYPE_BAYBG10_MIPI = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY10BIT Or (&H29))
    Public Const CAMERA_MEDIA_TYPE_BAYGR10 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&HC))
    Public Const CAMERA_MEDIA_TYPE_BAYRG10 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&HD))
    Public Const CAMERA_MEDIA_TYPE_BAYGB10 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&HE))
    Public Const CAMERA_MEDIA_TYPE_BAYBG10 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&HF))
    Public Const CAMERA_MEDIA_TYPE_BAYGR12 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H10))
    Public Const CAMERA_MEDIA_TYPE_BAYRG12 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H11))
    Public Const CAMERA_MEDIA_TYPE_BAYGB12 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H12))
    Public Const CAMERA_MEDIA_TYPE_BAYBG12 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H13))
    ''' <summary>
    ''' Same IDs as the MIPI block above but with the 12-bit occupy field. For example,
    ''' BAYGR10_PACKED is &amp;H10C0026 and BAYGR10_MIPI is &amp;H10A0026.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_BAYGR10_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H26))
    Public Const CAMERA_MEDIA_TYPE_BAYRG10_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H27))
    Public Const CAMERA_MEDIA_TYPE_BAYGB10_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H28))
    Public Const CAMERA_MEDIA_TYPE_BAYBG10_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H29))
    Public Const CAMERA_MEDIA_TYPE_BAYGR12_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H2A))
    Public Const CAMERA_MEDIA_TYPE_BAYRG12_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H2B))
    Public Const CAMERA_MEDIA_TYPE_BAYGB12_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H2C))
    Public Const CAMERA_MEDIA_TYPE_BAYBG12_PACKED = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H2D))
    Public Const CAMERA_MEDIA_TYPE_BAYGR16 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H2E))
    Public Const CAMERA_MEDIA_TYPE_BAYRG16 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H2F))
    Public Const CAMERA_MEDIA_TYPE_BAYGB16 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H30))
    Public Const CAMERA_MEDIA_TYPE_BAYBG16 = (CAMERA_MEDIA_TYPE_MONO Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H31))
    ''' <summary>
    ''' In the RGB group, the occupy field gives the bits per pixel for all channels together: 24
    ''' for RGB8 and BGR8, and 32 for the four-channel RGBA8 and BGRA8.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_RGB8 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY24BIT Or (&H14))
    Public Const CAMERA_MEDIA_TYPE_BGR8 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY24BIT Or (&H15))
    Public Const CAMERA_MEDIA_TYPE_RGBA8 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY32BIT Or (&H16))
    Public Const CAMERA_MEDIA_TYPE_BGRA8 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY32BIT Or (&H17))
    Public Const CAMERA_MEDIA_TYPE_RGB10 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H18))
    Public Const CAMERA_MEDIA_TYPE_BGR10 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H19))
    Public Const CAMERA_MEDIA_TYPE_RGB12 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H1A))
    Public Const CAMERA_MEDIA_TYPE_BGR12 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H1B))
    ''' <summary>
    ''' RGB16 uses the 48-bit field, the same as RGB10 and RGB12, so those three formats have equal
    ''' pixel sizes and differ only by ID.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_RGB16 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H33))
    Public Const CAMERA_MEDIA_TYPE_RGB10V1_PACKED = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY32BIT Or (&H1C))
    Public Const CAMERA_MEDIA_TYPE_RGB10P32 = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY32BIT Or (&H1D))
    ''' <summary>
    ''' RGB12V1_PACKED is the only format here with the 36-bit occupy value (&amp;H24).
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_RGB12V1_PACKED = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY36BIT Or (&H34))
    Public Const CAMERA_MEDIA_TYPE_RGB565P = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H35))
    Public Const CAMERA_MEDIA_TYPE_BGR565P = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H36))
    ''' <summary>
    ''' The YUV and YCbCr formats are built with CAMERA_MEDIA_TYPE_COLOR, which equals the RGB group
    ''' value, so their top byte matches the RGB formats.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_YUV411_8_UYYVYY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H1E))
    Public Const CAMERA_MEDIA_TYPE_YUV422_8_UYVY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H1F))
    Public Const CAMERA_MEDIA_TYPE_YUV422_8 = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H32))
    Public Const CAMERA_MEDIA_TYPE_YUV8_UYV = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY24BIT Or (&H20))
    Public Const CAMERA_MEDIA_TYPE_YCBCR8_CBYCR = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY24BIT Or (&H3A))
    Public Const CAMERA_MEDIA_TYPE_YCBCR422_8 = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H3B))
    Public Const CAMERA_MEDIA_TYPE_YCBCR422_8_CBYCRY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H43))
    Public Const CAMERA_MEDIA_TYPE_YCBCR411_8_CBYYCRYY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H3C))
    Public Const CAMERA_MEDIA_TYPE_YCBCR601_8_CBYCR = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY24BIT Or (&H3D))
    Public Const CAMERA_MEDIA_TYPE_YCBCR601_422_8 = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H3E))
    Public Const CAMERA_MEDIA_TYPE_YCBCR601_422_8_CBYCRY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H44))
    Public Const CAMERA_MEDIA_TYPE_YCBCR601_411_8_CBYYCRYY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H3F))
    Public Const CAMERA_MEDIA_TYPE_YCBCR709_8_CBYCR = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY24BIT Or (&H40))
    Public Const CAMERA_MEDIA_TYPE_YCBCR709_422_8 = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H41))
    Public Const CAMERA_MEDIA_TYPE_YCBCR709_422_8_CBYCRY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY16BIT Or (&H45))
    Public Const CAMERA_MEDIA_TYPE_YCBCR709_411_8_CBYYCRYY = (CAMERA_MEDIA_TYPE_COLOR Or CAMERA_MEDIA_TYPE_OCCUPY12BIT Or (&H42))
    ''' <summary>
    ''' The planar variants reuse the occupy sizes of their interleaved counterparts (24 or 48 bits)
    ''' and get their own IDs, &amp;H21 to &amp;H24.
    ''' </summary>
    Public Const CAMERA_MEDIA_TYPE_RGB8_PLANAR = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY24BIT Or (&H21))
    Public Const CAMERA_MEDIA_TYPE_RGB10_PLANAR = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H22))
    Public Const CAMERA_MEDIA_TYPE_RGB12_PLANAR = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H23))
    Public Const CAMERA_MEDIA_TYPE_RGB16_PLANAR = (CAMERA_MEDIA_TYPE_RGB Or CAMERA_MEDIA_TYPE_OCCUPY48BIT Or (&H24))

#End Region

#Region "Define Struct"

    ''' <summary>
    ''' Mirrors the native capability block field by field. VB structures marshal sequentially by
    ''' default, so the order and types here must match the native layout exactly, or every later
    ''' field is read at a shifted offset. Descriptor lists come as an IntPtr followed by an
    ''' Integer. The IntPtr values point into unmanaged memory and are read with
    ''' Marshal.PtrToStructure, stepping by the element's Marshal.SizeOf, the way
    ''' CameraEnumerateDevice steps through device records.
    ''' </summary>
    Public Structure tSdkCameraCapbility
        Dim pTriggerDesc As IntPtr
        Dim iTriggerDesc As Integer
        Dim pImageSizeDesc As IntPtr
        Dim iImageSizeDesc As Integer
        Dim pClrTempDesc As IntPtr
        Dim iClrTempDesc As Integer
        Dim pMediaTypeDesc As IntPtr
        Dim iMediaTypdeDesc As Integer
        Dim pFrameSpeedDesc As IntPtr
        Dim iFrameSpeedDesc As Integer
        Dim pPackLenDesc As IntPtr
        Dim iPackLenDesc As Integer
        Dim iOutputIoCounts As Integer
        Dim iInputIoCounts As Integer
        Dim pPresetLutDesc As IntPtr
        Dim iPresetLutDesc As Integer
        Dim iUserDataMaxLen As Integer
        ''' <summary>
        ''' bParamInDevice, like every b-prefixed member of tSdkIspCapacity, is an Integer rather
        ''' than a Boolean, so it marshals as a plain 4-byte value and is tested against zero.
        ''' </summary>
        Dim bParamInDevice As Integer
        Dim pAeAlmSwDesc As IntPtr
        Dim iAeAlmSwDesc As Integer
        Dim pAeAlmHdDesc As IntPtr
        Dim iAeAlmHdDesc As Integer
        Dim pBayerDecAlmSwDesc As IntPtr
        Dim iBayerDecAlmSwDesc As Integer
        Dim pBayerDecAlmHdDesc As IntPtr
        Dim iBayerDecAlmHdDesc As Integer
        ''' <summary>
        ''' The seven trailing members are structures embedded inline, not pointers. Their sizes add
        ''' directly to this structure's size, and CameraGetCapability fills them in the same pass
        ''' as the fields above.
        ''' </summary>
        Dim sExposeDesc As tSdkExpose
        Dim sResolutionRange As tSdkResolutionRange
        Dim sRgbGainRange As tRgbGainRange
        Dim sSaturationRange As tSaturationRange
        Dim sGammaRange As tGammaRange
        Dim sContrastRange As tContrastRange
        Dim sSharpnessRange As tSharpnessRange
        Dim sIspCapacity As tSdkIspCapacity
    End Structure

    Public Structure tSdkTrigger
        Dim iIndex As Integer
        ''' <summary>
        ''' ByValArray with SizeConst 32 makes the marshaler copy exactly 32 bytes inline for this
        ''' field. In a default-constructed instance the array is Nothing until marshaling fills it.
        ''' BytesToString turns the bytes into text and stops at the first zero. The other
        ''' descriptor structures below use the same index-plus-32-byte layout.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
    End Structure

    Public Structure tSdkPresetLut
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
    End Structure

    Public Structure tSdkColorTemperatureDes
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
    End Structure

    Public Structure tSdkAeAlgorithm
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
    End Structure

    Public Structure tSdkBayerDecodeAlgorithm
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
    End Structure

    Public Structure tContrastRange
        Dim iMin As Integer
        Dim iMax As Integer
    End Structure

    Public Structure tGammaRange
        Dim iMin As Integer
        Dim iMax As Integer
    End Structure

    Public Structure tRgbGainRange
        Dim iRGainMin As Integer
        Dim iRGainMax As Integer
        Dim iGGainMin As Integer
        Dim iGGainMax As Integer
        Dim iBGainMin As Integer
        Dim iBGainMax As Integer
    End Structure

    Public Structure tSaturationRange
        Dim iMin As Integer
        Dim iMax As Integer
    End Structure

    Public Structure tSharpnessRange
        Dim iMin As Integer
        Dim iMax As Integer
    End Structure

    ''' <summary>
    ''' fAnalogGainStep is the only Single among Integers. Both types are 4 bytes, so the fields
    ''' still sit at consecutive 4-byte offsets with no padding.
    ''' </summary>
    Public Structure tSdkExpose
        Dim uiTargetMin As Integer
        Dim uiTargetMax As Integer
        Dim uiAnalogGainMin As Integer
        Dim uiAnalogGainMax As Integer
        Dim fAnalogGainStep As Single
        Dim uiExposeTimeMin As Integer
        Dim uiExposeTimeMax As Integer
    End Structure

    Public Structure tSdkFrameSpeed
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
    End Structure

    Public Structure tSdkPackLength
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
    End Structure

    ''' <summary>
    ''' Unlike the other descriptor structures, this one ends with a UInt32 after the 32-byte text,
    ''' while the CAMERA_MEDIA_TYPE constants are Integer expressions. Values with the top bit set
    ''' read as negative on the Integer side.
    ''' </summary>
    Public Structure tSdkMediaType
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
        Dim iMediaType As UInt32
    End Structure

    ''' <summary>
    ''' Passed ByRef to CameraGetImageResolution, CameraSetImageResolution, the snap-resolution
    ''' calls and CameraCustomizeResolution, so one instance can be read, changed and written back.
    ''' Because it contains a ByValArray it is not blittable, and the marshaler copies it in and out
    ''' rather than pinning it.
    ''' </summary>
    Public Structure tSdkImageResolution
        Dim iIndex As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDescription() As Byte
        Dim uBinSumMode As UInt32
        Dim uBinAverageMode As UInt32
        Dim uSkipMode As UInt32
        Dim uResampleMask As UInt32
        Dim iHOffsetFOV As Integer
        Dim iVOffsetFOV As Integer
        Dim iWidthFOV As Integer
        Dim iHeightFOV As Integer
        Dim iWidth As Integer
        Dim iHeight As Integer
        Dim iWidthZoomHd As Integer
        Dim iHeightZoomHd As Integer
        Dim iWidthZoomSw As Integer
        Dim iHeightZoomSw As Integer
    End Structure

    ''' <summary>
    ''' The mask members are declared as Integer, so a mask with bit 31 set reads as a negative
    ''' number.
    ''' </summary>
    Public Structure tSdkResolutionRange
        Dim iHeightMax As Integer
        Dim iHeightMin As Integer
        Dim iWidthMax As Integer
        Dim iWidthMin As Integer
        Dim uSkipModeMask As Integer
        Dim uBinSumModeMask As Integer
        Dim uBinAverageModeMask As Integer
        Dim uResampleMask As Integer
    End Structure

    Public Structure tSdkIspCapacity
        Dim bMonoSensor As Integer
        Dim bWbOnce As Integer
        Dim bAutoWb As Integer
        Dim bAutoExposure As Integer
        Dim bManualExposure As Integer
        Dim bAntiFlick As Integer
        Dim bDeviceIsp As Integer
        Dim bForceUseDeviceIsp As Integer
        Dim bZoomHD As Integer
    End Structure

    'IO port define
    Public Enum emCameraGPIOMode
        IOMODE_TRIG_INPUT = 0      '触发信号输入（TRIG）
        IOMODE_STROBE_OUTPUT = 1  '闪光灯信号输出（STROBE)
        IOMODE_GP_INPUT = 2       '通用输入（GPIN）
        IOMODE_GP_OUTPUT = 3      '通用输出 (GPOUT)
        IOMODE_PWM_OUTPUT = 4      'PWM输出
    End Enum

    ''' <summary>
    ''' The header is embedded inline ahead of the buffer pointer, so pBuffer starts right after the
    ''' 64 bytes of tSdkFrameHead.
    ''' </summary>
    Public Structure tSdkFrame
        Dim head As tSdkFrameHead
        Dim pBuffer As IntPtr
    End Structure

    ''' <summary>
    ''' Sixteen 4-byte fields (Integer or Single), 64 bytes in total with no padding. The structure
    ''' is blittable, so passing it ByRef gives native code a pointer to the caller's own value.
    ''' GenerateFrameInfo fills these fields in declaration order from a text record.
    ''' </summary>
    Public Structure tSdkFrameHead
        Dim uiMediaType As Integer
        Dim uBytes As Integer           'total bytes
        Dim iWidth As Integer           'image width
        Dim iHeight As Integer          'image height
        Dim iWidthZoomSw As Integer     'zoomed image width(by software)
        Dim iHeightZoomSw As Integer    'zoomed image height(by software)
        Dim bIsTrigger As Integer       'if image is captured by trig
        Dim uiTimeStamp As Integer
        Dim uiExpTime As Integer
        Dim fAnalogGain As Single
        Dim iGamma As Integer
        Dim iContrast As Integer
        Dim iSaturation As Integer
        Dim fRgain As Single
        Dim fGgain As Single
        Dim fBgain As Single
    End Structure

    Public Structure tSdkFrameStatistic
        Dim iTotal As Integer  'SDK internal capture count(just since last call CameraGetFrameStatistic function)
        Dim iCapture As Integer 'how many frames captured by SDK internal(just since last call CameraGetFrameStatistic function)
        Dim iLost As Integer  'how many frame list by SDK inetrnal for the host can't handle the capture frames. (just since last call CameraGetFrameStatistic function)
    End Structure

    ''' <summary>
    ''' Filled by CameraGrabber_GetStat. All members are 4 bytes wide (six Integers and two
    ''' Singles), giving 32 bytes with no padding.
    ''' </summary>
    Public Structure tSdkGrabberStat
        Dim Width As Integer
        Dim Height As Integer
        Dim Disp As Integer
        Dim Capture As Integer
        Dim Lost As Integer
        Dim Err As Integer
        Dim DispFps As Single
        Dim CapFps As Single
    End Structure

    ''' <summary>
    ''' Eight 32-byte text fields followed by an Integer, so Marshal.SizeOf returns 8 * 32 + 4 = 260
    ''' bytes. CameraEnumerateDevice uses that size as its stride through the native array. This
    ''' file reads the text fields by decoding all 32 bytes and removing every NUL.
    ''' </summary>
    Public Structure tSdkCameraDevInfo
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acProductSeries() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acProductName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acFriendlyName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acLinkName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acDriverVersion() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acSensorType() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acPortType() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> Dim acSn() As Byte
        Dim uInstance As Integer
    End Structure

    ''' <summary>
    ''' Passed by value to CameraFlatFieldingCorrectSetParameterEx, so native code gets a copy and
    ''' any change it makes is not seen by the caller.
    ''' </summary>
    Public Structure tSdkRect
        Dim iLeft As Integer
        Dim iTop As Integer
        Dim iWidth As Integer
        Dim iHeight As Integer
    End Structure

    'macro
    Public Shared Function GenerateFrameInfo(ByVal picFrameInfo As String) As tSdkFrameHead

        ' Rebuilds a frame header from a semicolon-separated record. Field 0 is skipped, and
        ' fields 1 to 16 map in order onto the sixteen members; fields beyond 16 are ignored.
        ' Example: "h;1;307200;640;480;640;480;0;..." sets uiMediaType to 1, uBytes to 307200,
        ' iWidth to 640 and iHeight to 480.
        Dim frameinfo As tSdkFrameHead
        Dim strTran() As String
        strTran = Split(picFrameInfo, ";")

        ' Split returns a single empty element for an empty or Nothing input, so that input, or
        ' any record with fewer than 17 fields, throws IndexOutOfRangeException at the first
        ' missing index. A non-numeric field makes CInt or CSng throw InvalidCastException.
        frameinfo.uiMediaType = CInt(strTran(1))
        frameinfo.uBytes = CInt(strTran(2))
        frameinfo.iWidth = CInt(strTran(3))
        frameinfo.iHeight = CInt(strTran(4))
        frameinfo.iWidthZoomSw = CInt(strTran(5))
        frameinfo.iHeightZoomSw = CInt(strTran(6))
        frameinfo.bIsTrigger = CInt(strTran(7))
        frameinfo.uiTimeStamp = CInt(strTran(8))
        frameinfo.uiExpTime = CInt(strTran(9))
        ' CSng and CInt convert using the current culture. A gain written as 1.5 therefore parses
        ' differently where the comma is the decimal separator, and CInt rounds a fractional
        ' integer field instead of rejecting it.
        frameinfo.fAnalogGain = CSng(strTran(10))
        frameinfo.iGamma = CInt(strTran(11))
        frameinfo.iContrast = CInt(strTran(12))
        frameinfo.iSaturation = CInt(strTran(13))
        frameinfo.fRgain = CSng(strTran(14))
        frameinfo.fGgain = CSng(strTran(15))
        frameinfo.fBgain = CSng(strTran(16))
        GenerateFrameInfo = frameinfo
    End Function

    'translation function
    Function StringToBytes(ByVal Str As String) As Byte()
        ' Encodes with Encoding.Default, whose code page depends on the runtime and system, then
        ' appends one zero byte to make a null-terminated buffer for the ByRef Byte text
        ' parameters. For "ab" the result is {97, 98, 0}. For an empty string GetBytes returns an
        ' empty array, UBound is -1, and ReDim Preserve to index 0 leaves just {0}.
        Dim Bytes() As Byte
        Bytes = System.Text.Encoding.Default.GetBytes(Str)
        ReDim Preserve Bytes(UBound(Bytes) + 1)
        Bytes(UBound(Bytes)) = 0
        StringToBytes = Bytes
    End Function

    'translation function
    Function BytesToString(ByRef Data() As Byte) As String
        ' Decodes the whole array with Encoding.Default and cuts the text at the first NUL
        ' character, dropping the padding and anything after it. For example, {65, 66, 0, 67}
        ' gives "AB". Without any zero byte the full decoded text is returned, and a zero-length
        ' array gives an empty string.
        Dim Str As String
        Dim ByteChar As Char = ChrW(0)
        Str = System.Text.Encoding.Default.GetString(Data)
        Dim pos As Integer = Str.IndexOf(ByteChar)
        If pos >= 0 Then

            Str = Str.Substring(0, pos)

        End If
        BytesToString = Str
    End Function

#End Region

#Region "Callback"

    ''' <summary>
    ''' Signature for CameraSetCallbackFunction. When a delegate instance is passed to native code,
    ''' the marshaler makes a function pointer from it but does not keep the delegate alive. The
    ''' caller must hold a reference, for example in a field, for as long as the SDK may call it, or
    ''' the garbage collector can reclaim it.
    ''' </summary>
    Public Delegate Sub CAMERA_SNAP_PROC(ByVal hCamera As Integer, ByVal pRawBuffer As IntPtr, ByRef sFrameInfo As tSdkFrameHead, ByVal Context As IntPtr)

    ''' <summary>
    ''' This one type serves both CameraGrabber_SetRawCallback and CameraGrabber_SetRGBCallback. The
    ''' keep-alive rule above applies to every delegate in this region, including the save-complete
    ''' and listener callbacks.
    ''' </summary>
    Public Delegate Sub CB_CameraGrabberFrameCallback(Grabber As IntPtr, pFrameBuffer As IntPtr, ByRef pFrameHead As tSdkFrameHead, Context As IntPtr)
    Public Delegate Sub CB_CameraGrabberSaveImageComplete(Grabber As IntPtr, Image As IntPtr, Status As Integer, Context As IntPtr)

    ''' <summary>
    ''' The only callback here that returns a value to the SDK. The header arrives ByRef, the same
    ''' as in the two frame callbacks above.
    ''' </summary>
    Public Delegate Function CB_CameraGrabberFrameListener(Grabber As IntPtr, Phase As Integer, pFrameBuffer As IntPtr, ByRef pFrameHead As tSdkFrameHead, Context As IntPtr) As Integer
#End Region

#Region "初始化变量"

    ''' <summary>
    ''' Shared result of the last enumeration, with one element per camera in SDK order and each
    ''' element's id equal to its index. EnumDevices and the worker set it to Nothing, and it is
    ''' then grown one element at a time on the worker thread. A reader that calls ICamInfoList
    ''' during enumeration can therefore get Nothing or a partly built array.
    ''' </summary>
    Private Shared m_ICamInfoList() As ClsICamCtrl.ICamInfoStructure
    'Enum Device
    Private Shared WithEvents m_BWEnumDevices As BackgroundWorker

#End Region

#Region "接口区"

    'initialization
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSdkInit")> _
    Public Shared Function CameraSdkInit(ByVal iLanguageSel As Integer) As Integer

    End Function


    ''' <summary>
    ''' Private because it takes a raw buffer pointer. CameraEnumerateDevice below allocates that
    ''' buffer, passes its capacity in piNums, and afterwards reads back as many records as piNums
    ''' then holds.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraEnumerateDevice")> _
    Private Shared Function _CameraEnumerateDevice(ByVal pDSCameraList As IntPtr, ByRef piNums As Integer) As Integer

    End Function

    ''' <summary>
    ''' pCameraInfo passes one device record, such as an element of the list from
    ''' CameraEnumerateDevice. It is not blittable because of its byte arrays, so it is copied in
    ''' and back out. The handle is written to pCameraHandle, and that Integer is the hCamera of the
    ''' calls below.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraInit")> _
    Public Shared Function CameraInit(ByRef pCameraInfo As tSdkCameraDevInfo, ByVal iParamLoadMode As Integer, ByVal emTeam As Integer, ByRef pCameraHandle As Integer) As Integer

    End Function

    ''' <summary>
    ''' A VB Boolean passed ByRef marshals by default as a 4-byte Win32 BOOL, so any nonzero value
    ''' the native side writes reads as True.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraIsOpened")> _
    Public Shared Function CameraIsOpened(ByRef pCameraInfo As tSdkCameraDevInfo, ByRef pOpened As Boolean) As Integer
    End Function

    ''' <summary>
    ''' pCallBack becomes a function pointer made from the delegate, so the keep-alive rule in the
    ''' Callback region applies. OldCallBack is a plain IntPtr, and passing IntPtr.Zero gives native
    ''' code a null pointer.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetCallbackFunction")> _
    Public Shared Function CameraSetCallbackFunction(ByVal hCamera As Integer, ByVal pCallBack As CAMERA_SNAP_PROC, ByVal pContext As IntPtr, ByVal OldCallBack As IntPtr) As Integer

    End Function
    ''' <summary>
    ''' Takes the same Integer handle that CameraInit, CameraInitEx or CameraInitEx2 wrote to
    ''' pCameraHandle.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraUnInit")> _
    Public Shared Function CameraUnInit(ByVal hCamera As Integer) As Integer
    End Function

    ''' <summary>
    ''' sDescribe is a ByRef IntPtr, so native code writes a pointer value into the variable. No
    ''' data is copied into managed memory by this call.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetInformation")> _
    Public Shared Function CameraGetInformation(ByVal hCamera As Integer, ByRef sDescribe As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The six Byte() arguments are blittable arrays passed ByVal. The marshaler pins each one and
    ''' passes the address of element 0, so bytes the native code writes show up in the managed
    ''' arrays. CameraGigeGetIp supplies 16-byte arrays.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGigeGetIp")> _
    Private Shared Function _CameraGigeGetIp(ByRef pCameraInfo As tSdkCameraDevInfo, ByVal CamIp() As Byte, ByVal CamMask() As Byte, ByVal CamGateWay() As Byte, ByVal EtIp() As Byte, ByVal EtMask() As Byte, ByVal EtGateWay() As Byte) As Integer
    End Function
    ''' <summary>
    ''' bPersistent marshals as a 4-byte BOOL. CameraGigeSetIp below supplies the three strings as
    ''' zero-padded 16-byte arrays.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGigeSetIp")> _
    Private Shared Function _CameraGigeSetIp(ByRef pCameraInfo As tSdkCameraDevInfo, ByVal Ip() As Byte, ByVal SubMask() As Byte, ByVal GateWay() As Byte, ByVal bPersistent As Boolean) As Integer
    End Function
    ''' <summary>
    ''' Same pinned-array pattern as _CameraGigeGetIp. CameraGigeGetMac sizes both output arrays at
    ''' 18 bytes.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGigeGetMac")> _
    Private Shared Function _CameraGigeGetMac(ByRef pCameraInfo As tSdkCameraDevInfo, ByVal CamMac() As Byte, ByVal EtMac() As Byte) As Integer
    End Function

    ''' <summary>
    ''' Both buffers are passed ByVal as addresses. Native code therefore cannot hand back a new
    ''' output buffer through pbyOut, and the caller must supply memory it owns and later frees.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImageProcess")> _
    Public Shared Function CameraImageProcess(ByVal hCamera As Integer, ByVal pbyIn As IntPtr, ByVal pbyOut As IntPtr, ByRef pFrInfo As tSdkFrameHead) As Integer

    End Function

    ''' <summary>
    ''' hWndDisplay is a native window handle, such as the Handle property of a WinForms control.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraDisplayInit")> _
    Public Shared Function CameraDisplayInit(ByVal hCamera As Integer, ByVal hWndDisplay As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' tSdkFrameHead is blittable, so the ByRef header reaches native code as a pinned pointer to
    ''' the caller's value rather than a copy.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraDisplayRGB24")> _
    Public Shared Function CameraDisplayRGB24(ByVal hCamera As Integer, ByVal pbyRGB24 As IntPtr, ByRef pFrInfo As tSdkFrameHead) As Integer

    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetDisplaySize")> _
    Public Shared Function CameraSetDisplaySize(ByVal hCamera As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer) As Integer

    End Function

    ''' <summary>
    ''' Unlike CameraImageProcess, pbyBuffer is ByRef here, so native code writes a buffer address
    ''' back into the caller's IntPtr. pFrameInfo receives the header that describes that buffer.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetImageBuffer", CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Function CameraGetImageBuffer(ByVal hCamera As Integer, ByRef pFrameInfo As tSdkFrameHead, ByRef pbyBuffer As IntPtr, ByVal wTimes As Integer) As Integer

    End Function

    ''' <summary>
    ''' The frame id is written as a UInt32, so it keeps counting past Integer.MaxValue without
    ''' turning negative.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetFrameID")> _
    Public Shared Function CameraGetFrameID(ByVal hCamera As Integer, ByRef id As UInt32) As Integer

    End Function

    ''' <summary>
    ''' Same argument shape as CameraGetImageBuffer: the header and the buffer address both come
    ''' back by reference, with a wait time in the last argument.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSnapToBuffer")> _
    Public Shared Function CameraSnapToBuffer(ByVal hCamera As Integer, ByRef pFrameInfo As tSdkFrameHead, ByRef pbyBuffer As IntPtr, ByVal uWaitTimeMs As Integer) As Integer

    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraReleaseImageBuffer")> _
    Public Shared Function CameraReleaseImageBuffer(ByVal hCamera As Integer, ByVal pbyBuffer As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' CameraPlay, CameraPause and CameraStop take only the handle. Their status codes come from
    ''' the CAMERA_STATUS set above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraPlay")> _
    Public Shared Function CameraPlay(ByVal hCamera As Integer) As Integer

    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraPause")> _
    Public Shared Function CameraPause(ByVal hCamera As Integer) As Integer

    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraStop")> _
    Public Shared Function CameraStop(ByVal hCamera As Integer) As Integer

    End Function

    ' 录像功能
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraInitRecord")> _
    Public Shared Function CameraInitRecord(ByVal hCamera As Integer, ByVal iFormat As Integer, ByRef pcSavePath As Byte, ByVal b2GLimit As Integer, ByVal dwQuality As Integer, ByVal iFrameRate As Integer) As Integer

    End Function

    ''' <summary>
    ''' Recording is set up by CameraInitRecord above. Its save path is a ByRef Byte, given like the
    ''' other text arguments as element 0 of a null-terminated array such as StringToBytes returns.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraStopRecord")> _
    Public Shared Function CameraStopRecord(ByVal hCamera As Integer) As Integer

    End Function

    ''' <summary>
    ''' Pushes a frame to the recording set up by CameraInitRecord. The buffer is passed by address
    ''' with its header by reference, the same pairing as CameraDisplayRGB24.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraPushFrame")> _
    Public Shared Function CameraPushFrame(ByVal hCamera As Integer, ByVal pbyImageBuffer As IntPtr, ByRef pFrInfo As tSdkFrameHead) As Integer

    End Function

    ' SAVE IMAGE
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSaveImage")> _
    Public Shared Function CameraSaveImage(ByVal hCamera As Integer, ByRef lpszFileName As Byte, ByVal pbyImageBuffer As IntPtr, _
                                           ByRef pFrInfo As tSdkFrameHead, ByVal byFileType As Byte, ByVal byQuality As Byte) As Integer
    End Function

    ''' <summary>
    ''' Unlike CameraSaveImage, which reads format and size from a tSdkFrameHead, this variant takes
    ''' the media type, width and height as separate arguments. The file type is a UInt32 here
    ''' instead of a Byte.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSaveImageEx")> _
    Public Shared Function CameraSaveImageEx(ByVal hCamera As Integer, ByRef lpszFileName As Byte, ByVal pbyImageBuffer As IntPtr, _
                                              ByVal uImageFormat As UInt32, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal byFileType As UInt32, ByVal byQuality As Byte) As Integer
    End Function

    'Resolution 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetImageResolution")> _
    Public Shared Function CameraGetImageResolution(ByVal hCamera As Integer, ByRef psCurVideoSize As tSdkImageResolution) As Integer
    End Function

    ''' <summary>
    ''' The structure is marshaled in and back out, so fields the native side changes are visible in
    ''' the caller's variable afterwards.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetImageResolution")> _
    Public Shared Function CameraSetImageResolution(ByVal hCamera As Integer, ByRef pImageResolution As tSdkImageResolution) As Integer
    End Function

    'Mediatype
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetMediaType")> _
    Public Shared Function CameraGetMediaType(ByVal hCamera As Integer, ByRef piMediaType As Integer) As Integer
    End Function

    ''' <summary>
    ''' iMediaType is an Integer here, while tSdkMediaType.iMediaType is a UInt32. Formats built
    ''' with CAMERA_MEDIA_TYPE_CUSTOM are negative as an Integer.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetMediaType")> _
    Public Shared Function CameraSetMediaType(ByVal hCamera As Integer, ByVal iMediaType As Integer) As Integer
    End Function

    ' EXPOSURE
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeState")> _
    Public Shared Function CameraSetAeState(ByVal hCamera As Integer, ByVal bAeState As Integer) As Integer
    End Function

    ''' <summary>
    ''' The state is an Integer flag rather than a Boolean, the same as bAeState in
    ''' CameraSetAeState.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAeState")> _
    Public Shared Function CameraGetAeState(ByVal hCamera As Integer, ByRef pAeState As Integer) As Integer
    End Function

    ''' <summary>
    ''' Both bounds are 8-byte Doubles, unlike the Integer bounds of the analog-gain range calls
    ''' that follow.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeExposureRange")> _
    Public Shared Function CameraSetAeExposureRange(ByVal hCamera As Integer, ByVal fMinExposureTime As Double, ByVal fMaxExposureTime As Double) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAeExposureRange")> _
    Public Shared Function CameraGetAeExposureRange(ByVal hCamera As Integer, ByRef fMinExposureTime As Double, ByRef fMaxExposureTime As Double) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeAnalogGainRange")> _
    Public Shared Function CameraSetAeAnalogGainRange(ByVal hCamera As Integer, ByVal iMinAnalogGain As Integer, ByVal iMaxAnalogGain As Integer) As Integer
    End Function

    ''' <summary>
    ''' Both bounds are written through ByRef Integers, in the same order that
    ''' CameraSetAeAnalogGainRange takes them.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAeAnalogGainRange")> _
    Public Shared Function CameraGetAeAnalogGainRange(ByVal hCamera As Integer, ByRef iMinAnalogGain As Integer, ByRef iMaxAnalogGain As Integer) As Integer
    End Function

    ' Sharpness
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetSharpness")> _
    Public Shared Function CameraSetSharpness(ByVal hCamera As Integer, ByVal iSharpness As Integer) As Integer
    End Function

    ''' <summary>
    ''' The value is written through a ByRef Integer. The sharpness limits appear in the capability
    ''' block as tSharpnessRange.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetSharpness")> _
    Public Shared Function CameraGetSharpness(ByVal hCamera As Integer, ByRef piSharpness As Integer) As Integer
    End Function

    ' Lut table
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetLutMode")> _
    Public Shared Function CameraSetLutMode(ByVal hCamera As Integer, ByVal emLutMode As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes back one of the LUTMODE_ values.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetLutMode")> _
    Public Shared Function CameraGetLutMode(ByVal hCamera As Integer, ByRef pemLutMode As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSelectLutPreset")> _
    Public Shared Function CameraSelectLutPreset(ByVal hCamera As Integer, ByVal iSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the index last chosen with CameraSelectLutPreset.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetLutPresetSel")> _
    Public Shared Function CameraGetLutPresetSel(ByVal hCamera As Integer, ByRef piSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' pLut is a ByVal IntPtr, so the caller passes the address of unmanaged memory that it owns
    ''' and must keep valid for the call.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetCustomLut")> _
    Public Shared Function CameraSetCustomLut(ByVal hCamera As Integer, ByVal iChannel As Integer, ByVal pLut As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' pLut is ByRef here, unlike in CameraSetCustomLut, so native code receives the address of the
    ''' caller's IntPtr variable, not the address that variable holds.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetCustomLut")> _
    Public Shared Function CameraGetCustomLut(ByVal hCamera As Integer, ByVal iChannel As Integer, ByRef pLut As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Same ByRef IntPtr shape as CameraGetCustomLut, for the table currently in use.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetCurrentLut")> _
    Public Shared Function CameraGetCurrentLut(ByVal hCamera As Integer, ByVal iChannel As Integer, ByRef pLut As IntPtr) As Integer
    End Function

    'White balance 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetWbMode")> _
    Public Shared Function CameraSetWbMode(ByVal hCamera As Integer, ByVal bAuto As Integer) As Integer
    End Function

    ''' <summary>
    ''' bAuto is an Integer flag, matching the setter above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetWbMode")> _
    Public Shared Function CameraGetWbMode(ByVal hCamera As Integer, ByRef pbAuto As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetPresetClrTemp")> _
    Public Shared Function CameraSetPresetClrTemp(ByVal hCamera As Integer, ByVal iSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the value last set with CameraSetPresetClrTemp.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetPresetClrTemp")> _
    Public Shared Function CameraGetPresetClrTemp(ByVal hCamera As Integer, ByRef piSel As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetOnceWB")> _
    Public Shared Function CameraSetOnceWB(ByVal hCamera As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes only the handle, like CameraSetOnceWB above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetOnceBB")> _
    Public Shared Function CameraSetOnceBB(ByVal hCamera As Integer) As Integer
    End Function

    ' Exposure and Gain and AGC
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeTarget")> _
    Public Shared Function CameraSetAeTarget(ByVal hCamera As Integer, ByVal iAeTarget As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the value last set with CameraSetAeTarget.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAeTarget")> _
    Public Shared Function CameraGetAeTarget(ByVal hCamera As Integer, ByRef piAeTarget As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeThreshold")> _
    Public Shared Function CameraSetAeThreshold(ByVal hCamera As Integer, ByVal iThreshold As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the value last set with CameraSetAeThreshold.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAeThreshold")> _
    Public Shared Function CameraGetAeThreshold(ByVal hCamera As Integer, ByRef iThreshold As Integer) As Integer
    End Function

    ''' <summary>
    ''' The exposure time is an 8-byte Double, as in CameraGetExposureTime and the AE exposure-range
    ''' calls.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetExposureTime")> _
    Public Shared Function CameraSetExposureTime(ByVal hCamera As Integer, ByVal fExposureTime As Double) As Integer
    End Function
    ' 获得图像一行的曝光时间, 和帧率有关.
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetExposureLineTime")> _
    Public Shared Function CameraGetExposureLineTime(ByVal hCamera As Integer, ByRef pfLineTime As Double) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetExposureTime")> _
    Public Shared Function CameraGetExposureTime(ByVal hCamera As Integer, ByRef pfExposureTime As Double) As Integer
    End Function

    ''' <summary>
    ''' The analog gain is an Integer here, while tSdkFrameHead records it as the Single
    ''' fAnalogGain.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAnalogGain")> _
    Public Shared Function CameraSetAnalogGain(ByVal hCamera As Integer, ByVal iAnalogGain As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAnalogGain")> _
    Public Shared Function CameraGetAnalogGain(ByVal hCamera As Integer, ByRef piAnalogGain As Integer) As Integer
    End Function

    ''' <summary>
    ''' Three separate Integers for red, green and blue gain. CameraGetGain writes them back through
    ''' ByRef Integers in the same order.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetGain")> _
    Public Shared Function CameraSetGain(ByVal hCamera As Integer, ByVal iRGain As Integer, ByVal iGGain As Integer, ByVal iBGain As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetGain")> _
    Public Shared Function CameraGetGain(ByVal hCamera As Integer, ByRef piRGain As Integer, ByRef piGGain As Integer, ByRef piBGain As Integer) As Integer
    End Function

    ' Gamma Contrast Saturation etc.
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetGamma")> _
    Public Shared Function CameraSetGamma(ByVal hCamera As Integer, ByVal iGamma As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the value last set with CameraSetGamma.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetGamma")> _
    Public Shared Function CameraGetGamma(ByVal hCamera As Integer, ByRef piGamma As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetContrast")> _
    Public Shared Function CameraSetContrast(ByVal hCamera As Integer, ByVal iContrast As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the value last set with CameraSetContrast.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetContrast")> _
    Public Shared Function CameraGetContrast(ByVal hCamera As Integer, ByRef piContrast As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetSaturation")> _
    Public Shared Function CameraSetSaturation(ByVal hCamera As Integer, ByVal iSaturation As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the value last set with CameraSetSaturation.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetSaturation")> _
    Public Shared Function CameraGetSaturation(ByVal hCamera As Integer, ByRef piSaturation As Integer) As Integer
    End Function

    ''' <summary>
    ''' bEnable is an Integer flag; the monochrome and inverse setters and getters below use the
    ''' same Integer form.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetMonochrome")> _
    Public Shared Function CameraSetMonochrome(ByVal hCamera As Integer, ByVal bEnable As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetMonochrome")> _
    Public Shared Function CameraGetMonochrome(ByVal hCamera As Integer, ByRef pbEnable As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetInverse")> _
    Public Shared Function CameraSetInverse(ByVal hCamera As Integer, ByVal bEnable As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetInverse")> _
    Public Shared Function CameraGetInverse(ByVal hCamera As Integer, ByRef pbEnable As Integer) As Integer
    End Function

    '  ANTIFLICK
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAntiFlick")> _
    Public Shared Function CameraSetAntiFlick(ByVal hCamera As Integer, ByVal bEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the flag last set with CameraSetAntiFlick.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAntiFlick")> _
    Public Shared Function CameraGetAntiFlick(ByVal hCamera As Integer, ByRef pbEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes one of the LIGHT_FREQUENCY_ values (0 or 1), not a frequency in hertz.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetLightFrequency")> _
    Public Shared Function CameraGetLightFrequency(ByVal hCamera As Integer, ByRef piFrequencySel As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetLightFrequency")> _
    Public Shared Function CameraSetLightFrequency(ByVal hCamera As Integer, ByVal iFrequencySel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes FRAME_SPEED_LOW to FRAME_SPEED_SUPER, which are 0 to 3.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetFrameSpeed")> _
    Public Shared Function CameraSetFrameSpeed(ByVal hCamera As Integer, ByVal iFrameSpeed As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetFrameSpeed")> _
    Public Shared Function CameraGetFrameSpeed(ByVal hCamera As Integer, ByRef piFrameSpeed As Integer) As Integer
    End Function

    ''' <summary>
    ''' The rate is a plain Integer, both in this setter and in the ByRef getter that follows.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetFrameRate")> _
    Public Shared Function CameraSetFrameRate(ByVal hCamera As Integer, ByVal rateHZ As Integer) As Integer
    End Function
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetFrameRate")> _
    Public Shared Function CameraGetFrameRate(ByVal hCamera As Integer, ByRef rateHZ As Integer) As Integer
    End Function

    ' Camera Parmer Save And Load
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetParameterMode")> _
    Public Shared Function CameraSetParameterMode(ByVal hCamera As Integer, ByVal iTarget As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes one of the PARAM_MODE_ values, 0 to 3.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetParameterMode")> _
    Public Shared Function CameraGetParameterMode(ByVal hCamera As Integer, ByRef piMode As Integer) As Integer
    End Function

    ''' <summary>
    ''' uMask is a plain Integer passed by value.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetParameterMask")> _
    Public Shared Function CameraSetParameterMask(ByVal hCamera As Integer, ByVal uMask As Integer) As Integer
    End Function

    ''' <summary>
    ''' iTeam takes a PARAMETER_TEAM_ value; CameraLoadParameter below reads from the same team
    ''' numbers.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSaveParameter")> _
    Public Shared Function CameraSaveParameter(ByVal hCamera As Integer, ByVal iTeam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Private because the file name must be a null-terminated byte buffer. The public
    ''' CameraSaveParameterToFile wrapper builds it from a String.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSaveParameterToFile")> _
    Private Shared Function _CameraSaveParameterToFile(ByVal hCamera As Integer, ByRef sFileName As Byte) As Integer
    End Function

    ''' <summary>
    ''' Private for the same reason as the save import. CameraReadParameterFromFile wraps it.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraReadParameterFromFile")> _
    Private Shared Function _CameraReadParameterFromFile(ByVal hCamera As Integer, ByRef sFileName As Byte) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraLoadParameter")> _
    Public Shared Function CameraLoadParameter(ByVal hCamera As Integer, ByVal iTeam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back a team number in the same PARAMETER_TEAM_ numbering.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetCurrentParameterGroup")> _
    Public Shared Function CameraGetCurrentParameterGroup(ByVal hCamera As Integer, ByRef piTeam As Integer) As Integer
    End Function

    ' RCA Pack Bytes 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetTransPackLen")> _
    Public Shared Function CameraSetTransPackLen(ByVal hCamera As Integer, ByVal iPackSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the index last set with CameraSetTransPackLen.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetTransPackLen")> _
    Public Shared Function CameraGetTransPackLen(ByVal hCamera As Integer, ByRef piPackSel As Integer) As Integer
    End Function

    ' OVERLAY AE Window Rang Define
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraIsAeWinVisible")> _
    Public Shared Function CameraIsAeWinVisible(ByVal hCamera As Integer, ByRef pbIsVisible As Integer) As Integer
    End Function

    ''' <summary>
    ''' bIsVisible is an Integer flag, the same as in the query above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeWinVisible")> _
    Public Shared Function CameraSetAeWinVisible(ByVal hCamera As Integer, ByVal bIsVisible As Integer) As Integer
    End Function

    ''' <summary>
    ''' Four ByRef Integers receive the window's offsets and size. CameraSetAeWindow takes the same
    ''' four values by value, in the same order.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAeWindow")> _
    Public Shared Function CameraGetAeWindow(ByVal hCamera As Integer, ByRef piHOff As Integer, ByRef piVOff As Integer, ByRef piWidth As Integer, ByRef piHeight As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes the offsets and size by value, in the order CameraGetAeWindow writes them.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeWindow")> _
    Public Shared Function CameraSetAeWindow(ByVal hCamera As Integer, ByVal iHOff As Integer, ByVal iVOff As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer) As Integer
    End Function

    ' MIRROR
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetMirror")> _
    Public Shared Function CameraSetMirror(ByVal hCamera As Integer, ByVal iDir As Integer, ByVal bEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' iDir is an input (MIRROR_DIRECTION_HORIZONTAL or MIRROR_DIRECTION_VERTICAL), so each
    ''' direction is queried separately and only pbEnable is written.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetMirror")> _
    Public Shared Function CameraGetMirror(ByVal hCamera As Integer, ByVal iDir As Integer, ByRef pbEnable As Integer) As Integer
    End Function

    ' White balance windows 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetWbWindow")> _
    Public Shared Function CameraGetWbWindow(ByVal hCamera As Integer, ByRef piHOff As Integer, ByRef piVOff As Integer, ByRef piWidth As Integer, ByRef piHeight As Integer) As Integer
    End Function

    ''' <summary>
    ''' The white-balance window uses the same offset and size order as the AE window calls.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetWbWindow")> _
    Public Shared Function CameraSetWbWindow(ByVal hCamera As Integer, ByVal iHOff As Integer, ByVal iVOff As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraIsWbWinVisible")> _
    Public Shared Function CameraIsWbWinVisible(ByVal hCamera As Integer, ByRef pbShow As Integer) As Integer
    End Function

    ''' <summary>
    ''' The flag is an Integer, the same as in CameraIsWbWinVisible above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetWbWinVisible")> _
    Public Shared Function CameraSetWbWinVisible(ByVal hCamera As Integer, ByVal bShow As Integer) As Integer
    End Function

    ''' <summary>
    ''' pRgbBuffer is passed by address and pFrInfo by reference, the same pairing as
    ''' CameraDisplayRGB24.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImageOverlay")> _
    Public Shared Function CameraImageOverlay(ByVal hCamera As Integer, ByVal pRgbBuffer As IntPtr, ByRef pFrInfo As tSdkFrameHead) As Integer
    End Function

    ''' <summary>
    ''' The colour is an Integer value and the visibility an Integer flag. CameraGetCrossLine writes
    ''' the same values back for one line index.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetCrossLine")> _
    Public Shared Function CameraSetCrossLine(ByVal hCamera As Integer, ByVal iLine As Integer, ByVal x As Integer, ByVal y As Integer, ByVal uColor As Integer, ByVal bVisible As Integer) As Integer

    End Function

    ''' <summary>
    ''' The line index is the only input; the position, colour and visibility are written through
    ''' the four ByRef Integers.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetCrossLine")> _
    Public Shared Function CameraGetCrossLine(ByVal hCamera As Integer, ByVal iLine As Integer, ByRef px As Integer, ByRef py As Integer, ByRef pcolor As Integer, ByRef pbVisible As Integer) As Integer
    End Function

    ' Camera Capbility
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetCapability")> _
    Public Shared Function CameraGetCapability(ByVal hCamera As Integer, ByRef pCameraInfo As tSdkCameraCapbility) As Integer

    End Function

    ''' <summary>
    ''' pbySN is a ByRef Byte, so the caller passes element 0 of a byte array.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraWriteSN")> _
    Public Shared Function CameraWriteSN(ByVal hCamera As Integer, ByRef pbySN As Byte, ByVal iLevel As Integer) As Integer
    End Function

    ''' <summary>
    ''' For output into a ByRef Byte, the marshaler pins the caller's variable and passes its
    ''' address. A standalone Byte gives native code room for one byte only, while element 0 of a
    ''' sized array gives access to the array's storage.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraReadSN")> _
    Public Shared Function CameraReadSN(ByVal hCamera As Integer, ByRef pbySN As Byte, ByVal iLevel As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetTriggerDelayTime")> _
    Public Shared Function CameraSetTriggerDelayTime(ByVal hCamera As Integer, ByVal uDelayTimeUs As Integer) As Integer
    End Function
    ''' <summary>
    ''' The delay is written back through a ByRef Integer, the counterpart of the setter above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetTriggerDelayTime")> _
    Public Shared Function CameraGetTriggerDelayTime(ByVal hCamera As Integer, ByRef puDelayTimeUs As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetTriggerCount")> _
    Public Shared Function CameraSetTriggerCount(ByVal hCamera As Integer, ByVal iCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' The count is written back through a ByRef Integer, the counterpart of the setter above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetTriggerCount")> _
    Public Shared Function CameraGetTriggerCount(ByVal hCamera As Integer, ByRef piCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes only the handle.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSoftTrigger")> _
    Public Shared Function CameraSoftTrigger(ByVal hCamera As Integer) As Integer
    End Function

    ''' <summary>
    ''' iModeSel takes CONTINUATION, SOFT_TRIGGER or EXTERNAL_TRIGGER.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetTriggerMode")> _
    Public Shared Function CameraSetTriggerMode(ByVal hCamera As Integer, ByVal iModeSel As Integer) As Integer
    End Function
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetTriggerMode")> _
    Public Shared Function CameraGetTriggerMode(ByVal hCamera As Integer, ByRef piModeSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Fills a tSdkImageResolution by copy-in and copy-out, like CameraGetImageResolution.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetResolutionForSnap")> _
    Public Shared Function CameraGetResolutionForSnap(ByVal hCamera As Integer, ByRef pImageResolution As tSdkImageResolution) As Integer
    End Function
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetResolutionForSnap")> _
    Public Shared Function CameraSetResolutionForSnap(ByVal hCamera As Integer, ByRef pImageResolution As tSdkImageResolution) As Integer
    End Function
    ''' <summary>
    ''' The structure is passed ByRef, so values native code writes into it come back to the caller.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCustomizeResolution")> _
    Public Shared Function CameraCustomizeResolution(ByVal hCamera As Integer, ByRef pImageCustom As tSdkImageResolution) As Integer
    End Function

    ''' <summary>
    ''' iWinType takes REF_WIN_AUTO_EXPOSURE or REF_WIN_WHITE_BALANCE. hParent is a window handle,
    ''' and the four ByRef Integers receive the window geometry.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCustomizeReferWin")> _
    Public Shared Function CameraCustomizeReferWin(ByVal hCamera As Integer, ByVal iWinType As Integer, ByVal hParent As IntPtr, ByRef piHOff As Integer, ByRef piVOff As Integer, ByRef piWidth As Integer, ByRef piHeight As Integer) As Integer
    End Function

    ''' <summary>
    ''' hParent is a native window handle, as in CameraCustomizeUndistort and
    ''' CameraCreateSettingPage.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCustomizeDeadPixels")> _
    Public Shared Function CameraCustomizeDeadPixels(ByVal hCamera As Integer, ByVal hParent As IntPtr) As Integer
    End Function

    ' Undistort 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCustomizeUndistort")> _
    Public Shared Function CameraCustomizeUndistort(ByVal hCamera As Integer, ByVal hParent As IntPtr) As Integer
    End Function

    ' Create setting page
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCreateSettingPage")> _
    Public Shared Function CameraCreateSettingPage(ByVal hCamera As Integer, ByVal hParent As IntPtr, ByRef pWinText As Byte, _
                                                   ByVal pCallbackFunc As IntPtr, ByVal pCallbackCtx As IntPtr, ByVal uReserved As Integer) As Integer
    End Function
    ''' <summary>
    ''' bShow is an Integer flag rather than a Boolean.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraShowSettingPage")> _
    Public Shared Function CameraShowSettingPage(ByVal hCamera As Integer, ByVal bShow As Integer) As Integer
    End Function
    ''' <summary>
    ''' index takes a PROP_SHEET_INDEX_ value from 0 to 9.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetActiveSettingSubPage")> _
    Public Shared Function CameraSetActiveSettingSubPage(ByVal hCamera As Integer, ByVal index As Integer) As Integer
    End Function

    ''' <summary>
    ''' lpData is a raw address passed by value.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSpecialControl")> _
    Public Shared Function CameraSpecialControl(ByVal hCamera As Integer, ByVal dwCtrlCode As Integer, ByVal dwParam As Integer, ByVal lpData As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' tSdkFrameStatistic holds three Integers, so it is blittable and is filled in place through a
    ''' pinned pointer.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetFrameStatistic")> _
    Public Shared Function CameraGetFrameStatistic(ByVal hCamera As Integer, ByRef psFrameStatistic As tSdkFrameStatistic) As Integer
    End Function

    ' Noise filter
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetNoiseFilter")> _
    Public Shared Function CameraSetNoiseFilter(ByVal hCamera As Integer, ByVal bEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the flag last set with CameraSetNoiseFilter.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetNoiseFilterState")> _
    Public Shared Function CameraGetNoiseFilterState(ByVal hCamera As Integer, ByRef pEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' Weights is a single Single passed by value.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetDenoise3DParams")> _
    Public Shared Function CameraSetDenoise3DParams(ByVal hCamera As Integer, ByVal pEnable As Integer, ByVal nCount As Integer, ByVal Weights As Single) As Integer
    End Function

    ''' <summary>
    ''' Every argument after the handle is ByRef, so all four are outputs; Weights receives one
    ''' Single.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetDenoise3DParams")> _
    Public Shared Function CameraGetDenoise3DParams(ByVal hCamera As Integer, ByRef pEnable As Integer, ByRef nCount As Integer, ByRef bUseWeight As Integer, ByRef Weights As Single) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetNoiseReductionValue")> _
    Public Shared Function CameraSetNoiseReductionValue(ByVal hCamera As Integer, ByVal value As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes back the value last set with CameraSetNoiseReductionValue.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetNoiseReductionValue")> _
    Public Shared Function CameraGetNoiseReductionValue(ByVal hCamera As Integer, ByRef value As Integer) As Integer
    End Function

    ' Reset Time Stamp
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraRstTimeStamp")> _
    Public Shared Function CameraRstTimeStamp(ByVal hCamera As Integer) As Integer
    End Function

    ' User data read and save
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSaveUserData")> _
    Public Shared Function CameraSaveUserData(ByVal hCamera As Integer, ByVal uStartAddr As Integer, ByRef pbData As Byte, ByVal ilen As Integer) As Integer
    End Function

    ''' <summary>
    ''' ilen gives the byte count starting at uStartAddr. The array whose element 0 is passed as
    ''' pbData should hold at least that many bytes, as for CameraSaveUserData.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraLoadUserData")> _
    Public Shared Function CameraLoadUserData(ByVal hCamera As Integer, ByVal uStartAddr As Integer, ByRef pbData As Byte, ByVal ilen As Integer) As Integer
    End Function

    ' SetFriendlyName GetFriendlyName
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetFriendlyName")> _
    Public Shared Function CameraGetFriendlyName(ByVal hCamera As Integer, ByRef pName As Byte) As Integer
    End Function

    ''' <summary>
    ''' pName is element 0 of a null-terminated byte array, such as StringToBytes builds.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetFriendlyName")> _
    Public Shared Function CameraSetFriendlyName(ByVal hCamera As Integer, ByRef pName As Byte) As Integer
    End Function

    ' Get Sdk Version
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSdkGetVersionString")> _
    Public Shared Function CameraSdkGetVersionString(ByRef pVersionString As Byte) As Integer
    End Function

    ''' <summary>
    ''' pNeedUpdate is written as an Integer flag.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCheckFwUpdate")> _
    Public Shared Function CameraCheckFwUpdate(ByVal hCamera As Integer, ByRef pNeedUpdate As Integer) As Integer
    End Function

    ''' <summary>
    ''' The version is written through a ByRef Byte, so the caller passes element 0 of a sized byte
    ''' array.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetFirmwareVision")> _
    Public Shared Function CameraGetFirmwareVision(ByVal hCamera As Integer, ByRef pVersion As Byte) As Integer
    End Function

    ''' <summary>
    ''' Fills the same 260-byte tSdkCameraDevInfo that enumeration returns, here from an open
    ''' handle.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetEnumInfo")> _
    Public Shared Function CameraGetEnumInfo(ByVal hCamera As Integer, ByRef pCameraInfo As tSdkCameraDevInfo) As Integer
    End Function

    ''' <summary>
    ''' Same ByRef Byte output pattern as CameraGetFirmwareVision.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetInerfaceVersion")> _
    Public Shared Function CameraGetInerfaceVersion(ByVal hCamera As Integer, ByRef pVersion As Byte) As Integer
    End Function
    'IO
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetIOState")> _
    Public Shared Function CameraSetIOState(ByVal hCamera As Integer, ByVal iOutputIOIndex As Integer, ByVal uState As Integer) As Integer
    End Function
    ''' <summary>
    ''' The input index is passed by value, and the state is written through puState.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetIOState")> _
    Public Shared Function CameraGetIOState(ByVal hCamera As Integer, ByVal iInputIOIndex As Integer, ByRef puState As Integer) As Integer
    End Function

    ''' <summary>
    ''' The processor choice is an ISP_PROCESSSOR_ value, followed by the algorithm index.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetAeAlgorithm")> _
    Public Shared Function CameraSetAeAlgorithm(ByVal hCamera As Integer, ByVal iIspProcessor As Integer, ByVal iAeAlgorithmSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Only piAlgorithmSel is written; iIspProcessor selects which processor's setting is read.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetAeAlgorithm")> _
    Public Shared Function CameraGetAeAlgorithm(ByVal hCamera As Integer, ByVal iIspProcessor As Integer, ByRef piAlgorithmSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Same processor-then-index order as CameraSetAeAlgorithm.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetBayerDecAlgorithm")> _
    Public Shared Function CameraSetBayerDecAlgorithm(ByVal hCamera As Integer, ByVal iIspProcessor As Integer, ByVal iAlgorithmSel As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetBayerDecAlgorithm")> _
    Public Shared Function CameraGetBayerDecAlgorithm(ByVal hCamera As Integer, ByVal iIspProcessor As Integer, ByRef piAlgorithmSel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes ISP_PROCESSSOR_PC or ISP_PROCESSSOR_DEVICE.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetIspProcessor")> _
    Public Shared Function CameraSetIspProcessor(ByVal hCamera As Integer, ByVal iIspProcessor As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetIspProcessor")> _
    Public Shared Function CameraGetIspProcessor(ByVal hCamera As Integer, ByRef piIspProcessor As Integer) As Integer
    End Function

    ''' <summary>
    ''' The black level is an Integer; the white-level calls below take the same form.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetBlackLevel")> _
    Public Shared Function CameraSetBlackLevel(ByVal hCamera As Integer, ByVal iBlackLevel As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetBlackLevel")> _
    Public Shared Function CameraGetBlackLevel(ByVal hCamera As Integer, ByRef piBlackLevel As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetWhiteLevel")> _
    Public Shared Function CameraSetWhiteLevel(ByVal hCamera As Integer, ByVal iWhiteLevel As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetWhiteLevel")> _
    Public Shared Function CameraGetWhiteLevel(ByVal hCamera As Integer, ByRef piWhiteLevel As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes no arguments. The Ex init below then opens a camera by an Integer device index instead
    ''' of a tSdkCameraDevInfo.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraEnumerateDeviceEx")> _
    Public Shared Function CameraEnumerateDeviceEx() As Integer
    End Function

    ' Initialize camera 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraInitEx")> _
    Public Shared Function CameraInitEx(ByVal iDeviceIndex As Integer, ByVal iParamLoadMode As Integer, ByVal emTeam As Integer, ByRef pCameraHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' The camera name is a ByRef Byte: element 0 of a null-terminated byte array.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraInitEx2")> _
    Public Shared Function CameraInitEx2(ByRef CameraName As Byte, ByRef pCameraHandle As Integer) As Integer
    End Function
    'Get Image
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetImageBufferEx")> _
    Public Shared Function CameraGetImageBufferEx(ByVal hCamera As Integer, ByRef piWidth As Integer, ByRef piHeight As Integer, ByVal wTimes As Integer) As IntPtr
    End Function
    ' Image process 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImageProcessEx")> _
    Public Shared Function CameraImageProcessEx(ByVal hCamera As Integer, ByVal pbyIn As IntPtr, ByVal pbyOut As IntPtr, ByRef pFrInfo As tSdkFrameHead, ByVal uOutFormat As Integer, ByVal uReserved As Integer) As Integer
    End Function

    ' Strobe
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetStrobeMode")> _
    Public Shared Function CameraSetStrobeMode(ByVal hCamera As Integer, ByVal iMode As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back one of the STROBE_ values.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetStrobeMode")> _
    Public Shared Function CameraGetStrobeMode(ByVal hCamera As Integer, ByRef piMode As Integer) As Integer
    End Function

    ''' <summary>
    ''' The delay is an Integer passed by value; the getter below writes it back.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetStrobeDelayTime")> _
    Public Shared Function CameraSetStrobeDelayTime(ByVal hCamera As Integer, ByVal uDelayTimeUs As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetStrobeDelayTime")> _
    Public Shared Function CameraGetStrobeDelayTime(ByVal hCamera As Integer, ByRef upDelayTimeUs As Integer) As Integer
    End Function

    ''' <summary>
    ''' The pulse width is an Integer passed by value; the getter below writes it back.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetStrobePulseWidth")> _
    Public Shared Function CameraSetStrobePulseWidth(ByVal hCamera As Integer, ByVal uTimeUs As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetStrobePulseWidth")> _
    Public Shared Function CameraGetStrobePulseWidth(ByVal hCamera As Integer, ByRef upTimeUs As Integer) As Integer
    End Function

    ''' <summary>
    ''' The polarity is an Integer passed by value; the getter below writes it back.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetStrobePolarity")> _
    Public Shared Function CameraSetStrobePolarity(ByVal hCamera As Integer, ByVal uPolarity As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetStrobePolarity")> _
    Public Shared Function CameraGetStrobePolarity(ByVal hCamera As Integer, ByRef upPolarity As Integer) As Integer
    End Function

    ' External Trig Signal Type
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetExtTrigSignalType")> _
    Public Shared Function CameraSetExtTrigSignalType(ByVal hCamera As Integer, ByVal iType As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes back one of the EXT_TRIG_ signal values.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetExtTrigSignalType")> _
    Public Shared Function CameraGetExtTrigSignalType(ByVal hCamera As Integer, ByRef ipType As Integer) As Integer
    End Function

    ' External Trig Shutter Mode
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetExtTrigShutterType")> _
    Public Shared Function CameraSetExtTrigShutterType(ByVal hCamera As Integer, ByVal iType As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes back EXT_TRIG_EXP_STANDARD or EXT_TRIG_EXP_GRR.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetExtTrigShutterType")> _
    Public Shared Function CameraGetExtTrigShutterType(ByVal hCamera As Integer, ByRef ipType As Integer) As Integer
    End Function

    ' External Trig Delay
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetExtTrigDelayTime")> _
    Public Shared Function CameraSetExtTrigDelayTime(ByVal hCamera As Integer, ByVal uDelayTimeUs As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes the delay back through a ByRef Integer.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetExtTrigDelayTime")> _
    Public Shared Function CameraGetExtTrigDelayTime(ByVal hCamera As Integer, ByRef upDelayTimeUs As Integer) As Integer
    End Function

    ' External Trig jitter time
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetExtTrigJitterTime")> _
    Public Shared Function CameraSetExtTrigJitterTime(ByVal hCamera As Integer, ByVal uTimeUs As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes the time back through a ByRef Integer.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetExtTrigJitterTime")> _
    Public Shared Function CameraGetExtTrigJitterTime(ByVal hCamera As Integer, ByRef upTimeUs As Integer) As Integer
    End Function

    ''' <summary>
    ''' The capability arrives as an Integer mask, so a mask with bit 31 set reads as negative.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetExtTrigCapability")> _
    Public Shared Function CameraGetExtTrigCapability(ByVal hCamera As Integer, ByRef puCapabilityMask As Integer) As Integer
    End Function

    'reconnect device
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraReConnect")> _
    Public Shared Function CameraReConnect(ByVal hCamera As Integer) As Integer
    End Function

    ''' <summary>
    ''' Takes only the handle, like CameraReConnect above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraConnectTest")> _
    Public Shared Function CameraConnectTest(ByVal hCamera As Integer) As Integer
    End Function

    'led control
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetLedBrightness")> _
    Public Shared Function CameraSetLedBrightness(ByVal hCamera As Integer, ByVal index As Integer, ByVal uBrightness As Integer) As Integer
    End Function

    ''' <summary>
    ''' The LED index is an input; only uBrightness is written.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetLedBrightness")> _
    Public Shared Function CameraGetLedBrightness(ByVal hCamera As Integer, ByVal index As Integer, ByRef uBrightness As Integer) As Integer
    End Function

    ''' <summary>
    ''' uEnableMask is a plain Integer passed by value.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraEnableTransferRoi")> _
    Public Shared Function CameraEnableTransferRoi(ByVal hCamera As Integer, ByVal uEnableMask As Integer) As Integer
    End Function

    ''' <summary>
    ''' Each ROI is given as an index and two corner points, X1, Y1 and X2, Y2. CameraGetTransferRoi
    ''' writes back the same four values.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetTransferRoi")> _
    Public Shared Function CameraSetTransferRoi(ByVal hCamera As Integer, ByVal index As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer
    End Function

    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetTransferRoi")> _
    Public Shared Function CameraGetTransferRoi(ByVal hCamera As Integer, ByVal index As Integer, ByRef pX1 As Integer, ByRef pY1 As Integer, ByRef pX2 As Integer, ByRef pY2 As Integer) As Integer
    End Function

    'Misc
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraAlignMalloc")> _
    Public Shared Function CameraAlignMalloc(ByVal size As Integer, ByVal align As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' hDC is a device-context handle. outBitmap receives a handle written by native code.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCreateDIBitmap")> _
    Public Shared Function CameraCreateDIBitmap(ByVal hDC As IntPtr, ByVal pFrameBuffer As IntPtr, ByRef pFrameHead As tSdkFrameHead, ByRef outBitmap As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' Declared as a Sub, so unlike the other imports it returns no status.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraAlignFree")> _
    Public Shared Sub CameraAlignFree(ByVal membuffer As IntPtr)
    End Sub

    'format Convert 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetIspOutFormat")> _
    Public Shared Function CameraSetIspOutFormat(ByVal hCamera As Integer, ByVal uFormat As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes back the format last set with CameraSetIspOutFormat.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetIspOutFormat")> _
    Public Shared Function CameraGetIspOutFormat(ByVal hCamera As Integer, ByRef puFormat As Integer) As Integer
    End Function

    'Buffer  
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetImageBufferPriority")> _
    Public Shared Function CameraGetImageBufferPriority(ByVal hCamera As Integer, ByRef pFrameInfo As tSdkFrameHead, ByRef pbyBuffer As IntPtr, ByVal wTimes As Integer, ByVal Priority As Integer) As Integer
    End Function
    ''' <summary>
    ''' Returns the buffer address directly as an IntPtr instead of a status, and writes the width
    ''' and height through ByRef Integers, like CameraGetImageBufferEx.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetImageBufferPriorityEx")> _
    Public Shared Function CameraGetImageBufferPriorityEx(ByVal hCamera As Integer, ByRef piWidth As Integer, ByRef piHeight As Integer, ByVal wTimes As Integer, ByVal Priority As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' Takes only the handle.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraClearBuffer")> _
    Public Shared Function CameraClearBuffer(ByVal hCamera As Integer) As Integer
    End Function

    ' io
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetInPutIOMode")> _
    Public Shared Function CameraSetInPutIOMode(ByVal hCamera As Integer, ByVal iInputIOIndex As Integer, ByVal iMode As Integer) As Integer
    End Function
    ''' <summary>
    ''' The input index is passed by value, and the mode is written through piMode.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetInPutIOMode")> _
    Public Shared Function CameraGetInPutIOMode(ByVal hCamera As Integer, ByVal iInputIOIndex As Integer, ByRef piMode As Integer) As Integer
    End Function

    'output mode  nIndex IO number
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetOutPutIOMode")> _
    Public Shared Function CameraSetOutPutIOMode(ByVal hCamera As Integer, ByVal iOutputIOIndex As Integer, ByVal iMode As Integer) As Integer
    End Function
    ''' <summary>
    ''' The output index is passed by value, and the mode is written through piMode.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetOutPutIOMode")> _
    Public Shared Function CameraGetOutPutIOMode(ByVal hCamera As Integer, ByVal iOutputIOIndex As Integer, ByRef piMode As Integer) As Integer
    End Function

    ''' <summary>
    ''' The capability is written as an unsigned UInteger mask, unlike the Integer masks elsewhere
    ''' in this file.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetInPutIOModeCapbility")> _
    Public Shared Function CameraGetInPutIOModeCapbility(ByVal hCamera As Integer, ByVal iInputIOIndex As Integer, ByRef piCapbility As UInteger) As Integer
    End Function

    ''' <summary>
    ''' Same UInteger mask as the input-side query.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetOutPutIOModeCapbility")> _
    Public Shared Function CameraGetOutPutIOModeCapbility(ByVal hCamera As Integer, ByVal iOutputIOIndex As Integer, ByRef piCapbility As UInteger) As Integer
    End Function

    ''' <summary>
    ''' The cycle and duty are plain Integers for one output index.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetOutPutPWM")> _
    Public Shared Function CameraSetOutPutPWM(ByVal hCamera As Integer, ByVal iOutputIOIndex As Integer, ByVal iCycle As Integer, ByVal uDuty As Integer) As Integer
    End Function
    ''' <summary>
    ''' The grabber pointer comes back through the ByRef IntPtr and is passed by value to every
    ''' other CameraGrabber_ call.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_CreateFromDevicePage")> _
    Public Shared Function CameraGrabber_CreateFromDevicePage(ByRef Grabber As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Creates a grabber for the device record given; pDevInfo is copied in and back out because
    ''' the structure holds byte arrays.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_Create")> _
    Public Shared Function CameraGrabber_Create(ByRef Grabber As IntPtr, ByRef pDevInfo As tSdkCameraDevInfo) As Integer
    End Function

    ''' <summary>
    ''' Takes the grabber pointer by value.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_Destroy")> _
    Public Shared Function CameraGrabber_Destroy(ByVal Grabber As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' hWnd is a native window handle.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_SetHWnd")> _
    Public Shared Function CameraGrabber_SetHWnd(ByVal Grabber As IntPtr, ByVal hWnd As IntPtr) As Integer
    End Function
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_StartLive")> _
    Public Shared Function CameraGrabber_StartLive(ByVal Grabber As IntPtr) As Integer
    End Function
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_StopLive")> _
    Public Shared Function CameraGrabber_StopLive(ByVal Grabber As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Image receives an IntPtr that is passed to the CameraImage_ calls below; TimeOut bounds the
    ''' wait.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_SaveImage")> _
    Public Shared Function CameraGrabber_SaveImage(ByVal Grabber As IntPtr, ByRef Image As IntPtr, ByVal TimeOut As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns without an image. CameraGrabber_SetSaveImageCompleteCallback registers the delegate
    ''' that is handed the image.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_SaveImageAsync")> _
    Public Shared Function CameraGrabber_SaveImageAsync(ByVal Grabber As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The delegate is turned into a function pointer here, so the caller must keep it referenced
    ''' for as long as the grabber may call it.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_SetSaveImageCompleteCallback")> _
    Public Shared Function CameraGrabber_SetSaveImageCompleteCallback(ByVal Grabber As IntPtr, ByVal pfnCameraGrabberSaveImageComplete As CB_CameraGrabberSaveImageComplete, ByVal Context As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Uses CB_CameraGrabberFrameCallback, the same type as CameraGrabber_SetRGBCallback; the same
    ''' keep-alive rule applies.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_SetRawCallback")> _
    Public Shared Function CameraGrabber_SetRawCallback(ByVal Grabber As IntPtr, ByVal pfnCameraGrabberFrameCallback As CB_CameraGrabberFrameCallback, ByVal Context As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Registers a delegate whose Integer return value goes back to the SDK, unlike the other
    ''' grabber callbacks.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_SetFrameListener")> _
    Public Shared Function CameraGrabber_SetFrameListener(ByVal Grabber As IntPtr, ByVal pfnCameraGrabberFrameListener As CB_CameraGrabberFrameListener, ByVal Context As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' Same delegate type and keep-alive rule as CameraGrabber_SetRawCallback.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_SetRGBCallback")> _
    Public Shared Function CameraGrabber_SetRGBCallback(ByVal Grabber As IntPtr, ByVal pfnCameraGrabberFrameCallback As CB_CameraGrabberFrameCallback, ByVal Context As IntPtr) As Integer
    End Function

    ' Grabber
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_GetCameraHandle")> _
    Public Shared Function CameraGrabber_GetCameraHandle(ByVal Grabber As IntPtr, ByRef CameraHandle As Integer) As Integer
    End Function

    ''' <summary>
    ''' tSdkGrabberStat is blittable, so it is filled in place.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_GetStat")> _
    Public Shared Function CameraGrabber_GetStat(ByVal Grabber As IntPtr, ByRef stat As tSdkGrabberStat) As Integer
    End Function

    ''' <summary>
    ''' Fills a 260-byte tSdkCameraDevInfo by copy-out.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGrabber_GetCameraDevInfo")> _
    Public Shared Function CameraGrabber_GetCameraDevInfo(ByVal Grabber As IntPtr, ByRef DevInfo As tSdkCameraDevInfo) As Integer
    End Function

    ''' <summary>
    ''' bCopy is an Integer flag passed by value, and the image pointer comes back ByRef.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_Create")> _
    Public Shared Function CameraImage_Create(ByRef Image As IntPtr, ByVal pFrameBuffer As IntPtr, ByRef pFrameHead As tSdkFrameHead, ByVal bCopy As Integer) As Integer
    End Function
    ''' <summary>
    ''' Takes the image pointer by value.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_Destroy")> _
    Public Shared Function CameraImage_Destroy(ByVal Image As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' head comes back as a pointer, not a structure. To read it, pass it to Marshal.PtrToStructure
    ''' with GetType(tSdkFrameHead).
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_GetData")> _
    Public Shared Function CameraImage_GetData(ByVal Image As IntPtr, ByRef DataBuffer As IntPtr, ByRef head As IntPtr) As Integer
    End Function
    ' IMAGE
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_Draw")> _
    Public Shared Function CameraImage_Draw(ByVal Image As IntPtr, ByVal hWnd As IntPtr, ByVal Algorithm As Integer) As Integer
    End Function
    ''' <summary>
    ''' The destination rectangle and source origin are plain Integers in pixels.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_BitBlt")> _
    Public Shared Function CameraImage_BitBlt(ByVal Image As IntPtr, ByVal hWnd As IntPtr, ByVal xDst As Integer, ByVal yDst As Integer, ByVal cxDst As Integer, ByVal cyDst As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer) As Integer
    End Function
    ''' <summary>
    ''' The file name is a ByRef Byte, given as element 0 of a null-terminated array; the JPEG, PNG
    ''' and RAW saves below use the same form.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_SaveAsBmp")> _
    Public Shared Function CameraImage_SaveAsBmp(ByVal Image As IntPtr, ByRef lpszFileName As Byte) As Integer
    End Function
    ''' <summary>
    ''' Quality is an Integer here, while CameraSaveImage takes its quality as a Byte.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_SaveAsJpeg")> _
    Public Shared Function CameraImage_SaveAsJpeg(ByVal Image As IntPtr, ByRef lpszFileName As Byte, ByVal Quality As Integer) As Integer
    End Function
    ''' <summary>
    ''' Same file-name form as CameraImage_SaveAsBmp.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_SaveAsPng")> _
    Public Shared Function CameraImage_SaveAsPng(ByVal Image As IntPtr, ByRef lpszFileName As Byte) As Integer
    End Function
    ''' <summary>
    ''' Format is an Integer passed after the file name.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_SaveAsRaw")> _
    Public Shared Function CameraImage_SaveAsRaw(ByVal Image As IntPtr, ByRef lpszFileName As Byte, ByVal Format As Integer) As Integer
    End Function
    ''' <summary>
    ''' NewPic receives a pointer written by native code.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraImage_IPicture")> _
    Public Shared Function CameraImage_IPicture(ByVal Image As IntPtr, ByRef NewPic As IntPtr) As Integer
    End Function
    ' IMAGE
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetRotate")> _
    Public Shared Function CameraSetRotate(ByVal hCamera As Integer, ByVal iRot As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes back the value last set with CameraSetRotate.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetRotate")> _
    Public Shared Function CameraGetRotate(ByVal hCamera As Integer, ByRef iRot As Integer) As Integer
    End Function
    ''' <summary>
    ''' Private because it works on raw byte buffers. CameraCommonCallEx supplies a null-terminated
    ''' ASCII command and a 32-byte result buffer, and passes the buffer length as uResultBufSize.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraCommonCall")> _
    Private Shared Function CameraCommonCall(ByVal hCamera As Integer, ByVal pszCall As Byte(), ByVal pszResult As Byte(), ByVal uResultBufSize As UInteger) As Integer
    End Function

    ''' <summary>
    ''' The flag is an unsigned UInteger here, unlike the Integer flags of the other enable calls.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetUndistortEnable")> _
    Public Shared Function CameraSetUndistortEnable(ByVal hCamera As Integer, ByVal bEnable As UInteger) As Integer
    End Function
    ''' <summary>
    ''' The flag is written back as a UInteger.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetUndistortEnable")> _
    Public Shared Function CameraGetUndistortEnable(ByVal hCamera As Integer, ByRef bEnable As UInteger) As Integer
    End Function

    ''' <summary>
    ''' bEnable is an Integer flag.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraSetCorrectDeadPixel")> _
    Public Shared Function CameraSetCorrectDeadPixel(ByVal hCamera As Integer, ByVal bEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the flag last set with CameraSetCorrectDeadPixel.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraGetCorrectDeadPixel")> _
    Public Shared Function CameraGetCorrectDeadPixel(ByVal hCamera As Integer, ByRef pbEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' bEnable is an Integer flag.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraFlatFieldingCorrectSetEnable")> _
    Public Shared Function CameraFlatFieldingCorrectSetEnable(ByVal hCamera As Integer, ByVal bEnable As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes back the flag last set with CameraFlatFieldingCorrectSetEnable.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraFlatFieldingCorrectGetEnable")> _
    Public Shared Function CameraFlatFieldingCorrectGetEnable(ByVal hCamera As Integer, ByRef pbEnable As Integer) As Integer
    End Function

    'Warppers 
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraFlipFrameBuffer")> _
    Public Shared Function CameraFlipFrameBuffer(ByVal pFrameBuffer As IntPtr, ByRef pFrameHead As tSdkFrameHead, ByVal Flags As Integer) As Integer
    End Function
    ''' <summary>
    ''' Each image is passed by address with its own header by reference, so the dark and light
    ''' frames can have different headers.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraFlatFieldingCorrectSetParameter")> _
    Public Shared Function CameraFlatFieldingCorrectSetParameter(ByVal hCamera As Integer, ByVal pDarkFieldingImage As IntPtr, ByRef pDarkFieldingFrInfo As tSdkFrameHead, ByVal pLightFieldingImage As IntPtr, ByRef pLightFieldingFrInfo As tSdkFrameHead) As Integer
    End Function
    ''' <summary>
    ''' The two tSdkRect arguments are passed by value, so native code gets copies of the regions.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraFlatFieldingCorrectSetParameterEx")> _
    Public Shared Function CameraFlatFieldingCorrectSetParameterEx(ByVal hCamera As Integer, ByVal pDarkFieldingImage As IntPtr, ByRef pDarkFieldingFrInfo As tSdkFrameHead, ByVal pLightFieldingImage As IntPtr, ByRef pLightFieldingFrInfo As tSdkFrameHead, ByVal pRefRegion As tSdkRect, ByVal pActRegion As tSdkRect) As Integer
    End Function

    ''' <summary>
    ''' A String parameter on a DllImport with no CharSet marshals as an ANSI character pointer, so
    ''' this call takes a .NET String directly without StringToBytes.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraFlatFieldingCorrectSaveParameterToFile")> _
    Public Shared Function CameraFlatFieldingCorrectSaveParameterToFile(ByVal hCamera As Integer, ByVal pszFileName As String) As Integer
    End Function
    ''' <summary>
    ''' Same ANSI String marshaling as the save call above.
    ''' </summary>
    <DllImport(CN_VISION_LIB_PATH, EntryPoint:="CameraFlatFieldingCorrectLoadParameterFromFile")> _
    Public Shared Function CameraFlatFieldingCorrectLoadParameterFromFile(ByVal hCamera As Integer, ByVal pszFileName As String) As Integer
    End Function

#End Region

#Region "相机部分"
    ''' <summary>
    ''' An instance is needed only for the four non-Shared members: StringToBytes, BytesToString and
    ''' the two parameter-file wrappers. Every import and the enumeration members are Shared.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adapts the private import, which takes a ByRef Byte, to a String. StringToBytes builds a
    ''' null-terminated array in Encoding.Default, and its element 0 is passed, so native code
    ''' receives the address of the start of that array. The native status is returned unchanged.
    ''' </summary>
    Public Function CameraSaveParameterToFile(ByVal hCamera As Integer, ByVal sFileName As String) As Integer

        Return _CameraSaveParameterToFile(hCamera, StringToBytes(sFileName)(0))

    End Function

    ''' <summary>
    ''' Uses the same conversion as CameraSaveParameterToFile, for the read entry point. Characters
    ''' the default encoding can't represent reach native code as substitutes.
    ''' </summary>
    Public Function CameraReadParameterFromFile(ByVal hCamera As Integer, ByVal sFileName As String) As Integer

        Return _CameraReadParameterFromFile(hCamera, StringToBytes(sFileName)(0))

    End Function

    ' ［获得 相 机列表］按枚举出序号为基准
    Public Shared Function ICamInfoList() As ClsICamCtrl.ICamInfoStructure()
        ' Returns the shared array itself, not a copy, so changes to its elements persist until
        ' the next enumeration replaces the array. It is Nothing before the first enumeration
        ' finishes, and it stays Nothing when no camera was found.
        Return m_ICamInfoList
    End Function

    ''' <summary>
    ''' Reserves unmanaged space for 256 device records (256 * 260 = 66,560 bytes), lets the native
    ''' call fill it, then copies each record into a managed array. CameraList is reset to a
    ''' zero-length array first. On failure, or when no device is found, the caller gets an empty
    ''' array rather than Nothing, along with the native status.
    ''' </summary>
    Public Shared Function CameraEnumerateDevice(ByRef CameraList() As tSdkCameraDevInfo) As Integer
        Dim Status As Integer
        Dim dim_len As Integer = 256
        Dim CameraSize As Integer = Marshal.SizeOf(New tSdkCameraDevInfo)
        ReDim CameraList(-1)

        Dim ptrCameraList As IntPtr = Marshal.AllocHGlobal(CameraSize * dim_len)
        Status = _CameraEnumerateDevice(ptrCameraList, dim_len)
        ' A successful call that reports zero devices skips the copy and leaves the empty array.
        If (Status = CAMERA_STATUS_SUCCESS And dim_len > 0) Then
            ReDim CameraList(dim_len - 1)
            For i As Integer = 0 To dim_len - 1
                ' Each record starts at base + i * CameraSize; for i = 2 that is 520 bytes in.
                ' ToInt64 keeps the arithmetic correct for 64-bit addresses. PtrToStructure copies
                ' every byte, including the 32-byte text arrays, into a new managed structure.
                CameraList(i) = CType(Marshal.PtrToStructure(New IntPtr(ptrCameraList.ToInt64() + i * CameraSize), GetType(tSdkCameraDevInfo)), tSdkCameraDevInfo)
            Next
        End If
        ' Freeing here leaves CameraList intact, because every element was copied out of the
        ' buffer above.
        Marshal.FreeHGlobal(ptrCameraList)
        Return Status

    End Function


    ''' <summary>
    ''' Runs on the BackgroundWorker's thread. It clears the shared list and enumerates devices. For
    ''' each device it builds an ICamInfoStructure holding the raw record, its zero-based position
    ''' as id, the decoded driver version and serial number, and the camera-side IP, mask, gateway
    ''' and MAC. The query statuses land in state and are not consulted, so every enumerated camera
    ''' gets an entry.
    ''' </summary>
    Private Shared Sub m_BWEnumDevices_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles m_BWEnumDevices.DoWork
        ' bRet(0) receives the enumeration status and is handed out as e.Result at the end.
        Dim bRet(0) As Integer

        Dim tCamList() As tSdkCameraDevInfo = Nothing
        Dim id As Integer = 0


        m_ICamInfoList = Nothing
        ' On failure tCamList comes back as a zero-length array, so the check below skips the
        ' loop.
        bRet(0) = CameraEnumerateDevice(tCamList)


        If (tCamList IsNot Nothing AndAlso tCamList.Length > 0) Then
            For Each cam As tSdkCameraDevInfo In tCamList
                Dim state As Integer
                Dim tmp As ClsICamCtrl.ICamInfoStructure
                tmp = New ClsICamCtrl.ICamInfoStructure
                Dim camIp As String = ""
                Dim camMask As String = ""
                Dim camGateWay As String = ""
                Dim etIp As String = ""
                Dim etMask As String = ""
                Dim etGateWay As String = ""
                Dim camMac As String = ""
                Dim etMac As String = ""
                state = ClsChinaVision.CameraGigeGetIp(cam, camIp, camMask, camGateWay, etIp, etMask, etGateWay)
                state = ClsChinaVision.CameraGigeGetMac(cam, camMac, etMac)
                tmp.sdkCameraDevInfo = cam
                tmp.id = id
                tmp.type = EMCAMTYPE.type_chinaVision
                ' The 32-byte fields are decoded whole, and every NUL is removed rather than just
                ' the trailing padding. Unlike BytesToString, which stops at the first NUL, this
                ' joins any text found after an embedded NUL onto the text before it.
                tmp.version = Replace(System.Text.Encoding.Default.GetString(cam.acDriverVersion), vbNullChar, "")
                tmp.sn = Replace(System.Text.Encoding.Default.GetString(cam.acSn), vbNullChar, "")
                tmp.ip = camIp
                tmp.mask = camMask
                tmp.gateway = camGateWay
                tmp.mac = camMac
                ' The first camera creates a one-element array. Each later camera grows it by one
                ' with ReDim Preserve, since the new upper bound equals the old Length, and the
                ' entry goes into the last slot. After three cameras the list holds ids 0, 1 and 2
                ' at those same indexes.
                If (m_ICamInfoList Is Nothing) Then
                    ReDim m_ICamInfoList(0)
                Else
                    ReDim Preserve m_ICamInfoList(m_ICamInfoList.Length)
                End If
                m_ICamInfoList(m_ICamInfoList.Length - 1) = tmp
                id += 1
            Next
        End If
        e.Result = bRet
    End Sub

    Private Shared Sub m_BWEnumDevices_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles m_BWEnumDevices.RunWorkerCompleted

    End Sub



    ''' <summary>
    ''' Starts enumeration and always returns 0 at once, before any device is found; results appear
    ''' later through ICamInfoList. The worker is created on first use by assigning the WithEvents
    ''' field, and that assignment attaches the Handles DoWork and RunWorkerCompleted handlers. If
    ''' an enumeration is still running, nothing is started and the current list is left alone.
    ''' </summary>
    Public Shared Function EnumDevices() As Integer

        GC.Collect()  '测试内存泄漏用
        If (m_BWEnumDevices Is Nothing) Then
            m_BWEnumDevices = New BackgroundWorker
        End If
        ' Clearing the list before RunWorkerAsync means a caller that reads ICamInfoList right
        ' afterwards sees Nothing, not the previous results.
        If (Not m_BWEnumDevices.IsBusy) Then
            m_ICamInfoList = Nothing
            m_BWEnumDevices.RunWorkerAsync()
        End If

        Return 0
    End Function

    ''' <summary>
    ''' CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT is &amp;H10, so each Dim below has an upper
    ''' bound of 15 and holds 16 zeroed bytes. After the private import fills the buffers, each one
    ''' is decoded with Encoding.Default and every NUL is removed. The strings are assigned whatever
    ''' the status, so buffers left untouched yield empty strings. The native status is returned
    ''' unchanged.
    ''' </summary>
    Public Shared Function CameraGigeGetIp(ByRef pCameraInfo As tSdkCameraDevInfo, ByRef CamIp As String, ByRef CamMask As String, ByRef CamGateWay As String, ByRef EtIp As String, ByRef EtMask As String, ByRef EtGateWay As String) As Integer
        Dim CamIpB(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1) As Byte
        Dim CamMaskB(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1) As Byte
        Dim CamGateWayB(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1) As Byte
        Dim EtIpB(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1) As Byte
        Dim EtMaskB(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1) As Byte
        Dim EtGateWayB(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1) As Byte
        Dim iRet As Integer

        iRet = _CameraGigeGetIp(pCameraInfo, CamIpB, CamMaskB, CamGateWayB, EtIpB, EtMaskB, EtGateWayB)
        CamIp = Replace(System.Text.Encoding.Default.GetString(CamIpB), vbNullChar, "")
        CamMask = Replace(System.Text.Encoding.Default.GetString(CamMaskB), vbNullChar, "")
        CamGateWay = Replace(System.Text.Encoding.Default.GetString(CamGateWayB), vbNullChar, "")
        EtIp = Replace(System.Text.Encoding.Default.GetString(EtIpB), vbNullChar, "")
        EtMask = Replace(System.Text.Encoding.Default.GetString(EtMaskB), vbNullChar, "")
        EtGateWay = Replace(System.Text.Encoding.Default.GetString(EtGateWayB), vbNullChar, "")

        Return (iRet)
    End Function
    ''' <summary>
    ''' Encodes each string with Encoding.Default, then ReDim Preserve sets each array to 16
    ''' elements. Shorter text is padded with zero bytes, so a 12-character string gets 4 zeros, and
    ''' text longer than 16 bytes keeps only its first 16. The size matches the 16-byte buffers
    ''' CameraGigeGetIp uses for the same values.
    ''' </summary>
    Public Shared Function CameraGigeSetIp(ByRef pCameraInfo As tSdkCameraDevInfo, ByVal IP As String, ByVal SubMask As String, ByVal GateWay As String, ByVal bPersistent As Boolean) As Integer
        Dim B_Ip() As Byte
        Dim B_SubMask() As Byte
        Dim B_GateWay() As Byte
        B_Ip = System.Text.Encoding.Default.GetBytes(IP)
        B_SubMask = System.Text.Encoding.Default.GetBytes(SubMask)
        B_GateWay = System.Text.Encoding.Default.GetBytes(GateWay)
        ReDim Preserve B_Ip(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1)
        ReDim Preserve B_SubMask(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1)
        ReDim Preserve B_GateWay(CAMERA_MEDIA_TYPE_EFFECTIVE_PIXEL_SIZE_SHIFT - 1)
        Return (_CameraGigeSetIp(pCameraInfo, B_Ip, B_SubMask, B_GateWay, bPersistent))
    End Function
    ''' <summary>
    ''' Same decode pattern as CameraGigeGetIp, with two 18-byte buffers (upper bound 17) in place
    ''' of 16-byte ones.
    ''' </summary>
    Public Shared Function CameraGigeGetMac(ByRef pCameraInfo As tSdkCameraDevInfo, ByRef CamMac As String, ByRef EtMac As String) As Integer
        Dim iRet As Integer
        Dim CamMacB(17) As Byte
        Dim EtMacB(17) As Byte
        iRet = _CameraGigeGetMac(pCameraInfo, CamMacB, EtMacB)
        CamMac = Replace(System.Text.Encoding.Default.GetString(CamMacB), vbNullChar, "")
        EtMac = Replace(System.Text.Encoding.Default.GetString(EtMacB), vbNullChar, "")

        Return (iRet)
    End Function

    ''' <summary>
    ''' Pack:=1 keeps the fields back to back, so Marshal.SizeOf returns 2 + 4 + 2 + 2 + 4 = 14
    ''' bytes, the size of the header at the start of a .bmp file. Default packing would insert 2
    ''' bytes after bfType to align bfSize. CharSet has no effect because the structure has no
    ''' string fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Unicode)> _
    Public Structure BITMAPFILEHEADER
        Public bfType As UInt16
        Public bfSize As UInt32
        Public bfReserved1 As UInt16
        Public bfReserved2 As UInt16
        Public bfOffBits As UInt32
    End Structure

    ''' <summary>
    ''' Also packed to 1 with no string fields. Every member is counted by Marshal.SizeOf in
    ''' declaration order, including the final BI_RGB.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1, CharSet:=CharSet.Unicode)> _
    Public Structure BITMAPINFOHEADER
        Public biSize As UInt32
        Public biWidth As Int32
        Public biHeight As Int32
        Public biPlanes As UInt16
        Public biBitCount As UInt16
        Public biCompression As UInt32
        Public biSizeImage As UInt32
        Public biXPelsPerMeter As Int32
        Public biYPelsPerMeter As Int32
        Public biClrUsed As Int32
        Public biClrImportant As Int32
        Public BI_RGB As Int32
    End Structure

    ''' <summary>
    ''' Wraps the private CameraCommonCall. The command is encoded as ASCII with a NUL appended, so
    ''' characters outside ASCII become '?'. The reply is decoded as ASCII with every NUL removed,
    ''' so the returned text is at most 32 characters. strResult is assigned even when the call
    ''' fails, and the native status is returned unchanged.
    ''' </summary>
    Public Shared Function CameraCommonCallEx(ByVal hCamera As Integer, ByVal strCall As String, ByRef strResult As String) As Integer
        Dim iRet As Integer
        Dim pszCall() As Byte = System.Text.Encoding.ASCII.GetBytes(strCall & vbNullChar)
        ' pszResult(31) declares 32 bytes, so CUInt(pszResult.Length) passes 32 as the buffer size
        ' to the native call.
        Dim pszResult(31) As Byte
        iRet = CameraCommonCall(hCamera, pszCall, pszResult, CUInt(pszResult.Length))
        strResult = Replace(System.Text.Encoding.ASCII.GetString(pszResult), vbNullChar, "")
        Return iRet
    End Function

#End Region
End Class

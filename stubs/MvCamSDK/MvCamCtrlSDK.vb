' Stand-in for the industrial camera SDK (MvCameraControl, the MV_* functions) and for the
' GigE/USB3 cameras behind it, which cannot be had here. The cameras are read from icams.xml
' (beside the program, or the file named by the environment variable MVCAMSDK_ICAMS); each call
' works on their state. This file holds the declarations: constants, enums, structures and
' callback types, with only the members the program uses. Layouts and error numbers are the
' stand-in's own. The program's class ClsMvCamCtrl inherits this one.
Imports System.Runtime.InteropServices

Partial Public Class MvCamCtrlSDK

#Region "Constants"
    Public Const MV_OK As Integer = 0
    Public Const MV_E_HANDLE As Integer = &H80000000      ' unknown or destroyed handle
    Public Const MV_E_SUPPORT As Integer = &H80000001     ' not supported by the stand-in
    Public Const MV_E_BUFOVER As Integer = &H80000002     ' caller's buffer too small
    Public Const MV_E_CALLORDER As Integer = &H80000003   ' e.g. not opened, not grabbing, already recording
    Public Const MV_E_PARAMETER As Integer = &H80000004   ' bad argument (size, format, no such camera)
    Public Const MV_E_RESOURCE As Integer = &H80000005    ' file could not be written
    Public Const MV_E_NODATA As Integer = &H80000006      ' no frame within the timeout
    Public Const MV_E_ACCESS_DENIED As Integer = &H80000007 ' camera opened by another handle
    Public Const MV_E_GC_NODE As Integer = &H80000100     ' no feature of that name
    Public Const MV_E_GC_TYPE As Integer = &H80000101     ' feature is of another type
    Public Const MV_E_GC_RANGE As Integer = &H80000102    ' value outside min/max/inc or not an entry
    Public Const MV_E_GC_ACCESS As Integer = &H80000103   ' feature not readable/writable now
    ' Answers of MV_GIGE_ForceIpEx, as the program's address dialog lists them.
    Public Const MV_E_FORCEIP_ADDRESS As Integer = &H800300AE
    Public Const MV_E_FORCEIP_GATEWAY As Integer = &H800300B0
    Public Const MV_E_FORCEIP_MASK As Integer = &H800300B2

    ' Transport layers (bits for MV_CC_EnumDevices, value of MV_CC_DEVICE_INFO.nTLayerType).
    Public Const MV_GIGE_DEVICE As UInteger = &H1UI
    Public Const MV_USB_DEVICE As UInteger = &H4UI
    ' Access mode of MV_CC_OpenDevice: 1 = exclusive (the only one the stand-in grants).
    Public Const MV_ACCESS_Exclusive As UInteger = 1UI

    Public Const MV_MAX_DEVICE_NUM As Integer = 256
    Public Const MV_MAX_XML_SYMBOLIC_NUM As Integer = 64
    Public Const MV_MAX_XML_NODE_NUM As Integer = 128
#End Region

#Region "Enums"
    Public Enum MvGvspPixelType As Integer
        PixelType_Gvsp_Undefined = 0
        PixelType_Gvsp_Mono8 = &H1080001
        PixelType_Gvsp_Mono10 = &H1100003
        PixelType_Gvsp_Mono12 = &H1100005
        PixelType_Gvsp_BayerRG8 = &H1080009
        PixelType_Gvsp_BayerRG10 = &H110000D
        PixelType_Gvsp_BayerRG10_Packed = &H10C0026
        PixelType_Gvsp_BayerRG12 = &H1100011
        PixelType_Gvsp_BayerRG12_Packed = &H10C002B
        PixelType_Gvsp_RGB8_Packed = &H2180014
        PixelType_Gvsp_BGR8_Packed = &H2180015
        PixelType_Gvsp_YUV422_Packed = &H210001F
        PixelType_Gvsp_YUV422_YUYV_Packed = &H2100032
    End Enum

    Public Enum MV_SAVE_IAMGE_TYPE
        MV_Image_Undefined = 0
        MV_Image_Bmp = 1
        MV_Image_Jpeg = 2
        MV_Image_Png = 3
        MV_Image_Tif = 4
    End Enum

    Public Enum MV_RECORD_FORMAT_TYPE
        MV_FormatType_Undefined = 0
        MV_FormatType_AVI = 1
    End Enum

    Public Enum MV_XML_InterfaceType
        IFT_IValue = 0
        IFT_IBase
        IFT_IInteger
        IFT_IBoolean
        IFT_ICommand
        IFT_IFloat
        IFT_IString
        IFT_IRegister
        IFT_ICategory
        IFT_IEnumeration
        IFT_IEnumEntry
        IFT_IPort
    End Enum

    Public Enum MV_XML_AccessMode
        AM_NI = 0
        AM_NA
        AM_WO
        AM_RO
        AM_RW
        AM_Undefined
        AM_CycleDetect
    End Enum

    Public Enum MV_XML_Visibility
        V_Beginner = 0
        V_Expert = 1
        V_Guru = 2
        V_Invisible = 3
        V_Undefined = 99
    End Enum

    Public Enum MV_GRAB_STRATEGY : MV_GrabStrategy_OneByOne = 0 : MV_GrabStrategy_LatestImagesOnly = 1 : End Enum
#End Region

#Region "Device information"
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MV_GIGE_DEVICE_INFO
        Public nCurrentIp As UInteger
        Public nCurrentSubNetMask As UInteger
        Public nDefaultGateWay As UInteger
        ''' <summary>
        ''' All five names get 64 characters here, while the real SDK gives the GigE serial number
        ''' and user-defined name 16 bytes each.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chManufacturerName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chModelName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chDeviceVersion As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chSerialNumber As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chUserDefinedName As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MV_USB3_DEVICE_INFO
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chVendorName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chModelName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chDeviceVersion As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chSerialNumber As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chUserDefinedName As String
    End Structure

    ''' <summary>One enumerated camera; nTLayerType says which of the two parts is filled.</summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MV_CC_DEVICE_INFO
        Public nTLayerType As UInteger
        Public nMacAddrHigh As UInteger
        Public nMacAddrLow As UInteger
        ''' <summary>
        ''' These two parts are separate fields here, so both are always present. In the real SDK
        ''' they share one union, so the bytes hold only the part that nTLayerType names.
        ''' </summary>
        Public stGigEInfo As MV_GIGE_DEVICE_INFO
        Public stUsb3VInfo As MV_USB3_DEVICE_INFO
    End Structure

    ''' <summary>Filled by MV_CC_EnumDevices: pointers to MV_CC_DEVICE_INFO blocks owned by the
    ''' SDK, valid until the next enumeration.</summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure MV_CC_DEVICE_INFO_LIST
        Public nDeviceNum As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MV_MAX_DEVICE_NUM)> Public pDeviceInfo As IntPtr()
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MV_GENTL_DEV_INFO
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chInterfaceID As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chDeviceID As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chVendorName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chModelName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chSerialNumber As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chDeviceVersion As String
        Public nCtiIndex As UInteger
    End Structure
#End Region

#Region "Frames, display, record, save"
    Public Structure MV_FRAME_OUT_INFO_EX
        Public nWidth As UShort
        Public nHeight As UShort
        Public enPixelType As MvGvspPixelType
        Public nFrameNum As UInteger
        Public nDevTimeStampHigh As UInteger
        Public nDevTimeStampLow As UInteger
        Public nHostTimeStamp As Long
        Public nFrameLen As UInteger
        Public nSecondCount As UInteger
        Public nCycleCount As UInteger
        Public nCycleOffset As UInteger
        Public fGain As Single
        Public fExposureTime As Single
        Public nAverageBrightness As UInteger
        Public nRed As UInteger
        Public nGreen As UInteger
        Public nBlue As UInteger
        Public nFrameCounter As UInteger
        Public nTriggerIndex As UInteger
        Public nInput As UInteger
        Public nOutput As UInteger
        Public nOffsetX As UShort
        Public nOffsetY As UShort
        Public nChunkWidth As UShort
        Public nChunkHeight As UShort
        Public nLostPacket As UInteger
        Public nUnparsedChunkNum As UInteger
        Public nExtendWidth As UInteger
        Public nExtendHeight As UInteger
    End Structure

    Public Structure MV_FRAME_OUT
        Public pBufAddr As IntPtr
        Public stFrameInfo As MV_FRAME_OUT_INFO_EX
    End Structure

    Public Structure MV_DISPLAY_FRAME_INFO
        Public hWnd As IntPtr
        Public pData As IntPtr
        Public nDataLen As UInteger
        Public nWidth As UShort
        Public nHeight As UShort
        Public enPixelType As MvGvspPixelType
    End Structure

    Public Structure MV_DISPLAY_FRAME_INFO_EX
        Public nWidth As UInteger
        Public nHeight As UInteger
        Public enPixelType As MvGvspPixelType
        Public pData As IntPtr
        Public nDataLen As UInteger
    End Structure

    Public Structure MV_CC_RECORD_PARAM
        Public enPixelType As MvGvspPixelType
        Public nWidth As UShort
        Public nHeight As UShort
        Public fFrameRate As Single
        Public nBitRate As UInteger
        Public enRecordFmtType As MV_RECORD_FORMAT_TYPE
        Public strFilePath As String
    End Structure

    Public Structure MV_CC_INPUT_FRAME_INFO
        Public pData As IntPtr
        Public nDataLen As UInteger
    End Structure

    Public Structure MV_SAVE_IMG_TO_FILE_PARAM
        Public enPixelType As MvGvspPixelType
        Public pData As IntPtr
        Public nDataLen As UInteger
        Public nWidth As UShort
        Public nHeight As UShort
        Public enImageType As MV_SAVE_IAMGE_TYPE
        ''' <summary>JPEG: 50-99; other types ignore it.</summary>
        Public nQuality As UInteger
        Public pImagePath As String
        Public iMethodValue As Integer
    End Structure
#End Region

#Region "Feature values and GenICam nodes"
    Public Structure MVCC_INTVALUE_EX
        Public nCurValue As Long
        Public nMax As Long
        Public nMin As Long
        Public nInc As Long
    End Structure

    Public Structure MVCC_ENUMVALUE
        Public nCurValue As UInteger
        Public nSupportedNum As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MV_MAX_XML_SYMBOLIC_NUM)> Public nSupportValue As UInteger()
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MVCC_ENUMENTRY
        Public nValue As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public chSymbolic As String
    End Structure

    Public Structure MVCC_FLOATVALUE
        Public fCurValue As Single
        Public fMax As Single
        Public fMin As Single
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MVCC_STRINGVALUE
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> Public chCurValue As String
        Public nMaxLength As Long
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MV_XML_NODE_FEATURE
        Public enType As MV_XML_InterfaceType
        Public enVisivility As MV_XML_Visibility
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=512)> Public strDescription As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public strDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=64)> Public strName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=512)> Public strToolTip As String
    End Structure

    ''' <summary>Written by MV_XML_GetChildren into the caller's buffer; read back with
    ''' Marshal.PtrToStructure, hence the fixed-size array.</summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Public Structure MV_XML_NODES_LIST
        Public nNodeNum As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MV_MAX_XML_NODE_NUM)> Public stNodes As MV_XML_NODE_FEATURE()
    End Structure
#End Region

#Region "Types of the calls the stand-in does not support (shells)"
    Public Structure MV_EVENT_OUT_INFO : Public EventName As String : Public nEventID As UShort : End Structure
    Public Structure MV_ALL_MATCH_INFO : Public nType As UInteger : Public pInfo As IntPtr : Public nInfoSize As UInteger : End Structure
    Public Structure MV_NETTRANS_INFO : Public nReceiveDataSize As Long : Public nThrowFrameCount As Integer : End Structure
    Public Structure MV_TRANSMISSION_TYPE : Public enTransmissionType As Integer : Public nDestIp As UInteger : Public nDestPort As UShort : End Structure
    Public Structure MV_SAVE_IMAGE_PARAM_EX : Public pData As IntPtr : Public nDataLen As UInteger : End Structure
    Public Structure MV_SAVE_POINT_CLOUD_PARAM : Public pSrcData As IntPtr : Public nSrcDataLen As UInteger : End Structure
    Public Structure MV_CC_ROTATE_IMAGE_PARAM : Public pSrcData As IntPtr : Public nSrcDataLen As UInteger : End Structure
    Public Structure MV_CC_FLIP_IMAGE_PARAM : Public pSrcData As IntPtr : Public nSrcDataLen As UInteger : End Structure
    Public Structure MV_CC_PIXEL_CONVERT_PARAM : Public pSrcData As IntPtr : Public nSrcDataLen As UInteger : End Structure
    Public Structure MV_CC_GAMMA_PARAM : Public fGammaValue As Single : End Structure
    Public Structure MV_CC_CCM_PARAM : Public bCCMEnable As Boolean : End Structure
    Public Structure MV_CC_CCM_PARAM_EX : Public bCCMEnable As Boolean : End Structure
    Public Structure MV_CC_CONTRAST_PARAM : Public pSrcBuf As IntPtr : Public nContrastFactor As UInteger : End Structure
    Public Structure MV_CC_HB_DECODE_PARAM : Public pSrcBuf As IntPtr : Public nSrcLen As UInteger : End Structure
    Public Structure MVCC_RECT_INFO : Public fTop As Single : Public fBottom As Single : Public fLeft As Single : Public fRight As Single : End Structure
    Public Structure MVCC_CIRCLE_INFO : Public fCenterX As Single : Public fCenterY As Single : Public fR1 As Single : End Structure
    Public Structure MVCC_LINES_INFO : Public fStartX As Single : Public fStartY As Single : Public fEndX As Single : Public fEndY As Single : End Structure
    Public Structure MV_CC_FILE_ACCESS : Public pUserFileName As String : Public pDevFileName As String : End Structure
    Public Structure MV_CC_FILE_ACCESS_EX : Public pUserFileBuf As IntPtr : Public nFileBufSize As UInteger : End Structure
    Public Structure MV_CC_FILE_ACCESS_PROGRESS : Public nCompleted As Long : Public nTotal As Long : End Structure
    Public Structure MV_RECONSTRUCT_IMAGE_PARAM : Public pSrcData As IntPtr : Public nSrcDataLen As UInteger : End Structure
#End Region

#Region "Callbacks"
    Public Delegate Sub cbOutputExdelegate(pData As IntPtr, ByRef pFrameInfo As MV_FRAME_OUT_INFO_EX, pUser As IntPtr)
    Public Delegate Sub cbEventdelegateEx(ByRef pEventInfo As MV_EVENT_OUT_INFO, pUser As IntPtr)
    Public Delegate Sub cbExceptiondelegate(nMsgType As UInteger, pUser As IntPtr)
    Public Delegate Sub cbStreamException(nExceptionType As Integer, pUser As IntPtr)
#End Region

End Class

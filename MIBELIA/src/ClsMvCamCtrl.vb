Imports System.Runtime.InteropServices

''' <summary>
''' The program's class for the industrial-camera SDK (MvCameraControl). The SDK functions,
''' structures, constants and callbacks are inherited (stubs/MvCamSDK: MvCamCtrlSDK); the Shared
''' helpers below keep the last enumeration (DeviceInfoList, ICamInfoList) and rebuild frame headers
''' from the text that ClsICamCtrl.GeneratePicFrameInfo stores with each RAW picture.
''' </summary>
Public Class ClsMvCamCtrl
    Inherits MvCamCtrlSDK

    Private Shared m_SDKFolder As String = ""
    Private Shared m_DeviceInfoList As MV_CC_DEVICE_INFO_LIST
    Private Shared m_ICamInfoList() As ClsICamCtrl.ICamInfoStructure

    ''' <summary>
    ''' Folder of the SDK's files. The calls are declared in the class itself, so there is no
    ''' library to load from it; the folder is only kept.
    ''' </summary>
    Public Shared Sub CallSDKFunction(ByVal sdkFolder As String)
        m_SDKFolder = sdkFolder
    End Sub

    ''' <summary>Result of the last EnumDevices.</summary>
    Public Shared ReadOnly Property DeviceInfoList As MV_CC_DEVICE_INFO_LIST
        Get
            Return m_DeviceInfoList
        End Get
    End Property

    ''' <summary>The cameras of the last EnumDevices, numbered from 1; Nothing when none was found.</summary>
    Public Shared Function ICamInfoList() As ClsICamCtrl.ICamInfoStructure()
        Return m_ICamInfoList
    End Function

    ''' <summary>
    ''' Enumerates the GigE and USB3 cameras and rebuilds ICamInfoList from them. Returns the SDK's
    ''' status (MV_OK on success).
    ''' </summary>
    Public Shared Function EnumDevices() As Integer
        Dim list As New MV_CC_DEVICE_INFO_LIST
        Dim ret As Integer = MV_CC_EnumDevices(MV_GIGE_DEVICE Or MV_USB_DEVICE, list)
        Dim infos As New List(Of ClsICamCtrl.ICamInfoStructure)

        If ret = MV_OK Then
            For i As Integer = 0 To CInt(list.nDeviceNum) - 1
                Dim dev As MV_CC_DEVICE_INFO = CType(Marshal.PtrToStructure(list.pDeviceInfo(i), GetType(MV_CC_DEVICE_INFO)), MV_CC_DEVICE_INFO)
                Dim info As New ClsICamCtrl.ICamInfoStructure
                info.id = i + 1
                info.type = 0
                info.stDevInfo = dev
                info.mac = MacToString(dev.nMacAddrHigh, dev.nMacAddrLow)
                If dev.nTLayerType = MV_GIGE_DEVICE Then
                    info.stGigeInfo = dev.stGigEInfo
                    info.sn = dev.stGigEInfo.chSerialNumber
                    info.vendor = dev.stGigEInfo.chManufacturerName
                    info.version = dev.stGigEInfo.chDeviceVersion
                    info.ip = IpToString(dev.stGigEInfo.nCurrentIp)
                    info.mask = IpToString(dev.stGigEInfo.nCurrentSubNetMask)
                    info.gateway = IpToString(dev.stGigEInfo.nDefaultGateWay)
                Else
                    info.stUsbInfo = dev.stUsb3VInfo
                    info.sn = dev.stUsb3VInfo.chSerialNumber
                    info.vendor = dev.stUsb3VInfo.chVendorName
                    info.version = dev.stUsb3VInfo.chDeviceVersion
                    info.ip = ""
                    info.mask = ""
                    info.gateway = ""
                End If
                infos.Add(info)
            Next
        Else
            list.nDeviceNum = 0
        End If

        m_DeviceInfoList = list
        m_ICamInfoList = If(infos.Count > 0, infos.ToArray(), Nothing)
        Return ret
    End Function

    ''' <summary>
    ''' Rebuilds a frame header from the ";"-separated text written by
    ''' ClsICamCtrl.GeneratePicFrameInfo: field 0 is the "1" tag, fields 1 to 28 are the header
    ''' members in the order written there.
    ''' </summary>
    Public Shared Function GenerateFrameInfo(ByVal picFrameInfo As String) As MV_FRAME_OUT_INFO_EX

        Dim frameinfo As New MV_FRAME_OUT_INFO_EX
        Dim fields() As String = Split(picFrameInfo, ";")

        frameinfo.nWidth = CUShort(fields(1))
        frameinfo.nHeight = CUShort(fields(2))
        frameinfo.enPixelType = CType(CInt(fields(3)), MvGvspPixelType)
        frameinfo.nFrameNum = CUInt(fields(4))
        frameinfo.nDevTimeStampHigh = CUInt(fields(5))
        frameinfo.nDevTimeStampLow = CUInt(fields(6))
        frameinfo.nHostTimeStamp = CLng(fields(7))
        frameinfo.nFrameLen = CUInt(fields(8))
        frameinfo.nSecondCount = CUInt(fields(9))
        frameinfo.nCycleCount = CUInt(fields(10))
        frameinfo.nCycleOffset = CUInt(fields(11))
        frameinfo.fGain = CSng(fields(12))
        frameinfo.fExposureTime = CSng(fields(13))
        frameinfo.nRed = CUInt(fields(14))
        frameinfo.nGreen = CUInt(fields(15))
        frameinfo.nBlue = CUInt(fields(16))
        frameinfo.nFrameCounter = CUInt(fields(17))
        frameinfo.nTriggerIndex = CUInt(fields(18))
        frameinfo.nInput = CUInt(fields(19))
        frameinfo.nOutput = CUInt(fields(20))
        frameinfo.nOffsetX = CUShort(fields(21))
        frameinfo.nOffsetY = CUShort(fields(22))
        frameinfo.nChunkWidth = CUShort(fields(23))
        frameinfo.nChunkHeight = CUShort(fields(24))
        frameinfo.nLostPacket = CUInt(fields(25))
        frameinfo.nUnparsedChunkNum = CUInt(fields(26))
        frameinfo.nExtendWidth = CUInt(fields(27))
        frameinfo.nExtendHeight = CUInt(fields(28))

        Return frameinfo
    End Function

    ' 192.168.1.64 is held as &HC0A80140.
    Private Shared Function IpToString(ByVal ip As UInteger) As String
        Return ((ip >> 24) And &HFFUI) & "." & ((ip >> 16) And &HFFUI) & "." & ((ip >> 8) And &HFFUI) & "." & (ip And &HFFUI)
    End Function

    ' The high word holds the first two bytes, the low word the last four: "00:11:22:33:44:55".
    Private Shared Function MacToString(ByVal high As UInteger, ByVal low As UInteger) As String
        Dim b() As Byte = {CByte((high >> 8) And &HFFUI), CByte(high And &HFFUI), CByte((low >> 24) And &HFFUI),
                           CByte((low >> 16) And &HFFUI), CByte((low >> 8) And &HFFUI), CByte(low And &HFFUI)}
        Return String.Join(":", b.Select(Function(x) x.ToString("X2")))
    End Function
End Class

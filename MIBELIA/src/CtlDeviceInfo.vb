' Shows a video device's details in a tab control. LoadDeviceInfo fills the login sub-control from
' a stored database record, and adds or removes the identity tab depending on whether ONVIF data
' is present. LoadDeviceConfig reads a configuration structure from the device through the native
' SDK into DeviceConfig. ApplyDeviceInfo writes an edited device name into that same structure and
' sends it back, so it depends on a prior successful read. SetLang relabels the tabs and captions
' from the language tree.
Imports System.Runtime.InteropServices
Imports System.Text
Imports GSDBLib
Imports GSLang

Public Class CtlDeviceInfo
    ''' <summary>
    ''' Last configuration read from the device; ApplyDeviceInfo sends it back with only the name
    ''' bytes changed.
    ''' </summary>
    Private m_DeviceConfig As ClsHCNet.NET_DVR_DEVICECFG_V40
    ''' <summary>
    ''' Holds the session handle from the latest LoadDeviceConfig call; ApplyDeviceInfo takes its
    ''' handle as an argument instead.
    ''' </summary>
    Private m_LoginID As Integer
    Public Sub Init()
        CTxtManufacturer.Text = ""
        CTxtModel.Text = ""
        CTxtFirmwareVersion.Text = ""
        CTxtDevSerialNumber.Text = ""
        CTxtHardwareId.Text = ""
        ' The temporary tab is removed only if present, so calling Init repeatedly does no harm.
        If TabDeviceInfo.TabPages.Contains(TpTemp) = True Then
            TabDeviceInfo.TabPages.Remove(TpTemp)
        End If
    End Sub
    Public Sub LoadDeviceInfo(ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        ' A Nothing record leaves every field as it was.
        If devInfo IsNot Nothing Then
            Dim pointName = ModMain.G_Points.PointName(devInfo.PointID)
            CtlDeviceLoginInfo1.LoadDeviceInfo(pointName, devInfo.DeviceID, devInfo.DeviceName, devInfo.DeviceMAC, devInfo.DeviceIP, devInfo.DevicePort, devInfo.DeviceSN, devInfo.UserName, devInfo.Password)
            ' Without ONVIF data the identity tab is hidden, but its text boxes keep earlier
            ' values unless Init ran first.
            If devInfo.ONVIF Is Nothing Then
                If TabDeviceInfo.TabPages.Contains(TpDeviceInfo) Then
                    TabDeviceInfo.TabPages.Remove(TpDeviceInfo)
                End If
            Else
                If TabDeviceInfo.TabPages.Contains(TpDeviceInfo) = False Then
                    TabDeviceInfo.TabPages.Add(TpDeviceInfo)
                End If
                ' CTxtDevName is also written by LoadDeviceConfig, so whichever of the two methods
                ' runs last sets the shown name.
                CTxtDevName.Text = devInfo.ONVIF.DeviceManagement.HostnameInformation.Name
                CTxtManufacturer.Text = devInfo.ONVIF.DeviceManagement.DeviceInformation.Manufacturer
                CTxtModel.Text = devInfo.ONVIF.DeviceManagement.DeviceInformation.Model
                CTxtFirmwareVersion.Text = devInfo.ONVIF.DeviceManagement.DeviceInformation.FirmwareVersion
                CTxtDevSerialNumber.Text = devInfo.ONVIF.DeviceManagement.DeviceInformation.SerialNumber
                CTxtHardwareId.Text = devInfo.ONVIF.DeviceManagement.DeviceInformation.HardwareId
            End If
        End If
    End Sub
    Public Sub LoadDeviceConfig(ByVal loginID As Integer)
        Dim dwReturned As UInteger = 0
        ' The buffer size comes from the managed struct layout, which must match what the SDK
        ' expects for this command.
        Dim nSize As Integer = Marshal.SizeOf(DeviceConfig)
        Dim NET_DVR_DEVICECFG_V40Ptr As IntPtr = Marshal.AllocHGlobal(nSize)
        Dim lastErr As UInteger = 0
        Dim str As String
        Dim dwSoftwareVersionHigh As UInteger
        Dim dwSoftwareVersionMid As UInteger
        Dim dwSoftwareVersionLow As UInteger
        Dim dwBuildDateYear As UInteger
        Dim dwBuildDateMonth As UInteger
        Dim dwBuildDateDay As UInteger

        m_LoginID = loginID

        ' Copies the current structure into the unmanaged buffer so it starts initialised before
        ' the native call fills it.
        Marshal.StructureToPtr(DeviceConfig, NET_DVR_DEVICECFG_V40Ptr, False)
        ' On failure the SDK error code is shown and DeviceConfig keeps its previous contents.
        If Not ClsHCNet.NET_DVR_GetDVRConfig(loginID, ClsHCNet.NET_DVR_GET_DEVICECFG_V40, -1, NET_DVR_DEVICECFG_V40Ptr, CUInt(nSize), dwReturned) Then
            lastErr = ClsHCNet.NET_DVR_GetLastError()
            str = "NET_DVR_GET_DEVICECFG_V40 failed, error code= " + lastErr.ToString()
            MessageBox.Show(str)
        Else
            'Display device configuration information
            DeviceConfig = CType(Marshal.PtrToStructure(NET_DVR_DEVICECFG_V40Ptr, GetType(ClsHCNet.NET_DVR_DEVICECFG_V40)), ClsHCNet.NET_DVR_DEVICECFG_V40)
            'Device name
            CTxtDevName.Text = System.Text.Encoding.GetEncoding("GBK").GetString(DeviceConfig.sDVRName)
            'Device type
            CTxtDevType.Text = System.Text.Encoding.UTF8.GetString(DeviceConfig.byDevTypeName)
            'Analog channel number
            CTxtDevAnalogChannelCount.Text = System.Convert.ToString(DeviceConfig.byChanNum)
            'The number of IP channel: (low) 8bit+(high) 8bit
            CTxtDevIPChannelCount.Text = System.Convert.ToString(DeviceConfig.byIPChanNum + (256 * DeviceConfig.byHighIPChanNum))

            'Zero-channel number
            CTxtDevZeroChannelCount.Text = System.Convert.ToString(DeviceConfig.byZeroChanNum)
            'Lan socket number
            CTxtDevLanCount.Text = System.Convert.ToString(DeviceConfig.byNetworkPortNum)
            'Analog alarm input  number
            CTxtDevAnalogAlarmInput.Text = System.Convert.ToString(DeviceConfig.byAlarmInPortNum)
            'Analog alarm output number
            CTxtDevAnalogAlarmOutput.Text = System.Convert.ToString(DeviceConfig.byAlarmOutPortNum)
            'Serial number
            CTxtDevSerialNumber.Text = System.Text.Encoding.UTF8.GetString(DeviceConfig.sSerialNumber)

            'version information
            dwSoftwareVersionHigh = (DeviceConfig.dwSoftwareVersion >> 24) And &HFF
            ' For example, a version word of &H05030012 gives high 5, mid 3 and low &H0012 = 18,
            ' shown as "V5.3.18"; the low part takes 16 bits while the other two take 8 bits each.
            dwSoftwareVersionMid = (DeviceConfig.dwSoftwareVersion >> 16) And &HFF
            dwSoftwareVersionLow = DeviceConfig.dwSoftwareVersion And &HFFFF
            dwBuildDateYear = (DeviceConfig.dwSoftwareBuildDate >> 16) And &HFFFF
            dwBuildDateMonth = (DeviceConfig.dwSoftwareBuildDate >> 8) And &HFF
            ' The D2 formatting pads single-digit fields, so a month of 3 becomes "03"; a year
            ' with more digits keeps all of them.
            dwBuildDateDay = DeviceConfig.dwSoftwareBuildDate And &HFF
            CTxtDevMasterVersion.Text = "V" + dwSoftwareVersionHigh.ToString() + "." + dwSoftwareVersionMid.ToString() + "." + dwSoftwareVersionLow.ToString() + " Build " + _
                                        String.Format("{0:D2}", dwBuildDateYear) + String.Format("{0:D2}", dwBuildDateMonth) + String.Format("{0:D2}", dwBuildDateDay)
        End If
        Marshal.FreeHGlobal(NET_DVR_DEVICECFG_V40Ptr)
    End Sub
    Public Sub ApplyDeviceInfo(ByVal loginID As Integer)
        ' Encoded as GBK, matching how the name is decoded on load; if the encoded name is longer
        ' than sDVRName, CopyTo throws.
        Dim devNameBytes As Byte() = System.Text.Encoding.GetEncoding("GBK").GetBytes(CTxtDevName.Text)
        Dim lastErr As UInteger = 0

        ' The property returns the structure by value, but sDVRName is an array reference, so
        ' clearing it and copying into it change the stored config in place. Clearing first keeps
        ' a shorter new name from leaving trailing bytes of the old one.
        Array.Clear(DeviceConfig.sDVRName, 0, DeviceConfig.sDVRName.Length)
        devNameBytes.CopyTo(DeviceConfig.sDVRName, 0)
        Dim str As String
        Dim errMsgPtr As IntPtr
        Dim nSize As Integer = Marshal.SizeOf(DeviceConfig)
        Dim DeviceCfgPtr As IntPtr = Marshal.AllocHGlobal(nSize)
        Marshal.StructureToPtr(DeviceConfig, DeviceCfgPtr, False)
        If Not ClsHCNet.NET_DVR_SetDVRConfig(loginID, ClsHCNet.NET_DVR_SET_DEVICECFG_V40, -1, DeviceCfgPtr, CType(nSize, UInteger)) Then
            lastErr = ClsHCNet.NET_DVR_GetLastError()
            ' The SDK turns the error code into a message pointer, which is read as an ANSI
            ' string.
            errMsgPtr = ClsHCNet.NET_DVR_GetErrorMsg(lastErr)
            str = Marshal.PtrToStringAnsi(errMsgPtr)
            MessageBox.Show(str)
        Else
            MessageBox.Show("设置设备参数成功！")
        End If

        ' The unmanaged buffer is released after either outcome of the set call.
        Marshal.FreeHGlobal(DeviceCfgPtr)
    End Sub
    ''' <summary>
    ''' Being a structure, each Get returns a copy; only array fields inside it are shared with the
    ''' stored value.
    ''' </summary>
    Public Property DeviceConfig As ClsHCNet.NET_DVR_DEVICECFG_V40
        Get
            Return m_DeviceConfig
        End Get

        Set(value As ClsHCNet.NET_DVR_DEVICECFG_V40)
            m_DeviceConfig = value
        End Set
    End Property
    Public Sub SetLang()
        ' Captions come from the "controls" unit, then this control's own unit, keyed by each
        ' child control's name.
        Dim gLng = ModMain.G_LangWK.GetUnit("controls").GetUnit("CtlDeviceInfo")

        TpDeviceLocal.Text = gLng.GetUnit("TpDeviceLocal").GetText
        TpDeviceInfo.Text = gLng.GetUnit("TpDeviceInfo").GetText

        CTxtDevName.CaptionL = gLng.GetUnit("CTxtDevName").GetText
        CTxtManufacturer.CaptionL = gLng.GetUnit("CTxtManufacturer").GetText
        CTxtModel.CaptionL = gLng.GetUnit("CTxtModel").GetText
        CTxtDevSerialNumber.CaptionL = gLng.GetUnit("CTxtDevSerialNumber").GetText
        CTxtHardwareId.CaptionL = gLng.GetUnit("CTxtHardwareId").GetText
        CTxtFirmwareVersion.CaptionL = gLng.GetUnit("CTxtFirmwareVersion").GetText

        ' The login sub-control relabels its own captions.
        CtlDeviceLoginInfo1.SetLang()
    End Sub
End Class

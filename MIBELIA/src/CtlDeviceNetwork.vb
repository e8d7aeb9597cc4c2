' A user control that shows a device's network settings in two separate groups of fields. The
' first group is filled from a device record's ONVIF data. The second is filled from a
' NET_DVR_NETCFG_V30 structure that NET_DVR_GetDVRConfig reads through unmanaged memory.
' ApplyDeviceNetwork copies the second group's text back into that same cached structure and sends
' it with NET_DVR_SetDVRConfig, so the structure must have been loaded for the same device first.
' Init and SetLang fill the combo items and captions from the G_LangWK text tree.
Imports System.Data.SqlClient
Imports System.Management
Imports ClsHCNet
Imports GSDBLib
Imports NorneTia
Public Class CtlDeviceNetwork
    ''' <summary>
    ''' Cached device configuration. Fields the form does not edit keep whatever values
    ''' LoadDeviceNetwork(Integer) read from the device.
    ''' </summary>
    Private m_NetworkConfig As NET_DVR_NETCFG_V30
    Public Property NetworkConfig() As NET_DVR_NETCFG_V30
    Private m_LoginID As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Adds five auto-negotiation choices. Each item's text comes from the language unit named by
    ''' its index ("0" to "4"), and its value is that same index as a string. The first choice ends
    ''' up selected.
    ''' </summary>
    Public Sub Init()
        CCboAutoNegotiation.Items.Clear()
        For IIndex As Integer = 0 To 4
            Dim sValue As String = G_LangWK.GetUnit("controls").GetUnit("CtlDeviceNetwork").GetUnit("CCboAutoNegotiation").GetUnit(CStr(IIndex)).GetText
            CCboAutoNegotiation.AddItem(sValue, CStr(IIndex), -1)
        Next
        CCboAutoNegotiation.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' When devInfo.ONVIF is Nothing, no field changes. Otherwise the ONVIF interface, gateway and
    ''' DNS data fill the TCP/IP fields, and both subnet mask boxes and the second DNS box are
    ''' cleared.
    ''' </summary>
    Public Sub LoadDeviceNetwork(ByVal devInfo As ClsDBDevices.DBDeviceInfo)
        If devInfo.ONVIF IsNot Nothing Then
            ' Only a true AutoNegotiation setting changes the selection. A false value leaves the
            ' current index as it was.
            If devInfo.ONVIF.DeviceManagement.NetworkInterfaces.Link.AdminSettings.AutoNegotiation Then
                CCboAutoNegotiation.SelectedIndex = 0
            Else

            End If

            Me.CChkDHCP.Checked = devInfo.ONVIF.DeviceManagement.NetworkInterfaces.IPv4.DHCP
            CTxtIPv4Address.Text = devInfo.ONVIF.DeviceManagement.NetworkInterfaces.IPv4.Address
            CTxtIPv4SubnetMask.Text = ""
            CTxtIPv4DefaultGateway.Text = devInfo.ONVIF.DeviceManagement.NetworkGateway.IPv4Address

            CTxtIPv6Address.Text = devInfo.ONVIF.DeviceManagement.NetworkInterfaces.IPv6.Address
            CTxtIPv6SubnetMask.Text = ""
            CTxtIPv6DefaultGateway.Text = devInfo.ONVIF.DeviceManagement.NetworkGateway.IPv6Address


            CTxtHwAddress.Text = devInfo.ONVIF.DeviceManagement.NetworkInterfaces.Info.HwAddress
            CTxtMTU.Text = CStr(devInfo.ONVIF.DeviceManagement.NetworkInterfaces.Info.MTU)

            CTxtDNS0.Text = devInfo.ONVIF.DeviceManagement.DNSInformation.DNSManual.IPv4Address
            CTxtDNS1.Text = ""


            ' The service port comes from the device record itself, not from ONVIF.
            CTxtPortService.Text = CStr(devInfo.DevicePort)
            ' Each protocol port is filled only when ONVIF lists that protocol. A missing key
            ' leaves the box's earlier text in place.
            If devInfo.ONVIF.DeviceManagement.NetworkProtocols.ContainsKey("HTTP") Then
                CTxtPortHTTP.Text = CStr(devInfo.ONVIF.DeviceManagement.NetworkProtocols("HTTP").Port)
            End If
            If devInfo.ONVIF.DeviceManagement.NetworkProtocols.ContainsKey("HTTPS") Then
                CTxtPortHTTPS.Text = CStr(devInfo.ONVIF.DeviceManagement.NetworkProtocols("HTTPS").Port)
            End If
            If devInfo.ONVIF.DeviceManagement.NetworkProtocols.ContainsKey("RTSP") Then
                CTxtPortRTSP.Text = CStr(devInfo.ONVIF.DeviceManagement.NetworkProtocols("RTSP").Port)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Locks or unlocks the four device address boxes. The load code locks them while DHCP or PPPoE
    ''' is on, since those addresses are not then set by hand.
    ''' </summary>
    Public Sub DeviceNetworkReadOnly(ByVal isReadOnly As Boolean)
        CTxtDevIPv4Address.IsReadOnly = isReadOnly
        CTxtDevDefaultGateway.IsReadOnly = isReadOnly
        CTxtDevSubnetMask.IsReadOnly = isReadOnly
        CTxtDevPreferredDNS.IsReadOnly = isReadOnly
    End Sub

    ''' <summary>
    ''' Reads the device configuration into m_NetworkConfig and the device fields. The call passes
    ''' an unmanaged buffer sized to the structure, and the buffer is freed after either outcome.
    ''' </summary>
    Public Sub LoadDeviceNetwork(ByVal loginID As Integer)
        Dim lpReturnSize As UInt32 = 0
        Dim netcfgSize As Integer = System.Runtime.InteropServices.Marshal.SizeOf(Me.m_NetworkConfig)
        Dim netcfgPtr As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(netcfgSize)
        Dim lastErr As UInt32 = 0
        Dim strErr As String
        ' Kept from the read; ApplyDeviceNetwork takes its own loginID argument.
        Me.m_LoginID = loginID

        ' Copies the current structure into the fresh buffer before the read; fDeleteOld is False
        ' because the buffer held nothing before.
        System.Runtime.InteropServices.Marshal.StructureToPtr(Me.m_NetworkConfig, netcfgPtr, False)
        'NET_DVR_GET_NETCFG_V30
        If Not NET_DVR_GetDVRConfig(loginID, CUInt(1000), -1, netcfgPtr, CType(netcfgSize, System.UInt32), lpReturnSize) Then
            lastErr = NET_DVR_GetLastError()
            strErr = "NET_DVR_GET_NETCFG_V30 failed, error code= " & lastErr
            MessageBox.Show(strErr)
        Else
            ' On success the buffer is marshalled back into the cache, and the address byte arrays
            ' are decoded as text with the system default encoding.
            Me.m_NetworkConfig = System.Runtime.InteropServices.Marshal.PtrToStructure(netcfgPtr, GetType(ClsHCNet.NET_DVR_NETCFG_V30))
            CTxtDevIPv4Address.Text = System.Text.Encoding.Default.GetString(Me.m_NetworkConfig.struEtherNet(0).struDVRIP.sIpV4)
            CTxtDevDefaultGateway.Text = System.Text.Encoding.Default.GetString(Me.m_NetworkConfig.struGatewayIpAddr.sIpV4)
            CTxtDevSubnetMask.Text = System.Text.Encoding.Default.GetString(Me.m_NetworkConfig.struEtherNet(0).struDVRIPMask.sIpV4)
            CTxtDevPreferredDNS.Text = System.Text.Encoding.Default.GetString(Me.m_NetworkConfig.struDnsServer1IpAddr.sIpV4)

            CTxtAlarmIPAddress.Text = System.Text.Encoding.Default.GetString(Me.m_NetworkConfig.struAlarmHostIpAddr.sIpV4)
            CTxtAlarmPort.Text = Convert.ToString(Me.m_NetworkConfig.wAlarmHostIpPort)
            CTxtHTTPPort.Text = Convert.ToString(Me.m_NetworkConfig.wHttpPortNo)
            CTxtDevPort.Text = Convert.ToString(Me.m_NetworkConfig.struEtherNet(0).wDVRPort)

            ' With flags of 0 or 1, the boxes end up locked when either DHCP or PPPoE is on. For
            ' example, DHCP 0 and PPPoE 1: they are unlocked below, then locked again in the PPPoE
            ' branch.
            If m_NetworkConfig.byUseDhcp = 1 Then
                ChkDHCP.Checked = True
                DeviceNetworkReadOnly(True)
            Else
                ChkDHCP.Checked = False
                DeviceNetworkReadOnly(False)
            End If

            If m_NetworkConfig.struPPPoE.dwPPPOE = 1 Then
                ChkPPPoE.Checked = True
                CTxtPPPoEUserID.Text = System.Text.Encoding.Default.GetString(Me.m_NetworkConfig.struPPPoE.sPPPoEUser)
                ' The password is a string field, unlike the user name, which is decoded from
                ' bytes.
                CTxtPPPoEPassword.Text = m_NetworkConfig.struPPPoE.sPPPoEPassword
                DeviceNetworkReadOnly(True)
            Else
                CTxtPPPoEUserID.Text = ""
                CTxtPPPoEPassword.Text = ""
                ChkPPPoE.Checked = False
            End If

            ' Unlocks the boxes when both flags are 0.
            If m_NetworkConfig.byUseDhcp = 0 AndAlso m_NetworkConfig.struPPPoE.dwPPPOE = 0 Then
                DeviceNetworkReadOnly(False)
            End If

        End If
        System.Runtime.InteropServices.Marshal.FreeHGlobal(netcfgPtr)
    End Sub

    ''' <summary>
    ''' Writes the device fields back into m_NetworkConfig and then sends the whole structure. Port
    ''' boxes go through UShort.Parse, so their text must be a number from 0 to 65535.
    ''' </summary>
    Public Sub ApplyDeviceNetwork(ByVal loginID As Integer)
        Dim lastErr As UInt32 = 0
        m_NetworkConfig.struEtherNet(0).struDVRIP.sIpV4 = System.Text.Encoding.Default.GetBytes(CTxtDevIPv4Address.Text.Trim.PadRight(16, Chr(0)).ToCharArray())
        System.Text.Encoding.Default.GetBytes(CTxtDevDefaultGateway.Text.Trim.PadRight(16, Chr(0)).ToCharArray()).CopyTo(Me.m_NetworkConfig.struGatewayIpAddr.sIpV4, 0)

        m_NetworkConfig.struEtherNet(0).struDVRIPMask.sIpV4 = System.Text.Encoding.Default.GetBytes(CTxtDevSubnetMask.Text.Trim.PadRight(16, Chr(0)).ToCharArray()) 'NetMask
        System.Text.Encoding.Default.GetBytes(CTxtDevPreferredDNS.Text.Trim.PadRight(16, Chr(0)).ToCharArray()).CopyTo(Me.m_NetworkConfig.struDnsServer1IpAddr.sIpV4, 0)
        m_NetworkConfig.wHttpPortNo = UShort.Parse(CTxtHTTPPort.Text) 'HttpPort
        m_NetworkConfig.struEtherNet(0).wDVRPort = UShort.Parse(CTxtDevPort.Text)
        System.Text.Encoding.Default.GetBytes(CTxtAlarmIPAddress.Text.Trim.PadRight(16, Chr(0)).ToCharArray()).CopyTo(Me.m_NetworkConfig.struAlarmHostIpAddr.sIpV4, 0)
        m_NetworkConfig.wAlarmHostIpPort = UShort.Parse(CTxtAlarmPort.Text)  'AlarmPort

        If ChkDHCP.Checked Then
            ' This reads the PPPoE flag as it was loaded from the device, before the PPPoE block
            ' below applies the checkbox. When PPPoE is on, the box is unchecked and byUseDhcp
            ' keeps its loaded value.
            If m_NetworkConfig.struPPPoE.dwPPPOE = 1 Then
                MessageBox.Show("设备PPPoE已启用，需要先禁用PPPoE才能启动DHCP自动获取IP！")
                ChkDHCP.Checked = False
            Else
                m_NetworkConfig.byUseDhcp = 1
            End If

        Else
            m_NetworkConfig.byUseDhcp = 0
        End If

        Dim strErr As String
        Dim netcfgSize As Integer
        Dim netcfgPtr As IntPtr
        If ChkPPPoE.Checked Then
            m_NetworkConfig.struPPPoE.dwPPPOE = 1
            Dim sValue As Byte() = System.Text.Encoding.Default.GetBytes(CTxtPPPoEUserID.Text)
            ' Zeroes the user buffer before copying, so a shorter new name leaves none of the old
            ' name's trailing bytes.
            Array.Clear(m_NetworkConfig.struPPPoE.sPPPoEUser, 0, m_NetworkConfig.struPPPoE.sPPPoEUser.Length)
            sValue.CopyTo(m_NetworkConfig.struPPPoE.sPPPoEUser, 0)
            m_NetworkConfig.struPPPoE.sPPPoEPassword = CTxtPPPoEPassword.Text
        Else
            m_NetworkConfig.struPPPoE.dwPPPOE = 0
        End If

        ' The structure is marshalled again into a new unmanaged buffer that is freed after the
        ' set call, whichever way it ends.
        netcfgSize = System.Runtime.InteropServices.Marshal.SizeOf(Me.m_NetworkConfig)
        netcfgPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(netcfgSize)

        System.Runtime.InteropServices.Marshal.StructureToPtr(Me.m_NetworkConfig, netcfgPtr, False)
        'NET_DVR_SET_NETCFG_V30
        If Not NET_DVR_SetDVRConfig(loginID, CUInt(1001), -1, netcfgPtr, CType(netcfgSize, System.UInt32)) Then
            lastErr = NET_DVR_GetLastError()
            strErr = "NET_DVR_SET_NETCFG_V30 failed, error code= " & lastErr
            MessageBox.Show(strErr)
        Else
            MessageBox.Show("设置网络参数成功！")
        End If
        System.Runtime.InteropServices.Marshal.FreeHGlobal(netcfgPtr)
    End Sub

    ''' <summary>
    ''' Sets the tab page texts and field captions from the same "controls/CtlDeviceNetwork"
    ''' language unit that Init reads.
    ''' </summary>
    Public Sub SetLang()
        With G_LangWK.GetUnit("controls").GetUnit("CtlDeviceNetwork")
            TpTCPIP.Text = .GetUnit("TpTCPIP").GetText
            TpPort.Text = .GetUnit("TpPort").GetText
            CChkDHCP.Text = .GetUnit("CChkDHCP").GetText

            CCboAutoNegotiation.CaptionL = .GetUnit("CCboAutoNegotiation").GetText
            CTxtIPv4Address.CaptionL = .GetUnit("CTxtIPv4Address").GetText
            CTxtIPv4SubnetMask.CaptionL = .GetUnit("CTxtIPv4SubnetMask").GetText
            CTxtIPv4DefaultGateway.CaptionL = .GetUnit("CTxtIPv4DefaultGateway").GetText
            CCboIPv6AcceptRouterAdvert.CaptionL = .GetUnit("CCboIPv6AcceptRouterAdvert").GetText
            CTxtIPv6Address.CaptionL = .GetUnit("CTxtIPv6Address").GetText
            CTxtIPv6SubnetMask.CaptionL = .GetUnit("CTxtIPv6SubnetMask").GetText
            CTxtIPv6DefaultGateway.CaptionL = .GetUnit("CTxtIPv6DefaultGateway").GetText
            CTxtHwAddress.CaptionL = .GetUnit("CTxtHwAddress").GetText
            CTxtMTU.CaptionL = .GetUnit("CTxtMTU").GetText
            CTxtDNS0.CaptionL = .GetUnit("CTxtDNS0").GetText
            CTxtDNS1.CaptionL = .GetUnit("CTxtDNS1").GetText

            CTxtPortHTTP.CaptionL = .GetUnit("CTxtPortHTTP").GetText
            CTxtPortRTSP.CaptionL = .GetUnit("CTxtPortRTSP").GetText
            CTxtPortHTTPS.CaptionL = .GetUnit("CTxtPortHTTPS").GetText
            CTxtPortService.CaptionL = .GetUnit("CTxtPortService").GetText

        End With
    End Sub
End Class

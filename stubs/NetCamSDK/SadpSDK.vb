' Stand-in for the vendor's LAN discovery SDK (SADP, the SADP_* functions) that the program reaches as
' ClsSADP, together with the cameras it finds (SimDevices.vb, devices.xml). No packets are sent: a search
' reports each configured device through the callback on the search thread, at once and again every
' SetAutoRequestInterval seconds. ModifyDeviceNetParam_V40 checks the device's admin password and changes
' its network settings, kept in memory and written back to the devices file, so the next report and the
' next HCNetSDK login see them; addresses outside 127.0.0.0/8 are refused. Only the members the program
' calls are here. The error numbers (2001-2006) are the stand-in's own, in the SDK's range.
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Every call stores its error number through Result for SADP_GetLastError and returns 1 on success
''' or 0 on failure. SADP_Start_V40 lets only one search thread run at a time, guarded by m_Sync.
''' That thread reports the devices, then checks its stop event every 200 ms; it reports again only
''' once a nonzero interval is set and that many seconds have passed, so while the interval is 0 it
''' reports once and then waits. SADP_Stop signals the event and waits up to two seconds for the
''' thread; SADP_Clearup only stops the search.
''' </summary>
Public Class SadpSDK
    Private Const SADP_NOT_START As UInteger = 2001, SADP_ALREADY_START As UInteger = 2002, SADP_PARAMETER_ERROR As UInteger = 2003,
        SADP_DEVICE_NOT_FOUND As UInteger = 2004, SADP_PASSWORD_ERROR As UInteger = 2005, SADP_DEVICE_NOT_ACTIVATED As UInteger = 2006

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SADP_DEVICE_INFO
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> Public szSerialNO As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Public szMAC As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Public szIPv4Address As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Public szIPv4SubnetMask As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Public szIPv4Gateway As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=46)> Public szIPv6Address As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=46)> Public szIPv6Gateway As Byte()
        Public dwPort As UInteger
        Public wHttpPort As UShort
        Public wDigitalChannelNum As UShort
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> Public szDeviceSoftwareVersion As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> Public szDSPVersion As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=48)> Public szBootTime As Byte()
        Public byIPv6MaskLen As Byte
        Public bySupport As Byte
        Public byActivated As Byte
        Public byEZVIZCode As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SADP_DEVICE_INFO_V40
        Public struSadpDeviceInfo As SADP_DEVICE_INFO
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SADP_DEV_NET_PARAM
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Public szIPv4Address As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Public szIPv4SubNetMask As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16)> Public szIPv4Gateway As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szIPv6Address As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> Public szIPv6Gateway As Byte()
        Public wPort As UShort
        Public byIPv6MaskLen As Byte
        Public byDhcpEnable As Byte
        Public wHttpPort As UShort
        Public dwSDKOverTLSPort As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=122)> Public byRes As Byte()
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SADP_DEV_RET_NET_PARAM
        Public byRetryModifyTime As Byte
        Public bySurplusLockTime As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=126)> Public byRes As Byte()
    End Structure

    Public Delegate Sub PDEVICE_FIND_CALLBACK_V40(lpDeviceInfo As SADP_DEVICE_INFO_V40, pUserData As IntPtr)

    Private Shared ReadOnly m_Sync As New Object
    Private Shared m_Search As Thread, m_Stop As ManualResetEvent
    Private Shared m_Interval As Integer
    Private Shared m_LastError As UInteger
    Private Shared ReadOnly m_Log As New SdkLog("Sadp")

    Private Shared Function Result(err As UInteger) As Integer
        m_LastError = err
        If err <> 0 Then m_Log.Write(2, "error " & err)
        Return If(err = 0, 1, 0)
    End Function

    Public Shared Function SADP_GetLastError() As UInteger
        Return m_LastError
    End Function

    ''' <summary>
    ''' bAutoDel is ignored here, while the real SDK uses it to ask for old log files to be deleted
    ''' automatically.
    ''' </summary>
    Public Shared Function SADP_SetLogToFile(nLogLevel As Integer, strLogDir As String, bAutoDel As Boolean) As Integer
        Return Result(If(m_Log.Open(nLogLevel, strLogDir), 0UI, SADP_PARAMETER_ERROR))
    End Function

    ''' <summary>Starts a search; each device is reported through the callback on the search thread.</summary>
    Public Shared Function SADP_Start_V40(fDeviceFindCallBack As PDEVICE_FIND_CALLBACK_V40, bInstallNPF As Integer, pUserData As IntPtr) As Integer
        ' bInstallNPF is ignored here, while the real SDK uses it to decide whether to install the
        ' NPF packet-capture driver.
        If fDeviceFindCallBack Is Nothing Then Return Result(SADP_PARAMETER_ERROR)
        SyncLock m_Sync
            If m_Search IsNot Nothing Then Return Result(SADP_ALREADY_START)
            Dim stopEvent As New ManualResetEvent(False)
            m_Stop = stopEvent
            m_Search = New Thread(Sub() Search(fDeviceFindCallBack, pUserData, stopEvent)) With {.IsBackground = True, .Name = "SADP search"}
            m_Search.Start()
        End SyncLock
        m_Log.Write(1, "search started")
        Return Result(0)
    End Function

    Private Shared Sub Search(cb As PDEVICE_FIND_CALLBACK_V40, user As IntPtr, stopEvent As ManualResetEvent)
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do
            For Each d In SimDevices.Devices
                If stopEvent.WaitOne(0) Then Return
                Try
                    cb(Info(d), user)
                Catch ex As Exception                   ' the program's callback failing must not end the search
                End Try
            Next
            clock.Restart()
            Do
                If stopEvent.WaitOne(200) Then Return
            Loop Until m_Interval > 0 AndAlso clock.Elapsed.TotalSeconds >= m_Interval
        Loop
    End Sub

    Private Shared Function Info(d As SimDevice) As SADP_DEVICE_INFO_V40
        SyncLock SimDevices.Lock
            Return New SADP_DEVICE_INFO_V40 With {.struSadpDeviceInfo = New SADP_DEVICE_INFO With {
                .szSerialNO = ToBytes(d.Text("serial"), 48), .szMAC = ToBytes(d.Text("mac"), 20),
                .szIPv4Address = ToBytes(d.Text("ip"), 16), .szIPv4SubnetMask = ToBytes(d.Text("mask"), 16), .szIPv4Gateway = ToBytes(d.Text("gateway"), 16),
                .szIPv6Address = ToBytes(d.Text("ipv6"), 46), .szIPv6Gateway = ToBytes(d.Text("ipv6Gateway"), 46), .byIPv6MaskLen = CByte(d.Int("ipv6MaskLen")),
                .dwPort = CUInt(d.Int("port")), .wHttpPort = CUShort(d.Int("httpPort", 80)), .wDigitalChannelNum = CUShort(d.Channels),
                .szDeviceSoftwareVersion = ToBytes("V" & d.Text("firmware") & " build " & d.Text("build"), 48), .szDSPVersion = ToBytes(d.Text("dsp"), 48),
                .szBootTime = ToBytes(Format(d.BootTime.AddSeconds(d.Int("timeOffset")), "yyyy-MM-dd HH:mm:ss"), 48),
                .byActivated = CByte(If(d.Int("activated", 1) = 1, 0, 1)),
                .bySupport = CByte(d.Int("support", 7)), .byEZVIZCode = 0}}
        End SyncLock
    End Function

    Public Shared Function SADP_SetAutoRequestInterval(dwInterval As UInteger) As Integer
        m_Interval = CInt(dwInterval)
        Return Result(0)
    End Function

    Public Shared Function SADP_Stop() As Integer
        Dim t As Thread
        SyncLock m_Sync
            t = m_Search
            If t Is Nothing Then Return Result(SADP_NOT_START)
            m_Stop.Set()
            m_Search = Nothing
        End SyncLock
        If t IsNot Thread.CurrentThread Then t.Join(2000)
        m_Log.Write(1, "search stopped")
        Return Result(0)
    End Function

    Public Shared Function SADP_Clearup() As Integer
        SADP_Stop()
        Return Result(0)
    End Function

    ''' <summary>Changes the network settings of the device with that MAC, after checking its admin password.</summary>
    Public Shared Function SADP_ModifyDeviceNetParam_V40(sMAC As String, sPassword As String, ByRef lpNetParam As SADP_DEV_NET_PARAM, ByRef lpRetNetParam As SADP_DEV_RET_NET_PARAM, dwOutBuffSize As UInteger) As Integer
        ' dwOutBuffSize is never checked here, while the real SDK takes it as the size of the
        ' buffer behind lpRetNetParam.
        Dim d As SimDevice = SimDevices.FindByMac(sMAC)
        If d Is Nothing Then Return Result(SADP_DEVICE_NOT_FOUND)
        Dim ip As String = FromBytes(lpNetParam.szIPv4Address), mask As String = FromBytes(lpNetParam.szIPv4SubNetMask)
        Dim gateway As String = FromBytes(lpNetParam.szIPv4Gateway), m As Net.IPAddress = Nothing
        SyncLock SimDevices.Lock
            If d.Int("activated", 1) <> 1 Then Return Result(SADP_DEVICE_NOT_ACTIVATED)
            If sPassword <> d.Text("password") Then Return Result(SADP_PASSWORD_ERROR)
            If Not SimDevices.IsLoopback(ip) OrElse Not Net.IPAddress.TryParse(mask, m) OrElse
               (gateway <> "" AndAlso Not Net.IPAddress.TryParse(gateway, m)) OrElse lpNetParam.wPort = 0 Then Return Result(SADP_PARAMETER_ERROR)
            d.SetText("ip", ip) : d.SetText("mask", mask) : d.SetText("gateway", gateway)
            d.SetText("ipv6", FromBytes(lpNetParam.szIPv6Address)) : d.SetText("ipv6Gateway", FromBytes(lpNetParam.szIPv6Gateway))
            d.SetText("ipv6MaskLen", lpNetParam.byIPv6MaskLen) : d.SetText("port", lpNetParam.wPort)
            d.SetText("httpPort", lpNetParam.wHttpPort) : d.SetText("dhcp", lpNetParam.byDhcpEnable)
        End SyncLock
        SimDevices.Save()
        lpRetNetParam = New SADP_DEV_RET_NET_PARAM With {.byRes = New Byte(125) {}}
        m_Log.Write(1, "network of " & sMAC & " changed to " & ip & ":" & lpNetParam.wPort)
        Return Result(0)
    End Function
End Class

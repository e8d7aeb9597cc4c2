' Stand-in for the WMI classes (root\CIMV2) that the program queries, part of the System.Management
' stand-in (see ManagementObjectSearcher.vb): each instance is read from what Linux shows at the
' time of the query. Only the classes and properties the program reads:
'   Win32_OperatingSystem  /etc/os-release, /proc/sys/kernel, /proc/stat, /proc/meminfo (kB), /etc/machine-id
'   Win32_Processor        /proc/cpuinfo, one per physical package; cpufreq for the top clock (MHz)
'   Win32_LogicalDisk      the mounted file systems (DriveInfo; DriveType has WMI's numbers), labels from /dev/disk/by-label
'   Win32_NetworkAdapter   /sys/class/net; physical = backed by a device
'   Win32_PnPEntity        the serial ports (SerialPort.GetPortNames) that a device backs in /sys/class/tty,
'                          captioned "<product or PnP id> (<port>)" as Windows captions "... (COMn)"
' A property Linux does not show (ProcessorId) is Nothing, as WMI gives a null property.
Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices

Friend Module LinuxWmi

    <DllImport("libc", EntryPoint:="realpath")>
    Private Function realpath(ByVal path As String, ByVal resolved As IntPtr) As IntPtr
    End Function

    <DllImport("libc", EntryPoint:="free")>
    Private Sub free(ByVal ptr As IntPtr)
    End Sub

    ''' <summary>The instances of a class, or Nothing for a class this stand-in does not know.</summary>
    Public Function Instances(ByVal className As String) As List(Of Dictionary(Of String, Object))
        Select Case className.ToLowerInvariant()
            Case "win32_operatingsystem" : Return OperatingSystem()
            Case "win32_processor" : Return Processors()
            Case "win32_logicaldisk" : Return LogicalDisks()
            Case "win32_networkadapter" : Return NetworkAdapters()
            Case "win32_pnpentity" : Return SerialPorts()
            Case Else : Return Nothing
        End Select
    End Function

    Private Function NewInstance() As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    End Function

    Private Function ReadText(ByVal path As String) As String
        Try
            Return File.ReadAllText(path).Trim()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function RealPath(ByVal path As String) As String
        Dim p As IntPtr = realpath(path, IntPtr.Zero)
        If p = IntPtr.Zero Then Return Nothing
        Try
            Return Marshal.PtrToStringAnsi(p)
        Finally
            free(p)
        End Try
    End Function

    ' "key<sep>value" lines; the first value of a key wins.
    Private Function KeyValues(ByVal lines As IEnumerable(Of String), ByVal sep As Char) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In lines
            Dim i As Integer = line.IndexOf(sep)
            If i > 0 AndAlso Not d.ContainsKey(line.Substring(0, i).Trim()) Then d(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
        Next
        Return d
    End Function

    Private Function OperatingSystem() As List(Of Dictionary(Of String, Object))
        Dim os As Dictionary(Of String, Object) = NewInstance()
        Dim release As Dictionary(Of String, String) = KeyValues(If(File.Exists("/etc/os-release"), File.ReadAllLines("/etc/os-release"), {}), "="c)
        os("Caption") = If(release.ContainsKey("PRETTY_NAME"), release("PRETTY_NAME").Trim(""""c), Environment.OSVersion.VersionString)
        os("Version") = ReadText("/proc/sys/kernel/osrelease")
        os("BuildNumber") = ReadText("/proc/sys/kernel/version")
        os("OSArchitecture") = If(Environment.Is64BitOperatingSystem, "64-bit", "32-bit")
        os("SerialNumber") = ReadText("/etc/machine-id")
        ' The machine id is written when the system is installed.
        os("InstallDate") = If(File.Exists("/etc/machine-id"), ManagementDateTimeConverter.ToDmtf(File.GetLastWriteTime("/etc/machine-id")), Nothing)
        Dim stat As Dictionary(Of String, String) = KeyValues(File.ReadAllLines("/proc/stat"), " "c)
        os("LastBootUpTime") = If(stat.ContainsKey("btime"), ManagementDateTimeConverter.ToDmtf(DateTimeOffset.FromUnixTimeSeconds(CLng(stat("btime"))).LocalDateTime), Nothing)
        Dim mem As Dictionary(Of String, String) = KeyValues(File.ReadAllLines("/proc/meminfo"), ":"c)
        Dim kB As Func(Of String, Object) = Function(k) If(mem.ContainsKey(k), CObj(ULong.Parse(mem(k).Split(" "c)(0))), Nothing)
        os("TotalVisibleMemorySize") = kB("MemTotal")
        os("FreePhysicalMemory") = If(kB("MemAvailable"), kB("MemFree"))
        Return New List(Of Dictionary(Of String, Object)) From {os}
    End Function

    Private Function Processors() As List(Of Dictionary(Of String, Object))
        ' /proc/cpuinfo holds one block per logical processor, blocks separated by a blank line.
        Dim blocks As New List(Of Dictionary(Of String, String))
        For Each block As String In File.ReadAllText("/proc/cpuinfo").Split({vbLf & vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim kv As Dictionary(Of String, String) = KeyValues(block.Split(vbLf(0)), ":"c)
            If kv.ContainsKey("processor") Then blocks.Add(kv)
        Next
        Dim result As New List(Of Dictionary(Of String, Object))
        For Each package In blocks.GroupBy(Function(b) If(b.ContainsKey("physical id"), b("physical id"), "0"))
            Dim first As Dictionary(Of String, String) = package.First()
            Dim cpu As Dictionary(Of String, Object) = NewInstance()
            cpu("Name") = If(first.ContainsKey("model name"), first("model name"), If(first.ContainsKey("Processor"), first("Processor"), Nothing))
            Dim cores As Integer = package.Where(Function(b) b.ContainsKey("core id")).Select(Function(b) b("core id")).Distinct().Count()
            cpu("NumberOfCores") = CUInt(If(first.ContainsKey("cpu cores"), Integer.Parse(first("cpu cores")), If(cores > 0, cores, package.Count())))
            cpu("NumberOfLogicalProcessors") = CUInt(package.Count())
            cpu("ProcessorId") = Nothing
            Dim maxKHz As String = ReadText("/sys/devices/system/cpu/cpu" & first("processor") & "/cpufreq/cpuinfo_max_freq")
            If maxKHz IsNot Nothing Then
                cpu("MaxClockSpeed") = CUInt(ULong.Parse(maxKHz) \ 1000UL)
            ElseIf first.ContainsKey("cpu MHz") Then
                cpu("MaxClockSpeed") = CUInt(Math.Round(Double.Parse(first("cpu MHz"), Globalization.CultureInfo.InvariantCulture)))
            Else
                cpu("MaxClockSpeed") = Nothing
            End If
            result.Add(cpu)
        Next
        Return result
    End Function

    Private Function LogicalDisks() As List(Of Dictionary(Of String, Object))
        ' Mount point -> device, to find the device's label.
        Dim devices As New Dictionary(Of String, String)
        For Each line As String In File.ReadAllLines("/proc/mounts")
            Dim f As String() = line.Split(" "c)
            If f.Length > 1 Then devices(f(1).Replace("\040", " ")) = f(0)
        Next
        Dim labels As New Dictionary(Of String, String)
        If Directory.Exists("/dev/disk/by-label") Then
            For Each link As String In Directory.GetFiles("/dev/disk/by-label")
                Dim target As String = RealPath(link)
                If target IsNot Nothing Then labels(target) = Path.GetFileName(link).Replace("\x20", " ")
            Next
        End If
        Dim result As New List(Of Dictionary(Of String, Object))
        For Each drive As DriveInfo In DriveInfo.GetDrives()
            Try
                Dim disk As Dictionary(Of String, Object) = NewInstance()
                disk("DeviceID") = drive.Name
                disk("DriveType") = CUInt(drive.DriveType)
                disk("FileSystem") = drive.DriveFormat
                disk("Size") = CULng(drive.TotalSize)
                disk("FreeSpace") = CULng(drive.TotalFreeSpace)
                Dim device As String = If(devices.ContainsKey(drive.Name), RealPath(devices(drive.Name)), Nothing)
                disk("VolumeName") = If(device IsNot Nothing AndAlso labels.ContainsKey(device), labels(device), "")
                result.Add(disk)
            Catch ex As Exception
                ' A mount that cannot be read (no permission, gone) is not listed.
            End Try
        Next
        Return result
    End Function

    Private Function NetworkAdapters() As List(Of Dictionary(Of String, Object))
        Dim result As New List(Of Dictionary(Of String, Object))
        If Not Directory.Exists("/sys/class/net") Then Return result
        For Each dir As String In Directory.GetDirectories("/sys/class/net")
            Dim nic As Dictionary(Of String, Object) = NewInstance()
            Dim name As String = Path.GetFileName(dir)
            Dim driver As String = RealPath(dir & "/device/driver")
            nic("Name") = name
            nic("Description") = If(driver IsNot Nothing, Path.GetFileName(driver), name)
            Dim mac As String = ReadText(dir & "/address")
            nic("MACAddress") = If(String.IsNullOrEmpty(mac) OrElse mac.Replace("0", "").Replace(":", "") = "", Nothing, mac.ToUpperInvariant())
            Dim mbps As Long
            nic("Speed") = If(Long.TryParse(ReadText(dir & "/speed"), mbps) AndAlso mbps > 0, CObj(CULng(mbps) * 1000000UL), Nothing)
            nic("PhysicalAdapter") = Directory.Exists(dir & "/device")
            result.Add(nic)
        Next
        Return result
    End Function

    Private Function SerialPorts() As List(Of Dictionary(Of String, Object))
        Dim result As New List(Of Dictionary(Of String, Object))
        For Each port As String In SerialPort.GetPortNames()
            Dim tty As String = "/sys/class/tty/" & Path.GetFileName(port)
            Dim device As String = RealPath(tty & "/device")
            ' A legacy port without a UART behind it has type 0 (unknown).
            If device Is Nothing OrElse ReadText(tty & "/type") = "0" Then Continue For
            ' USB adapters name their product a level or two up; other ports have a PnP id.
            Dim description As String = Nothing
            Dim up As String = device
            For level As Integer = 0 To 3
                description = ReadText(up & "/product")
                If description IsNot Nothing OrElse up.Length <= 1 Then Exit For
                up = Path.GetDirectoryName(up)
            Next
            If description Is Nothing Then
                Dim hid As String = ReadText(device & "/firmware_node/hid")
                description = If(hid Is Nothing, "Serial port", "Serial port " & hid)
            End If
            Dim entity As Dictionary(Of String, Object) = NewInstance()
            entity("Caption") = description & " (" & port & ")"
            entity("Name") = entity("Caption")
            entity("Description") = description
            entity("DeviceID") = device
            entity("PNPClass") = "Ports"
            result.Add(entity)
        Next
        Return result
    End Function
End Module

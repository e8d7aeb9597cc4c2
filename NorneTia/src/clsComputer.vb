' Takes a snapshot of the local Windows machine from WMI queries and Environment properties: OS
' details, processors, physical memory, fixed disks, physical network adapters and runtime facts.
' The constructor calls GetAll once and caches the result, so SystemInfo shows the state at
' construction time, while each public Get method runs fresh queries when called. Each Get method
' wraps its WMI work in a Try with an empty Catch and returns whatever it filled before a failure,
' so lost data shows up as Nothing, zero or an empty list instead of an exception. The private
' Safe helpers convert raw WMI property values into typed values and fall back in the same way.
Imports System.Management

Public Class ClsComputer

    ''' <summary>
    ''' Holds the result of one GetAll call, with one section per Get method; the lists may be empty
    ''' but are never Nothing after GetAll.
    ''' </summary>
    Public Class ClsSystemInfo
        Public Property OS As ClsOSInfo
        Public Property CPU As List(Of ClsCpuInfo)
        Public Property Memory As ClsMemoryInfo
        Public Property Disks As List(Of ClsDiskInfo)
        Public Property Network As List(Of ClsNetworkInfo)
        Public Property Runtime As ClsRuntimeInfo
    End Class

    Public Class ClsOSInfo
        Public Property Caption As String
        Public Property Version As String
        Public Property BuildNumber As String
        Public Property OSArchitecture As String
        ''' <summary>
        ''' Nullable because SafeDate returns Nothing when WMI gives no value or a string it cannot
        ''' convert.
        ''' </summary>
        Public Property InstallDate As Date?
        Public Property LastBootUpTime As Date?
        Public Property SerialNumber As String
        Public Property MachineName As String
        Public Property UserDomainName As String
        Public Property UserName As String
        Public Property Is64BitOS As Boolean
        Public Property OSVersionRaw As String
    End Class

    Public Class ClsCpuInfo
        Public Property Name As String
        Public Property Cores As Integer
        Public Property LogicalProcessors As Integer
        Public Property ProcessorId As String
        Public Property MaxClockMHz As Integer
    End Class

    Public Class ClsMemoryInfo
        Public Property TotalMB As Long
        Public Property FreeMB As Long
        Public Property UsedMB As Long
    End Class

    Public Class ClsDiskInfo
        Public Property Drive As String
        Public Property VolumeName As String
        Public Property FileSystem As String
        Public Property SizeGB As Double
        Public Property FreeGB As Double
    End Class

    Public Class ClsNetworkInfo
        Public Property Name As String
        Public Property Description As String
        Public Property MAC As String
        ''' <summary>
        ''' Holds WMI's reported speed as a plain number; it is 0 when the value is absent or does
        ''' not parse as ULong.
        ''' </summary>
        Public Property Speedbps As ULong
    End Class

    Public Class ClsRuntimeInfo
        Public Property FrameworkVersion As String
        Public Property OSVersionRaw As String
        Public Property Is64BitOS As Boolean
        Public Property Is64BitProcess As Boolean
        Public Property ProcessorCount As Integer
    End Class


    Private m_SysInfo As ClsSystemInfo

    Public ReadOnly Property SystemInfo As ClsSystemInfo
        Get
            Return m_SysInfo
        End Get
    End Property

    ''' <summary>
    ''' Runs every query synchronously, so constructing an instance waits for all WMI calls to
    ''' finish.
    ''' </summary>
    Public Sub New()
        m_SysInfo = GetAll()
    End Sub

    Public Function GetAll() As ClsSystemInfo
        Dim info As New ClsSystemInfo
        info.OS = GetOSInfo()
        info.CPU = GetCpuInfo()
        info.Memory = GetMemoryInfo()
        info.Disks = GetLogicalDisks()
        info.Network = GetNetworkAdapters()
        info.Runtime = GetRuntimeInfo()
        Return info
    End Function


    Public Function GetOSInfo() As ClsOSInfo
        Dim info As New ClsOSInfo()

        Try
            Using searcher As New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
            Using results As ManagementObjectCollection = searcher.Get()
            ' Win32_OperatingSystem normally yields one instance, and Exit For makes sure only the
            ' first is read.
            For Each os As ManagementObject In results
                info.Caption = SafeStr(os("Caption"))
                info.Version = SafeStr(os("Version"))
                info.BuildNumber = SafeStr(os("BuildNumber"))
                info.OSArchitecture = SafeStr(os("OSArchitecture"))
                info.InstallDate = SafeDate(os("InstallDate"))
                info.LastBootUpTime = SafeDate(os("LastBootUpTime"))
                info.SerialNumber = SafeStr(os("SerialNumber"))
                Exit For
            Next
            End Using
            End Using
        Catch
        End Try

        ' These values are set outside the Try, so they are filled even when the WMI query throws.
        info.MachineName = Environment.MachineName
        info.UserDomainName = Environment.UserDomainName
        info.UserName = Environment.UserName
        info.Is64BitOS = Environment.Is64BitOperatingSystem
        info.OSVersionRaw = Environment.OSVersion.VersionString

        Return info
    End Function



    Public Function GetCpuInfo() As List(Of ClsCpuInfo)
        Dim cpu As New List(Of ClsCpuInfo)

        Try
            Dim cpuQuery As String = "SELECT Name,NumberOfCores,NumberOfLogicalProcessors,ProcessorId,MaxClockSpeed " &
                                 "FROM Win32_Processor"
            Using searcher As New ManagementObjectSearcher(cpuQuery)
            Using results As ManagementObjectCollection = searcher.Get()
            For Each item As ManagementObject In results
                cpu.Add(New ClsCpuInfo With {
                .Name = SafeStr(item("Name")),
                .Cores = SafeInt(item("NumberOfCores")),
                .LogicalProcessors = SafeInt(item("NumberOfLogicalProcessors")),
                .ProcessorId = SafeStr(item("ProcessorId")),
                .MaxClockMHz = SafeInt(item("MaxClockSpeed"))
            })
            Next
            End Using
            End Using
        Catch
        End Try

        ' This is the fallback when the query fails or returns no rows. Environment.ProcessorCount
        ' is a logical count, so Cores can overstate physical cores here. ProcessorId stays
        ' Nothing and MaxClockMHz stays 0.
        If cpu.Count = 0 Then
            cpu.Add(New ClsCpuInfo With {
            .Name = "Unknown",
            .Cores = Environment.ProcessorCount,
            .LogicalProcessors = Environment.ProcessorCount
        })
        End If

        Return cpu
    End Function


    Public Function GetMemoryInfo() As ClsMemoryInfo
        Dim mem As New ClsMemoryInfo()

        Try
            Using searcher As New ManagementObjectSearcher("SELECT TotalVisibleMemorySize, FreePhysicalMemory FROM Win32_OperatingSystem")
            Using results As ManagementObjectCollection = searcher.Get()
            For Each os As ManagementObject In results
                ' WMI reports these sizes in kilobytes. For example, 16,777,216 KB \ 1024 gives
                ' 16,384 MB; integer division drops any remainder, so 1,500 KB gives 1 MB.
                Dim totalKB As ULong = SafeULong(os("TotalVisibleMemorySize"))
                Dim freeKB As ULong = SafeULong(os("FreePhysicalMemory"))

                mem.TotalMB = CLng(totalKB \ 1024UL)
                mem.FreeMB = CLng(freeKB \ 1024UL)
                ' UsedMB is computed from the already truncated values. If the query fails, all
                ' three fields keep their default of 0.
                mem.UsedMB = mem.TotalMB - mem.FreeMB
                Exit For
            Next
            End Using
            End Using
        Catch
        End Try

        Return mem
    End Function


    Public Function GetLogicalDisks() As List(Of ClsDiskInfo)
        Dim disks As New List(Of ClsDiskInfo)

        Try
            ' DriveType=3 keeps only local fixed disks. DriveType is selected but not stored in
            ' the result.
            Dim diskQuery As String = "SELECT DeviceID, FileSystem, Size, FreeSpace, VolumeName, DriveType " &
                                  "FROM Win32_LogicalDisk WHERE DriveType=3"
            Using searcher As New ManagementObjectSearcher(diskQuery)
            Using results As ManagementObjectCollection = searcher.Get()
            For Each drive As ManagementObject In results
                ' A missing Size or FreeSpace becomes 0 through SafeULong, so the disk is still
                ' listed with 0 GB.
                Dim sizeBytes As ULong = SafeULong(drive("Size"))
                Dim freeBytes As ULong = SafeULong(drive("FreeSpace"))

                disks.Add(New ClsDiskInfo With {
                .Drive = SafeStr(drive("DeviceID")),
                .VolumeName = SafeStr(drive("VolumeName")),
                .FileSystem = SafeStr(drive("FileSystem")),
                .SizeGB = Math.Round(sizeBytes / 1024.0 / 1024.0 / 1024.0, 2),
                .FreeGB = Math.Round(freeBytes / 1024.0 / 1024.0 / 1024.0, 2)
            })
            Next
            End Using
            End Using
        Catch
        End Try

        Return disks
    End Function


    Public Function GetNetworkAdapters() As List(Of ClsNetworkInfo)
        Dim nics As New List(Of ClsNetworkInfo)

        Try
            ' PhysicalAdapter=True filters out adapters that WMI does not mark as physical.
            Dim nicQuery As String = "SELECT Name, Description, MACAddress, Speed FROM Win32_NetworkAdapter " &
                                 "WHERE PhysicalAdapter=True"
            Using searcher As New ManagementObjectSearcher(nicQuery)
            Using results As ManagementObjectCollection = searcher.Get()
            For Each nic As ManagementObject In results
                ' An exception partway through the loop leaves the adapters already added in the
                ' list, so the result can be partial.
                nics.Add(New ClsNetworkInfo With {
                .Name = SafeStr(nic("Name")),
                .Description = SafeStr(nic("Description")),
                .MAC = SafeStr(nic("MACAddress")),
                .Speedbps = SafeULong(nic("Speed"))
            })
            Next
            End Using
            End Using
        Catch
        End Try

        Return nics
    End Function


    Public Function GetRuntimeInfo() As ClsRuntimeInfo
        Dim info As New ClsRuntimeInfo()

        ' Only Environment properties are read here, so the Try merely guards against unexpected
        ' exceptions; the fields keep their defaults if one occurs.
        Try
            info.FrameworkVersion = Environment.Version.ToString()
            info.OSVersionRaw = Environment.OSVersion.VersionString
            info.Is64BitOS = Environment.Is64BitOperatingSystem
            info.Is64BitProcess = Environment.Is64BitProcess
            info.ProcessorCount = Environment.ProcessorCount
        Catch
        End Try

        Return info
    End Function


    Private Function SafeStr(ByVal value As Object) As String
        ' Returns Nothing instead of an empty string, so callers must expect Nothing for absent
        ' WMI properties.
        If value Is Nothing Then Return Nothing
        Return value.ToString()
    End Function

    Private Function SafeInt(ByVal value As Object) As Integer
        If value Is Nothing Then Return 0
        Dim i As Integer
        ' Parses the value as text, so a number outside the Integer range or a non-numeric value
        ' yields 0, the same result as a missing value.
        If Integer.TryParse(value.ToString(), i) Then Return i
        Return 0
    End Function

    Private Function SafeULong(ByVal value As Object) As ULong
        If value Is Nothing Then Return 0
        Dim u As ULong
        ' A negative or non-numeric value fails TryParse and gives 0UL.
        If ULong.TryParse(value.ToString(), u) Then Return u
        Return 0UL
    End Function

    Private Function SafeDate(ByVal value As Object) As Date?
        Try
            If value Is Nothing Then Return Nothing
            Dim s = value.ToString()
            If s.Length = 0 Then Return Nothing
            ' WMI dates are DMTF-formatted strings; ManagementDateTimeConverter turns them into a
            ' Date, and any conversion exception is caught below and gives Nothing.
            Return ManagementDateTimeConverter.ToDateTime(s)
        Catch
            Return Nothing
        End Try
    End Function

End Class

' Stand-in for the network cameras behind the vendor's network-camera SDKs (HCNetSDK, PlayCtrl, SADP):
' the devices themselves are not rebuilt. They are read from devices.xml (beside the program, or the file
' named by the environment variable NETCAMSDK_DEVICES); settings that a real device would keep (name,
' network, time, presets, OSD strings, rotation) are written back to that file. Pan/tilt/zoom and
' logins live in memory. Devices stay on loopback: an address outside 127.0.0.0/8 is refused.
Imports System.IO
Imports System.Threading
Imports System.Xml

''' <summary>One simulated camera: its element in devices.xml plus the live state of its head.</summary>
Friend Class SimDevice
    Friend ReadOnly Node As XmlElement
    Friend ReadOnly BootTime As Date = Now
    Private ReadOnly m_Moves As New Dictionary(Of Integer, Integer)   ' PTZ command -> speed
    Private m_Stamp As Date = Now
    Friend Pan, Tilt, Zoom, Focus, Iris As Double

    Friend Sub New(node As XmlElement)
        Me.Node = node
        Pan = Num("pan", 0) : Tilt = Num("tilt", 0) : Zoom = Math.Max(1.0, Num("zoom", 1))
    End Sub

    ''' <summary>Attributes are read and written under the store's lock (taken before the head's, never after).</summary>
    Friend Function Text(name As String, Optional def As String = "") As String
        SyncLock SimDevices.Lock
            Return If(Node.HasAttribute(name), Node.GetAttribute(name), def)
        End SyncLock
    End Function
    Friend Function Int(name As String, Optional def As Integer = 0) As Integer
        Dim v As Integer
        Return If(Integer.TryParse(Text(name), v), v, def)
    End Function
    Friend Function Num(name As String, def As Double) As Double
        Dim v As Double
        Return If(Double.TryParse(Text(name), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v), v, def)
    End Function
    Friend Sub SetText(name As String, value As Object)
        SyncLock SimDevices.Lock
            Node.SetAttribute(name, Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
        End SyncLock
    End Sub

    Friend ReadOnly Property Name As String
        Get
            Return Text("name", "Camera")
        End Get
    End Property
    Friend ReadOnly Property Channels As Integer
        Get
            Return Math.Max(1, Int("channels", 1))
        End Get
    End Property
    Friend ReadOnly Property HasPTZ As Boolean
        Get
            Return Int("ptz") = 1
        End Get
    End Property
    Friend ReadOnly Property MaxPresets As Integer
        Get
            Return If(HasPTZ, Int("maxPresets", 255), 0)
        End Get
    End Property
    Friend ReadOnly Property DeviceTime As Date
        Get
            Return Now.AddSeconds(Int("timeOffset"))
        End Get
    End Property

    ''' <summary>A child element of one kind (preset, osd) by its "no" attribute (and "channel", for OSD strings).</summary>
    Friend Function Child(kind As String, no As Integer, create As Boolean, Optional channel As Integer = 0) As XmlElement
        Dim ch As String = If(channel > 0, CStr(channel), "")
        For Each e As XmlElement In Node.GetElementsByTagName(kind)
            If e.GetAttribute("no") = CStr(no) AndAlso e.GetAttribute("channel") = ch Then Return e
        Next
        If Not create Then Return Nothing
        Dim n As XmlElement = Node.OwnerDocument.CreateElement(kind)
        n.SetAttribute("no", CStr(no))
        If ch <> "" Then n.SetAttribute("channel", ch)
        Node.AppendChild(n)
        Return n
    End Function

    ''' <summary>Advances the head by the time passed since the last call, for every move running.</summary>
    Friend Sub UpdateHead()
        Dim maxZoom As Double = Num("maxZoom", 20)
        SyncLock m_Moves
            Dim dt As Double = (Now - m_Stamp).TotalSeconds
            m_Stamp = Now
            For Each kv In m_Moves
                Dim deg As Double = kv.Value * 10 * dt / Zoom      ' speed 1..7 = 10..70 degrees a second at 1x
                Select Case kv.Key
                    Case 21 : Tilt -= deg
                    Case 22 : Tilt += deg
                    Case 23 : Pan -= deg
                    Case 24, 29 : Pan += deg
                    Case 11 : Zoom *= Math.Pow(1.0 + 0.15 * kv.Value, dt)
                    Case 12 : Zoom /= Math.Pow(1.0 + 0.15 * kv.Value, dt)
                    Case 13 : Focus -= kv.Value * dt
                    Case 14 : Focus += kv.Value * dt
                    Case 15 : Iris += kv.Value * dt
                    Case 16 : Iris -= kv.Value * dt
                End Select
            Next
            Pan = ((Pan Mod 360) + 360) Mod 360
            Tilt = Math.Max(-15, Math.Min(90, Tilt))
            Zoom = Math.Max(1, Math.Min(maxZoom, Zoom))
            Focus = Math.Max(-10, Math.Min(10, Focus))
            Iris = Math.Max(-5, Math.Min(5, Iris))
        End SyncLock
    End Sub

    Friend Sub Move(cmd As Integer, speed As Integer, start As Boolean)
        UpdateHead()
        SyncLock m_Moves
            If start Then m_Moves(cmd) = Math.Max(1, Math.Min(7, speed)) Else m_Moves.Remove(cmd)
        End SyncLock
    End Sub

    Friend Sub Place(p As Double, t As Double, z As Double)
        SyncLock m_Moves
            m_Moves.Clear()
            m_Stamp = Now
            Pan = p : Tilt = t : Zoom = z
        End SyncLock
        UpdateHead()
    End Sub
End Class

''' <summary>The devices file, shared by the three SDK stand-ins.</summary>
Friend Module SimDevices
    Friend ReadOnly Lock As New Object
    Private m_Doc As XmlDocument
    Private m_Path As String
    Private m_Devices As List(Of SimDevice)

    Friend ReadOnly Property Devices As List(Of SimDevice)
        Get
            SyncLock Lock
                If m_Devices Is Nothing Then Load()
                Return New List(Of SimDevice)(m_Devices)
            End SyncLock
        End Get
    End Property

    Private Sub Load()
        m_Path = Environment.GetEnvironmentVariable("NETCAMSDK_DEVICES")
        If String.IsNullOrEmpty(m_Path) Then
            m_Path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.xml")
        End If
        m_Doc = New XmlDocument()
        m_Devices = New List(Of SimDevice)
        If File.Exists(m_Path) Then
            m_Doc.Load(m_Path)
            For Each e As XmlElement In m_Doc.GetElementsByTagName("device")
                m_Devices.Add(New SimDevice(e))
            Next
        End If
    End Sub

    ''' <summary>Writes the device settings back, so that a later start (and the other SDKs) see them.</summary>
    Friend Sub Save()
        SyncLock Lock
            If m_Doc IsNot Nothing AndAlso m_Doc.DocumentElement IsNot Nothing Then
                Try
                    m_Doc.Save(m_Path)
                Catch ex As IOException
                Catch ex As UnauthorizedAccessException
                End Try
            End If
        End SyncLock
    End Sub

    ''' <summary>The device answering at address:port, or Nothing.</summary>
    Friend Function Find(address As String, port As Integer) As SimDevice
        If address = "localhost" Then address = "127.0.0.1"
        For Each d In Devices
            If d.Text("ip") = address AndAlso d.Int("port") = port Then Return d
        Next
        Return Nothing
    End Function

    Friend Function FindByMac(mac As String) As SimDevice
        Dim key As String = NormMac(mac)
        For Each d In Devices
            If NormMac(d.Text("mac")) = key Then Return d
        Next
        Return Nothing
    End Function

    Private Function NormMac(mac As String) As String
        Return (If(mac, "")).Replace(vbNullChar, "").Replace(":", "-").Trim().ToUpperInvariant()
    End Function

    Friend Function IsLoopback(address As String) As Boolean
        Dim ip As Net.IPAddress = Nothing
        Return Net.IPAddress.TryParse(address, ip) AndAlso ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork AndAlso ip.GetAddressBytes()(0) = 127
    End Function

    ''' <summary>Windows-style paths from the program, made usable on this system.</summary>
    Friend Function LocalPath(p As String) As String
        If Path.DirectorySeparatorChar = "/"c AndAlso p IsNot Nothing Then p = p.Replace("\"c, "/"c)
        Return p
    End Function

    ''' <summary>NUL-terminated text from a fixed byte field.</summary>
    Friend Function FromBytes(b As Byte(), Optional enc As Text.Encoding = Nothing) As String
        If b Is Nothing Then Return ""
        Dim n As Integer = Array.IndexOf(b, CByte(0))
        If n < 0 Then n = b.Length
        Return (If(enc, Text.Encoding.ASCII)).GetString(b, 0, n)
    End Function

    ''' <summary>A fixed byte field of the given size holding text (cut to fit, NUL padded).</summary>
    Friend Function ToBytes(s As String, size As Integer, Optional enc As Text.Encoding = Nothing) As Byte()
        Dim b(size - 1) As Byte
        Dim src As Byte() = (If(enc, Text.Encoding.ASCII)).GetBytes(If(s, ""))
        Array.Copy(src, b, Math.Min(src.Length, size - 1))
        Return b
    End Function

    Friend Function Gbk() As Text.Encoding
        Try
            Return Text.Encoding.GetEncoding("GBK")
        Catch ex As Exception
            Return Text.Encoding.UTF8
        End Try
    End Function
End Module

''' <summary>The SDK log files switched on by SetLogToFile / SetHLogFlag.</summary>
Friend Class SdkLog
    Private ReadOnly m_Prefix As String
    Private m_Dir As String
    Friend Level As Integer

    Friend Sub New(prefix As String)
        m_Prefix = prefix
    End Sub

    Friend Function Open(level As Integer, dir As String) As Boolean
        Try
            dir = LocalPath(If(String.IsNullOrEmpty(dir), Path.Combine(Path.GetTempPath(), "SdkLog"), dir))
            Directory.CreateDirectory(dir)
            m_Dir = dir
            Me.Level = level
            Write(1, "log level " & level)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Friend Sub Write(lvl As Integer, msg As String)
        If m_Dir Is Nothing OrElse lvl > Level Then Return
        SyncLock Me
            Try
                File.AppendAllText(Path.Combine(m_Dir, m_Prefix & "_" & Format(Now, "yyyyMMdd") & ".log"),
                                   Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & " [" & Thread.CurrentThread.ManagedThreadId & "] " & msg & Environment.NewLine)
            Catch ex As IOException
            End Try
        End SyncLock
    End Sub
End Class

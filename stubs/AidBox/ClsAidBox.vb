' Stand-in for one "aid" box (辅助设备), the network controller beside a camera that drives its
' fill lights, colour lamp, capture sync, wiper, lens and pan/tilt head, reports its sensors and
' takes firmware upgrades, as SysAid (ClsAid) speaks to it. Written from ClsAid's frames:
' it keeps what each set command sets, reports it in the 0x50 status frame (the blocks ClsAid
' parses), acknowledges every command with the same command byte and a status (0 done, 1 refused),
' answers search, verify (through ModAid.GetAidVerify), network change, restart, and runs the
' upgrade handshake, checking the file header's "_JYZF_" mark and CRC-16. Address, MAC and sensor
' readings come from its settings (a [box] section of aidboxes.cfg).
Imports SysAid

Public Class ClsAidBox

    ' Bodies of the status blocks, at the offsets ClsAid.GetLightInfo ... GetExtendInfo read.
    Private m_Light(54) As Byte
    Private m_Colour(10) As Byte
    Private m_Capture(27) As Byte
    Private m_Wiper(6) As Byte
    Private m_Extend(40) As Byte

    Private ReadOnly m_Factory As Byte()()
    Private m_Saved As Byte()()

    Private m_PeriodicStart(1) As Date

    ' Upgrade in progress: armed by 0x59, header taken by 0x61, data by 0x62.
    Private m_UpgradeArmed As Boolean
    Private m_UpgradeDataLen As Integer
    Private m_UpgradePackages As Integer
    Private m_NextPackage As Integer
    Private m_UpgradeImage As IO.MemoryStream

    Public Property IP As String
    Public Property MAC As String
    Public Property Mask As String
    Public Property Gateway As String
    Public Property DNS As String
    Public Property Port As Integer

    ''' <summary>Lens command of the button held down (A0-A6), 0 when released.</summary>
    Public Property LensMoving As Byte
    Public Property LensGroup As Byte
    Public Property LensChannel As Byte
    Public Property LensStep As Byte = 1
    ''' <summary>Pan/tilt direction (0 up, 1 down, 2 left, 3 right) and speed of the last move.</summary>
    Public Property PtzMoving As Boolean
    Public Property PtzDirection As Byte
    Public Property PtzSpeed As Byte
    Public Property SingleWipes As Integer
    Public Property CaptureRunning As Boolean
    Public Property Restarts As Integer
    ''' <summary>The data part of the last firmware taken whole, and the 0x63 result sent (-1 none).</summary>
    Public Property Firmware As Byte()
    Public Property UpgradeResult As Integer = -1

    ''' <summary>
    ''' Settings by name: ip, mac, mask, gateway, dns, port, and the sensor readings temperature,
    ''' humidity, roll, pitch, heading, horizontal, vertical, gyro_temperature, barometric,
    ''' altitude, temperature2, humidity2, leak, step_down. A reading left out is reported with the
    ''' box's "no reading" marker.
    ''' </summary>
    Public Sub New(ByVal settings As IDictionary(Of String, String))
        IP = Setting(settings, "ip", "127.0.0.1")
        MAC = GetMacFormat(GetMacBytes(Setting(settings, "mac", "02:00:00:00:A1:01")), 0)
        Mask = Setting(settings, "mask", "255.0.0.0")
        Gateway = Setting(settings, "gateway", "127.0.0.1")
        DNS = Setting(settings, "dns", "127.0.0.1")
        Port = CInt(Setting(settings, "port", CStr(ClsAid.UDP_TARGET_PORT)))

        Const NO_READING As String = "536870912"
        PutSingle(m_Light, 11, Setting(settings, "temperature", "65535"))
        PutSingle(m_Light, 19, Setting(settings, "humidity", NO_READING))
        PutSingle(m_Light, 23, Setting(settings, "roll", NO_READING))
        PutSingle(m_Light, 27, Setting(settings, "pitch", NO_READING))
        PutSingle(m_Light, 31, Setting(settings, "heading", NO_READING))
        PutSingle(m_Light, 35, Setting(settings, "horizontal", NO_READING))
        PutSingle(m_Light, 39, Setting(settings, "vertical", NO_READING))
        PutSingle(m_Light, 43, Setting(settings, "gyro_temperature", NO_READING))
        PutInt(m_Light, 47, CInt(Setting(settings, "barometric", "536870911")), 4)
        PutInt(m_Light, 51, CInt(Setting(settings, "altitude", "536870911")), 4)
        m_Extend(0) = CByte(Setting(settings, "step_down", "255"))
        m_Extend(2) = CByte(Setting(settings, "leak", "255"))
        PutSingle(m_Extend, 3, Setting(settings, "temperature2", NO_READING))
        PutSingle(m_Extend, 7, Setting(settings, "humidity2", NO_READING))

        ' Factory settings: manual white light at 50 %, colour lamp off, wiper speed 1.
        m_Light(2) = 50
        m_Light(3) = 50
        m_Light(6) = 50
        m_Wiper(6) = 1
        m_Factory = Snapshot()
        m_Saved = Snapshot()
    End Sub

    Private Shared Function Setting(ByVal settings As IDictionary(Of String, String), ByVal name As String, ByVal fallback As String) As String
        Dim value As String = Nothing
        If settings IsNot Nothing AndAlso settings.TryGetValue(name, value) AndAlso Trim(value) <> "" Then Return Trim(value)
        Return fallback
    End Function

    Private Shared Sub PutSingle(ByVal block() As Byte, ByVal pos As Integer, ByVal value As String)
        Dim bytes() As Byte = BitConverter.GetBytes(Single.Parse(value, Globalization.CultureInfo.InvariantCulture))
        If BitConverter.IsLittleEndian Then Array.Reverse(bytes)
        Buffer.BlockCopy(bytes, 0, block, pos, 4)
    End Sub

    Private Shared Sub PutInt(ByVal block() As Byte, ByVal pos As Integer, ByVal value As Long, ByVal size As Integer)
        For i As Integer = 0 To size - 1
            block(pos + i) = CByte((value >> (8 * (size - 1 - i))) And &HFF)
        Next
    End Sub

    Private Function Snapshot() As Byte()()
        Return {CType(m_Light.Clone, Byte()), CType(m_Colour.Clone, Byte()), CType(m_Capture.Clone, Byte()),
                CType(m_Wiper.Clone, Byte()), CType(m_Extend.Clone, Byte())}
    End Function

    Private Sub Restore(ByVal blocks As Byte()())
        m_Light = CType(blocks(0).Clone, Byte())
        m_Colour = CType(blocks(1).Clone, Byte())
        m_Capture = CType(blocks(2).Clone, Byte())
        m_Wiper = CType(blocks(3).Clone, Byte())
        m_Extend = CType(blocks(4).Clone, Byte())
    End Sub

    ''' <summary>
    ''' True when a frame's target MAC is this box or the broadcast MAC.
    ''' </summary>
    Public Function IsTarget(ByVal frame() As Byte) As Boolean
        Dim target As String = GetMacFormat(frame, 6)
        Return target = MAC OrElse target = "FF:FF:FF:FF:FF:FF"
    End Function

    ''' <summary>
    ''' A frame from this box: AA 55, its IP and MAC, LEN (data + 3), the command, the data and the
    ''' 16-bit sum of bytes 2 through the last data byte, high byte first.
    ''' </summary>
    Public Function BuildFrame(ByVal cmd As Byte, ByVal data() As Byte) As Byte()
        If data Is Nothing Then data = New Byte() {}
        Dim frame(15 + data.Length) As Byte
        frame(0) = ClsAid.CMD_HEAD1
        frame(1) = ClsAid.CMD_HEAD2
        Buffer.BlockCopy(GetIPBytes(IP), 0, frame, 2, 4)
        Buffer.BlockCopy(GetMacBytes(MAC), 0, frame, 6, 6)
        frame(12) = CByte(data.Length + 3)
        frame(13) = cmd
        Buffer.BlockCopy(data, 0, frame, 14, data.Length)
        Dim sum As Integer = 0
        For i As Integer = 2 To 13 + data.Length
            sum += frame(i)
        Next
        frame(14 + data.Length) = CByte((sum >> 8) And &HFF)
        frame(15 + data.Length) = CByte(sum And &HFF)
        Return frame
    End Function

    ''' <summary>
    ''' The 0x50 status frame: light, colour, capture, wiper and extend blocks, each as flag,
    ''' length, body, with the device time and the periodic lights' state taken now.
    ''' </summary>
    Public Function StatusFrame() As Byte()
        SyncLock Me
            Dim stamp As Date = Date.Now
            m_Light(16) = CByte(stamp.Hour)
            m_Light(17) = CByte(stamp.Minute)
            m_Light(18) = CByte(stamp.Second)
            UpdatePeriodic(12, 0, stamp)
            UpdatePeriodic(32, 1, stamp)
            Dim data As New List(Of Byte)
            Dim blocks As Byte()() = {m_Light, m_Colour, m_Capture, m_Wiper, m_Extend}
            For flag As Integer = 0 To blocks.Length - 1
                data.Add(CByte(flag))
                data.Add(CByte(blocks(flag).Length))
                data.AddRange(blocks(flag))
            Next
            Return BuildFrame(ClsAid.NET_CMD_INFO_INQUIRE, data.ToArray)
        End SyncLock
    End Function

    ' A started periodic light is on for its on-time, then off for its off-time (minutes), over
    ' and over; the progress is the minutes spent in the current cycle.
    Private Sub UpdatePeriodic(ByVal pos As Integer, ByVal index As Integer, ByVal stamp As Date)
        If m_Extend(pos + 5) <> 1 Then Return
        Dim onTime As Integer = CInt(m_Extend(pos + 1)) << 8 Or m_Extend(pos + 2)
        Dim cycle As Integer = onTime + (CInt(m_Extend(pos + 3)) << 8 Or m_Extend(pos + 4))
        If cycle = 0 Then Return
        Dim minute As Integer = CInt(Int((stamp - m_PeriodicStart(index)).TotalMinutes)) Mod cycle
        m_Extend(pos + 6) = If(minute < onTime, CByte(1), CByte(0))
        PutInt(m_Extend, pos + 7, minute, 2)
    End Sub

    ''' <summary>
    ''' Carries out one command addressed to this box and gives the frames it answers with, in
    ''' order.
    ''' </summary>
    Public Function Handle(ByVal cmd As Byte, ByVal data() As Byte) As List(Of Byte())
        If data Is Nothing Then data = New Byte() {}
        Dim replies As New List(Of Byte())
        SyncLock Me
            Select Case cmd
                Case ClsAid.NET_CMD_SEEK_EQUIPMENT
                    Dim reply As New List(Of Byte) From {0, CByte(Port >> 8), CByte(Port And &HFF)}
                    reply.AddRange(GetIPBytes(Mask))
                    reply.AddRange(GetIPBytes(Gateway))
                    reply.AddRange(GetIPBytes(DNS))
                    reply.AddRange(GetMacBytes(MAC))
                    reply.AddRange(GetIPBytes(IP))
                    replies.Add(BuildFrame(cmd, reply.ToArray))
                    Return replies

                Case ClsAid.NET_CMD_INFO_INQUIRE
                    replies.Add(StatusFrame())
                    Return replies

                Case ClsAid.NET_CMD_VERIFY
                    Dim answer As UInt16 = GetAidVerify(data)
                    replies.Add(BuildFrame(cmd, {CByte(answer >> 8), CByte(answer And &HFF)}))
                    Return replies

                Case ClsAid.NET_CMD_UPGRADE_RESET
                    ' The box goes into its boot loader and affirms with its address at byte 14.
                    m_UpgradeArmed = True
                    m_UpgradeImage = Nothing
                    replies.Add(BuildFrame(ClsAid.NET_CMD_BOOTUPGRADE_AFFIRM, GetIPBytes(IP)))
                    Return replies

                Case ClsAid.NET_CMD_UPGRADE_CHECK
                    Dim status As Byte = CheckUpgradeHeader(data)
                    replies.Add(BuildFrame(cmd, {status}))
                    If status <> ClsAid.UPGRADE_CHECK_OK AndAlso m_UpgradeArmed Then
                        ' A refused header ends the upgrade: result 1 (check error).
                        m_UpgradeArmed = False
                        UpgradeResult = ClsAid.UPGRADE_RESULT_ERROR_CHECK
                        replies.Add(BuildFrame(ClsAid.NET_CMD_UPGRADE_RESULT, {CByte(UpgradeResult)}))
                    End If
                    Return replies

                Case ClsAid.NET_CMD_UPGRADE_DATA
                    TakeUpgradeData(data, replies)
                    Return replies

                Case ClsAid.NET_CMD_SET_NET
                    If data.Length <> 12 Then Exit Select
                    ' Acknowledged from the old address; the new one holds from then on.
                    replies.Add(BuildFrame(cmd, {0}))
                    IP = GetIPFormat(data, 0)
                    Mask = GetIPFormat(data, 4)
                    Gateway = GetIPFormat(data, 8)
                    Return replies

                Case ClsAid.NET_CMD_RESET
                    replies.Add(BuildFrame(cmd, {0}))
                    Restart()
                    Return replies
            End Select

            replies.Add(BuildFrame(cmd, {If(SetUp(cmd, data), CByte(0), CByte(1))}))
        End SyncLock
        Return replies
    End Function

    ' Restart: what was last saved comes back, everything in motion stops, an upgrade is dropped.
    Private Sub Restart()
        Restore(m_Saved)
        LensMoving = 0
        PtzMoving = False
        CaptureRunning = False
        m_UpgradeArmed = False
        m_UpgradeImage = Nothing
        Restarts += 1
    End Sub

    ' The set commands; False refuses a payload of the wrong size or a value out of range.
    Private Function SetUp(ByVal cmd As Byte, ByVal data() As Byte) As Boolean
        Select Case cmd
            Case ClsAid.NET_CMD_RECOVER_DEFAULT
                Restore(m_Factory)
            Case ClsAid.NET_CMD_SET_SYSTEM
                m_Saved = Snapshot()
            Case ClsAid.NET_CMD_LEDPARAMETER_SET
                If data.Length <> 11 OrElse data(0) > 4 OrElse data(1) > 3 Then Return False
                ' The UV light (type 4) keeps its own settings in the extend block.
                Buffer.BlockCopy(data, 0, If(data(0) = 4, m_Extend, m_Light), If(data(0) = 4, 21, 0), 11)
                m_Light(0) = data(0)
                m_Light(1) = data(1)
            Case ClsAid.NET_CMD_PERIODIC_LED_SET
                If data.Length <> 5 OrElse data(0) > 100 Then Return False
                Dim index As Integer = If(m_Light(0) = 4, 1, 0)
                Dim pos As Integer = If(index = 1, 32, 12)
                Buffer.BlockCopy(data, 0, m_Extend, pos, 5)
                m_Extend(pos + 5) = 1
                m_PeriodicStart(index) = Date.Now
            Case ClsAid.NET_CMD_COLOUR_MODEL
                If data.Length <> 5 Then Return False
                m_Colour(0) = data(1)
                m_Colour(1) = data(0)
                Buffer.BlockCopy(data, 2, m_Colour, 3, 3)
            Case ClsAid.NET_CMD_COLOUR_WAY
                If data.Length <> 1 OrElse data(0) > 3 Then Return False
                m_Colour(2) = data(0)
            Case ClsAid.NET_CMD_COLOUR_TIME
                If data.Length <> 4 OrElse data(0) > 23 OrElse data(2) > 23 OrElse data(1) > 59 OrElse data(3) > 59 Then Return False
                Buffer.BlockCopy(data, 0, m_Colour, 6, 4)
            Case ClsAid.NET_CMD_COLOUR_RGB
                If data.Length <> 1 OrElse data(0) > 100 Then Return False
                m_Colour(10) = data(0)
            Case ClsAid.NET_CMD_CAPTURE_TIME_UNIT
                If data.Length <> 1 OrElse data(0) > 1 Then Return False
                m_Extend(11) = data(0)
            Case ClsAid.NET_CMD_CAPTURE_TIME
                If data.Length <> 9 Then Return False
                m_Capture(0) = 0
                m_Capture(1) = data(0)
                m_Capture(2) = data(1)
                If data(1) = 1 Then
                    ' Continuous: start time, then the duration.
                    Buffer.BlockCopy(data, 2, m_Capture, 9, 7)
                Else
                    ' Closing: enable time, then disable time.
                    Buffer.BlockCopy(data, 2, m_Capture, 3, 6)
                End If
                CaptureRunning = True
            Case ClsAid.NET_CMD_CAPTURE_LOOP
                If data.Length <> 8 Then Return False
                m_Capture(0) = 1
                Buffer.BlockCopy(data, 0, m_Capture, 16, 8)
                CaptureRunning = True
            Case ClsAid.NET_CMD_CAPTURE_PROMPTLY
                If data.Length <> 4 Then Return False
                m_Capture(0) = 2
                Buffer.BlockCopy(data, 0, m_Capture, 24, 4)
                CaptureRunning = True
            Case ClsAid.NET_CMD_CAPTURE_STOP
                CaptureRunning = False
            Case ClsAid.NET_CMD_WIPER_CONSET
                If data.Length <> 1 OrElse data(0) > 1 Then Return False
                m_Wiper(0) = data(0)
            Case ClsAid.NET_CMD_WIPER_TIME
                If data.Length <> 5 OrElse data(4) < 1 OrElse data(4) > 5 Then Return False
                m_Wiper(0) = 2
                Buffer.BlockCopy(data, 0, m_Wiper, 1, 5)
            Case ClsAid.NET_CMD_WIPER_PROMPTLY
                SingleWipes += 1
            Case ClsAid.NET_CMD_APERTURE_ADD To ClsAid.NET_CMD_ZOOM_SUB
                If data.Length <> 2 OrElse data(0) > 1 OrElse data(1) > 1 Then Return False
                LensMoving = cmd
                LensGroup = data(0)
                LensChannel = data(1)
            Case ClsAid.NET_CMD_APERTURE_ADD_END To ClsAid.NET_CMD_ZOOM_SUB_END
                If LensMoving + &H10 = cmd Then LensMoving = 0
            Case ClsAid.NET_CMD_GRADE_SET
                If data.Length <> 1 OrElse data(0) < 1 OrElse data(0) > 5 Then Return False
                LensStep = data(0)
            Case ClsAid.NET_CMD_CLOUD_MOVE
                If data.Length <> 2 OrElse data(0) > 3 OrElse data(1) > 100 Then Return False
                PtzDirection = data(0)
                PtzSpeed = data(1)
                PtzMoving = True
            Case ClsAid.NET_CMD_CLOUD_STOP, ClsAid.NET_CMD_CLOUD_HOMING
                PtzMoving = False
            Case ClsAid.NET_CMD_STEP_DOWN
                m_Extend(0) = 1
            Case Else
                Return False
        End Select
        Return True
    End Function

    ' Status of an UPGRADE_CHECK: 0 taken, 1 not in the boot loader, 2 not a 128-byte header,
    ' 4 no "_JYZF_" mark, 3 CRC-16 of bytes 0-125 not in bytes 126 (high) and 127 (low).
    Private Function CheckUpgradeHeader(ByVal header() As Byte) As Byte
        If Not m_UpgradeArmed Then Return ClsAid.UPGRADE_CHECK_ERROR_HANDWARE
        If header.Length <> 128 Then Return ClsAid.UPGRADE_CHECK_ERROR_LEN
        If Text.Encoding.ASCII.GetString(header, 0, 6) <> "_JYZF_" Then Return ClsAid.UPGRADE_CHECK_ERROR_HEADSTR
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To 125
            crc = crc Xor header(i)
            For bit As Integer = 1 To 8
                crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        If header(126) <> (crc >> 8) OrElse header(127) <> (crc And &HFF) Then Return ClsAid.UPGRADE_CHECK_ERROR_CRC
        m_UpgradeDataLen = CInt(header(32)) << 24 Or CInt(header(33)) << 16 Or CInt(header(34)) << 8 Or header(35)
        m_UpgradePackages = CInt(header(36)) << 24 Or CInt(header(37)) << 16 Or CInt(header(38)) << 8 Or header(39)
        m_NextPackage = 0
        m_UpgradeImage = New IO.MemoryStream
        Return ClsAid.UPGRADE_CHECK_OK
    End Function

    ' Each package in turn is acknowledged [0, number]; one out of turn gets [1, number expected].
    ' After the last package the result follows: 0 when the data length matches the header's,
    ' else 3.
    Private Sub TakeUpgradeData(ByVal data() As Byte, ByVal replies As List(Of Byte()))
        If m_UpgradeImage Is Nothing OrElse data.Length < 2 Then
            replies.Add(BuildFrame(ClsAid.NET_CMD_UPGRADE_DATA, {ClsAid.UPGRADE_DATA_ERROR_PACKAGE, 0, 0}))
            Return
        End If
        Dim package As Integer = CInt(data(0)) << 8 Or data(1)
        If package <> m_NextPackage Then
            replies.Add(BuildFrame(ClsAid.NET_CMD_UPGRADE_DATA, {ClsAid.UPGRADE_DATA_ERROR_PACKAGE, CByte(m_NextPackage >> 8), CByte(m_NextPackage And &HFF)}))
            Return
        End If
        m_UpgradeImage.Write(data, 2, data.Length - 2)
        m_NextPackage += 1
        replies.Add(BuildFrame(ClsAid.NET_CMD_UPGRADE_DATA, {ClsAid.UPGRADE_DATA_OK, data(0), data(1)}))
        If m_NextPackage = m_UpgradePackages Then
            UpgradeResult = If(m_UpgradeImage.Length = m_UpgradeDataLen, ClsAid.UPGRADE_RESULT_OK, ClsAid.UPGRADE_RESULT_ERROR_LEN)
            If UpgradeResult = ClsAid.UPGRADE_RESULT_OK Then Firmware = m_UpgradeImage.ToArray
            m_UpgradeImage = Nothing
            m_UpgradeArmed = False
            replies.Add(BuildFrame(ClsAid.NET_CMD_UPGRADE_RESULT, {CByte(UpgradeResult)}))
        End If
    End Sub

End Class

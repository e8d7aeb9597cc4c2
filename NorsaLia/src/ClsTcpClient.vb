' Wraps a TcpClient in a framed request/reply protocol: CustomSend opens an exchange, sends the
' payload as 1024-byte units built by GenDataUnits, then joins the peer's reply units into one
' byte array. Every frame of an exchange starts with the same text prefix, built by GenPrefix from
' the current time, the header and a random checksum. That prefix is kept in m_Prefix so
' GenDataUnits can reuse it. Connect logs in and replaces the key with the one the server returns,
' which heartbeats then send. Init can also start a background reader that raises TcpReceivedEvent
' for raw 128-byte chunks.
Imports System.Net.Sockets
Imports System.Windows.Forms

Imports NorneTia

Public Class ClsTcpClient

    Event TcpReceivedEvent(ByVal receivedBytes() As Byte)

    Private m_Tcp As TcpClient
    ''' <summary>
    ''' Set by CustomSend at the start of each exchange, before GenDataUnits reads it.
    ''' </summary>
    Private m_Prefix As String
    ''' <summary>
    ''' Leading characters of every prefix; the reply-code offset of 16 used below matches the
    ''' default two-character length.
    ''' </summary>
    Private m_PrefixHeader As String
    ''' <summary>
    ''' Starts as the constructor's key and is overwritten by SendLogin.
    ''' </summary>
    Private m_TcpKey As String '服务器获取的独立钥匙

    Public Property TcpClientMode As ModNetwork.TcpClientModeEnum
    Public Property IP As String
    Public Property Port As Integer

    Public ReadOnly Property TcpKey As String
        Get
            Return m_TcpKey
        End Get
    End Property

    ''' <summary>
    ''' Probes the link with a heartbeat exchange rather than socket state: true only when the reply
    ''' text begins with "OK". A timeout, a closed socket or no reply (rcvbuffer left Nothing makes
    ''' GetString throw) all give False.
    ''' </summary>
    Public ReadOnly Property Connected As Boolean
        Get
            Try
                Dim rcvbuffer() As Byte = Nothing
                Send(Text.Encoding.UTF8.GetBytes(TcpKey), TcpClientCommandEnum.CMD_HB, rcvbuffer)
                If Text.Encoding.UTF8.GetString(rcvbuffer).StartsWith("OK") Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Public Property ReceiveBufferSize As Integer
        Get
            Return m_Tcp.ReceiveBufferSize
        End Get
        Set(value As Integer)
            m_Tcp.ReceiveBufferSize = value
        End Set
    End Property

    ''' <summary>
    ''' Sent as two hex digits at the end of the opening frame, e.g. CMD_LOGIN as "04" and CMD_HB as
    ''' "FF".
    ''' </summary>
    Public Enum TcpClientCommandEnum
        CMD_BYTE = 0
        CMD_STRING = 1
        CMD_FILE = 2
        CMD_SP = 3
        CMD_LOGIN = 4
        CMD_HB = 255

    End Enum

    ''' <summary>
    ''' Refuses to build the object unless the shared license object authorizes, creating that
    ''' object on first use.
    ''' </summary>
    Public Sub New(Optional ByVal mode As ModNetwork.TcpClientModeEnum = ModNetwork.TcpClientModeEnum.Normal, Optional ByVal header As String = "XX", Optional ByRef key As String = "sys")

        If G_License Is Nothing Then G_License = New ClsLicense("")
        If Not G_License.IsAuthorization("YOUR_AUTHORIZATION_KEY") Then
            Throw New Exception("Unauthorized!")
        End If

        TcpClientMode = mode
        m_PrefixHeader = header
        m_TcpKey = key

        If Not m_Tcp Is Nothing AndAlso Not m_Tcp.Client Is Nothing Then
            Try
                m_Tcp.Client.Close()
            Catch ex As Exception
            End Try
            m_Tcp.Client = Nothing
        End If
        If Not m_Tcp Is Nothing Then
            Try
                m_Tcp.Close()
            Catch ex As Exception
            End Try
            m_Tcp = Nothing
        End If
        m_Tcp = New TcpClient
        ' With this one-second timeout, every Receive in an exchange throws a SocketException if
        ' the peer is silent that long.
        m_Tcp.ReceiveTimeout = 1000
    End Sub

    ''' <summary>
    ''' key is ByRef so the caller gets back the server-issued key once the login in Connect
    ''' succeeds; on any failure it is left unchanged.
    ''' </summary>
    Public Sub New(ByVal hostname As String, ByVal port As Integer, Optional ByVal mode As ModNetwork.TcpClientModeEnum = ModNetwork.TcpClientModeEnum.Normal, Optional ByVal header As String = "XX", Optional ByRef key As String = "sys")
        Me.New(mode, header, key)

        Try
            Connect(hostname, port)
            key = m_TcpKey
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub Init()
        ReceiveBufferSize = 128
        StartTCPListener()
    End Sub

    Public Sub Connect(ByVal ip As String, ByVal port As Integer)

        Try

            ' Login follows the connect at once, so m_TcpKey holds the server's key before any
            ' heartbeat.
            m_Tcp.Connect(ip, port)
            SendLogin()
        Catch ex As SocketException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' A SocketException propagates, as does any other exception.
    ''' </summary>
    Public Function Send(ByVal buffer As Byte()) As Integer
        Try
            Return m_Tcp.Client.Send(buffer)
        Catch ex As SocketException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub Send(ByVal buffer As Byte(), ByVal cmd As TcpClientCommandEnum, Optional ByRef rcvbuffer As Byte() = Nothing)
        CustomSend(buffer, cmd, rcvbuffer)
    End Sub

    ''' <summary>
    ''' Reply units are zero-padded, so NUL characters are stripped; rcvstr keeps its value if no
    ''' reply came.
    ''' </summary>
    Public Sub SendString(ByVal str As String, Optional ByRef rcvstr As String = "")
        Dim rcvbuffer() As Byte = Nothing
        CustomSend(text.Encoding.utf8.getbytes(str), TcpClientCommandEnum.CMD_STRING, rcvbuffer)
        If Not rcvbuffer Is Nothing Then
            rcvstr = Replace(text.Encoding.utf8.getstring(rcvbuffer), vbNullChar, "")
        End If
    End Sub

    Public Sub SendLogin()
        Dim rcvbuffer() As Byte = Nothing
        CustomSend(text.Encoding.utf8.getbytes(m_TcpKey), TcpClientCommandEnum.CMD_LOGIN, rcvbuffer)
        m_TcpKey = Replace(System.Text.Encoding.UTF8.GetString(rcvbuffer), vbNullChar, "")
    End Sub

    Public Sub SendHB(Optional ByRef rcvbuffer As Byte() = Nothing)
        Send(text.Encoding.utf8.getbytes(m_TcpKey), TcpClientCommandEnum.CMD_HB, rcvbuffer)
    End Sub

    ''' <summary>
    ''' Always replaces the caller's array with a fresh 1024-byte one, so the 30-byte copy in
    ''' AnslysisPrefix never runs short; returns the count read, 0 when the peer closed.
    ''' </summary>
    Public Function Receive(ByRef buffer As Byte()) As Integer
        Try
            ReDim buffer(1024 - 1)
            Return m_Tcp.Client.Receive(buffer)
        Catch ex As SocketException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub Close()
        If Not m_Tcp Is Nothing AndAlso Not m_Tcp.Client Is Nothing Then
            m_Tcp.Client.Close()
        End If
        If Not m_Tcp Is Nothing Then
            m_Tcp.Close()
        End If

    End Sub


    Private Sub StartTCPListener()
        Dim TCPListenerThread As New Threading.Thread(AddressOf TCPListener)
        TCPListenerThread.IsBackground = True
        TCPListenerThread.Start()
    End Sub


    ''' <summary>
    ''' Runs on the background thread. Each read gets a fresh 128-byte array, raised whole even when
    ''' fewer bytes arrived. A zero-byte read or any exception, including the one-second receive
    ''' timeout, ends the loop silently.
    ''' </summary>
    Private Sub TCPListener()

        Try
            While True
                Dim rcvbuffer(128 - 1) As Byte
                If m_Tcp.Client.Receive(rcvbuffer) = 0 Then Exit While
                RaiseEvent TcpReceivedEvent(rcvbuffer)
            End While

        Catch ex As Exception

        End Try
    End Sub


    Private Sub CloseTCPListener()

    End Sub

    ''' <summary>
    ''' Decodes the first 30 bytes of a frame; callers read the two-character code at offset 16,
    ''' right after a 16-character prefix.
    ''' </summary>
    Private Function AnslysisPrefix(ByVal data As Byte()) As String
        Dim prefix(30 - 1) As Byte

        Buffer.BlockCopy(data, 0, prefix, 0, 30)
        Return text.Encoding.utf8.getstring(prefix)
    End Function


    ''' <summary>
    ''' Runs a fixed handshake: open with "05" and the command, expect "06"; send "02", expect "06";
    ''' send data units, each expecting "06"; send "04", expect "05"; send "06", expect "02";
    ''' receive reply units until "04"; close with "04". Outside the data loop an unexpected code
    ''' silently skips the remaining steps.
    ''' </summary>
    Private Sub CustomSend(ByVal data As Byte(), ByVal cmd As TcpClientCommandEnum, ByRef rcvbuffer As Byte())
        Try
            Dim log As New ClsLog
            log.Init(Application.StartupPath, "custsend")
            ' A new prefix per exchange; every frame below, and the units from GenDataUnits,
            ' repeat it.
            m_Prefix = GenPrefix(Now)
            Dim prefixByte = text.Encoding.utf8.getbytes(m_Prefix)

            '开始传输
            Dim sbuffer() As Byte = text.Encoding.utf8.getbytes(m_Prefix & "05" & "".PadLeft(12, "0") & Hex(CByte(cmd)).PadLeft(2, "0"))
            ' The opening frame is prefix, "05", twelve zeros and the command as two hex digits:
            ' 32 characters with the default header.
            Send(sbuffer)
            log.WriteLog("a-" & text.Encoding.utf8.getstring(sbuffer))
            Receive(sbuffer)
            log.WriteLog("a1")
            Dim recvstr = AnslysisPrefix(sbuffer)
            If recvstr.Substring(16, 2) = "06" Then
                '发送确认
                sbuffer = text.Encoding.utf8.getbytes(m_Prefix & "02" & "".PadLeft(12, "0"))
                Send(sbuffer)
                log.WriteLog("b")
                Receive(sbuffer)
                recvstr = AnslysisPrefix(sbuffer)
                If recvstr.Substring(16, 2) = "06" Then
                    '发送数据
                    Dim dict As Dictionary(Of Integer, Byte()) = GenDataUnits(data)
                    For index = 0 To dict.Count - 1
                        sbuffer = dict.Item(index)
                        Send(sbuffer)
                        Receive(sbuffer)
                        recvstr = AnslysisPrefix(sbuffer)
                        ' A unit not acknowledged with "06" stops the data loop, but the end
                        ' marker is still sent.
                        If recvstr.Substring(16, 2) <> "06" Then

                            Exit For
                        End If
                    Next

                    '发送结束标记
                    sbuffer = text.Encoding.utf8.getbytes(m_Prefix & "04" & "".PadLeft(12, "0"))
                    Send(sbuffer)
                    log.WriteLog("c")
                    Receive(sbuffer)
                    recvstr = AnslysisPrefix(sbuffer)

                    If recvstr.Substring(16, 2) = "05" Then

                        '获取回传数据
                        Dim rcvLen = 994
                        ' Each reply unit carries 994 payload bytes after a 30-byte header, the
                        ' same layout GenDataUnits produces.
                        Dim rtnBuffer() As Byte = Nothing
                        sbuffer = text.Encoding.utf8.getbytes(m_Prefix &
                                         "06" & "".PadLeft(12, "0"))
                        Send(sbuffer)
                        log.WriteLog("d")
                        Receive(sbuffer)
                        recvstr = AnslysisPrefix(sbuffer)
                        If recvstr.Substring(16, 2) = "02" Then
                            '循环接收
                            While True
                                ReDim sbuffer(1024 - 1)
                                ' A zero-byte read means the peer closed; raising here keeps the
                                ' loop from spinning.
                                If Receive(sbuffer) = 0 Then Throw New SocketException(CInt(SocketError.ConnectionReset))
                                recvstr = AnslysisPrefix(sbuffer)
                                ' Codes other than "00" and "04" are read past without an
                                ' acknowledgement.
                                If recvstr.Substring(16, 2) = "00" Then
                                    If rtnBuffer Is Nothing Then
                                        ReDim rtnBuffer(rcvLen - 1)
                                    Else
                                        ReDim Preserve rtnBuffer(rtnBuffer.Length + rcvLen - 1)
                                    End If
                                    ' Copies the last 994 bytes of the unit to the end of
                                    ' rtnBuffer, which grows by 994 each time; three units give
                                    ' 2982 bytes, padding of the last unit included.
                                    Buffer.BlockCopy(sbuffer, 1024 - rcvLen, rtnBuffer, rtnBuffer.Length - rcvLen, rcvLen)
                                    sbuffer = text.Encoding.utf8.getbytes(m_Prefix &
                         "06" & "".PadLeft(12, "0"))
                                    Send(sbuffer)
                                ElseIf recvstr.Substring(16, 2) = "04" Then
                                    ' Only here is the caller's rcvbuffer set; if the first frame
                                    ' is already "04" it becomes Nothing.
                                    rcvbuffer = rtnBuffer
                                    Exit While
                                End If
                            End While
                        End If

                        '发送确认
                        sbuffer = text.Encoding.utf8.getbytes(m_Prefix &
                         "04" & "".PadLeft(12, "0"))
                        Send(sbuffer)

                    End If
                End If
            End If

        Catch ex As SocketException
            ' A SocketException, including the receive timeout, propagates to the caller, as do
            ' other exceptions.
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Splits data into 1024-byte units keyed 0,1,2… in send order. With the default header, bytes
    ''' 0–23 hold prefix, "00" and the total length as six hex digits; bytes 24–29 the end offset of
    ''' this slice; from byte 30, up to 994 payload bytes, zero-padded. For 2000 bytes the ends are
    ''' 0003E2, 0007C4, 0007D0, the last unit carrying 12 bytes. Empty data gives no units.
    ''' </summary>
    Private Function GenDataUnits(ByVal data As Byte()) As Dictionary(Of Integer, Byte())
        Dim dataLen = 994
        Dim rtn As New Dictionary(Of Integer, Byte())
        Dim pos As Long = 0
        Dim lenofAll = data.Length
        Dim sbuffer() As Byte
        '初始化包头
        Dim prefix As String = m_Prefix & "00"
        prefix &= Hex(lenofAll).PadLeft(6, "0")

        While pos < data.Length
            ReDim sbuffer(1024 - 1)
            text.Encoding.utf8.getbytes(prefix).CopyTo(sbuffer, 0)
            If pos + dataLen < data.Length Then
                text.Encoding.utf8.getbytes(Hex(pos + dataLen).PadLeft(6, "0")).CopyTo(sbuffer, 24)
                Buffer.BlockCopy(data, pos, sbuffer, 30, dataLen)
                pos += dataLen
            Else
                text.Encoding.utf8.getbytes(Hex(lenofAll).PadLeft(6, "0")).CopyTo(sbuffer, 24)
                Buffer.BlockCopy(data, pos, sbuffer, 30, lenofAll - pos)
                pos = lenofAll
            End If

            rtn.Add(rtn.Count, sbuffer)
        End While

        Return rtn
    End Function

    ''' <summary>
    ''' Header, days since the fixed base date (5 hex), seconds since midnight (5 hex, at most 86399
    ''' = 1517F), checksum, then the two random values as one hex digit each. 13:00:00 gives 46800,
    ''' written 0B6D0.
    ''' </summary>
    Private Function GenPrefix(ByVal time As Date) As String
        Dim dayDiff = DateDiff(DateInterval.Day, New Date(2000, 1, 1), time)
        Dim timediff As Long = time.Hour * 3600 + time.Minute * 60 + time.Second
        Dim rnds() As Integer = Nothing
        Dim checksum = GenChecksum(time, rnds)

        Return m_PrefixHeader & Hex(dayDiff).PadLeft(5, "0") & Hex(timediff).PadLeft(5, "0") & checksum & Hex(rnds(0)) & Hex(rnds(1))
    End Function

    ''' <summary>
    ''' Sums coarse time buckets (year/60, month/4, day/7 rounded up; hour/2, minute/5 rounded down;
    ''' plus seconds), divides by rnds(0) and adds rnds(1). rnds(0) is 1 to 11, so the division
    ''' never hits zero; rnds(1), rounded to Integer, is 0 to 15. Total 100 with rnds 3 and 7 gives
    ''' 100\3+7 = 40, "28".
    ''' </summary>
    Private Function GenChecksum(ByVal time As Date, ByRef rnds() As Integer) As String
        Dim sum(6 - 1) As Integer
        Dim total As Integer = 0
        ReDim rnds(2 - 1)
        Randomize()
        rnds(0) = CInt(Rnd() * 10) + 1 '随机数+1,防止出现0的情况。随机数为加密用的偏序量
        rnds(1) = Rnd() * 15

        '计算年份
        sum(0) = time.Year \ 60
        If time.Year Mod 60 <> 0 Then sum(0) += 1
        sum(1) = time.Month \ 4
        If time.Month Mod 4 <> 0 Then sum(1) += 1
        sum(2) = time.Day \ 7
        If time.Day Mod 7 <> 0 Then sum(2) += 1
        sum(3) = time.Hour \ 2
        sum(4) = time.Minute \ 5
        sum(5) = time.Second

        For i As Integer = 0 To 5
            total += sum(i)
        Next

        total = total \ rnds(0) + rnds(1)

        Return Hex(total).PadLeft(2, "0")
    End Function

End Class

Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography

Public Structure SocketMsgStructure
    Public socket As ClsSocketClient
    Public ip As String
    Public port As Integer
    Public msg As String
    Public bytes As Byte()
End Structure

Public Structure TransferProgressStructure
    Public transferredBytes As Integer
    Public totalBytes As Integer
    Public chkCode As String
End Structure

''' <summary>
''' A TCP socket that sends and receives whole messages. Each message goes as a frame: its
''' length (4 bytes), its MD5 check code (16 bytes), then its bytes.
''' </summary>
Public Class ClsSocketClient

    ''' <summary>
    ''' The 20 bytes are 4 bytes of message length followed by the 16-byte MD5 digest.
    ''' </summary>
    Private Const HEADER_LEN As Integer = 20
    ''' <summary>
    ''' Caps each Socket.Send or Receive call, which also sets how often progress is raised. For
    ''' example, 20000 bytes go as 8192, 8192 and 3616, with progress 8192, 16384 and 20000.
    ''' </summary>
    Private Const UNIT_LEN As Integer = 8192

    Public Event ReceivedEvent(ByRef socket As ClsSocketClient, ByRef buffer As Byte())
    ''' <summary>
    ''' Raised after every chunk in both directions, with the digest as upper-case hex so listeners
    ''' can tell transfers apart.
    ''' </summary>
    Public Event TransferProgressEvent(transferredBytes As Integer, totalBytes As Integer, chkCode As String)

    Public Property MyBaseSocket As Socket

    Public Sub New()
        MyBaseSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
    End Sub

    Public ReadOnly Property Connected As Boolean
        Get
            Return MyBaseSocket IsNot Nothing AndAlso MyBaseSocket.Connected
        End Get
    End Property

    Public ReadOnly Property RemoteEndPoint As EndPoint
        Get
            Return MyBaseSocket.RemoteEndPoint
        End Get
    End Property

    Public Sub Bind(localEP As EndPoint)
        MyBaseSocket.Bind(localEP)
    End Sub

    Public Sub Listen(backlog As Integer)
        MyBaseSocket.Listen(backlog)
    End Sub

    Public Sub Close()
        MyBaseSocket.Close()
    End Sub

    Public Function Send(buffer As Byte()) As Boolean
        Try
            Dim chkCode As Byte() = MD5.Create().ComputeHash(buffer)
            Dim header(HEADER_LEN - 1) As Byte
            ' BitConverter writes the length in the machine's byte order, and Receive reads it
            ' back with BitConverter, so both ends must share that order.
            BitConverter.GetBytes(buffer.Length).CopyTo(header, 0)
            chkCode.CopyTo(header, 4)
            MyBaseSocket.Send(header)
            Dim sent As Integer = 0
            While sent < buffer.Length
                ' Socket.Send may take fewer bytes than asked, so the loop advances by the count
                ' it returns rather than by UNIT_LEN.
                sent += MyBaseSocket.Send(buffer, sent, Math.Min(UNIT_LEN, buffer.Length - sent), SocketFlags.None)
                RaiseEvent TransferProgressEvent(sent, buffer.Length, ToHex(chkCode))
            End While
            Return True
        Catch ex As SocketException
            ' Only SocketException becomes False; any other exception reaches the caller.
            Return False
        End Try
    End Function

    ''' <summary>Sends the file as one message: FS US name FS US, then its bytes.</summary>
    Public Function SendFile(fileName As String) As Boolean
        ' Chr(28) and Chr(31) are the FS and US control characters. GetFileName drops the folder,
        ' so only the bare name, UTF-8 encoded, is framed by them ahead of the content.
        Dim header As Byte() = StringToBytes(Chr(28) + Chr(31) + IO.Path.GetFileName(fileName) + Chr(28) + Chr(31))
        Dim content As Byte() = IO.File.ReadAllBytes(fileName)
        Dim buffer(header.Length + content.Length - 1) As Byte
        header.CopyTo(buffer, 0)
        content.CopyTo(buffer, header.Length)
        Return Send(buffer)
    End Function

    ''' <summary>
    ''' Waits for one whole message, puts it in <paramref name="buffer"/> and raises ReceivedEvent.
    ''' False, and the socket closed, when the peer has gone or the check code does not match.
    ''' </summary>
    Public Function Receive(ByRef buffer As Byte()) As Boolean
        ' The header is read without a check code, so it raises no progress events.
        Dim header As Byte() = ReceiveBytes(HEADER_LEN, Nothing)
        If header Is Nothing Then
            Close()
            Return False
        End If
        Dim chkCode(15) As Byte
        Array.Copy(header, 4, chkCode, 0, 16)
        ' The body length is the first 4 header bytes, and progress for the body carries the
        ' sender's digest in hex.
        Dim message As Byte() = ReceiveBytes(BitConverter.ToInt32(header, 0), ToHex(chkCode))
        If message Is Nothing Then
            Close()
            Return False
        End If
        ' On a digest mismatch the function returns False with the socket still open, unlike the
        ' two cases above.
        If ToHex(MD5.Create().ComputeHash(message)) <> ToHex(chkCode) Then Return False
        buffer = message
        RaiseEvent ReceivedEvent(Me, buffer)
        Return True
    End Function

    Private Function ReceiveBytes(count As Integer, chkCode As String) As Byte()
        Dim bytes(count - 1) As Byte
        Dim received As Integer = 0
        While received < count
            Dim n As Integer = MyBaseSocket.Receive(bytes, received, Math.Min(UNIT_LEN, count - received), SocketFlags.None)
            ' Socket.Receive returns 0 when the peer has shut down, so a partial message yields
            ' Nothing; a count of 0 skips the loop and returns an empty array.
            If n = 0 Then Return Nothing
            received += n
            If chkCode IsNot Nothing Then RaiseEvent TransferProgressEvent(received, count, chkCode)
        End While
        Return bytes
    End Function

    Private Shared Function ToHex(bytes As Byte()) As String
        ' BitConverter.ToString gives pairs such as "AB-CD"; removing the dashes leaves "ABCD",
        ' the same form on both ends.
        Return BitConverter.ToString(bytes).Replace("-", "")
    End Function

End Class

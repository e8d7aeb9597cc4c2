' Stand-in for the aid boxes' side of the network (see ClsAidBox.vb, which says what a box stands
' in for): one UDP socket on a loopback address and ClsAid.UDP_TARGET_PORT that hands each valid
' frame to the boxes it names, answers to the sender's address on ClsAid.UDP_LISTEN_PORT (where
' ClsAid listens), and pushes every box's 0x50 status frame there at a fixed interval once a host
' has spoken. It refuses any address that is not loopback, so nothing leaves this machine.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports SysAid

Public Class ClsAidBoxServer
    Implements IDisposable

    Private ReadOnly m_Udp As UdpClient
    Private ReadOnly m_Receiver As Thread
    Private ReadOnly m_Pusher As Timer
    Private m_Host As IPAddress
    Private m_Closed As Boolean

    Public ReadOnly Property Boxes As List(Of ClsAidBox)

    Public Sub New(ByVal listenAddress As String, ByVal boxes As IEnumerable(Of ClsAidBox), ByVal pushMilliseconds As Integer)
        Dim address As IPAddress = IPAddress.Parse(listenAddress)
        If Not IPAddress.IsLoopback(address) Then Throw New ArgumentException("The aid box stand-in listens on a loopback address only: " & listenAddress)
        Me.Boxes = New List(Of ClsAidBox)(boxes)
        m_Udp = New UdpClient(New IPEndPoint(address, ClsAid.UDP_TARGET_PORT))
        m_Receiver = New Thread(AddressOf Receive) With {.IsBackground = True, .Name = "AidBox"}
        m_Receiver.Start()
        m_Pusher = New Timer(AddressOf Push, Nothing, pushMilliseconds, pushMilliseconds)
    End Sub

    ''' <summary>
    ''' Boxes and settings from a file of NAME=VALUE lines: "listen" and "push_ms" first, then one
    ''' "[box]" line before each box's settings (see ClsAidBox.New). "#" starts a comment.
    ''' </summary>
    Public Shared Function FromFile(ByVal path As String) As ClsAidBoxServer
        Dim common As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim sections As New List(Of Dictionary(Of String, String))
        Dim current As Dictionary(Of String, String) = common
        For Each line As String In IO.File.ReadAllLines(path)
            line = Trim(Split(line, "#")(0))
            If line = "" Then Continue For
            If LCase(line) = "[box]" Then
                current = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                sections.Add(current)
            ElseIf line.Contains("=") Then
                current(Trim(line.Substring(0, line.IndexOf("=")))) = Trim(line.Substring(line.IndexOf("=") + 1))
            End If
        Next
        Dim listen As String = Nothing
        Dim push As String = Nothing
        If Not common.TryGetValue("listen", listen) Then listen = "127.0.0.1"
        If Not common.TryGetValue("push_ms", push) Then push = "2000"
        Return New ClsAidBoxServer(listen, sections.Select(Function(s) New ClsAidBox(s)), CInt(push))
    End Function

    Private Sub Receive()
        While Not m_Closed
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Dim frame() As Byte
            Try
                frame = m_Udp.Receive(sender)
            Catch ex As Exception
                If m_Closed Then Return
                Continue While
            End Try
            If Not IsValidFrame(frame) Then Continue While
            m_Host = sender.Address
            Dim data(frame(12) - 4) As Byte
            Buffer.BlockCopy(frame, 14, data, 0, data.Length)
            For Each box As ClsAidBox In Boxes
                If box.IsTarget(frame) Then
                    For Each reply As Byte() In box.Handle(frame(13), data)
                        Send(reply, sender.Address)
                    Next
                End If
            Next
        End While
    End Sub

    ''' <summary>
    ''' AA 55, a length byte that fits the datagram (14 header bytes, data, 2 sum bytes) and the
    ''' 16-bit sum of bytes 2 through the last data byte, high byte first.
    ''' </summary>
    Public Shared Function IsValidFrame(ByVal frame() As Byte) As Boolean
        If frame Is Nothing OrElse frame.Length < 16 Then Return False
        If frame(0) <> ClsAid.CMD_HEAD1 OrElse frame(1) <> ClsAid.CMD_HEAD2 Then Return False
        If frame(12) < 3 OrElse frame.Length <> frame(12) + 13 Then Return False
        Dim sum As Integer = 0
        For i As Integer = 2 To frame.Length - 3
            sum += frame(i)
        Next
        Return frame(frame.Length - 2) = ((sum >> 8) And &HFF) AndAlso frame(frame.Length - 1) = (sum And &HFF)
    End Function

    Private Sub Send(ByVal frame() As Byte, ByVal host As IPAddress)
        Try
            m_Udp.Send(frame, frame.Length, New IPEndPoint(host, ClsAid.UDP_LISTEN_PORT))
        Catch ex As Exception
            ' A host that has gone away is no reason to stop.
        End Try
    End Sub

    Private Sub Push(ByVal state As Object)
        Dim host As IPAddress = m_Host
        If host Is Nothing OrElse m_Closed Then Return
        For Each box As ClsAidBox In Boxes
            Send(box.StatusFrame(), host)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Closed = True
        m_Pusher.Dispose()
        m_Udp.Close()
        m_Receiver.Join(2000)
    End Sub

End Class

' Listens for UDP datagrams on a local address and port and sends broadcasts from the same socket.
' Init binds the socket and starts a BackgroundWorker that receives one datagram per run. Its
' completion handler raises UDPReceivedEvent or UDPExceptionEvent and starts the next run while
' the socket field is set, so receiving is a chain of single-shot runs. UDPClose ends the chain by
' flagging cancellation before closing the socket. Exception codes are 0 for setup, 99 for
' receiving and 999 for closing.
Imports System.Net
Imports System.Net.Sockets

Public Class ClsUdp

    Event UDPReceivedEvent(ByVal receivedBytes() As Byte)
    Event UDPExceptionEvent(ByVal errorCode As Int32, ByVal errorMsg As String)
    Private m_Udp As UdpClient

    Private m_BWReceive As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Holds a setup failure so the two-argument constructor can rethrow it.
    ''' </summary>
    Private m_InitError As Exception

    Public Property IP As String
    Public Property Port As Integer

    Public Sub New()
        If G_License Is Nothing Then G_License = New ClsLicense("")
        If Not G_License.IsAuthorization("YOUR_AUTHORIZATION_KEY") Then
            Throw New Exception("Unauthorized!")
        End If
    End Sub

    ''' <summary>
    ''' An invalid address is thrown from the constructor, since no handler can be attached yet
    ''' to receive UDPExceptionEvent.
    ''' </summary>
    Public Sub New(ByVal ip As String, ByVal port As Integer)
        Me.New()
        Init(ip, port)
        If m_InitError IsNot Nothing Then Throw New InvalidOperationException(m_InitError.Message, m_InitError)
    End Sub

    Public Sub Init(ByVal ip As String, ByVal port As Integer)

        Try
            Me.IP = ip
            Me.Port = port

            ' IPAddress.Parse accepts only a literal address, not a host name; a bad value lands
            ' in the catch below.
            m_Udp = New UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse(ip), port))
            m_Udp.EnableBroadcast = True

            m_BWReceive = New ComponentModel.BackgroundWorker()
            m_BWReceive.WorkerSupportsCancellation = True
            AddHandler m_BWReceive.DoWork, AddressOf m_BWReceive_DoWork
            AddHandler m_BWReceive.RunWorkerCompleted, AddressOf m_BWReceive_RunWorkerCompleted
            m_BWReceive.RunWorkerAsync()

        Catch ex As Exception
            m_InitError = ex
            RaiseEvent UDPExceptionEvent(0, ex.Message)
        End Try
    End Sub

    Private Sub m_BWReceive_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs)
        If m_BWReceive.CancellationPending Then
            e.Cancel = True
            Return
        End If
        If Not m_Udp Is Nothing Then

            Try
                ' The sender's address is written into the temporary endpoint and discarded. A
                ' failure without cancellation is passed on to RunWorkerCompleted as Error.
                e.Result = m_Udp.Receive(New IPEndPoint(IPAddress.Any, Port))

            Catch ex As Exception
                If m_BWReceive.CancellationPending Then
                    e.Cancel = True
                    Return
                End If
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs on the context that started the worker, such as the UI thread in a Windows Forms app. A
    ''' cancelled run ends the chain. Otherwise the datagram or error is reported and a new run
    ''' begins, so one failed receive does not stop listening.
    ''' </summary>
    Private Sub m_BWReceive_RunWorkerCompleted(sender As Object, e As ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If e.Cancelled Then
            Else
                If e.Error IsNot Nothing Then
                    RaiseEvent UDPExceptionEvent(99, e.Error.Message)
                Else
                    Dim dgram() As Byte = e.Result
                    RaiseEvent UDPReceivedEvent(dgram)
                End If
                If Not m_Udp Is Nothing Then
                    m_BWReceive.RunWorkerAsync()
                End If
            End If
        Catch ex As Exception
            RaiseEvent UDPExceptionEvent(99, ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Uses the listening socket, so Init must have succeeded; the EnableBroadcast set there
    ''' permits the broadcast destination.
    ''' </summary>
    Public Sub BroadcastSend(ByVal port As Integer, ByVal dgram() As Byte)

        m_Udp.Send(dgram, dgram.Length, New IPEndPoint(IPAddress.Broadcast, port))
    End Sub

    ''' <summary>
    ''' Cancelling first matters: closing the socket makes the pending Receive throw, and DoWork
    ''' then sees CancellationPending and marks the run cancelled instead of reporting an error and
    ''' restarting.
    ''' </summary>
    Public Sub UDPClose()
        If Not m_BWReceive Is Nothing Then
            m_BWReceive.CancelAsync()
        End If
        If Not m_Udp Is Nothing Then
            Try
                m_Udp.Close()
                m_Udp.Dispose()
            Catch ex As Exception
                RaiseEvent UDPExceptionEvent(999, ex.Message)
            End Try

        End If
    End Sub

    Private Sub UDPListener()
        Try
            While True
                Dim res As Byte() = m_Udp.Receive(New IPEndPoint(IPAddress.Any, Port))

                RaiseEvent UDPReceivedEvent(res)
            End While
        Catch ex As Exception
            RaiseEvent UDPExceptionEvent(99, ex.Message)
        End Try

    End Sub


    Private Sub StartBroadcastUdpThread()
        Dim BroadcastUdpThread As New Threading.Thread(New Threading.ThreadStart(AddressOf BroadcastUdp))
        BroadcastUdpThread.IsBackground = True
        BroadcastUdpThread.Start()

    End Sub


    Private Sub BroadcastUdp()

    End Sub

End Class

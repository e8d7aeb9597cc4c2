Imports System.ComponentModel
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' TCP server: Start binds and listens, a chain of BackgroundWorkers accepts clients and reads each
''' one on its own worker, and received data is queued on those threads and raised as events later
''' from m_Bw_RunWorkerCompleted.
''' </summary>
Public Class ClsSocket
    Private m_LocalSocket As ClsSocketClient = Nothing
    Private m_Thread As System.Threading.Thread
    Private m_Bw As BackgroundWorker
    Private m_BwAccept As BackgroundWorker
    Private m_BwSubSet As HashSet(Of BackgroundWorker)
    ''' <summary>
    ''' Filled by client threads in SocketClient_ReceivedEvent and drained in
    ''' m_Bw_RunWorkerCompleted, so a concurrent queue is used between them.
    ''' </summary>
    Private m_Queue As Concurrent.ConcurrentQueue(Of SocketMsgStructure)
    Private m_QueueTransferProgressEvent As Concurrent.ConcurrentQueue(Of TransferProgressStructure)

    Public Event ReceivedMsgEvent(ByRef socket As ClsSocketClient, ip As String, port As Integer, msg As String)
    Public Event ReceivedFileEvent(ByRef socket As ClsSocketClient, ip As String, port As Integer, buffer As Byte(), safeFileName As String)
    Public Event ReceivedStoredProcEvent(ByRef socket As ClsSocketClient, ip As String, port As Integer)
    Public Event TransferProgressEvent(transferredBytes As Integer, totalBytes As Integer, chkCode As String)

    ''' <summary>
    ''' Start passes this value to Listen; the Backlog property is not read there.
    ''' </summary>
    Const SOCKET_BACKLOG As Integer = 100

    ''' <summary>
    ''' Creates the shared G_License on first use and throws unless it grants authorization, so no
    ''' instance can be built without it.
    ''' </summary>
    Public Sub New()
        If G_License Is Nothing Then G_License = New ClsLicense("")
        If Not G_License.IsAuthorization("xhTmH8ZVQVzZo8eUl2dKxEDpmmu1qdxz") Then Throw New Exception("Unauthorized!")
    End Sub

    Public Sub New(ip As String, port As Integer)
        Me.New()
        LocalIP = ip
        LocalPort = port
    End Sub

    Public Property LocalIP As String
    Public Property LocalPort As Integer

    Public Property Backlog As Integer

    ''' <summary>
    ''' Runs after each m_Bw cycle and raises every queued progress entry and message before
    ''' starting the next cycle.
    ''' </summary>
    Private Sub m_Bw_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        '大檔傳輸(需先丟達成傳輸程度事件,才不致讓UI產生延遲感)
        While m_QueueTransferProgressEvent.Count > 0
            Dim re As TransferProgressStructure
            m_QueueTransferProgressEvent.TryDequeue(re)
            RaiseEvent TransferProgressEvent(re.transferredBytes, re.totalBytes, re.chkCode)
        End While

        While m_Queue.Count > 0
            Dim result As SocketMsgStructure
            m_Queue.TryDequeue(result)
            ' A file message is framed as Chr(28)+Chr(31)+name+Chr(28)+Chr(31) followed by the
            ' file bytes, so splitting on the pair gives an empty element 0 and the name at index
            ' 1.
            If result.msg.StartsWith(Chr(28) + Chr(31)) Then
                'file
                Dim safeFileName = Split(result.msg, Chr(28) + Chr(31))(1)
                ' The header is rebuilt only to count its bytes, so the payload starts right after
                ' it; a 10-byte header in a 110-byte buffer leaves 100 file bytes.
                Dim header As Byte() = StringToBytes(Chr(28) + Chr(31) + safeFileName + Chr(28) + Chr(31))
                Dim headerLen = header.Length
                Dim buffer As Byte() = New Byte(result.bytes.Length - headerLen - 1) {}
                Array.Copy(result.bytes, headerLen, buffer, 0, result.bytes.Length - headerLen)
                RaiseEvent ReceivedFileEvent(result.socket, result.ip, result.port, buffer, safeFileName)
            ElseIf result.msg.StartsWith("SP" + Chr(31)) Then
                'stored procedure
                RaiseEvent ReceivedStoredProcEvent(result.socket, result.ip, result.port)
            Else
                'text msg
                RaiseEvent ReceivedMsgEvent(result.socket, result.ip, result.port, result.msg)
            End If
        End While
        ' Only the running server's worker goes on: Abort clears m_Bw, Start replaces it.
        If sender Is m_Bw Then
            CType(sender, BackgroundWorker).RunWorkerAsync()
        End If
    End Sub


    ''' <summary>
    ''' Starts the accept worker only when it is idle and returns at once, so m_Bw cycles
    ''' continuously and each cycle drains the queues.
    ''' </summary>
    Private Sub m_Bw_DoWork(sender As Object, e As DoWorkEventArgs)
        If m_BwAccept Is Nothing Then
            m_BwAccept = New BackgroundWorker
            m_BwAccept.WorkerSupportsCancellation = True

            AddHandler m_BwAccept.DoWork, AddressOf m_BwAccept_DoWork
            AddHandler m_BwAccept.RunWorkerCompleted, AddressOf m_BwAccept_RunWorkerCompleted
        End If
        If Not m_BwAccept.IsBusy Then m_BwAccept.RunWorkerAsync()
    End Sub

    Private Sub m_BwAccept_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)

    End Sub

    ''' <summary>
    ''' Blocks in Accept until a client connects, then hands the connection to its own worker; after
    ''' this completes, the next m_Bw cycle starts accepting again.
    ''' </summary>
    Private Sub m_BwAccept_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim buf(1024) As Byte
        Dim socket As New ClsSocketClient
        socket.MyBaseSocket = m_LocalSocket.MyBaseSocket.Accept()
        Dim bwSub As New BackgroundWorker
        bwSub.WorkerSupportsCancellation = True
        AddHandler bwSub.DoWork, AddressOf m_BwSub_DoWork
        AddHandler bwSub.RunWorkerCompleted, AddressOf m_BwSub_RunWorkerCompleted
        bwSub.RunWorkerAsync(socket)
        ' Kept in the set so Abort can cancel every per-client worker.
        If Not m_BwSubSet.Contains(bwSub) Then
            m_BwSubSet.Add(bwSub)
        End If
    End Sub

    ''' <summary>
    ''' Removes the per-client worker from the set once its read loop has ended.
    ''' </summary>
    Private Sub m_BwSub_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        Dim bwSub As BackgroundWorker = TryCast(sender, BackgroundWorker)
        If m_BwSubSet.Contains(bwSub) Then
            If bwSub.IsBusy Then
                bwSub.CancelAsync()
            End If
            m_BwSubSet.Remove(bwSub)
        End If
    End Sub

    Private Sub m_BwSub_DoWork(sender As Object, e As DoWorkEventArgs)
        Dim socket As ClsSocketClient = e.Argument
        SubSocketListen(socket)
    End Sub

    ''' <summary>
    ''' Forwards to the client object, whose exceptions reach the caller, while SendFile below turns
    ''' any exception into False.
    ''' </summary>
    Public Overloads Function Send(ByRef socket As ClsSocketClient, buffer As Byte()) As Boolean
        Return socket.Send(buffer)
    End Function


    Public Overloads Function SendFile(ByRef socket As ClsSocketClient, fileName As String) As Boolean
        Try
            Return socket.SendFile(fileName)
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function

    Public Overloads Function Receive(ByRef socket As ClsSocketClient, ByRef buffer As Byte()) As Boolean
        Return socket.Receive(buffer)
    End Function

    ''' <summary>
    ''' Called on a client thread; progress is queued instead of raised so handlers run in
    ''' m_Bw_RunWorkerCompleted.
    ''' </summary>
    Private Sub UpdateTransferProgress(transferredBytes As Integer, totalBytes As Integer, chkCode As String)
        Dim r As New TransferProgressStructure
        r.transferredBytes = transferredBytes
        r.totalBytes = totalBytes
        r.chkCode = chkCode
        m_QueueTransferProgressEvent.Enqueue(r)

    End Sub

    ''' <summary>
    ''' Reads 1024-byte blocks until the client disconnects; the data reaches m_Queue through
    ''' ReceivedEvent, not through buf. A SocketException is dropped only when the connection is
    ''' already gone, and the handlers are detached in every case.
    ''' </summary>
    Private Sub SubSocketListen(socket As ClsSocketClient)
        Try
            AddHandler socket.ReceivedEvent, AddressOf SocketClient_ReceivedEvent
            AddHandler socket.TransferProgressEvent, AddressOf UpdateTransferProgress

            Dim buf() As Byte
            While socket.Connected
                buf = New Byte(1023) {}
                socket.Receive(buf)
            End While

        Catch ex As SocketException
            If socket.Connected Then
                Throw ex
            End If

        Catch ex As Exception
            Throw ex

        Finally
            RemoveHandler socket.ReceivedEvent, AddressOf SocketClient_ReceivedEvent
            RemoveHandler socket.TransferProgressEvent, AddressOf UpdateTransferProgress
        End Try

    End Sub

    Private Sub SocketClient_ReceivedEvent(ByRef socket As ClsSocketClient, ByRef buffer As Byte())
        Dim str As String = BytesToString(buffer)
        ' A decoded string that starts with a null character is ignored and nothing is queued for
        ' it.
        If str.StartsWith(vbNullChar, StringComparison.Ordinal) Then
            Exit Sub
        End If
        Dim ipp As String = socket.RemoteEndPoint.ToString
        ' An endpoint text such as "a.b.c.d:5000" splits into ip "a.b.c.d" and port 5000.
        Dim ip As String = ipp.Split({":"c})(0)
        Dim port As Integer = Int(ipp.Split({":"c})(1))

        '訊息內容包含了斷行符號,不可用斷行符號分文字
        Dim result As New SocketMsgStructure
        result.socket = socket
        result.ip = ip
        result.port = port
        result.msg = str
        result.bytes = buffer
        m_Queue.Enqueue(result)

        Return
    End Sub

    ''' <summary>
    ''' Stops any running m_Bw, resets the queues and the worker set, and closes an old connected
    ''' listener; the Finally block then binds the new listener and starts m_Bw even if that cleanup
    ''' threw.
    ''' </summary>
    Public Sub Start()
        Try
            '啟動事件運作
            If m_Bw IsNot Nothing AndAlso m_Bw.IsBusy Then
                m_Bw.CancelAsync()
                m_Bw.Dispose()
                m_Bw = Nothing
            End If
            m_Queue = New Concurrent.ConcurrentQueue(Of SocketMsgStructure)

            m_QueueTransferProgressEvent = New Concurrent.ConcurrentQueue(Of TransferProgressStructure)

            m_Bw = New BackgroundWorker
            m_Bw.WorkerSupportsCancellation = True
            m_BwSubSet = New HashSet(Of BackgroundWorker)

            AddHandler m_Bw.DoWork, AddressOf m_Bw_DoWork
            AddHandler m_Bw.RunWorkerCompleted, AddressOf m_Bw_RunWorkerCompleted


            If m_LocalSocket IsNot Nothing Then
                If m_LocalSocket.Connected Then
                    m_LocalSocket.Close()
                End If
            End If
        Catch ex As Exception
        Finally
            m_LocalSocket = New ClsSocketClient
            ' LocalIP must be a literal address because IPAddress.Parse throws on a host name.
            Dim ipEndPoint As New IPEndPoint(IPAddress.Parse(LocalIP), LocalPort)
            m_LocalSocket.Bind(ipEndPoint)
            m_LocalSocket.Listen(SOCKET_BACKLOG)
            m_Bw.RunWorkerAsync()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the listener, then sets m_Bw to Nothing so m_Bw_RunWorkerCompleted no longer restarts
    ''' it, then cancels the accept and client workers.
    ''' </summary>
    Public Sub Abort()
        Try
            m_LocalSocket.Close()
            If m_Bw IsNot Nothing Then
                m_Bw.CancelAsync()
                m_Bw.Dispose()
                m_Bw = Nothing
            End If
            If m_BwAccept IsNot Nothing Then
                m_BwAccept.CancelAsync()
                m_BwAccept.Dispose()
                m_BwAccept = Nothing
            End If

            '雙重迴圈會發生修改中不可更動問題
            Dim bwEnumerator As List(Of BackgroundWorker).Enumerator
            Try
                bwEnumerator = m_BwSubSet.ToList().GetEnumerator
                While bwEnumerator.MoveNext()
                    Dim bwSub As BackgroundWorker = bwEnumerator.Current
                    If bwSub IsNot Nothing Then
                        m_BwSubSet.Remove(bwSub)
                        ' CancelAsync only sets a flag, and the client read loop does not check
                        ' it; that loop ends when its connection is no longer connected.
                        bwSub.CancelAsync()
                        bwSub.Dispose()
                        bwSub = Nothing
                    End If
                End While
            Finally
                bwEnumerator.Dispose()
            End Try

        Catch ex As Exception
        End Try
    End Sub
End Class

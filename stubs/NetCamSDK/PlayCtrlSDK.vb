' Stand-in for the vendor's player SDK (PlayCtrl, the PlayM4_* functions) that the program reaches as
' ClsPlayCtrl: it plays the record/stream format written by the HCNetSDK stand-in (see SimFrames.vb) into
' the program's windows: file playback (play, pause, stop, fast, slow, step, reverse, seek, times and frame
' numbers, file-end and index-done callbacks, BMP/JPEG of the shown frame) and stream playback for the
' delayed view (OpenStream, InputData, SetDisplayBuf). Sound calls succeed without audio. Only the members
' the program calls are here; error numbers follow the SDK's (1 parameter out of range, 2 wrong order,
' 7 cannot open file, 11 buffer too small, 17 unknown file header).
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' Keeps a fixed table of 500 ports, each a PlayPort holding one open file, stream or live view and
''' its playing state. Most public calls go through Call_, which looks the port up, runs the action
''' under that port's lock and records its error number for PlayM4_GetLastError. Opening a file
''' reads every packet header once to build frame offsets and timestamps, and stream input is cut
''' into whole packets kept in a bounded queue. Start launches one background thread per port that
''' every 10 ms advances the position by elapsed time times speed and paints the frame that is due.
''' That thread raises the file-end callback outside the lock.
''' </summary>
Public Class PlayCtrlSDK
    Public Const PLAYM4_NOERROR As UInteger = 0
    Public Const PLAYM4_PARA_OVER As UInteger = 1
    Public Const PLAYM4_ORDER_ERROR As UInteger = 2
    Public Const PLAYM4_OPEN_FILE_ERROR As UInteger = 7
    Public Const PLAYM4_BUF_OVER As UInteger = 11
    Public Const PLAYM4_FILEHEADER_UNKNOWN As UInteger = 17
    Public Const T_YV12 As Integer = 3

    <StructLayout(LayoutKind.Sequential)>
    Public Structure FRAME_INFO
        Public nWidth As Integer
        Public nHeight As Integer
        Public nStamp As Integer
        Public nType As Integer
        Public nFrameRate As Integer
        Public dwFrameNum As UInteger
    End Structure

    Public Delegate Sub DECCBFUN(nPort As Integer, pBuf As IntPtr, nSize As Integer, ByRef pFrameInfo As FRAME_INFO, nReserved1 As Integer, nReserved2 As Integer)
    Public Delegate Sub DRAWFUN(nPort As Integer, hDc As IntPtr, nUser As Integer)
    Public Delegate Sub FILEENDCALLBACK(nPort As Integer, pUser As IntPtr)
    Public Delegate Sub FileRefDoneCB(nPort As UInteger, nUser As UInteger)

    Private Shared ReadOnly m_Ports(499) As PlayPort
    Private Shared m_JpegQuality As Integer = 90
    Private Shared ReadOnly m_Log As New SdkLog("PlayCtrl")

#Region "Ports"
    Private Shared Function Port(nPort As Integer) As PlayPort
        If nPort < 0 OrElse nPort > m_Ports.Length - 1 Then Return Nothing
        SyncLock m_Ports
            Return m_Ports(nPort)
        End SyncLock
    End Function

    ''' <summary>Runs f on the port and keeps its error number; an unknown port is "parameter out of range".</summary>
    Private Shared Function Call_(nPort As Integer, f As Func(Of PlayPort, UInteger)) As Boolean
        Dim p As PlayPort = Port(nPort)
        If p Is Nothing Then Return False
        Dim err As UInteger
        SyncLock p
            err = f(p)
            p.LastError = err
        End SyncLock
        If err <> PLAYM4_NOERROR Then m_Log.Write(2, "port " & nPort & " error " & err)
        Return err = PLAYM4_NOERROR
    End Function

    Public Shared Function PlayM4_GetPort(ByRef nPort As Integer) As Boolean
        SyncLock m_Ports
            For i As Integer = 0 To m_Ports.Length - 1
                If m_Ports(i) Is Nothing Then
                    m_Ports(i) = New PlayPort(i)
                    nPort = i
                    Return True
                End If
            Next
        End SyncLock
        Return False
    End Function

    Public Shared Function PlayM4_FreePort(nPort As Integer) As Boolean
        Dim p As PlayPort = Port(nPort)
        If p Is Nothing Then Return False
        p.Close()
        SyncLock m_Ports
            m_Ports(nPort) = Nothing
        End SyncLock
        Return True
    End Function

    Public Shared Function PlayM4_GetLastError(nPort As Integer) As UInteger
        Dim p As PlayPort = Port(nPort)
        Return If(p Is Nothing, PLAYM4_PARA_OVER, p.LastError)
    End Function

    Public Shared Function PlayM4_GetFileHeadLength() As UInteger
        Return CUInt(SimFrames.HeaderSize)
    End Function

    Public Shared Function PlayM4_SetHLogFlag(nPort As Integer, bFlag As Boolean, sFolder As String) As Boolean
        Return Call_(nPort, Function(p) If(Not bFlag OrElse m_Log.Open(3, sFolder), PLAYM4_NOERROR, PLAYM4_PARA_OVER))
    End Function

    Public Shared Function PlayM4_SetStreamOpenMode(nPort As Integer, nMode As UInteger) As Boolean
        Return Call_(nPort, Function(p)
                                If p.Mode <> 0 Then Return PLAYM4_ORDER_ERROR
                                If nMode > 1 Then Return PLAYM4_PARA_OVER
                                p.OpenMode = CInt(nMode)
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_SetDecCBStream(nPort As Integer, nStream As UInteger) As Boolean
        ' This only checks that the stream number is 1 to 3 and stores nothing, because this stub
        ' has no decode callback. In the real PlayCtrl the number picks which decoded data (video,
        ' audio or both) the decode callback receives.
        Return Call_(nPort, Function(p) If(nStream >= 1 AndAlso nStream <= 3, PLAYM4_NOERROR, PLAYM4_PARA_OVER))
    End Function

    Public Shared Function PlayM4_SetFileRefCallBack(nPort As Integer, pFileRefDone As FileRefDoneCB, nUser As UInteger) As Boolean
        Return Call_(nPort, Function(p)
                                p.RefDone = pFileRefDone : p.RefUser = nUser
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_SetFileEndCallback(nPort As Integer, fileEndCallback As FILEENDCALLBACK, pUser As IntPtr) As Boolean
        Return Call_(nPort, Function(p)
                                p.FileEnd = fileEndCallback : p.FileEndUser = pUser
                                Return PLAYM4_NOERROR
                            End Function)
    End Function
#End Region

#Region "File and stream"
    ''' <summary>Opens a recording and indexes its frames; the index-done callback follows on another thread.</summary>
    Public Shared Function PlayM4_OpenFile(nPort As Integer, sFileName As String) As Boolean
        Dim ok As Boolean = Call_(nPort, Function(p) p.OpenFile(LocalPath(sFileName)))
        Dim pp As PlayPort = Port(nPort)
        If ok AndAlso pp.RefDone IsNot Nothing Then
            Dim cb As FileRefDoneCB = pp.RefDone, user As UInteger = pp.RefUser
            ThreadPool.QueueUserWorkItem(Sub(s) cb(CUInt(nPort), user))
        End If
        Return ok
    End Function

    Public Shared Function PlayM4_CloseFile(nPort As Integer) As Boolean
        Return CloseAs(nPort, 1)
    End Function

    ''' <summary>Closes what the port has open if it is of the given kind (1 file, 2 stream).</summary>
    Private Shared Function CloseAs(nPort As Integer, mode As Integer) As Boolean
        If Not Call_(nPort, Function(p) If(p.Mode = mode, PLAYM4_NOERROR, PLAYM4_ORDER_ERROR)) Then Return False
        Port(nPort).Close()
        Return True
    End Function

    Public Shared Function PlayM4_OpenStream(nPort As Integer, pFileHeadBuf As IntPtr, nSize As UInteger, nBufPoolSize As UInteger) As Boolean
        Return Call_(nPort, Function(p)
                                If p.Mode <> 0 Then Return PLAYM4_ORDER_ERROR
                                If pFileHeadBuf = IntPtr.Zero OrElse nSize < SimFrames.HeaderSize Then Return PLAYM4_PARA_OVER
                                Dim head(SimFrames.HeaderSize - 1) As Byte
                                Marshal.Copy(pFileHeadBuf, head, 0, head.Length)
                                If Not SimFrames.IsHeader(head, 0, head.Length) Then Return PLAYM4_FILEHEADER_UNKNOWN
                                p.Fps = SimFrames.HeaderFps(head, 0)
                                p.Mode = 2
                                p.Input.SetLength(0)
                                p.Packets.Clear()
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_CloseStream(nPort As Integer) As Boolean
        Return CloseAs(nPort, 2)
    End Function

    Public Shared Function PlayM4_SetDisplayBuf(nPort As Integer, nNum As UInteger) As Boolean
        Return Call_(nPort, Function(p)
                                If nNum < 1 OrElse nNum > 50 Then Return PLAYM4_PARA_OVER
                                p.DisplayBuf = CInt(nNum)
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    ''' <summary>Takes stream data; whole packets wait for display, the oldest dropped when the display buffer is full.</summary>
    Public Shared Function PlayM4_InputData(nPort As Integer, pBuf As IntPtr, nSize As UInteger) As Boolean
        Return Call_(nPort, Function(p)
                                If p.Mode <> 2 Then Return PLAYM4_ORDER_ERROR
                                Dim data(CInt(nSize) - 1) As Byte
                                Marshal.Copy(pBuf, data, 0, data.Length)
                                p.Input.Write(data, 0, data.Length)
                                Dim buf As Byte() = p.Input.ToArray(), used As Integer = 0
                                Do
                                    Dim n As Integer = SimFrames.PacketLength(buf, used, buf.Length - used)
                                    If n = 0 Then Exit Do
                                    If n < 0 Then used = buf.Length : Exit Do ' not our format: dropped
                                    p.Packets.Enqueue(buf.Skip(used).Take(n).ToArray())
                                    used += n
                                    If p.Packets.Count > p.DisplayBuf Then p.Packets.Dequeue()
                                Loop
                                p.Input.SetLength(0)
                                p.Input.Write(buf, used, buf.Length - used)
                                Return PLAYM4_NOERROR
                            End Function)
    End Function
#End Region

#Region "Playing"
    Public Shared Function PlayM4_Play(nPort As Integer, hWnd As IntPtr) As Boolean
        Return Call_(nPort, Function(p)
                                If p.Mode <> 1 AndAlso p.Mode <> 2 Then Return PLAYM4_ORDER_ERROR
                                p.hWnd = hWnd
                                If p.Mode = 1 AndAlso p.PosMs >= p.DurationMs Then p.PosMs = 0 : p.EndSignalled = False
                                p.Paused = False : p.Reverse = False
                                p.Start()
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_Pause(nPort As Integer, nPause As UInteger) As Boolean
        Return Call_(nPort, Function(p)
                                If Not p.Running Then Return PLAYM4_ORDER_ERROR
                                p.Paused = nPause <> 0
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_Stop(nPort As Integer) As Boolean
        Dim p As PlayPort = Port(nPort)
        If p Is Nothing Then Return False
        p.StopPlaying()
        Return True
    End Function

    Public Shared Function PlayM4_Fast(nPort As Integer) As Boolean
        Return Call_(nPort, Function(p)
                                If Not p.Running Then Return PLAYM4_ORDER_ERROR
                                If p.Speed >= 16 Then Return PLAYM4_PARA_OVER
                                p.Speed *= 2
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_Slow(nPort As Integer) As Boolean
        Return Call_(nPort, Function(p)
                                If Not p.Running Then Return PLAYM4_ORDER_ERROR
                                If p.Speed <= 1 / 16 Then Return PLAYM4_PARA_OVER
                                p.Speed /= 2
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    ''' <summary>A non-zero mode goes back to normal speed.</summary>
    Public Shared Function PlayM4_SetPlayMode(nPort As Integer, bNormal As Integer) As Boolean
        Return Call_(nPort, Function(p)
                                If bNormal <> 0 Then p.Speed = 1
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_ReversePlay(nPort As Integer) As Boolean
        Return Call_(nPort, Function(p)
                                If p.Mode <> 1 Then Return PLAYM4_ORDER_ERROR
                                p.Reverse = True : p.Paused = False : p.EndSignalled = False
                                p.Start()
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_SetPlayPos(nPort As Integer, fRelativePos As Single) As Boolean
        Return Call_(nPort, Function(p)
                                If p.Mode <> 1 Then Return PLAYM4_ORDER_ERROR
                                If fRelativePos < 0 OrElse fRelativePos > 1 Then Return PLAYM4_PARA_OVER
                                p.PosMs = fRelativePos * p.DurationMs
                                p.EndSignalled = False
                                p.ShowFrame(p.FrameAt(p.PosMs))
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    Public Shared Function PlayM4_GetFileTime(nPort As Integer) As UInteger
        Dim p As PlayPort = Port(nPort)
        Return If(p Is Nothing OrElse p.Mode <> 1, 0UI, CUInt(Math.Round(p.DurationMs / 1000.0)))
    End Function

    Public Shared Function PlayM4_GetFileTotalFrames(nPort As Integer) As UInteger
        Dim p As PlayPort = Port(nPort)
        Return If(p Is Nothing OrElse p.Mode <> 1, 0UI, CUInt(p.Times.Count))
    End Function

    Public Shared Function PlayM4_GetCurrentFrameNum(nPort As Integer) As UInteger
        Dim p As PlayPort = Port(nPort)
        Return If(p Is Nothing, 0UI, CUInt(Math.Max(0, p.FrameNo)))
    End Function

    Public Shared Function PlayM4_SetCurrentFrameNum(nPort As Integer, nFrameNum As UInteger) As Boolean
        Return Call_(nPort, Function(p)
                                If p.Mode <> 1 Then Return PLAYM4_ORDER_ERROR
                                If nFrameNum >= p.Times.Count Then Return PLAYM4_PARA_OVER
                                p.PosMs = p.Times(CInt(nFrameNum))
                                p.EndSignalled = False
                                p.ShowFrame(CInt(nFrameNum))
                                Return PLAYM4_NOERROR
                            End Function)
    End Function

    ''' <summary>Milliseconds played.</summary>
    Public Shared Function PlayM4_GetPlayedTimeEx(nPort As Integer) As UInteger
        Dim p As PlayPort = Port(nPort)
        Return If(p Is Nothing, 0UI, CUInt(Math.Max(0, p.PosMs)))
    End Function

    Public Shared Function PlayM4_RenderPrivateData(nPort As Integer, nIntelType As Integer, bTrue As Integer) As Boolean
        ' Both the data type and the on/off flag are ignored here, so the call only checks that
        ' something is open. The real PlayCtrl switches drawing of the given kind of private
        ' (intelligent) data on or off.
        Return Call_(nPort, Function(p) If(p.Mode <> 0, PLAYM4_NOERROR, PLAYM4_ORDER_ERROR))
    End Function

    Public Shared Function PlayM4_PlaySound(nPort As Integer) As Boolean
        Return Call_(nPort, Function(p) If(p.Mode <> 0, PLAYM4_NOERROR, PLAYM4_ORDER_ERROR))
    End Function

    Public Shared Function PlayM4_StopSound() As Boolean
        Return True
    End Function

    Public Shared Function PlayM4_StopSoundShare(nPort As Integer) As Boolean
        Return Port(nPort) IsNot Nothing
    End Function
#End Region

#Region "Pictures"
    Public Shared Function PlayM4_SetJpegQuality(nQuality As Integer) As Boolean
        If nQuality < 0 OrElse nQuality > 100 Then Return False
        m_JpegQuality = nQuality
        Return True
    End Function

    Public Shared Function PlayM4_SetPicQuality(nPort As Integer, bHighQuality As Integer) As Boolean
        ' The quality flag is ignored here, so the call succeeds on any known port. The real
        ' PlayCtrl switches between high-quality and lower-cost picture rendering.
        Return Call_(nPort, Function(p) PLAYM4_NOERROR)
    End Function

    Public Shared Function PlayM4_GetBMP(nPort As Integer, pBitmap As IntPtr, nBufSize As UInteger, ByRef pBmpSize As UInteger) As Boolean
        Return GetPicture(nPort, pBitmap, nBufSize, pBmpSize, AddressOf SimFrames.EncodeBmp)
    End Function

    Public Shared Function PlayM4_GetJPEG(nPort As Integer, pJpeg As IntPtr, nBufSize As UInteger, ByRef pJpegSize As UInteger) As Boolean
        Return GetPicture(nPort, pJpeg, nBufSize, pJpegSize, Function(b) SimFrames.EncodeJpeg(b, m_JpegQuality))
    End Function

    Private Shared Function GetPicture(nPort As Integer, buf As IntPtr, size As UInteger, ByRef written As UInteger, encode As Func(Of Bitmap, Byte())) As Boolean
        Dim n As UInteger = 0
        Dim ok As Boolean = Call_(nPort, Function(p)
                                             If p.Current Is Nothing Then Return PLAYM4_ORDER_ERROR
                                             Dim data As Byte() = encode(p.Current)
                                             If data.Length > size Then Return PLAYM4_BUF_OVER
                                             Marshal.Copy(data, 0, buf, data.Length)
                                             n = CUInt(data.Length)
                                             Return PLAYM4_NOERROR
                                         End Function)
        written = n
        Return ok
    End Function
#End Region

#Region "Live view of the HCNetSDK stand-in"
    Friend Shared Function OpenLive(hWnd As IntPtr) As Integer
        Dim n As Integer = -1
        If PlayM4_GetPort(n) Then
            Dim p As PlayPort = Port(n)
            p.Mode = 3 : p.hWnd = hWnd
        End If
        Return n
    End Function

    ''' <summary>Shows a frame (handed over) on a live port: it becomes the current picture and is painted.</summary>
    Friend Shared Sub ShowLive(nPort As Integer, frame As Bitmap)
        Dim p As PlayPort = Port(nPort)
        If p Is Nothing Then frame.Dispose() : Return
        SyncLock p
            p.SetCurrent(frame)
        End SyncLock
    End Sub

    Friend Shared Function CurrentFrame(nPort As Integer) As Bitmap
        Dim p As PlayPort = Port(nPort)
        If p Is Nothing Then Return Nothing
        SyncLock p
            Return If(p.Current Is Nothing, Nothing, New Bitmap(p.Current))
        End SyncLock
    End Function

    Friend Shared Property Effect(nPort As Integer) As Integer()
        Get
            Dim p As PlayPort = Port(nPort)
            Return If(p Is Nothing, Nothing, CType(p.Effect.Clone(), Integer()))
        End Get
        Set(value As Integer())
            Dim p As PlayPort = Port(nPort)
            If p IsNot Nothing Then p.Effect = value
        End Set
    End Property
#End Region
End Class

''' <summary>One player port: an open file or stream (or a live view of the HCNet stand-in) and its play state.</summary>
Friend Class PlayPort
    Friend ReadOnly Index As Integer
    Friend Mode As Integer                 ' 0 nothing open, 1 file, 2 stream, 3 live view
    Friend OpenMode As Integer
    Friend hWnd As IntPtr
    Friend LastError As UInteger
    Friend Effect As Integer() = {5, 5, 5, 5}
    Friend RefDone As PlayCtrlSDK.FileRefDoneCB, RefUser As UInteger
    Friend FileEnd As PlayCtrlSDK.FILEENDCALLBACK, FileEndUser As IntPtr
    ' file
    Private m_Reader As FileStream
    Friend ReadOnly Offsets As New List(Of Long), Times As New List(Of Long)
    Friend DurationMs As Long
    ' stream
    Friend Fps As Integer = 25, DisplayBuf As Integer = 15
    Friend ReadOnly Input As New MemoryStream(), Packets As New Queue(Of Byte())
    ' playing
    Private m_Thread As Thread
    Friend Running, Paused, Reverse, EndSignalled As Boolean
    Friend Speed As Double = 1, PosMs As Double
    Friend FrameNo As Integer = -1
    Friend Current As Bitmap

    Friend Sub New(index As Integer)
        Me.Index = index
    End Sub

    Friend Function OpenFile(fileName As String) As UInteger
        If Mode <> 0 Then Return PlayCtrlSDK.PLAYM4_ORDER_ERROR
        Try
            m_Reader = New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
        Catch ex As Exception
            Return PlayCtrlSDK.PLAYM4_OPEN_FILE_ERROR
        End Try
        Dim head(SimFrames.HeaderSize - 1) As Byte
        If m_Reader.Read(head, 0, head.Length) < head.Length OrElse Not SimFrames.IsHeader(head, 0, head.Length) Then
            m_Reader.Dispose() : m_Reader = Nothing
            Return PlayCtrlSDK.PLAYM4_FILEHEADER_UNKNOWN
        End If
        Fps = SimFrames.HeaderFps(head, 0)
        Offsets.Clear() : Times.Clear()
        Dim ph(SimFrames.PacketHeadSize - 1) As Byte
        Dim pos As Long = head.Length
        Do While m_Reader.Read(ph, 0, ph.Length) = ph.Length
            Dim len As Long = BitConverter.ToUInt32(ph, 16)
            If Not ph.Take(4).SequenceEqual(Text.Encoding.ASCII.GetBytes("NCSF")) OrElse pos + ph.Length + len > m_Reader.Length Then Exit Do
            Offsets.Add(pos)
            Times.Add(BitConverter.ToInt64(ph, 8))
            pos += ph.Length + len
            m_Reader.Position = pos
        Loop
        DurationMs = If(Times.Count = 0, 0, Times(Times.Count - 1) + 1000 \ Fps)
        Mode = 1 : PosMs = 0 : FrameNo = -1 : EndSignalled = False
        Return PlayCtrlSDK.PLAYM4_NOERROR
    End Function

    Friend Function FrameAt(ms As Double) As Integer
        Dim i As Integer = Times.BinarySearch(CLng(Math.Floor(ms)))
        If i < 0 Then i = (Not i) - 1
        Return Math.Max(0, Math.Min(Times.Count - 1, i))
    End Function

    ''' <summary>Reads, decodes and shows frame i of the open file (the caller holds the lock).</summary>
    Friend Sub ShowFrame(i As Integer)
        If i < 0 OrElse i >= Offsets.Count Then Return
        Dim ph(SimFrames.PacketHeadSize - 1) As Byte
        m_Reader.Position = Offsets(i)
        m_Reader.Read(ph, 0, ph.Length)
        Dim data(CInt(BitConverter.ToUInt32(ph, 16)) - 1) As Byte
        m_Reader.Read(data, 0, data.Length)
        FrameNo = i
        SetCurrent(SimFrames.Decode(data))
    End Sub

    Friend Sub SetCurrent(frame As Bitmap)
        If Current IsNot Nothing Then Current.Dispose()
        Current = frame
        If hWnd <> IntPtr.Zero Then SimFrames.Paint(hWnd, New Bitmap(frame), SimFrames.EffectAttributes(Effect(0), Effect(1), Effect(2), Effect(3)))
    End Sub

    Friend Sub Start()
        Running = True
        If m_Thread IsNot Nothing AndAlso m_Thread.IsAlive Then Return
        m_Thread = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "PlayM4 port " & Index}
        m_Thread.Start()
    End Sub

    Private Sub Run()
        Dim clock As Stopwatch = Stopwatch.StartNew(), last As Double = 0, nextStream As Double = 0
        Do While Running
            Thread.Sleep(10)
            Dim fireEnd As Boolean = False
            Try
                SyncLock Me
                    Dim nowMs As Double = clock.Elapsed.TotalMilliseconds, dt As Double = nowMs - last
                    last = nowMs
                    If Not Running OrElse Paused Then Continue Do
                    If Mode = 1 AndAlso Times.Count > 0 Then
                        PosMs += dt * Speed * If(Reverse, -1, 1)
                        If PosMs >= DurationMs Then
                            PosMs = DurationMs : Paused = True
                            fireEnd = Not EndSignalled
                            EndSignalled = True
                        ElseIf PosMs <= 0 Then
                            PosMs = 0 : Paused = Reverse
                        End If
                        Dim i As Integer = FrameAt(PosMs)
                        If i <> FrameNo Then ShowFrame(i)
                    ElseIf Mode = 2 AndAlso nowMs >= nextStream AndAlso Packets.Count > 0 Then
                        nextStream = nowMs + 1000 / (Fps * Speed)
                        Dim pk As Byte() = Packets.Dequeue()
                        FrameNo = CInt(BitConverter.ToUInt32(pk, 4))
                        PosMs = BitConverter.ToInt64(pk, 8)
                        SetCurrent(SimFrames.Decode(pk.Skip(SimFrames.PacketHeadSize).ToArray()))
                    End If
                End SyncLock
            Catch ex As ArgumentException               ' a damaged frame is skipped
            End Try
            If fireEnd AndAlso FileEnd IsNot Nothing Then FileEnd(Index, FileEndUser)
        Loop
    End Sub

    Friend Sub StopPlaying()
        SyncLock Me
            Running = False
            Paused = False : Reverse = False : EndSignalled = False
            PosMs = 0 : FrameNo = -1 : Speed = 1
        End SyncLock
        If m_Thread IsNot Nothing AndAlso m_Thread IsNot Thread.CurrentThread Then m_Thread.Join(1000)
        m_Thread = Nothing
        If hWnd <> IntPtr.Zero Then SimFrames.Clear(hWnd)
    End Sub

    Friend Sub Close()
        StopPlaying()
        SyncLock Me
            If m_Reader IsNot Nothing Then m_Reader.Dispose() : m_Reader = Nothing
            Offsets.Clear() : Times.Clear() : Packets.Clear() : Input.SetLength(0)
            DurationMs = 0 : Mode = 0
            If Current IsNot Nothing Then Current.Dispose() : Current = Nothing
        End SyncLock
    End Sub
End Class

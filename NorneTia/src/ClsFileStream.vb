' Static helpers that write and read text files line by line over a FileStream, with an explicit
' buffer size and a sequential-scan hint. The writers check the path, create any missing folders
' through EnsureDirectory, open the file in Append or Create mode, then flush the StreamWriter and
' then the FileStream before both are disposed. The readers open an existing file and share it for
' read and write, so it can be read while a writer here has it open. ReadAllLines collects the
' lazy ReadLines, and ReadAllLinesAsync collects the lines through the ReadLinesAsync callback.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Threading

''' <summary>
''' FileStream 系列工具
''' </summary>
Public Class ClsFileStream
  ''' <summary>
  ''' A private constructor means the class can't be created from outside and serves only as a
  ''' holder of shared members.
  ''' </summary>
  Private Sub New()
  End Sub

  ''' <summary>
  ''' 寫入單行
  ''' </summary>
  ''' <param name="filePath">檔案路徑</param>
  ''' <param name="line">要寫入的單行文字</param>
  ''' <param name="append">True 為附加寫入</param>
  ''' <param name="encoding">檔案編碼</param>
  Public Shared Sub WriteLine(filePath As String, line As String, Optional append As Boolean = True, Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024)
    If String.IsNullOrWhiteSpace(filePath) Then Throw New ArgumentException("filePath is null or empty.", NameOf(filePath))
    EnsureDirectory(filePath)

    ' UTF-8 without a byte-order mark is the default, so no preamble is written, even when the
    ' file is new.
    Dim enc As Encoding = If(encoding IsNot Nothing, encoding, New UTF8Encoding(False))
    ' Append creates the file if it is missing and writes at its end, while Create empties an
    ' existing file first.
    Dim fm As FileMode = If(append, FileMode.Append, FileMode.Create)

    ' FileShare.Read lets others read the file meanwhile but blocks other writers. The default
    ' bufferSize of 1024 * 1024 (1,048,576) is used by both the stream and the writer.
    Using fs As New FileStream(filePath, fm, FileAccess.Write, FileShare.Read, bufferSize, FileOptions.SequentialScan)
      Using sw As New StreamWriter(fs, enc, bufferSize)
        sw.AutoFlush = False
        ' A Nothing line writes only the line terminator.
        sw.WriteLine(line)
        ' The writer must flush before the stream, because its encoded bytes reach fs's buffer
        ' only on sw.Flush.
        sw.Flush()
        fs.Flush()
      End Using
    End Using
  End Sub

  ''' <summary>
  ''' 寫入多行（批次）
  ''' </summary>
  Public Shared Sub WriteLines(filePath As String, lines As IEnumerable(Of String), Optional append As Boolean = True, Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024)
    If String.IsNullOrWhiteSpace(filePath) Then Throw New ArgumentException("filePath is null or empty.", NameOf(filePath))
    If lines Is Nothing Then Throw New ArgumentNullException(NameOf(lines))
    EnsureDirectory(filePath)

    Dim enc As Encoding = If(encoding IsNot Nothing, encoding, New UTF8Encoding(False))
    Dim fm As FileMode = If(append, FileMode.Append, FileMode.Create)

    Using fs As New FileStream(filePath, fm, FileAccess.Write, FileShare.Read, bufferSize, FileOptions.SequentialScan)
      Using sw As New StreamWriter(fs, enc, bufferSize)
        sw.AutoFlush = False
        ' Lines is enumerated once, lazily. If it throws partway through, the lines already
        ' written are still flushed when the writer is disposed.
        For Each line As String In lines
          sw.WriteLine(line)
        Next
        sw.Flush()
        fs.Flush()
      End Using
    End Using
  End Sub

  ''' <summary>
  ''' 讀取所有行（小/中檔案）
  ''' </summary>
  Public Shared Function ReadAllLines(filePath As String, Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024) As List(Of String)
    ' The whole file is held in memory, and an empty file gives an empty list.
    Dim result As New List(Of String)()
    For Each line As String In ReadLines(filePath, encoding, bufferSize)
      result.Add(line)
    Next
    Return result
  End Function

  ''' <summary>
  ''' 確保資料夾存在
  ''' </summary>
  Private Shared Sub EnsureDirectory(filePath As String)
    ' GetFullPath resolves a relative path against the current directory. GetDirectoryName gives
    ' Nothing for a root path, so the check skips folder creation then, and CreateDirectory builds
    ' every missing level.
    Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(filePath))
    If Not String.IsNullOrEmpty(dir) Then
      If Not Directory.Exists(dir) Then
        Directory.CreateDirectory(dir)
      End If
    End If
  End Sub

  ''' <summary>
  ''' 逐行讀取（串流模式，適合 GB 檔案）
  ''' </summary>
  ''' <param name="filePath">檔案路徑</param>
  ''' <param name="encoding">檔案編碼（預設 UTF8，無 BOM）</param>
  ''' <returns>逐行傳回的 Iterator</returns>
  Public Shared Iterator Function ReadLines(filePath As String, Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024) As IEnumerable(Of String)
    ' In an Iterator this check, and the opening of the file, run only when enumeration starts,
    ' not when ReadLines is called.
    If String.IsNullOrWhiteSpace(filePath) Then Throw New ArgumentException("filePath is null or empty.", NameOf(filePath))

    ' With throwOnInvalidBytes True, invalid UTF-8 raises a DecoderFallbackException instead of
    ' being replaced. Because BOM detection is on, a BOM in the file overrides enc.
    Dim enc As Encoding = If(encoding IsNot Nothing, encoding, New UTF8Encoding(False, True))

    Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, bufferSize, FileOptions.SequentialScan)
      Using sr As New StreamReader(fs, enc, True, bufferSize)
        Dim line As String
        Do
          line = sr.ReadLine()
          ' ReadLine gives Nothing only at end of stream. An empty line comes back as "" and is
          ' still yielded.
          If line Is Nothing Then Exit Do
          ' The file stays open between yields and closes when the loop ends or when the caller
          ' disposes the enumerator, for example by leaving For Each early.
          Yield line
        Loop
      End Using
    End Using
  End Function

  ''' <summary>
  ''' [可選] 非同步逐行讀取（適用於需要 Async 流程）
  ''' </summary>
  Public Shared Async Function ReadLinesAsync(filePath As String, handle As Func(Of String, Task),
                     Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024,
                     Optional cancellationToken As CancellationToken = Nothing) As Task

    ' The handler is checked before the file is opened, so a Nothing handler fails without any
    ' I/O.
    If handle Is Nothing Then Throw New ArgumentNullException(NameOf(handle))
    Dim enc As Encoding = If(encoding IsNot Nothing, encoding, New UTF8Encoding(False, True))
    Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, bufferSize, FileOptions.Asynchronous Or FileOptions.SequentialScan)
      Using sr As New StreamReader(fs, enc, True, bufferSize)
        Dim line As String
        Do
          ' Cancellation is checked once per line, before reading. A read or handler already in
          ' progress is not interrupted, and the Using blocks close the file on the exception.
          cancellationToken.ThrowIfCancellationRequested()
          line = Await sr.ReadLineAsync().ConfigureAwait(False)
          If line Is Nothing Then Exit Do
          ' Each handler call is awaited before the next read, so lines are handled in order, one
          ' at a time.
          Await handle(line).ConfigureAwait(False)
        Loop
      End Using
    End Using
  End Function

  ''' <summary>
  ''' [可選] 非同步單行寫入
  ''' </summary>
  Public Shared Async Function WriteLineAsync(filePath As String, line As String,
                            Optional append As Boolean = True, Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024,
                            Optional cancellationToken As CancellationToken = Nothing) As Task
    If String.IsNullOrWhiteSpace(filePath) Then
      Throw New ArgumentException("filePath is null or empty.", NameOf(filePath))
    End If

    EnsureDirectory(filePath)

    Dim enc As Encoding = If(encoding, New UTF8Encoding(False))
    Dim fm As FileMode = If(append, FileMode.Append, FileMode.Create)

    Using fs As New FileStream(filePath, fm, FileAccess.Write, FileShare.Read, bufferSize, FileOptions.Asynchronous Or FileOptions.SequentialScan)
      Using sw As New StreamWriter(fs, enc, bufferSize)
        ' The token is checked only after the file is opened, so in Create mode a cancel here
        ' still leaves the file emptied.
        cancellationToken.ThrowIfCancellationRequested()
        Await sw.WriteLineAsync(line).ConfigureAwait(False)
        Await sw.FlushAsync().ConfigureAwait(False)
        ' Only the stream flush takes the token; the writer's flush can't be cancelled.
        Await fs.FlushAsync(cancellationToken).ConfigureAwait(False)
      End Using
    End Using
  End Function

  ''' <summary>
  ''' [可選] 非同步多行寫入
  ''' </summary>
  Public Shared Async Function WriteLinesAsync(filePath As String, lines As IEnumerable(Of String),
                             Optional append As Boolean = True, Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024,
                             Optional cancellationToken As CancellationToken = Nothing) As Task
    If String.IsNullOrWhiteSpace(filePath) Then Throw New ArgumentException("filePath is null or empty.", NameOf(filePath))
    If lines Is Nothing Then Throw New ArgumentNullException(NameOf(lines))
    EnsureDirectory(filePath)
    Dim enc As Encoding = If(encoding Is Nothing, New UTF8Encoding(False), encoding)
    Dim fm As FileMode = If(append, FileMode.Append, FileMode.Create)

    Using fs As New FileStream(filePath, fm, FileAccess.Write, FileShare.Read, bufferSize, FileOptions.Asynchronous Or FileOptions.SequentialScan)
      Using sw As New StreamWriter(fs, enc, bufferSize)
        For Each l As String In lines
          ' On cancellation, the lines already written are flushed when the writer is disposed, so
          ' the file keeps a partial result.
          cancellationToken.ThrowIfCancellationRequested()
          Await sw.WriteLineAsync(l).ConfigureAwait(False)
        Next
        Await sw.FlushAsync().ConfigureAwait(False)
        Await fs.FlushAsync(cancellationToken).ConfigureAwait(False)
      End Using
    End Using
  End Function

  ''' <summary>
  ''' [可選] 非同步讀取所有行
  ''' </summary>
  Public Shared Async Function ReadAllLinesAsync(filePath As String,
                               Optional encoding As Encoding = Nothing, Optional bufferSize As Integer = 1024 * 1024,
                               Optional cancellationToken As CancellationToken = Nothing) As Task(Of List(Of String))
    Dim result As New List(Of String)
    ' The lambda adds to the captured list. ReadLinesAsync awaits each call before the next, so
    ' Add never runs concurrently.
    Await ReadLinesAsync(filePath, Async Function(line As String) As Task
                                     result.Add(line)
                                     ' This await only makes the async lambda valid and finishes
                                     ' at once.
                                     Await Task.CompletedTask
                                   End Function, encoding, bufferSize, cancellationToken)
    Return result
  End Function

End Class

' Stores recording metadata as pipe-delimited lines in .dat files and parses them back.
' GenerateRecInfoLine fixes the field order used by both writers, which pass their lines to
' NorneTia.ClsFileStream. RecInfos maps the fields back by position, so the writers and the reader
' must change together.
Option Compare Text

Public Class ClsRecords
    ''' <summary>
    ''' RecFileName is not an input when writing; it is derived from RecFilePath, so it only has a
    ''' value after RecInfos reads it back.
    ''' </summary>
    Structure RecordInfoStructure
        Dim RecStartTime As String '详细开始时间
        Dim RecEndTime As String  '详细结束时间
        Dim RecName As String     '录像文件名称
        Dim RecDate As String     '录像日期
        Dim RecDuration As Long    '录像长度，单位秒
        Dim RecFileSize As Long    '录像文件大小
        Dim RecFileName As String   '录像文件名称（不含路径）
        Dim RecFilePath As String   '录像文件全路径

    End Structure

    ''' <summary>
    ''' Fields follow the "REC" tag, each ending in "|"; for path "D:\R\a.mp4" the line ends
    ''' "a.mp4|D:\R\a.mp4|", so Split later yields an empty tenth element.
    ''' </summary>
    Public Shared Function GenerateRecInfoLine(ByVal recName As String, ByVal recDate As String, ByVal recStartTime As String, ByVal recEndTime As String, ByVal recDuration As Long, ByVal recFileSize As Long, ByVal recFilePath As String) As String
        Dim myLine As String = ""
        myLine = "REC|"
        myLine = myLine & recStartTime & "|"
        myLine = myLine & recEndTime & "|"
        myLine = myLine & recName & "|"
        myLine = myLine & recDate & "|"
        myLine = myLine & recDuration & "|"
        myLine = myLine & recFileSize & "|"
        myLine = myLine & System.IO.Path.GetFileName(recFilePath) & "|"
        myLine = myLine & recFilePath & "|"
        Return myLine
    End Function

    Public Shared Function AddRecInfo(ByVal recName As String, ByVal recDate As String, ByVal recStartTime As String, ByVal recEndTime As String, ByVal recDuration As Long, ByVal recFileSize As Long, ByVal recFilePath As String) As Boolean
        Dim myLine As String = ""
        Dim recFolder As String = System.IO.Path.GetDirectoryName(recFilePath)
        Dim recInfoFile As String = ""
        ' The .dat file is named after the recording's folder, e.g. "D:\Rec\Cam1\x.mp4" gives
        ' "D:\Rec\Cam1\Cam1.dat".
        recInfoFile = recFolder & "\" & System.IO.Path.GetFileName(recFolder) & ".dat"
        myLine = GenerateRecInfoLine(recName, recDate, recStartTime, recEndTime, recDuration, recFileSize, recFilePath)
        NorneTia.ClsFileStream.WriteLine(recInfoFile, myLine, True, Nothing, 1048576) '文件流写入数据
        Return True
    End Function

    Public Shared Function AddRecInfos(ByVal recFolder As String, ByVal recInfoName As String, ByVal recInfos As RecordInfoStructure()) As Boolean
        Dim myLines(recInfos.Length - 1) As String
        Dim myLine As String = ""
        Dim recInfoFile As String = recFolder & "\" & recInfoName & ".dat"
        Dim DDirectoryName As String = ""
        Dim recFileName As String = ""
        Dim recFileSize As Long = 0, recLength As Long = 0
        For index As Integer = 0 To recInfos.Length - 1
            Dim recinfo As RecordInfoStructure = recInfos(index)
            Try
                myLine = GenerateRecInfoLine(recinfo.RecName, recinfo.RecDate, recinfo.RecStartTime, recinfo.RecEndTime, recinfo.RecDuration, recinfo.RecFileSize, recinfo.RecFilePath)
            Catch
                ' A failed record leaves its slot Nothing, which the filter on the write drops, so
                ' the others are still written.
                Continue For
            End Try

            myLines(index) = myLine
        Next
        ' 文件流写入数据
        NorneTia.ClsFileStream.WriteLines(recInfoFile, myLines.Where(Function(l) l IsNot Nothing), True, Nothing, 1048576)
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty array, when the file yields no lines.
    ''' </summary>
    Public Shared Function RecInfos(ByVal recInfoPath As String) As RecordInfoStructure()
        Dim myRecInfos() As RecordInfoStructure = Nothing
        For Each s In NorneTia.ClsFileStream.ReadLines(recInfoPath, Nothing, 1048576)
            Dim myRecInfo As New RecordInfoStructure
            Dim sp() As String
            sp = Split(s, "|")
            If myRecInfos Is Nothing Then
                ReDim myRecInfos(0)
            Else
                ' Grows by one slot per line so the record lands at the last index.
                ReDim Preserve myRecInfos(myRecInfos.Length)
            End If
            ' Index 0 is the unchecked "REC" tag; a line with fewer than nine fields throws here.
            myRecInfo.RecStartTime = sp(1)
            myRecInfo.RecEndTime = sp(2)
            myRecInfo.RecName = sp(3)
            myRecInfo.RecDate = sp(4)
            ' Duration passes through a 32-bit conversion before reaching the Long field.
            myRecInfo.RecDuration = CInt(sp(5))
            myRecInfo.RecFileSize = sp(6)
            myRecInfo.RecFileName = sp(7)
            myRecInfo.RecFilePath = sp(8)
            myRecInfos(myRecInfos.Length - 1) = myRecInfo
        Next
        Return myRecInfos
    End Function

End Class

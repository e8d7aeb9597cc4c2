' Writes picture metadata as pipe-delimited text lines to .dat files and reads them back into
' structures. GeneratePicInfoLine defines the line layout, and both AddPicInfo overloads and both
' AddPicInfos overloads append lines through ClsFileStream. The AddPicInfos overloads also
' register the batch with ClsRecords.AddRecInfo, passing its start and end times, duration and
' total size. PicInfos splits each line and reads fields by position, so it depends on the exact
' field order the generator writes.
Option Compare Text
Imports System.IO
Imports NorneTia

Public Class ClsPictures
    ''' <summary>
    ''' PicFileName is never written from this structure, because the generator derives the
    ''' file-name field from the path it receives.
    ''' </summary>
    Structure PictureInfoStructure
        Public PicID As Integer
        Public PicName As String
        Public PicTime As String
        Public PicWidth As Integer
        Public PicHeight As Integer
        Public PicPixelType As Integer
        Public PicFileType As String
        Public PicFileSize As Long
        Public PicFileName As String
        Public PicFilePath As String
        Public PicFrameInfo As String
    End Structure

    ''' <summary>
    ''' Builds "PIC|time|ID|name|width|height|pixelType|fileType|size|fileName|fullPath|frameInfo|".
    ''' For a path of C:\a\b.jpg, the two path fields become b.jpg|C:\a\b.jpg|. Any value containing
    ''' "|" shifts every later field when the line is split on read.
    ''' </summary>
    Shared Function GeneratePicInfoLine(ByVal picID As Integer, ByVal picName As String, ByVal picTime As String, ByVal picWidth As Integer, ByVal picHeight As Integer, ByVal picPixelType As Integer, ByVal picFileType As String, ByVal picFileSize As Long, ByVal picFilePath As String, ByVal picFrInfo As String) As String
        Dim picInfoLine As String
        picInfoLine = "PIC" & "|"
        picInfoLine = picInfoLine & picTime & "|"
        picInfoLine = picInfoLine & picID & "|"
        picInfoLine = picInfoLine & picName & "|"
        picInfoLine = picInfoLine & picWidth & "|"
        picInfoLine = picInfoLine & picHeight & "|"
        picInfoLine = picInfoLine & picPixelType & "|"
        picInfoLine = picInfoLine & picFileType & "|"
        picInfoLine = picInfoLine & picFileSize & "|"
        picInfoLine = picInfoLine & Path.GetFileName(picFilePath) & "|"
        picInfoLine = picInfoLine & picFilePath & "|"
        picInfoLine = picInfoLine & picFrInfo & "|"
        Return picInfoLine
    End Function

    Shared Function AddPicInfo(ByVal picID As Integer, ByVal picName As String, ByVal picTime As String, ByVal picWidth As Integer, ByVal picHeight As Integer, ByVal picPixelType As Integer, ByVal picFileType As String, ByVal picFileSize As Long, ByVal picFilePath As String, ByVal picFrInfo As String) As Boolean
        Dim picInfoLines As String = ""
        Dim picFolder As String = Path.GetDirectoryName(picFilePath)
        ' The .dat file is named after the picture's own folder. For example, C:\pics\cam1\x.jpg
        ' gives C:\pics\cam1\cam1.dat.
        Dim picInfoPath As String = picFolder & "\" & Path.GetFileName(picFolder) & ".dat"

        picInfoLines = GeneratePicInfoLine(picID, picName, picTime, picWidth, picHeight, picPixelType, picFileType, picFileSize, picFilePath, picFrInfo)

        ClsFileStream.WriteLine(picInfoPath, picInfoLines, True, Nothing, 1048576)
        Return True
    End Function

    ''' <summary>
    ''' Takes the folder directly, so the .dat file is named after that folder and not after the
    ''' structure's PicFilePath.
    ''' </summary>
    Shared Function AddPicInfo(ByVal picFolder As String, ByVal picInfo As PictureInfoStructure) As Boolean
        Dim picInfoLines As String = ""
        Dim picInfoPath As String = picFolder & "\" & Path.GetFileName(picFolder) & ".dat"

        picInfoLines = GeneratePicInfoLine(picInfo.PicID, picInfo.PicName, picInfo.PicTime, picInfo.PicWidth, picInfo.PicHeight, picInfo.PicPixelType, picInfo.PicFileType, picInfo.PicFileSize, picInfo.PicFilePath, picInfo.PicFrameInfo)

        ClsFileStream.WriteLine(picInfoPath, picInfoLines, True, Nothing, 1048576)
        Return True
    End Function

    Shared Function AddPicInfos(ByVal picFolder As String, ByVal picInfoName As String, ByVal picInfos() As PictureInfoStructure) As Boolean
        ' The array has one slot per input element. A slot whose line generation throws stays
        ' Nothing and is filtered out before writing.
        Dim picInfoLines() As String = New String(picInfos.Length - 1) {}
        Dim picInfoLine As String = ""
        Dim picInfoPath As String = picFolder & "\" & picInfoName & ".dat"

        Dim sRecID As String = ""
        Dim sStartTime As String = ""
        Dim sEndTime As String = ""
        Dim lRecDuration As Long = 0
        Dim lRecFileSize As Long = 0

        For i As Integer = 0 To picInfos.Length - 1
            Dim picInfo As PictureInfoStructure
            picInfo = picInfos(i)
            ' Start time comes from the first element and end time from the last (one picture is
            ' both). An empty array gives a zero-length line array and leaves both times empty.
            If i = 0 Then
                sStartTime = picInfo.PicTime
            End If
            If i = picInfos.Length - 1 Then
                sEndTime = picInfo.PicTime
            End If
            ' Sizes are summed before line generation, so an entry whose line fails still counts
            ' toward the record's total size.
            lRecFileSize = lRecFileSize + picInfo.PicFileSize
            Try
                picInfoLine = GeneratePicInfoLine(picInfo.PicID, picInfo.PicName, picInfo.PicTime, picInfo.PicWidth, picInfo.PicHeight, picInfo.PicPixelType, picInfo.PicFileType, picInfo.PicFileSize, picInfo.PicFilePath, picInfo.PicFrameInfo)
            Catch
                Continue For
            End Try
            picInfoLines(i) = picInfoLine
        Next
        ' The rest of the batch is still written after failed entries are dropped, because the
        ' filter removes only the slots left as Nothing.
        ClsFileStream.WriteLines(picInfoPath, picInfoLines.Where(Function(l) l IsNot Nothing), True, Nothing, 1048576)
        ' The duration in seconds is the last element's time minus the first element's time, as
        ' parsed by ClsUtility. The array must be in time order to get a non-negative result.
        lRecDuration = DateDiff(DateInterval.Second, ClsUtility.yyyyMMddHHmmssfff2Date(sStartTime), ClsUtility.yyyyMMddHHmmssfff2Date(sEndTime))

        ' The record ID is the first eight characters of the start-time string. A shorter string
        ' yields whatever characters exist, and an empty one yields "".
        sRecID = Mid(sStartTime, 1, 8)
        ClsRecords.AddRecInfo(picInfoName, sRecID, sStartTime, sEndTime, lRecDuration, lRecFileSize, picInfoPath)
        Return True
    End Function

    ''' <summary>
    ''' Identical to the overload above, except that every line gets picPath for its file-name and
    ''' path fields instead of each picture's PicFilePath.
    ''' </summary>
    Shared Function AddPicInfos(ByVal picFolder As String, ByVal picInfoName As String, ByVal picInfos() As PictureInfoStructure, ByVal picPath As String) As Boolean
        Dim picInfoLines() As String = New String(picInfos.Length - 1) {}
        Dim picInfoLine As String = ""
        Dim picInfoPath As String = picFolder & "\" & picInfoName & ".dat"

        Dim sRecID As String = ""
        Dim sStartTime As String = ""
        Dim sEndTime As String = ""
        Dim lRecDuration As Long = 0
        Dim lRecFileSize As Long = 0

        For i As Integer = 0 To picInfos.Length - 1
            Dim picInfo As PictureInfoStructure
            picInfo = picInfos(i)
            If i = 0 Then
                sStartTime = picInfo.PicTime
            End If
            If i = picInfos.Length - 1 Then
                sEndTime = picInfo.PicTime
            End If
            lRecFileSize = lRecFileSize + picInfo.PicFileSize
            Try
                picInfoLine = GeneratePicInfoLine(picInfo.PicID, picInfo.PicName, picInfo.PicTime, picInfo.PicWidth, picInfo.PicHeight, picInfo.PicPixelType, picInfo.PicFileType, picInfo.PicFileSize, picPath, picInfo.PicFrameInfo)
            Catch
                Continue For
            End Try
            picInfoLines(i) = picInfoLine
        Next
        ClsFileStream.WriteLines(picInfoPath, picInfoLines.Where(Function(l) l IsNot Nothing), True, Nothing, 1048576)
        lRecDuration = DateDiff(DateInterval.Second, ClsUtility.yyyyMMddHHmmssfff2Date(sStartTime), ClsUtility.yyyyMMddHHmmssfff2Date(sEndTime))

        sRecID = Mid(sStartTime, 1, 8)
        ClsRecords.AddRecInfo(picInfoName, sRecID, sStartTime, sEndTime, lRecDuration, lRecFileSize, picInfoPath)
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing rather than an empty array when the file yields no lines.
    ''' </summary>
    Shared Function PicInfos(ByVal picInfoPath As String) As PictureInfoStructure()
        Dim picInfoArr() As PictureInfoStructure = Nothing
        For Each sPicInfo As String In ClsFileStream.ReadLines(picInfoPath, Nothing, 1048576)
            Dim picInfo As PictureInfoStructure
            picInfo = New PictureInfoStructure
            Dim infoes As String() = Split(sPicInfo, "|")
            ' The array grows by one slot per line through ReDim Preserve, and each new structure
            ' goes into the last slot.
            If picInfoArr Is Nothing Then
                ReDim picInfoArr(0)
            Else
                ReDim Preserve picInfoArr(picInfoArr.Length)
            End If
            ' Field 0 holds "PIC" and is not checked. Fields 1 to 11 follow the generator's order,
            ' and the trailing "|" leaves an empty twelfth element that is ignored. A line with
            ' fewer fields throws IndexOutOfRangeException.
            picInfo.PicTime = infoes(1)
            ' The string fields are converted to Integer implicitly, so non-numeric text throws
            ' InvalidCastException.
            picInfo.PicID = infoes(2)
            picInfo.PicName = infoes(3)
            picInfo.PicWidth = infoes(4)
            picInfo.PicHeight = infoes(5)
            picInfo.PicPixelType = infoes(6)
            picInfo.PicFileType = infoes(7)
            ' The size is written as a Long but read through CInt, so a size above
            ' Integer.MaxValue throws OverflowException here.
            picInfo.PicFileSize = CInt(infoes(8))
            ' This reads the file name written by the generator, which is derived from the path
            ' and not taken from the original structure.
            picInfo.PicFileName = infoes(9)
            picInfo.PicFilePath = infoes(10)
            picInfo.PicFrameInfo = infoes(11)
            picInfoArr(picInfoArr.Length - 1) = picInfo
        Next
        Return picInfoArr
    End Function
End Class

Imports System.Runtime.InteropServices
''' <summary>
''' All members are Shared helpers, and the class keeps no instance state.
''' </summary>
Public Class ClsUtility

    ''' <summary>
    ''' count is a byte count. SetLastError lets callers read the Win32 error after a failed call.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="RtlMoveMemory", SetLastError:=True)>
    Public Shared Function CopyMemory(ByVal dest As IntPtr, ByVal src As IntPtr, ByVal count As UInteger) As Boolean
    End Function

    ''' <summary>
    ''' The caller owns hObject. After a successful call the handle must not be used again.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="DeleteObject")>
    Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

    '***********************'
    ' Basic                 '
    '***********************'
    ''' <summary>
    ''' Number Format with Decimals or Separator
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="decimals"></param>
    ''' <param name="separator"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NumberFormat(ByVal value As Object, Optional ByVal decimals As Integer = 2, Optional ByVal separator As Boolean = False) As String
        ' One "0" is added per decimal place. With decimals 2 the format is "0.00" or "#,##0.00",
        ' so 1234.5 shows as 1234.50 or 1,234.50. Zero or negative decimals leave it empty, and
        ' the value is shown as a whole number.
        Dim decFormat As String = ""
        For i As Integer = 0 To decimals - 1
            decFormat = decFormat + "0"
        Next
        ' Nothing or "" formats as 0. Any other text must convert to Decimal, or CDec throws.
        If String.IsNullOrEmpty(value) Then
            value = 0
        End If
        If separator Then
            If String.IsNullOrEmpty(decFormat) Then
                Return Format(CDec(value), "#,##0")
            Else
                Return Format(CDec(value), "#,##0." + decFormat)
            End If
        Else
            If String.IsNullOrEmpty(decFormat) Then
                ' CLng rounds half to even: 2.5 gives 2 and 3.5 gives 4.
                Return CLng(value)
            Else
                Return Format(CDec(value), "0." + decFormat)
            End If
        End If
    End Function

    ''' <summary>
    ''' Convert Number Value from Data to Display
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DBNum2Disp(ByVal value As Object) As String
        ' DBNull and non-numeric values display as "0". Numeric values pass through as their
        ' string form.
        If IsDBNull(value) Then
            Return 0
        End If
        If IsNumeric(value) Then
            Return value
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Convert String Value from Data to Display
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DBStr2Disp(ByVal value As Object) As String
        ' DBNull becomes "". Trim removes only leading and trailing spaces.
        If IsDBNull(value) Then
            Return ""
        Else
            Return Trim(value)
        End If
    End Function

    ''' <summary>
    ''' Convert Date Value from Data to Display
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DBDate2Disp(ByVal value As Object) As Date
        ' DBNull maps to the 1900-01-01 sentinel, which yyyyMMdd2Date also returns for bad input.
        If IsDBNull(value) Then
            Return "1900-01-01"
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' Date > yyyyMMdd
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Date2yyyyMMdd(ByVal value As Date) As String
        Return Format(value, "yyyyMMdd")
    End Function

    ''' <summary>
    ''' Date > HHmmss
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Date2HHmmss(ByVal value As Date) As String
        Return Format(value, "HHmmss")
    End Function

    ''' <summary>
    ''' Date > yyyyMMddHHmmss
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Date2yyyyMMddHHmmss(ByVal value As Date) As String
        Return Format(value, "yyyyMMddHHmmss")
    End Function

    ''' <summary>
    ''' Date > yyyyMMdd000000
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Date2yyyyMMdd000000(ByVal value As Date) As String
        ' A literal midnight is appended so the result has the same 14-character shape as
        ' Date2yyyyMMddHHmmss.
        Return Format(value, "yyyyMMdd") + "000000"
    End Function

    ''' <summary>
    '''  Date > yyyy/MM/dd
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Date2yyyyMMddDisplay(ByVal value As Date) As String
        ' In a custom format, "/" and ":" are replaced by the current culture's date and time
        ' separators, so the output may not contain slashes.
        Return Format(value, "yyyy/MM/dd")
    End Function

    ''' <summary>
    '''  Date > yyyy/MM/dd HH:mm:ss
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Date2yyyyMMddHHmmssDisplay(ByVal value As Date) As String
        Return Format(value, "yyyy/MM/dd HH:mm:ss")
    End Function

    ''' <summary>
    ''' yyyyMMddHHmmss > Date
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function yyyyMMddHHmmss2Date(ByVal value As String) As Date
        ' These conversions run outside the Try. A string shorter than 14 characters, or one with
        ' non-digits, throws from CInt. Only impossible field values, such as month 13, reach the
        ' Catch.
        Dim year As Integer = CInt(Mid(value, 1, 4))
        Dim month As Integer = CInt(Mid(value, 5, 2))
        Dim day As Integer = CInt(Mid(value, 7, 2))
        Dim hour As Integer = CInt(Mid(value, 9, 2))
        Dim minute As Integer = CInt(Mid(value, 11, 2))
        Dim second As Integer = CInt(Mid(value, 13, 2))
        Try
            Return New Date(year, month, day, hour, minute, second)
        Catch ex As Exception
            ' Nothing for a Date is Date.MinValue, so callers get that value rather than an error.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' yyyyMMddHHmmssfff > Date
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function yyyyMMddHHmmssfff2Date(ByVal value As String) As Date
        ' Characters 15 to 17 hold milliseconds, so a full value has 17 characters. The same
        ' outside-the-Try rule applies here.
        Dim year As Integer = CInt(Mid(value, 1, 4))
        Dim month As Integer = CInt(Mid(value, 5, 2))
        Dim day As Integer = CInt(Mid(value, 7, 2))
        Dim hour As Integer = CInt(Mid(value, 9, 2))
        Dim minute As Integer = CInt(Mid(value, 11, 2))
        Dim second As Integer = CInt(Mid(value, 13, 2))
        Dim millisecond As Integer = CInt(Mid(value, 15, 3))
        Try
            Return New Date(year, month, day, hour, minute, second, millisecond)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' yyyyMMddHHmmss > yyyy/MM/dd HH:mm:ss
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function yyyyMMddHHmmss2DateDisplay(ByVal value As String) As String
        ' Unparsable field values are shown as Date.MinValue formatted, not as an empty string.
        Return Format(yyyyMMddHHmmss2Date(value), "yyyy/MM/dd HH:mm:ss")
    End Function

    ''' <summary>
    ''' yyyyMMdd > Date
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function yyyyMMdd2Date(ByVal value As String) As Date
        Dim iYear As String
        Dim iMonth As String
        Dim iDay As String
        Try
            ' Mid returns short or empty pieces for short input without throwing. IsDate then
            ' decides, and anything it rejects gives 1900-01-01.
            iYear = Mid(value, 1, 4)
            iMonth = Mid(value, 5, 2)
            iDay = Mid(value, 7, 2)
            Dim iStr As String = iYear + "-" + iMonth + "-" + iDay + " 00:00:00"
            If IsDate(iStr) Then
                Return iStr
            Else
                Return "1900-01-01"
            End If
        Catch ex As Exception
            Return "1900-01-01"
        End Try
    End Function

    ''' <summary>
    ''' yyyyMMdd2Date > yyyy/MM/dd
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function yyyyMMdd2DateDisplay(ByVal value As String) As String
        Try
            Return Format(yyyyMMdd2Date(value), "yyyy/MM/dd")
        Catch ex As Exception
            Return CDate("1900-01-01")
        End Try
    End Function

    ''' <summary>
    ''' HHmmss2Date > yyyy/MM/dd HH:mm:ss
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HHmmss2Date(ByVal value As String) As Date
        Dim iHour As String
        Dim iMinute As String
        Dim iSecond As String
        ' Only exactly six characters are accepted. Anything else, including Nothing, returns
        ' Date.MinValue.
        If value IsNot Nothing Then
            If value.Length = 6 Then
                iHour = Mid(value, 1, 2)
                iMinute = Mid(value, 3, 2)
                iSecond = Mid(value, 5, 2)

                ' The time is placed on 1900-01-01, so only its time part carries meaning. IsDate
                ' rejects values such as hour 25.
                Dim iStr As String = "1900-01-01 " + iHour + ":" + iMinute + ":" + iSecond
                If IsDate(iStr) Then
                    Return CDate("1900-01-01 " + iHour + ":" + iMinute + ":" + iSecond)
                Else
                    Return Nothing
                End If
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' HHmmss2Time > HH:mm:ss
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HHmmss2TimeDisplay(ByVal value As String) As String
        Dim iHour As String
        Dim iMinute As String
        Dim iSecond As String

        iHour = Mid(value, 1, 2)
        iMinute = Mid(value, 3, 2)
        iSecond = Mid(value, 5, 2)
        ' There is no validation here: "1230" gives "12:30:".
        Return iHour + ":" + iMinute + ":" + iSecond
    End Function

    ''' <summary>
    ''' HHmmss2Seconds
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HHmmss2Seconds(ByVal value As String) As Integer
        Dim iHour As String
        Dim iMinute As String
        Dim iSecond As String
        ' value must not be Nothing. Lengths other than 6 give 0.
        If value.Length = 6 Then
            iHour = Mid(value, 1, 2)
            iMinute = Mid(value, 3, 2)
            iSecond = Mid(value, 5, 2)
            ' Late binding turns the digit strings into numbers: "013015" gives 1*3600 + 30*60 +
            ' 15 = 5415. Non-digit characters throw.
            Return iHour * 3600 + iMinute * 60 + iSecond
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Convert Decimal
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DecimalParse(ByVal value As Object) As Decimal
        ' DBNull, Nothing, empty and whitespace all give 0. Other text is parsed with the current
        ' culture and throws FormatException if it is not a number.
        If IsDBNull(value) Then
            Return 0
        ElseIf String.IsNullOrWhiteSpace(value) Then
            Return 0
        Else
            Return Decimal.Parse(value)
        End If
    End Function

    ''' <summary>
    ''' Convert Integer
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IntegerParse(ByVal value As Object) As Integer
        If IsDBNull(value) Then
            Return 0
        ElseIf String.IsNullOrWhiteSpace(value) Then
            Return 0
        Else
            ' Integer.Parse also rejects fractions such as "1.5", and throws OverflowException
            ' outside the Int32 range.
            Return Integer.Parse(value)
        End If
    End Function

    ''' <summary>
    ''' Debug Log
    ''' </summary>
    ''' <param name="ModuleName"></param>
    ''' <param name="FuncName"></param>
    ''' <param name="StoredProc"></param>
    ''' <param name="MsgStr"></param>
    ''' <remarks></remarks>
    Public Shared Sub DebugLog(ByVal ModuleName As String, ByVal FuncName As String, ByVal StoredProc As String, ByVal MsgStr As String)
        ' The log folder sits under the current working directory, which need not be the program
        ' folder.
        Dim iPath As String = System.Environment.CurrentDirectory + "\Logs"
        If IO.Directory.Exists("") = False Then
            IO.Directory.CreateDirectory(iPath)
        End If
        ' Each call appends one line in the system ANSI code page, shaped as
        ' yyyyMMddHHmmss-Module-Func-Proc:Message.
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(iPath + "\debug.log", True, System.Text.Encoding.Default)
        sw.WriteLine(Date2yyyyMMddHHmmss(Now) + "-" + ModuleName + "-" + FuncName + "-" + StoredProc + ":" + MsgStr)
        sw.Flush()
        sw.Close()
        sw = Nothing
    End Sub

    '********************************************'
    ' Seconds and Days,Hours,Minutes,Seconds     '
    '********************************************'
    ''' <summary>
    ''' Seconds > Days,Hours,Minutes,Seconds
    ''' </summary>
    ''' <param name="seconds"></param>
    ''' <returns></returns>
    Public Shared Function SecondsToDDHHMMSS(ByVal seconds As Long) As String
        ' For example, 90061 gives 1 day, 1 hour, 1 minute and 1 second, shown as "1:01:01:01",
        ' while 125 gives "02:05". Days appear only when above 0, and hours when above 0 or after
        ' days. Minutes and seconds always appear, with two digits each.
        Dim days, hours, minutes, secs, remainingSeconds As Integer
        Dim result As String = ""

        days = seconds \ (24 * 3600) ' 24*3600=86400
        remainingSeconds = seconds Mod (24 * 3600) ' 24*3600=86400

        hours = remainingSeconds \ 3600 'seconds

        remainingSeconds = remainingSeconds Mod 3600 'seconds
        minutes = remainingSeconds \ 60
        secs = remainingSeconds Mod 60

        If days > 0 Then
            result = days.ToString
        End If
        If hours > 0 OrElse days > 0 Then
            If String.IsNullOrEmpty(result) Then
                result = hours.ToString.PadLeft(2, "0")
            Else
                result = result + ":" + hours.ToString.PadLeft(2, "0")
            End If
        End If
        If String.IsNullOrEmpty(result) Then
            result = minutes.ToString.PadLeft(2, "0")
        Else
            result = result + ":" + minutes.ToString.PadLeft(2, "0")
        End If
        result = result + ":" + secs.ToString.PadLeft(2, "0")
        Return result
    End Function

    '********************************************'
    ' Binary and Decimal                         '
    '********************************************'
    ''' <summary>
    ''' Decimal Convert Binary (Support 8 basic number,eg: 00000001)
    ''' </summary>
    ''' <param name="num"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Dec2Bin(ByVal num As Long) As String ' Decimal Convert Binary
        Dim str As String = ""

        While num > 0
            str = num Mod 2 & str
            num = num \ 2
        End While

        ' Zero and negative numbers give eight zeros.
        If String.IsNullOrEmpty(str) Then
            Dec2Bin = "".PadLeft(8, "0")
        Else
            If str.Length Mod 8 = 0 Then
                Dec2Bin = str
            Else
                ' The result is padded on the left to the next multiple of 8. For example, 5 is
                ' "101" and becomes "00000101", while 300 has nine digits and is padded to 16.
                Dec2Bin = str.PadLeft(str.Length + (8 - (str.Length Mod 8)), "0")
            End If
        End If
    End Function

    ''' <summary>
    ''' Binary Convert Decimal
    ''' </summary>
    ''' <param name="bin"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Bin2Dec(ByVal bin As String) As Long
        Dim num As Long = 0
        Dim i As Long

        For i = 1 To bin.Length
            ' Digits are read most significant first: "101" gives ((1*2)+0)*2+1 = 5. Val turns a
            ' non-digit character into 0.
            num = num * 2 + Val(Mid(bin, i, 1))
        Next
        Bin2Dec = num
    End Function

    '********************************************'
    ' Color and Hue / Saturation / Lightness     '
    '********************************************'
    ''' <summary>
    ''' Get Hue / Saturation / Lightness From Color
    ''' </summary>
    ''' <param name="color"></param>
    ''' <param name="hue"></param>
    ''' <param name="saturation"></param>
    ''' <param name="lightness"></param>
    ''' <remarks></remarks>
    Public Shared Sub Color2HSL(ByVal color As Color, ByRef hue As Double, ByRef saturation As Double, ByRef lightness As Double)
        ' Channels are scaled to 0..1. The results are hue in degrees from 0 up to 360, and
        ' saturation and lightness in 0..1. A grey (delta 0) gets hue and saturation 0.
        Dim r As Double = color.R / 255.0
        Dim g As Double = color.G / 255.0
        Dim b As Double = color.B / 255.0

        Dim max As Double = Math.Max(Math.Max(r, g), b)
        Dim min As Double = Math.Min(Math.Min(r, g), b)
        Dim delta As Double = max - min

        Dim h As Double = 0
        Dim s As Double = 0
        Dim l As Double = (max + min) / 2

        If delta <> 0 Then
            If l < 0.5 Then
                s = delta / (max + min)
            Else
                s = delta / (2 - max - min)
            End If

            If r = max Then
                h = (g - b) / delta
            ElseIf g = max Then
                h = 2 + (b - r) / delta
            Else
                h = 4 + (r - g) / delta
            End If

            h *= 60
            ' When red is the max and blue is above green, the angle comes out negative: (255, 0,
            ' 128) gives about -30, which is stored as about 330.
            If h < 0 Then
                h += 360
            End If
        End If

        hue = h
        saturation = s
        lightness = l
    End Sub

    ''' <summary>
    ''' Get Color from Hue / Saturation / Lightness
    ''' </summary>
    ''' <param name="hue"></param>
    ''' <param name="saturation"></param>
    ''' <param name="lightness"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HSL2Color(ByVal hue As Integer, ByVal saturation As Double, ByVal lightness As Double) As Color
        ' hue is expected in 0..359, and saturation and lightness in 0..1. For example, hue 0,
        ' saturation 1 and lightness 0.5 give c 1, x 0 and m 0, which is pure red.
        Dim c As Double = (1 - Math.Abs(2 * lightness - 1)) * saturation
        ' hue / 60 is floating-point division, so Mod 2 keeps the fraction. x is the middle
        ' channel.
        Dim x As Double = c * (1 - Math.Abs((hue / 60) Mod 2 - 1))
        Dim m As Double = lightness - c / 2

        Dim r As Double
        Dim g As Double
        Dim b As Double

        If hue >= 0 AndAlso hue < 60 Then
            r = c
            g = x
            b = 0
        ElseIf hue >= 60 AndAlso hue < 120 Then
            r = x
            g = c
            b = 0
        ElseIf hue >= 120 AndAlso hue < 180 Then
            r = 0
            g = c
            b = x
        ElseIf hue >= 180 AndAlso hue < 240 Then
            r = 0
            g = x
            b = c
        ElseIf hue >= 240 AndAlso hue < 300 Then
            r = x
            g = 0
            b = c
        Else
            r = c
            g = 0
            b = x
        End If

        r += m
        g += m
        b += m

        ' CInt rounds to the nearest value, with ties to even. Values outside 0..255 make FromArgb
        ' throw.
        Return Color.FromArgb(CInt(r * 255), CInt(g * 255), CInt(b * 255))
    End Function

    '********************************************'
    ' Base64 encoding and decoding               '
    '********************************************'
    ''' <summary>
    ''' String To Base64
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function StrToBase64Bytes(ByVal s As String) As Byte()
        ' This returns the raw UTF-8 bytes; no Base64 step happens here.
        Return System.Text.Encoding.UTF8.GetBytes(s)
    End Function

    ''' <summary>
    ''' String To Base64
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function StrToBase64(ByVal s As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(s))
    End Function

    ''' <summary>
    ''' Base64 To Bytes
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Base64ToBytes(ByVal s As String) As Byte()
        Return Convert.FromBase64String(s)
    End Function

    ''' <summary>
    ''' Base64 To String
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Base64ToStr(ByVal s As String) As String
        ' The input is expected to be Base64 of UTF-8 text, as StrToBase64 produces. Invalid
        ' Base64 throws FormatException.
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(s))
    End Function

    '********************************************'
    ' Traditional latitude and longitude format  '
    '********************************************'
    ''' <summary>
    ''' Convert to Traditional latitude and longitude format
    ''' Eg: 3753.085358
    ''' </summary>
    ''' <param name="coordinate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertToDMS(ByVal coordinate As Double) As String
        ' The input packs degrees and minutes as degrees*100 + minutes, and seconds come from the
        ' fractional minute. For example, 3753.085358 gives 37 degrees, 53 minutes and 0.085358*60
        ' = 5.1215 seconds, shown as 37°53'5.1215".
        Dim degrees As Integer = Int(coordinate / 100)
        Dim minutes As Integer = Int(coordinate) Mod 100
        Dim seconds As Double = (coordinate - Int(coordinate)) * 60
        Return degrees & "°" & minutes & "'" & Format(seconds, "0.0000") & """"
    End Function

    '********************************************'
    ' Multi-threaded memory                      '
    '********************************************'
    ''' <summary>
    ''' IntPtr Copy to IntPtr Mulit Threading
    ''' </summary>
    ''' <param name="ptr1">The source pointer</param>
    ''' <param name="ptr2">The target pointer</param>
    ''' <param name="length">The length of the data to copy</param>
    ''' <param name="threadCount">The number of threads to use for the copy operation</param>
    ''' <remarks></remarks>
    Public Shared Sub IntPtrToIntPtr(ByVal ptr1 As IntPtr, ByVal ptr2 As IntPtr, ByVal length As Integer, Optional ByVal threadCount As Integer = 4)
        ' Length is split into equal chunks, and the last thread also takes the remainder. For
        ' example, length 10 with 4 threads gives a chunk of 2: threads 0 to 2 copy 2 bytes at
        ' offsets 0, 2 and 4, and thread 3 copies 4 bytes from offset 6. threadCount must be above
        ' 0.
        Dim chunkSize As Integer
        chunkSize = length \ threadCount

        Dim sw As New Stopwatch()
        sw.Start()
        ' Parallel.For returns only after every chunk is copied, so both buffers need to stay
        ' valid for the whole call. The chunks never overlap.
        Parallel.For(0, threadCount, Sub(thread)
                                         If thread = threadCount - 1 Then
                                             CopyMemory(ptr2 + (thread * chunkSize), ptr1 + (thread * chunkSize), length - (chunkSize * thread))
                                         Else
                                             CopyMemory(ptr2 + (thread * chunkSize), ptr1 + (thread * chunkSize), chunkSize)
                                         End If
                                     End Sub)
        sw.Stop()
    End Sub

    ''' <summary>
    ''' IntPtr Copy to ByteArray Mulit Threading
    ''' </summary>
    ''' <param name="ptr">The source pointer</param>
    ''' <param name="length">The length of the data to copy</param>
    ''' <param name="threadCount">The number of threads to use for the copy operation</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IntPtrToByteArray(ByVal ptr As IntPtr, ByVal length As Integer, Optional ByVal threadCount As Integer = 4) As Byte()
        Dim chunkSize As Integer
        Dim result(length - 1) As Byte
        Dim sw As New Stopwatch()
        ' This uses the same split as IntPtrToIntPtr. Each iteration writes only its own slice of
        ' result.
        chunkSize = length \ threadCount

        sw.Start()
        Parallel.For(0, threadCount, Sub(i)
                                         If i = threadCount - 1 Then
                                             Marshal.Copy(ptr + (i * chunkSize), result, i * chunkSize, length - (chunkSize * i))
                                         Else
                                             Marshal.Copy(ptr + (i * chunkSize), result, i * chunkSize, chunkSize)
                                         End If
                                     End Sub)
        sw.Stop()
        Return result
    End Function

    ''' <summary>
    ''' Check Memory Available Size
    ''' </summary>
    ''' <param name="memorySize">The size of the memory to check in bytes.</param>
    ''' <returns>Return True if enough memory available, return False if not enough memory available.</returns>
    ''' <remarks></remarks>
    Public Shared Function IsMemoryAvailable(ByVal memorySize As Long) As Boolean
        Dim sw As New Stopwatch()
        sw.Start()
        Dim memoryCounter As New PerformanceCounter("Memory", "Available MBytes")
        Dim availableMemory As Single = memoryCounter.NextValue()

        ' The counter reports whole megabytes, so memorySize is converted first. For example,
        ' 524288000 bytes is 500 MB, and strictly more than that must be free.
        If availableMemory > (memorySize / (1024 * 1024)) Then
            Return True
        Else
            Return False
        End If
    End Function

    '********************************************'
    ' Size Conversions                           '
    '********************************************'
    ''' <summary>
    ''' Converts a byte size in bytes to a human-readable string.
    ''' </summary>
    ''' <param name="bytes">The size in bytes.</param>
    ''' <returns>A string representation of the size, with units of TB, GB, MB, or KB, rounded to two decimal places.</returns>
    ''' <remarks></remarks>
    Public Shared Function FormatBytes(ByVal bytes As Long) As String
        ' Units are powers of 1024 (1099511627776 is 1024^4). Anything under 1 MB is shown in KB:
        ' 1536 gives "1.50KB" and 512 gives "0.50KB".
        Select Case bytes
            Case Is >= 1099511627776
                Return (bytes / 1099511627776.0).ToString("0.00") & "TB"
            Case Is >= 1073741824
                Return (bytes / 1073741824.0).ToString("0.00") & "GB"
            Case Is >= 1048576
                Return (bytes / 1048576.0).ToString("0.00") & "MB"
            Case Else
                Return (bytes / 1024.0).ToString("0.00") & "KB"
        End Select
    End Function

    '********************************************'
    ' Mobile and Email and String Validation     '
    '********************************************'
    ''' <summary>
    ''' Email Validation
    ''' </summary>
    ''' <param name="email"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsValidEmail(ByVal email As String) As Boolean
        ' The domain must end with a dot followed by at least two letters. Passing Nothing throws
        ' ArgumentNullException.
        Dim pattern As String = "^[a-zA-Z0-9._%+-]+@[a-zA-Z0-9.-]+\.[a-zA-Z]{2,}$"
        Dim regex As New System.Text.RegularExpressions.Regex(pattern)
        Return regex.IsMatch(email)
    End Function

    ''' <summary>
    ''' Alphanumeric only
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsAlphaNumeric(ByVal str As String) As Boolean
        ' The first character must be an ASCII letter, and the rest letters or digits. Both "" and
        ' "1abc" fail.
        Return System.Text.RegularExpressions.Regex.IsMatch(str, "^[A-Za-z][A-Za-z0-9]*$")
    End Function

    ''' <summary>
    ''' China Mobile Validation
    ''' </summary>
    ''' <param name="mobile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsValidMobile(ByVal mobile As String) As Boolean
        ' The value must be exactly 11 digits: "1", then 3 to 9, then nine more. In .NET, \d also
        ' matches non-ASCII decimal digits.
        Return System.Text.RegularExpressions.Regex.IsMatch(mobile, "^1[3-9]\d{9}$")
    End Function

    '********************************************'
    ' The Date of Unix timestamp                 '
    '********************************************'
    ''' <summary>
    ''' UnixTimestamp From DateTime
    ''' </summary>
    ''' <param name="dt">The DateTime to convert to Unix timestamp</param>
    ''' <returns></returns>
    ''' <remarks>This function returns the Unix timestamp (seconds since 1970/1/1) as a Long value.</remarks>
    Public Shared Function DateTimeToUnixTimestamp(ByVal dt As DateTime) As Long
        Dim unixStart As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Local)
        Return CType((dt.ToUniversalTime() - unixStart).TotalSeconds, Long)
    End Function

    ''' <summary>
    ''' Unix Milliseconds From Date Time
    ''' </summary>
    ''' <param name="dt">The DateTime to convert to Unix milliseconds</param>
    ''' <returns></returns>
    ''' <remarks>This function returns the Unix timestamp (milliseconds since 1970/1/1) as a Long value.</remarks>
    Public Shared Function DateTimeToUnixMilliseconds(ByVal dt As DateTime) As Long
        ' ToUniversalTime treats a DateTime of Unspecified kind as local. CType rounds the
        ' milliseconds to the nearest whole value.
        Dim unixStart As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Return CType((dt.ToUniversalTime() - unixStart).TotalMilliseconds, Long)
    End Function

    ''' <summary>
    ''' Date From UnixTimestamp
    ''' </summary>
    ''' <param name="timestamp">The Unix timestamp to convert to DateTime</param>
    ''' <returns></returns>
    ''' <remarks>This function converts a Unix timestamp (seconds since 1970/1/1 UTC) to a local DateTime value.</remarks>
    Public Shared Function UnixTimestampToDateTime(ByVal timestamp As Long) As DateTime
        ' Values outside the DateTimeOffset range throw ArgumentOutOfRangeException. The result is
        ' in the machine's local time zone.
        Return DateTimeOffset.FromUnixTimeSeconds(timestamp).LocalDateTime
    End Function

    ''' <summary>
    ''' Date From UnixMilliseconds
    ''' </summary>
    ''' <param name="timestamp">The Unix timestamp to convert to DateTime</param>
    ''' <returns></returns>
    ''' <remarks>This function converts a Unix timestamp (milliseconds since 1970/1/1 UTC) to a local DateTime value.</remarks>
    Public Shared Function UnixTimeMillisecondsToDateTime(ByVal timestamp As Long) As DateTime
        Return DateTimeOffset.FromUnixTimeMilliseconds(timestamp).LocalDateTime
    End Function

    '********************************************'
    ' Windows Service By sc                      '
    '********************************************'
    ''' <summary>
    ''' Query Service State From Windows By Service Name
    ''' </summary>
    ''' <param name="serviceName">The name of the service to query.</param>
    ''' <returns>Returns -1 on error, or the current state of the service:
    ''' 1 stopped/ 2 start pending/ 3 stopped pending/ 4 started/ 5 continue pending/ 6 pause pending/ 7 paused</returns>
    ''' <remarks></remarks>
    Public Shared Function SCQueryState(ByVal serviceName As String) As Integer
        Dim iProc As New Process
        Dim iPropertyDict As New Dictionary(Of String, String)
        Dim iArry As String()
        Dim iProperty As String
        Dim iPropertyValue As String

        iProc.StartInfo.FileName = "sc"
        ' Double quotes are removed so the name stays one quoted argument to sc.
        iProc.StartInfo.Arguments = "query """ + Replace(serviceName, """", "") + """"
        iProc.StartInfo.RedirectStandardOutput = True
        iProc.StartInfo.UseShellExecute = False
        iProc.StartInfo.CreateNoWindow = True
        iProc.Start()
        ' Output is read to the end before WaitForExit. Waiting first could block once sc fills
        ' the redirected pipe.
        Dim iOutput As String = iProc.StandardOutput.ReadToEnd()
        iProc.WaitForExit()
        iProc.Dispose()

        iArry = Split(iOutput, vbCrLf)
        For Each iItem As String In iArry
            If String.IsNullOrWhiteSpace(iItem) Then
                Continue For
            End If
            ' Only lines with exactly one colon are kept, and the first value seen for a key wins.
            Dim iProArry As String() = Split(iItem, ":")
            If iProArry.Length = 2 Then
                iProperty = UCase(Trim(iProArry(0)))
                iPropertyValue = UCase(Trim(iProArry(1)))
                If Not iPropertyDict.ContainsKey(iProperty) Then
                    iPropertyDict.Add(iProperty, iPropertyValue)
                End If
            End If
        Next

        iProperty = UCase("SERVICE_NAME")
        ' Both sides are upper-cased, so the reported SERVICE_NAME must match serviceName ignoring
        ' case. Otherwise the result is -1.
        If iPropertyDict.ContainsKey(iProperty) AndAlso (iPropertyDict.Item(iProperty) = UCase(serviceName)) Then
            iProperty = UCase("state")
            If iPropertyDict.ContainsKey(iProperty) Then
                ' The STATE value reads like "4  RUNNING". Collapsing the double space leaves
                ' exactly two parts: the numeric code and the name.
                iPropertyValue = Replace(iPropertyDict.Item(iProperty), "  ", " ")
                Dim iRetArry = Split(iPropertyValue, " ")
                If iRetArry.Length = 2 Then
                    iPropertyValue = Trim(iRetArry(0))
                    If IsNumeric(iPropertyValue) Then
                        ' The numeric string converts to Integer on return. Every other outcome
                        ' gives -1.
                        Return iPropertyValue
                    Else
                        Return -1
                    End If
                End If
            End If
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Stop Windows Service By sc
    ''' </summary>
    ''' <param name="serviceName">The name of the service to stop.</param>
    ''' <returns>True if the service was stopped or did not exist, False otherwise.</returns>
    ''' <remarks></remarks>
    Public Shared Function SCStop(ByVal serviceName As String) As Boolean
        Dim iProc As New Process
        Dim iPropertyDict As New Dictionary(Of String, String)
        Dim iState As Integer = SCQueryState(serviceName)
        Dim iCmd As String = ""

        ' -1 covers both a missing service and unreadable output, and both count as stopped.
        If iState = -1 Then
            Return True
        End If
        If iState = 4 Then
            iCmd = "stop """ + Replace(serviceName, """", "") + """"
        End If
        iProc.StartInfo.FileName = "sc"
        iProc.StartInfo.Arguments = iCmd
        iProc.StartInfo.RedirectStandardOutput = False
        iProc.StartInfo.UseShellExecute = True
        iProc.StartInfo.CreateNoWindow = True
        iProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        iProc.StartInfo.Verb = "runas"
        iProc.Start()
        iProc.WaitForExit()
        iProc.Dispose()
        ' Success means the next query reports 1. A service still in stop pending (3) gives False.
        iState = SCQueryState(serviceName)
        If iState = 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Delete Windows Service By sc
    ''' </summary>
    ''' <param name="serviceName">The name of the service to be deleted.</param>
    ''' <returns>Returns True if the service was successfully deleted or does not exist, False otherwise.</returns>
    ''' <remarks></remarks>
    Public Shared Function SCDelete(ByVal serviceName As String) As Boolean
        Dim iProc As New Process
        Dim iPropertyDict As New Dictionary(Of String, String)
        Dim iState As Integer = SCQueryState(serviceName)
        Dim iCmd As String = ""

        If iState = -1 Then
            Return True
        End If
        ' A stopped service is deleted here, while a running one is only stopped.
        If iState = 1 Then
            iCmd = "delete """ + Replace(serviceName, """", "") + """"
        ElseIf iState = 4 Then
            iCmd = "stop """ + Replace(serviceName, """", "") + """"
        End If
        ' Paused and pending states get no command and give False, as in SCStop.
        If iCmd = "" Then
            Return False
        End If
        iProc.StartInfo.FileName = "sc"
        iProc.StartInfo.Arguments = iCmd
        iProc.StartInfo.RedirectStandardOutput = False
        iProc.StartInfo.UseShellExecute = True
        iProc.StartInfo.CreateNoWindow = True
        iProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        iProc.StartInfo.Verb = "runas"
        iProc.Start()
        iProc.WaitForExit()
        iProc.Dispose()

        ' A running service that stops at once is deleted on one more pass. Otherwise the result
        ' is True only when a query then gives -1.
        If iState = 4 AndAlso SCQueryState(serviceName) = 1 Then
            Return SCDelete(serviceName)
        End If
        Return SCQueryState(serviceName) = -1
    End Function

End Class

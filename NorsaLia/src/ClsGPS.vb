''' <summary>
''' Reads the NMEA text of a GPS receiver (GGA and RMC sentences, any talker) and keeps the last
''' position in WGS-84, GCJ-02 and BD-09, as degrees-minutes-seconds text.
''' </summary>
Public Class ClsGPS

    ''' <summary>
    ''' Holds the date and time of the last valid RMC sentence as 14 digits with the year first; GGA
    ''' sentences never touch it.
    ''' </summary>
    Public Structure GPSDateTimeStructure
        Public yyyyMMddHHmmss As String
    End Structure

    ''' <summary>
    ''' Each field keeps the value from the last sentence that set it: both GGA and RMC set the six
    ''' position texts, only GGA sets Altitude and SatsUsed, and only RMC sets DT.
    ''' </summary>
    Public Structure GPSInfoStructure
        Public LatitudeWGS84 As String
        Public LongitudeWGS84 As String
        Public LatitudeGCJ02 As String
        Public LongitudeGCJ02 As String
        Public LatitudeBD09 As String
        Public LongitudeBD09 As String
        Public Altitude As Decimal
        Public SatsUsed As Integer
        Public DT As GPSDateTimeStructure
    End Structure

    ''' <summary>
    ''' GPSInfo returns this structure by value, so a caller gets a copy that later sentences do not
    ''' change.
    ''' </summary>
    Private m_GPSInfo As GPSInfoStructure
    ''' <summary>
    ''' Keeps the text after the last line end seen, so a sentence split across pieces waits here
    ''' until a later piece completes it.
    ''' </summary>
    Private m_Buffer As String = ""

    Public ReadOnly Property GPSInfo As GPSInfoStructure
        Get
            Return m_GPSInfo
        End Get
    End Property

    ''' <summary>
    ''' Takes text as read from the receiver; a sentence cut at the end of one piece is completed
    ''' by the next. Sentences with a wrong checksum are dropped.
    ''' </summary>
    Public Sub ParseGPSInfo(chunk As String)
        m_Buffer &= chunk
        ' Either CR or LF ends a line; a CR LF pair leaves an empty line between them, and
        ' ParseSentence drops it because it does not start with "$".
        Dim lineEnd As Integer = m_Buffer.IndexOfAny({ControlChars.Cr, ControlChars.Lf})
        While lineEnd >= 0
            ParseSentence(m_Buffer.Substring(0, lineEnd).Trim())
            ' Removing the line together with its end character lets the loop stop once no line
            ' end is left in the buffer.
            m_Buffer = m_Buffer.Substring(lineEnd + 1)
            lineEnd = m_Buffer.IndexOfAny({ControlChars.Cr, ControlChars.Lf})
        End While
    End Sub

    Private Sub ParseSentence(sentence As String)
        Dim star As Integer = sentence.LastIndexOf("*"c)
        If Not sentence.StartsWith("$") OrElse star < 0 Then Exit Sub
        ' The checksum and the field split both run over the text between "$" and the last "*",
        ' talker and type included.
        Dim body As String = sentence.Substring(1, star - 1)
        Dim sum As Integer = 0
        For Each c As Char In body
            sum = sum Xor AscW(c)
        Next
        ' Every body character is XORed and the result is written as two upper-case hex digits,
        ' which must equal the text after "*". ToUpper lets lower-case digits such as "4e" match
        ' "4E", but any further characters after the digits make the sentence fail.
        If sum.ToString("X2") <> sentence.Substring(star + 1).ToUpper() Then Exit Sub

        Dim f() As String = body.Split(","c)
        ' The first field is a two-letter talker plus a three-letter type, such as GPGGA or GNRMC;
        ' Substring(2) drops the talker so every talker reaches the same Case.
        If f(0).Length <> 5 Then Exit Sub
        Select Case f(0).Substring(2)
            Case "GGA"
                ' time, lat, N/S, lon, E/W, fix quality, satellites used, HDOP, altitude
                If f.Length < 10 OrElse Val(f(6)) = 0 Then Exit Sub
                ' Only sentences whose fix quality in f(6) is non-zero get here; Val reads an
                ' empty field as 0, so an empty fix quality also counts as no fix.
                SetPosition(f(2), f(3), f(4), f(5))
                ' Val yields 0 for an empty or non-numeric field, so a missing satellite count or
                ' altitude is stored as 0 instead of raising an error.
                m_GPSInfo.SatsUsed = CInt(Val(f(7)))
                m_GPSInfo.Altitude = CDec(Val(f(9)))
            Case "RMC"
                ' time, status, lat, N/S, lon, E/W, speed, course, date (ddMMyy)
                If f.Length < 10 OrElse f(2) <> "A" Then Exit Sub
                ' RMC carries a status field that GGA lacks, so latitude and longitude sit one
                ' field further on; only status "A" (a valid fix) gets this far.
                SetPosition(f(3), f(4), f(5), f(6))
                ' The date is reordered from ddMMyy to "20" & yy & MM & dd, and the first six
                ' characters of the time are appended without any fraction. For example, date
                ' "DDMMYY" with time "hhmmss.ss" becomes "20YYMMDDhhmmss".
                If f(9).Length = 6 AndAlso f(1).Length >= 6 Then
                    m_GPSInfo.DT.yyyyMMddHHmmss = "20" & f(9).Substring(4, 2) & f(9).Substring(2, 2) & f(9).Substring(0, 2) & f(1).Substring(0, 6)
                End If
        End Select
    End Sub

    Private Sub SetPosition(lat As String, ns As String, lon As String, ew As String)
        ' A receiver without a fix sends empty position fields; leaving early keeps the previous
        ' six texts.
        If lat = "" OrElse lon = "" Then Exit Sub
        ' ddmm.mmmm to decimal degrees, negative in the south and west
        Dim latDeg As Double = NmeaToDegrees(Val(lat)) * If(ns = "S", -1, 1)
        ' For example, lon "12130.25" with "W" gives 121 + 30.25/60 = 121.504167, negated to
        ' -121.504167.
        Dim lonDeg As Double = NmeaToDegrees(Val(lon)) * If(ew = "W", -1, 1)
        Dim gcjLat As Double = latDeg, gcjLon As Double = lonDeg
        WGS84ToGCJ02(latDeg, lonDeg, gcjLat, gcjLon)
        Dim bdLat As Double, bdLon As Double
        ' BD-09 is derived from the GCJ-02 result, not from WGS-84, so the two conversions must
        ' run in this order.
        GCJ02ToBD09(gcjLat, gcjLon, bdLat, bdLon)
        ' All six texts are written in one call, so they always describe the same fix.
        m_GPSInfo.LatitudeWGS84 = ToDMS(latDeg, "N", "S")
        m_GPSInfo.LongitudeWGS84 = ToDMS(lonDeg, "E", "W")
        m_GPSInfo.LatitudeGCJ02 = ToDMS(gcjLat, "N", "S")
        m_GPSInfo.LongitudeGCJ02 = ToDMS(gcjLon, "E", "W")
        m_GPSInfo.LatitudeBD09 = ToDMS(bdLat, "N", "S")
        m_GPSInfo.LongitudeBD09 = ToDMS(bdLon, "E", "W")
    End Sub

    Private Shared Function NmeaToDegrees(value As Double) As Double
        ' The number is ddmm.mmmm: the whole hundreds are degrees and the rest is minutes. For
        ' example, 3114.5 gives 31 + 14.5/60 = 31.241667.
        Dim degrees As Double = Math.Floor(value / 100)
        Return degrees + (value - degrees * 100) / 60
    End Function

    Private Shared Function ToDMS(degrees As Double, positive As String, negative As String) As String
        Dim a As Double = Math.Abs(degrees)
        Dim d As Double = Math.Floor(a)
        ' Rebuilds a ddmm.mmmm-style value from the absolute degrees before handing it to
        ' ConvertToDMS. For example, -31.241667 gives 3100 + 0.241667 × 60 = 3114.5 with suffix
        ' "S"; the sign survives only in the suffix.
        Return NorneTia.ClsUtility.ConvertToDMS(d * 100 + (a - d) * 60) & If(degrees < 0, negative, positive)
    End Function

    ' GCJ-02: the offset of the Chinese survey datum, applied only inside China.
    Private Const GCJ_A As Double = 6378245.0
    ''' <summary>
    ''' Below, GCJ_A acts as the ellipsoid's semi-major axis in metres and GCJ_EE as its squared
    ''' eccentricity, inside the two radius-of-curvature terms.
    ''' </summary>
    Private Const GCJ_EE As Double = 0.0066934216229659433

    Private Shared Sub WGS84ToGCJ02(lat As Double, lon As Double, ByRef gcjLat As Double, ByRef gcjLon As Double)
        ' Outside the rectangle of longitude 72.004–137.8347 and latitude 0.8293–55.8271, the
        ' WGS-84 values pass through unchanged; for example, longitude 140 comes back as given.
        If lon < 72.004 OrElse lon > 137.8347 OrElse lat < 0.8293 OrElse lat > 55.8271 Then
            gcjLat = lat
            gcjLon = lon
            Exit Sub
        End If
        ' The offset terms are functions of the distance from 105° E, 35° N.
        Dim x As Double = lon - 105.0, y As Double = lat - 35.0
        ' dLat and dLon are offsets in metres, built from polynomial and sine terms in x and y.
        ' They are turned into degrees at the end.
        Dim dLat As Double = -100.0 + 2.0 * x + 3.0 * y + 0.2 * y * y + 0.1 * x * y + 0.2 * Math.Sqrt(Math.Abs(x)) +
            (20.0 * Math.Sin(6.0 * x * Math.PI) + 20.0 * Math.Sin(2.0 * x * Math.PI)) * 2.0 / 3.0 +
            (20.0 * Math.Sin(y * Math.PI) + 40.0 * Math.Sin(y / 3.0 * Math.PI)) * 2.0 / 3.0 +
            (160.0 * Math.Sin(y / 12.0 * Math.PI) + 320.0 * Math.Sin(y * Math.PI / 30.0)) * 2.0 / 3.0
        Dim dLon As Double = 300.0 + x + 2.0 * y + 0.1 * x * x + 0.1 * x * y + 0.1 * Math.Sqrt(Math.Abs(x)) +
            (20.0 * Math.Sin(6.0 * x * Math.PI) + 20.0 * Math.Sin(2.0 * x * Math.PI)) * 2.0 / 3.0 +
            (20.0 * Math.Sin(x * Math.PI) + 40.0 * Math.Sin(x / 3.0 * Math.PI)) * 2.0 / 3.0 +
            (150.0 * Math.Sin(x / 12.0 * Math.PI) + 300.0 * Math.Sin(x / 30.0 * Math.PI)) * 2.0 / 3.0
        Dim radLat As Double = lat / 180.0 * Math.PI
        Dim magic As Double = 1 - GCJ_EE * Math.Sin(radLat) * Math.Sin(radLat)
        Dim sqrtMagic As Double = Math.Sqrt(magic)
        ' Dividing by the meridian radius a(1-e²)/(1-e² sin²φ)^1.5 times π/180, i.e. metres per
        ' degree of latitude, turns the metre offset into degrees.
        gcjLat = lat + dLat * 180.0 / ((GCJ_A * (1 - GCJ_EE)) / (magic * sqrtMagic) * Math.PI)
        ' For longitude the divisor is the prime-vertical radius a/√(1-e² sin²φ) times cos φ times
        ' π/180, the metres per degree along the parallel, so the shift in degrees grows towards
        ' higher latitudes.
        gcjLon = lon + dLon * 180.0 / (GCJ_A / sqrtMagic * Math.Cos(radLat) * Math.PI)
    End Sub

    Private Shared Sub GCJ02ToBD09(lat As Double, lon As Double, ByRef bdLat As Double, ByRef bdLon As Double)
        Dim xPi As Double = Math.PI * 3000.0 / 180.0
        ' Treats (lon, lat) as a plane point. It takes the polar radius z and angle theta, nudges
        ' each by a tiny sine or cosine term, converts back, then adds fixed shifts of 0.0065 in
        ' longitude and 0.006 in latitude. Unlike WGS84ToGCJ02, there is no bounding box here.
        Dim z As Double = Math.Sqrt(lon * lon + lat * lat) + 0.00002 * Math.Sin(lat * xPi)
        Dim theta As Double = Math.Atan2(lat, lon) + 0.000003 * Math.Cos(lon * xPi)
        bdLon = z * Math.Cos(theta) + 0.0065
        bdLat = z * Math.Sin(theta) + 0.006
    End Sub

End Class

''' <summary>
''' Shows a GPS fix: source, latitude, longitude, altitude, satellites, GPS time and system time,
''' and lets the user choose the coordinate system (WGS84, GCJ02, BD09). The captions come from
''' the language worker given to Init (controls/CtlGPSInfo/&lt;LblName&gt;).
''' </summary>
Public Class CtlGPSInfo
    Inherits UserControl

    ''' <summary>
    ''' Each row pairs a language-unit name with the caption used until SetLang replaces it. The
    ''' order of Rows fixes each caption's table row. The value labels follow the same order, at
    ''' indices 0 to 6 of m_Values.
    ''' </summary>
    Private Shared ReadOnly Rows As String()() = {
        New String() {"LblNS", "Source"}, New String() {"LblLatitude", "Latitude"}, New String() {"LblLongitude", "Longitude"},
        New String() {"LblAltitude", "Altitude"}, New String() {"LblSats", "Satellites"}, New String() {"LblNSTime", "GPS time"},
        New String() {"LblSysTime", "System time"}, New String() {"LblCoordinate", "Coordinates"}}
    ''' <summary>
    ''' Used with the current culture, so only the digits and separators given here are fixed; HH
    ''' gives 24-hour hours.
    ''' </summary>
    Private Const TIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>
    ''' Captions go in column 0 (40% of the width) and values in column 1 (60%).
    ''' </summary>
    Private ReadOnly m_Tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
    Private ReadOnly m_Captions As New List(Of Label)
    Private ReadOnly m_Values As New List(Of Label)
    Private ReadOnly m_CboCoord As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
    Private m_LangWK As GSLang.ClsLangWorker
    ''' <summary>
    ''' The numbers are kept apart from the labels because the labels hold only their formatted
    ''' text.
    ''' </summary>
    Private m_Latitude, m_Longitude, m_Altitude As Decimal
    Private m_NSTime, m_SysTime As Date
    Private m_Sats As Integer

    Public Sub New()
        m_Tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 40))
        m_Tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 60))
        ' Every row gets a caption, but only the first seven rows get a value label. So
        ' m_Values(i) sits on row i, and the last row is left for the coordinate combo.
        For i As Integer = 0 To Rows.Length - 1
            Dim caption As New Label With {.Text = Rows(i)(1), .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleRight}
            m_Captions.Add(caption)
            m_Tbl.Controls.Add(caption, 0, i)
            If i < Rows.Length - 1 Then
                Dim value As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
                m_Values.Add(value)
                m_Tbl.Controls.Add(value, 1, i)
            End If
        Next
        ' No item is selected at start, so Coordinate reads "" until it is set or the user picks
        ' one.
        m_CboCoord.Items.AddRange({"WGS84", "GCJ02", "BD09"})
        m_Tbl.Controls.Add(m_CboCoord, 1, Rows.Length - 1)
        Controls.Add(m_Tbl)
    End Sub

    ''' <summary>
    ''' Until Init runs, the captions keep the texts from Rows.
    ''' </summary>
    Public Sub Init(langWK As GSLang.ClsLangWorker)
        m_LangWK = langWK
        SetLang()
    End Sub

    ''' <summary>
    ''' Can be called again to relabel after the worker's language changes. Without a worker it does
    ''' nothing. Each caption is looked up by its Rows name, with its built-in text passed to
    ''' GetText.
    ''' </summary>
    Public Sub SetLang()
        If m_LangWK Is Nothing Then Return
        Dim unit As GSLang.ClsLangUnit = m_LangWK.GetUnit("controls").GetUnit("CtlGPSInfo")
        For i As Integer = 0 To Rows.Length - 1
            m_Captions(i).Text = unit.GetUnit(Rows(i)(0)).GetText(Rows(i)(1))
        Next
    End Sub

    ''' <summary>Degrees as d°m's.ss", negative south or west.</summary>
    Private Shared Function ToDMS(value As Decimal) As String
        ' The sign is taken once from value, and all the arithmetic works on the absolute value.
        ' For example, -31.5125 gives d = 31, m = Floor(0.5125 × 60 = 30.75) = 30 and s = (0.5125
        ' − 0.5) × 3600 = 45, so the result is -31°30'45.00".
        Dim v As Decimal = Math.Abs(value)
        Dim d As Integer = CInt(Math.Floor(v))
        Dim m As Integer = CInt(Math.Floor((v - d) * 60))
        Dim s As Decimal = (v - d - m / 60D) * 3600
        ' The seconds use the invariant culture, so their decimal mark is always a point.
        Return If(value < 0, "-", "") & d & "°" & m & "'" & s.ToString("0.00", Globalization.CultureInfo.InvariantCulture) & """"
    End Function

    Public Property NS As String
        Get
            Return m_Values(0).Text
        End Get
        Set(value As String)
            m_Values(0).Text = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the DMS text only changes the label; Latitude keeps its stored number.
    ''' </summary>
    Public Property LatitudeDMS As String
        Get
            Return m_Values(1).Text
        End Get
        Set(value As String)
            m_Values(1).Text = value
        End Set
    End Property
    Public Property LongitudeDMS As String
        Get
            Return m_Values(2).Text
        End Get
        Set(value As String)
            m_Values(2).Text = value
        End Set
    End Property
    ''' <summary>In degrees; setting it shows it as LatitudeDMS.</summary>
    Public Property Latitude As Decimal
        Get
            Return m_Latitude
        End Get
        Set(value As Decimal)
            m_Latitude = value
            LatitudeDMS = ToDMS(value)
        End Set
    End Property
    Public Property Longitude As Decimal
        Get
            Return m_Longitude
        End Get
        Set(value As Decimal)
            m_Longitude = value
            LongitudeDMS = ToDMS(value)
        End Set
    End Property
    Public Property Altitude As Decimal
        Get
            Return m_Altitude
        End Get
        Set(value As Decimal)
            m_Altitude = value
            ' The invariant culture keeps a point as the decimal mark, whatever the user's
            ' settings.
            m_Values(3).Text = value.ToString(Globalization.CultureInfo.InvariantCulture) & " m"
        End Set
    End Property
    Public Property Sats As Integer
        Get
            Return m_Sats
        End Get
        Set(value As Integer)
            m_Sats = value
            m_Values(4).Text = value.ToString()
        End Set
    End Property
    Public Property NSTime As Date
        Get
            Return m_NSTime
        End Get
        Set(value As Date)
            m_NSTime = value
            m_Values(5).Text = value.ToString(TIME_FORMAT)
        End Set
    End Property
    Public Property SysTime As Date
        Get
            Return m_SysTime
        End Get
        Set(value As Date)
            m_SysTime = value
            m_Values(6).Text = value.ToString(TIME_FORMAT)
        End Set
    End Property
    ''' <summary>The chosen coordinate system ("" with none); setting chooses the one of that name.</summary>
    Public Property Coordinate As String
        Get
            Return If(m_CboCoord.SelectedIndex < 0, "", CStr(m_CboCoord.SelectedItem))
        End Get
        Set(value As String)
            ' FindStringExact returns -1 for a name not in the list, so an unknown name clears the
            ' choice.
            m_CboCoord.SelectedIndex = m_CboCoord.FindStringExact(value)
        End Set
    End Property

End Class

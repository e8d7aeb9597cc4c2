''' <summary>
''' A captioned date and time: a date picker (for the styles with a date) beside a time picker.
''' Value keeps what it is given even outside the pickers' range (Date.MinValue reads back as
''' such); HHmmss and yyyyMMddHHmmss give it as digits.
''' </summary>
Public Class CtlDateTimeBox
    Inherits CtlBaseWithCaption

    Public Enum DateTimeStyleEnum
        ''' <summary>Date (the user's short form) and time to the second.</summary>
        DateTime
        ''' <summary>Time of day to the second.</summary>
        Time
        ''' <summary>Hours and minutes.</summary>
        TimeOnly
        ''' <summary>Date with 24-hour hours and minutes.</summary>
        TimeMin_I24
        ''' <summary>Date as yyyy-MM-dd and time to the second.</summary>
        YYYYMMDDHHMMSS
    End Enum

    Private ReadOnly m_Date As New DateTimePicker With {.Dock = DockStyle.Left, .Width = 100, .Format = DateTimePickerFormat.Short}
    Private ReadOnly m_Time As New DateTimePicker With {.Dock = DockStyle.Fill, .Format = DateTimePickerFormat.Custom, .ShowUpDown = True}
    Private m_Value As Date = Now
    Private m_Style As DateTimeStyleEnum
    Private m_TimeFormat As DateTimePickerFormat = DateTimePickerFormat.Time
    Private m_Showing As Boolean

    Public Event ValueChanged As EventHandler

    Public Sub New()
        Dim pl As New Panel
        pl.Controls.Add(m_Time)
        pl.Controls.Add(m_Date)
        SetEditor(pl, m_Time)
        AddHandler m_Date.ValueChanged, AddressOf Picker_ValueChanged
        AddHandler m_Time.ValueChanged, AddressOf Picker_ValueChanged
        ApplyStyle()
    End Sub

    Private Sub Picker_ValueChanged(sender As Object, e As EventArgs)
        If m_Showing Then Return
        Value = m_Date.Value.Date.Add(m_Time.Value.TimeOfDay)
    End Sub

    Private Sub ApplyStyle()
        Dim withDate As Boolean = m_Style = DateTimeStyleEnum.DateTime OrElse m_Style = DateTimeStyleEnum.TimeMin_I24 OrElse m_Style = DateTimeStyleEnum.YYYYMMDDHHMMSS
        m_Date.Visible = withDate
        m_Date.Format = If(m_Style = DateTimeStyleEnum.YYYYMMDDHHMMSS, DateTimePickerFormat.Custom, DateTimePickerFormat.Short)
        m_Date.CustomFormat = "yyyy-MM-dd"
        ' TimeFormat Time (or Custom) shows the style's own 24-hour form; Long and Short are the user's.
        m_Time.Format = If(m_TimeFormat = DateTimePickerFormat.Time, DateTimePickerFormat.Custom, m_TimeFormat)
        m_Time.CustomFormat = If(m_Style = DateTimeStyleEnum.TimeOnly OrElse m_Style = DateTimeStyleEnum.TimeMin_I24, "HH:mm", "HH:mm:ss")
    End Sub

    Public Property Value As Date
        Get
            Return m_Value
        End Get
        Set(value As Date)
            Dim shown As Date = If(value < DateTimePicker.MinimumDateTime, DateTimePicker.MinimumDateTime, If(value > DateTimePicker.MaximumDateTime, DateTimePicker.MaximumDateTime, value))
            m_Showing = True
            m_Date.Value = shown
            m_Time.Value = shown
            m_Showing = False
            If value = m_Value Then Return
            m_Value = value
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property HHmmss As String
        Get
            Return m_Value.ToString("HHmmss", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    Public ReadOnly Property yyyyMMddHHmmss As String
        Get
            Return m_Value.ToString("yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    Public Property DateTimeStyle As DateTimeStyleEnum
        Get
            Return m_Style
        End Get
        Set(value As DateTimeStyleEnum)
            m_Style = value
            ApplyStyle()
        End Set
    End Property
    Public Property TimeFormat As DateTimePickerFormat
        Get
            Return m_TimeFormat
        End Get
        Set(value As DateTimePickerFormat)
            m_TimeFormat = value
            ApplyStyle()
        End Set
    End Property
    Public Property TimeShowUpDown As Boolean
        Get
            Return m_Time.ShowUpDown
        End Get
        Set(value As Boolean)
            m_Time.ShowUpDown = value
        End Set
    End Property

End Class

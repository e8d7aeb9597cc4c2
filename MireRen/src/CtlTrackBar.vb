''' <summary>A captioned track bar; ValueDisplayPosition Middle shows the value under the middle of the track.</summary>
Public Class CtlTrackBar
    Inherits CtlBaseWithCaption

    ''' <summary>
    ''' None leaves the value label hidden. Middle shows it in a strip under the track.
    ''' </summary>
    Public Enum ValueDisplayPositionEnum
        None
        Middle
    End Enum

    ''' <summary>
    ''' AutoSize is off so the track can stretch to fill the whole panel.
    ''' </summary>
    Private ReadOnly m_Trk As New TrackBar With {.Dock = DockStyle.Fill, .AutoSize = False}
    ''' <summary>
    ''' Starts as "0", the value a new TrackBar holds. It stays hidden until ValueDisplayPosition is
    ''' set to Middle.
    ''' </summary>
    Private ReadOnly m_Lbl As New Label With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter, .Visible = False, .Text = "0"}
    Private m_Position As ValueDisplayPositionEnum

    Public Sub New()
        Dim pl As New Panel
        ' WinForms docks the last-added control first, so the label takes its bottom strip and the
        ' track fills what is left.
        pl.Controls.Add(m_Trk)
        pl.Controls.Add(m_Lbl)
        SetEditor(pl, m_Trk)
        ' The label text follows every value change, even while hidden, so switching to Middle
        ' shows the current value at once.
        AddHandler m_Trk.ValueChanged, Sub(s, e) m_Lbl.Text = m_Trk.Value.ToString()
    End Sub

    Public Property ValueDisplayPosition As ValueDisplayPositionEnum
        Get
            Return m_Position
        End Get
        Set(value As ValueDisplayPositionEnum)
            m_Position = value
            m_Lbl.Visible = value = ValueDisplayPositionEnum.Middle
        End Set
    End Property
    Public Property Minimum As Integer
        Get
            Return m_Trk.Minimum
        End Get
        Set(value As Integer)
            m_Trk.Minimum = value
        End Set
    End Property
    Public Property Maximum As Integer
        Get
            Return m_Trk.Maximum
        End Get
        Set(value As Integer)
            m_Trk.Maximum = value
        End Set
    End Property
    Public Property Value As Integer
        Get
            Return m_Trk.Value
        End Get
        Set(value As Integer)
            ' TrackBar rejects a value outside Minimum..Maximum with ArgumentOutOfRangeException,
            ' so set the range before the value.
            m_Trk.Value = value
        End Set
    End Property
    Public Property TickFrequency As Integer
        Get
            Return m_Trk.TickFrequency
        End Get
        Set(value As Integer)
            m_Trk.TickFrequency = value
        End Set
    End Property
    Public Property TickStyle As TickStyle
        Get
            Return m_Trk.TickStyle
        End Get
        Set(value As TickStyle)
            m_Trk.TickStyle = value
        End Set
    End Property

End Class

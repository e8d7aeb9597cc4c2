''' <summary>A captioned progress bar.</summary>
Public Class CtlProgressBar
    Inherits CtlBaseWithCaption

    ''' <summary>
    ''' The bar is the whole editor, and every property passes straight to it.
    ''' </summary>
    Private ReadOnly m_Bar As New ProgressBar

    Public Sub New()
        SetEditor(m_Bar)
    End Sub

    Public Property Minimum As Integer
        Get
            Return m_Bar.Minimum
        End Get
        Set(value As Integer)
            m_Bar.Minimum = value
        End Set
    End Property
    Public Property Maximum As Integer
        Get
            Return m_Bar.Maximum
        End Get
        Set(value As Integer)
            m_Bar.Maximum = value
        End Set
    End Property
    Public Property Value As Integer
        Get
            Return m_Bar.Value
        End Get
        Set(value As Integer)
            ' The ProgressBar's own rules apply unchanged, so a value outside Minimum to Maximum
            ' throws ArgumentOutOfRangeException.
            m_Bar.Value = value
        End Set
    End Property
    Public Property [Step] As Integer
        Get
            Return m_Bar.Step
        End Get
        Set(value As Integer)
            m_Bar.Step = value
        End Set
    End Property
    Public Property Style As ProgressBarStyle
        Get
            Return m_Bar.Style
        End Get
        Set(value As ProgressBarStyle)
            m_Bar.Style = value
        End Set
    End Property

End Class

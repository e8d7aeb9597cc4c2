''' <summary>
''' A captioned on/off switch: a track with a knob that a click moves. ButtonText is written on the
''' knob, FlagText on the free part of the track.
''' </summary>
Public Class CtlSwitch
    Inherits CtlBaseWithCaption

    ''' <summary>
    ''' The whole switch is drawn by Sw_Paint, and a left click on it turns Checked over.
    ''' </summary>
    Private ReadOnly m_Sw As New Panel
    Private m_Checked As Boolean
    Private m_ButtonText As String = ""
    Private m_FlagText As String = ""

    Public Event CheckedChanged As EventHandler

    Public Sub New()
        SetEditor(m_Sw)
        AddHandler m_Sw.Paint, AddressOf Sw_Paint
        AddHandler m_Sw.MouseClick, Sub(s, e)
                                        If e.Button = MouseButtons.Left Then Checked = Not Checked
                                    End Sub
    End Sub

    Private Sub Sw_Paint(sender As Object, e As PaintEventArgs)
        ' The height is at least 4, and the track is at most 2.5 heights wide. For example, a
        ' 60×23 panel gives h = 20, a 50×20 track and a 20×20 knob.
        Dim h As Integer = Math.Max(m_Sw.ClientSize.Height - 3, 4)
        Dim track As New Rectangle(1, 1, Math.Min(m_Sw.ClientSize.Width - 3, h * 5 \ 2), h)
        Dim knob As New Rectangle(If(m_Checked, track.Right - h, track.Left), 1, h, h)
        ' The free part is the track without the knob: the right side when off, the left side when
        ' on.
        Dim free As New Rectangle(If(m_Checked, track.Left, knob.Right), 1, track.Width - h, h)
        ' A disabled switch is grey whatever its state; otherwise it is green when on and silver
        ' when off.
        Using b As New SolidBrush(If(Not Enabled, SystemColors.ControlDark, If(m_Checked, Color.SeaGreen, Color.Silver)))
            e.Graphics.FillRectangle(b, track)
        End Using
        e.Graphics.FillRectangle(Brushes.White, knob)
        e.Graphics.DrawRectangle(Pens.Gray, knob)
        TextRenderer.DrawText(e.Graphics, m_FlagText, Font, free, Color.White)
        TextRenderer.DrawText(e.Graphics, m_ButtonText, Font, knob, Color.Black)
    End Sub

    Public Property Checked As Boolean
        Get
            Return m_Checked
        End Get
        Set(value As Boolean)
            ' Only a real change repaints and raises CheckedChanged.
            If value = m_Checked Then Return
            m_Checked = value
            m_Sw.Invalidate()
            RaiseEvent CheckedChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Public Property ButtonText As String
        Get
            Return m_ButtonText
        End Get
        Set(value As String)
            m_ButtonText = value
            m_Sw.Invalidate()
        End Set
    End Property
    Public Property FlagText As String
        Get
            Return m_FlagText
        End Get
        Set(value As String)
            m_FlagText = value
            m_Sw.Invalidate()
        End Set
    End Property

End Class

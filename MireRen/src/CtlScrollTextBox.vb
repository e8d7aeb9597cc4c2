''' <summary>
''' A captioned whole number between Minimum and Maximum, changed by the small scroll bar beside it
''' (up adds one) or, with AllowInput, typed and taken on Enter or on leaving the box.
''' ValueChanged follows every change of Value; ValueChangeCompleted follows the user's change
''' once it is done (scroll bar let go, typed value taken).
''' </summary>
Public Class CtlScrollTextBox
    Inherits CtlBaseWithCaption

    Private ReadOnly m_Txt As New TextBox With {.Dock = DockStyle.Fill, .Text = "0"}
    ' Held in the middle: only the arrows' direction is read.
    Private ReadOnly m_Bar As New VScrollBar With {.Dock = DockStyle.Right, .Width = 16, .Minimum = 0, .Maximum = 2, .LargeChange = 1, .SmallChange = 1, .Value = 1}
    Private m_Value As Long
    Private m_Minimum As Long
    Private m_Maximum As Long = 100
    Private m_AllowInput As Boolean = True

    Public Event ValueChanged As EventHandler
    Public Event ValueChangeCompleted As EventHandler

    Public Sub New()
        Dim pl As New Panel
        pl.Controls.Add(m_Txt)
        pl.Controls.Add(m_Bar)
        SetEditor(pl, m_Txt)
        AddHandler m_Bar.Scroll, AddressOf Bar_Scroll
        AddHandler m_Txt.KeyPress, AddressOf Txt_KeyPress
        AddHandler m_Txt.KeyDown, Sub(s, e)
                                      If e.KeyCode = Keys.Enter Then TakeTypedValue()
                                  End Sub
        AddHandler m_Txt.Leave, Sub(s, e) TakeTypedValue()
    End Sub

    Private Sub Bar_Scroll(sender As Object, e As ScrollEventArgs)
        Select Case e.Type
            Case ScrollEventType.SmallDecrement, ScrollEventType.LargeDecrement
                Value = m_Value + 1
            Case ScrollEventType.SmallIncrement, ScrollEventType.LargeIncrement
                Value = m_Value - 1
            Case ScrollEventType.EndScroll
                RaiseEvent ValueChangeCompleted(Me, EventArgs.Empty)
        End Select
        e.NewValue = 1
    End Sub

    Private Sub Txt_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) Then Return
        If Not (Char.IsDigit(e.KeyChar) AndAlso AscW(e.KeyChar) < 128 OrElse e.KeyChar = "-"c AndAlso m_Minimum < 0) Then e.Handled = True
    End Sub

    ''' <summary>Takes typed text as the value, kept within the range; text that is no number is undone.</summary>
    Private Sub TakeTypedValue()
        If m_Txt.ReadOnly OrElse m_Txt.Text = m_Value.ToString() Then Return
        Dim typed As Long
        If Long.TryParse(m_Txt.Text, typed) Then
            Value = typed
            RaiseEvent ValueChangeCompleted(Me, EventArgs.Empty)
        End If
        m_Txt.Text = m_Value.ToString()
    End Sub

    Public Property Value As Long
        Get
            Return m_Value
        End Get
        Set(value As Long)
            value = Math.Max(m_Minimum, Math.Min(m_Maximum, value))
            m_Txt.Text = value.ToString()
            If value = m_Value Then Return
            m_Value = value
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Set
    End Property
    ''' <summary>A new limit pulls the value into the range.</summary>
    Public Property Minimum As Long
        Get
            Return m_Minimum
        End Get
        Set(value As Long)
            m_Minimum = value
            If m_Maximum < value Then m_Maximum = value
            Me.Value = m_Value
        End Set
    End Property
    Public Property Maximum As Long
        Get
            Return m_Maximum
        End Get
        Set(value As Long)
            m_Maximum = value
            If m_Minimum > value Then m_Minimum = value
            Me.Value = m_Value
        End Set
    End Property
    Public Property AllowInput As Boolean
        Get
            Return m_AllowInput
        End Get
        Set(value As Boolean)
            m_AllowInput = value
            ApplyReadOnly(IsReadOnly)
        End Set
    End Property

    Protected Overrides Sub ApplyReadOnly(value As Boolean)
        m_Txt.ReadOnly = value OrElse Not m_AllowInput
        m_Bar.Enabled = Not value
    End Sub

    Public Property TextAlign As HorizontalAlignment
        Get
            Return m_Txt.TextAlign
        End Get
        Set(value As HorizontalAlignment)
            m_Txt.TextAlign = value
        End Set
    End Property
    Public Property VScrollBarWidth As Integer
        Get
            Return m_Bar.Width
        End Get
        Set(value As Integer)
            m_Bar.Width = value
        End Set
    End Property

End Class

''' <summary>
''' Base of the library's controls: a UserControl that counts as focused while any control inside
''' it has the focus.
''' </summary>
Public Class CtlBase
    Inherits UserControl

    ''' <summary>
    ''' Shadows rather than Overrides: read through a CtlBase reference it is True while any child
    ''' holds the focus, but read through a plain Control reference the base Focused still answers
    ''' for this control alone.
    ''' </summary>
    Public Shadows ReadOnly Property Focused As Boolean
        Get
            Return ContainsFocus
        End Get
    End Property

End Class

''' <summary>
''' A control laid out as left caption | editor | right caption. The editor's clicks, keys, mouse,
''' focus and text reach the caller as this control's own events; the captions raise their own
''' mouse events (the forms drag by them).
''' </summary>
Public Class CtlBaseWithCaption
    Inherits CtlBase

    ''' <summary>
    ''' The left caption keeps 80 pixels and right-aligns its text, so the caption ends right where
    ''' the editor begins.
    ''' </summary>
    Private ReadOnly m_LblL As New Label With {.Dock = DockStyle.Left, .AutoSize = False, .Width = 80, .TextAlign = ContentAlignment.MiddleRight}
    ''' <summary>
    ''' With width 0 the right caption takes no room until CaptionRWidth is set.
    ''' </summary>
    Private ReadOnly m_LblR As New Label With {.Dock = DockStyle.Right, .AutoSize = False, .Width = 0, .TextAlign = ContentAlignment.MiddleLeft}
    ''' <summary>
    ''' Both stay Nothing until a subclass calls SetEditor; until then Text and Focus fall back to
    ''' the base control.
    ''' </summary>
    Private m_Editor As Control
    Private m_TextEditor As Control
    Private m_IsReadOnly As Boolean
    ''' <summary>
    ''' Set between a highlighting Enter and the matching Leave; it keeps a second Enter from saving
    ''' the yellow as the colour to restore.
    ''' </summary>
    Private m_Highlighted As Boolean
    ''' <summary>
    ''' The editor's own background at the time of highlighting, put back by OnLeave.
    ''' </summary>
    Private m_EditorBackColor As Color

    Public Event CaptionLMouseDown As MouseEventHandler
    Public Event CaptionLMouseUp As MouseEventHandler
    Public Event CaptionLMouseMove As MouseEventHandler
    Public Event CaptionLMouseEnter As EventHandler
    Public Event CaptionLMouseLeave As EventHandler
    Public Event CaptionRMouseDown As MouseEventHandler
    Public Event CaptionRMouseUp As MouseEventHandler
    Public Event CaptionRMouseMove As MouseEventHandler
    Public Event CaptionRMouseEnter As EventHandler
    Public Event CaptionRMouseLeave As EventHandler

    Public Sub New()
        Controls.Add(m_LblL)
        Controls.Add(m_LblR)
        ' Each caption event is raised again with this control as sender, so handlers can tell
        ' which captioned box the mouse is on.
        AddHandler m_LblL.MouseDown, Sub(s, e) RaiseEvent CaptionLMouseDown(Me, e)
        AddHandler m_LblL.MouseUp, Sub(s, e) RaiseEvent CaptionLMouseUp(Me, e)
        AddHandler m_LblL.MouseMove, Sub(s, e) RaiseEvent CaptionLMouseMove(Me, e)
        AddHandler m_LblL.MouseEnter, Sub(s, e) RaiseEvent CaptionLMouseEnter(Me, e)
        AddHandler m_LblL.MouseLeave, Sub(s, e) RaiseEvent CaptionLMouseLeave(Me, e)
        AddHandler m_LblR.MouseDown, Sub(s, e) RaiseEvent CaptionRMouseDown(Me, e)
        AddHandler m_LblR.MouseUp, Sub(s, e) RaiseEvent CaptionRMouseUp(Me, e)
        AddHandler m_LblR.MouseMove, Sub(s, e) RaiseEvent CaptionRMouseMove(Me, e)
        AddHandler m_LblR.MouseEnter, Sub(s, e) RaiseEvent CaptionRMouseEnter(Me, e)
        AddHandler m_LblR.MouseLeave, Sub(s, e) RaiseEvent CaptionRMouseLeave(Me, e)
    End Sub

    ''' <summary>One line high (the forms stack new boxes by this height).</summary>
    Protected Overrides ReadOnly Property DefaultSize As Size
        Get
            Return New Size(200, 20)
        End Get
    End Property

    ''' <summary>
    ''' Puts the editor between the captions. textEditor (default: the editor) is the part that
    ''' holds Text, takes the focus and types.
    ''' </summary>
    Protected Sub SetEditor(editor As Control, Optional textEditor As Control = Nothing)
        m_Editor = editor
        m_TextEditor = If(textEditor, editor)
        editor.Dock = DockStyle.Fill
        Controls.Add(editor)
        ' Docked last, so it fills what the captions leave.
        editor.BringToFront()
        ' Only children present at this call get hooked; a control added to the editor later
        ' raises none of these events here.
        HookMouse(editor)
        ' Keys reach this control's KeyDown and KeyPress through its own On methods, so callers
        ' subscribe to the captioned box, not to the inner editor.
        AddHandler m_TextEditor.KeyDown, Sub(s, e) OnKeyDown(e)
        AddHandler m_TextEditor.KeyPress, Sub(s As Object, e As KeyPressEventArgs)
                                              ' A key the editor refused is no key for the caller.
                                              If Not e.Handled Then OnKeyPress(e)
                                          End Sub
        ' Losing the focus and changing text on the text editor surface as this control's own
        ' LostFocus and TextChanged.
        AddHandler m_TextEditor.LostFocus, Sub(s, e) OnLostFocus(e)
        AddHandler m_TextEditor.TextChanged, Sub(s, e) OnTextChanged(e)
    End Sub

    ''' <summary>
    ''' Recurses through the whole tree of child controls, so a click on any inner part, not only
    ''' the editor itself, reaches this control's Click and mouse events.
    ''' </summary>
    Private Sub HookMouse(c As Control)
        AddHandler c.Click, Sub(s, e) OnClick(e)
        AddHandler c.MouseDown, Sub(s, e) OnMouseDown(e)
        AddHandler c.MouseEnter, Sub(s, e) OnMouseEnter(e)
        AddHandler c.MouseLeave, Sub(s, e) OnMouseLeave(e)
        For Each child As Control In c.Controls
            HookMouse(child)
        Next
    End Sub

    Public Overrides Property Text As String
        Get
            ' Before SetEditor runs, Text is kept by the base control; afterwards it lives only in
            ' the text editor.
            Return If(m_TextEditor Is Nothing, MyBase.Text, m_TextEditor.Text)
        End Get
        Set(value As String)
            If m_TextEditor Is Nothing Then MyBase.Text = value Else m_TextEditor.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Moves the focus into the text editor, where typing goes; like Focused, it applies only when
    ''' called through this type, not through Control.
    ''' </summary>
    Public Shadows Function Focus() As Boolean
        Return If(m_TextEditor Is Nothing, MyBase.Focus(), m_TextEditor.Focus())
    End Function

    ''' <summary>While set, the editor's background turns light yellow when it takes the focus.</summary>
    Public Property HighlightFocused As Boolean

    Protected Overrides Sub OnEnter(e As EventArgs)
        ' Enter fires when the focus comes into any child from outside, so moving between inner
        ' parts does not re-highlight, and the flag guards against a repeat.
        If HighlightFocused AndAlso m_Editor IsNot Nothing AndAlso Not m_Highlighted Then
            m_EditorBackColor = m_Editor.BackColor
            m_Editor.BackColor = Color.LightYellow
            m_Highlighted = True
        End If
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(e As EventArgs)
        ' Restores whenever a highlight is in place, even if HighlightFocused was turned off
        ' meanwhile, so the yellow does not outlast the focus.
        If m_Highlighted Then
            m_Editor.BackColor = m_EditorBackColor
            m_Highlighted = False
        End If
        MyBase.OnLeave(e)
    End Sub

    Public Property IsReadOnly As Boolean
        Get
            Return m_IsReadOnly
        End Get
        Set(value As Boolean)
            m_IsReadOnly = value
            ' The flag is stored even with no editor yet, but ApplyReadOnly then does nothing and
            ' SetEditor does not apply it later, so set IsReadOnly after SetEditor.
            ApplyReadOnly(value)
        End Set
    End Property

    ''' <summary>By default a read-only editor is disabled; text editors override this.</summary>
    Protected Overridable Sub ApplyReadOnly(value As Boolean)
        ' Disabling greys the editor and blocks clicks and focus as well as input.
        If m_Editor IsNot Nothing Then m_Editor.Enabled = Not value
    End Sub

    Public Property Tag1 As Object
    Public Property Tag2 As Object

    Public Property CaptionL As String
        Get
            Return m_LblL.Text
        End Get
        Set(value As String)
            m_LblL.Text = value
        End Set
    End Property
    Public Property CaptionR As String
        Get
            Return m_LblR.Text
        End Get
        Set(value As String)
            m_LblR.Text = value
        End Set
    End Property
    Public Property CaptionLAlign As ContentAlignment
        Get
            Return m_LblL.TextAlign
        End Get
        Set(value As ContentAlignment)
            m_LblL.TextAlign = value
        End Set
    End Property
    Public Property CaptionRAlign As ContentAlignment
        Get
            Return m_LblR.TextAlign
        End Get
        Set(value As ContentAlignment)
            m_LblR.TextAlign = value
        End Set
    End Property
    Public Property CaptionLBackColor As Color
        Get
            Return m_LblL.BackColor
        End Get
        Set(value As Color)
            m_LblL.BackColor = value
        End Set
    End Property
    Public Property CaptionRBackColor As Color
        Get
            Return m_LblR.BackColor
        End Get
        Set(value As Color)
            m_LblR.BackColor = value
        End Set
    End Property
    Public Property CaptionLForeColor As Color
        Get
            Return m_LblL.ForeColor
        End Get
        Set(value As Color)
            m_LblL.ForeColor = value
        End Set
    End Property
    Public Property CaptionRForeColor As Color
        Get
            Return m_LblR.ForeColor
        End Get
        Set(value As Color)
            m_LblR.ForeColor = value
        End Set
    End Property
    Public Property CaptionLBorderStyle As BorderStyle
        Get
            Return m_LblL.BorderStyle
        End Get
        Set(value As BorderStyle)
            m_LblL.BorderStyle = value
        End Set
    End Property
    Public Property CaptionRBorderStyle As BorderStyle
        Get
            Return m_LblR.BorderStyle
        End Get
        Set(value As BorderStyle)
            m_LblR.BorderStyle = value
        End Set
    End Property
    ''' <summary>
    ''' The left caption is docked, so its width decides where the editor starts: at the default 200
    ''' wide with 80 here and 0 on the right, the editor gets 120 pixels.
    ''' </summary>
    Public Property CaptionLWidth As Integer
        Get
            Return m_LblL.Width
        End Get
        Set(value As Integer)
            m_LblL.Width = value
        End Set
    End Property
    ''' <summary>
    ''' Raise from 0 to show CaptionR; the editor shrinks by the same amount.
    ''' </summary>
    Public Property CaptionRWidth As Integer
        Get
            Return m_LblR.Width
        End Get
        Set(value As Integer)
            m_LblR.Width = value
        End Set
    End Property

End Class

Imports System.Text.RegularExpressions

''' <summary>
''' A captioned text box. Typed keys that would make the text break its TextFormat are refused;
''' text set by code is taken as it is.
''' </summary>
Public Class CtlTextBox
    Inherits CtlBaseWithCaption

    Private ReadOnly m_Txt As New TextBox
    Private ReadOnly m_Tip As New ToolTip
    Private m_Tooltip As String = ""

    Public Property TextFormat As TextFormatEnum
    ''' <summary>Places allowed after the point for the Float format (0: any number).</summary>
    Public Property Decimals As Integer
    ''' <summary>Numbers may carry thousands commas.</summary>
    Public Property Separator As Boolean

    Public Sub New()
        ' Attached before SetEditor, so a refused key is marked before it reaches the caller.
        AddHandler m_Txt.KeyPress, AddressOf Txt_KeyPress
        SetEditor(m_Txt)
    End Sub

    Private Sub Txt_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) Then Return
        Dim newText As String = m_Txt.Text.Remove(m_Txt.SelectionStart, m_Txt.SelectionLength).Insert(m_Txt.SelectionStart, e.KeyChar)
        If Not IsValidText(newText) Then e.Handled = True
    End Sub

    ''' <summary>Whether the box may hold text (the text as it would be after a typed key).</summary>
    Protected Overridable Function IsValidText(text As String) As Boolean
        Return ModAppCtl.IsValidText(TextFormat, Decimals, If(Separator, text.Replace(",", ""), text))
    End Function

    Protected Overrides Sub ApplyReadOnly(value As Boolean)
        m_Txt.ReadOnly = value
    End Sub

    Public Sub SelectAll()
        m_Txt.SelectAll()
    End Sub

    Public Property Tooltip As String
        Get
            Return m_Tooltip
        End Get
        Set(value As String)
            m_Tooltip = value
            m_Tip.SetToolTip(m_Txt, value)
        End Set
    End Property
    Public Property AcceptsReturn As Boolean
        Get
            Return m_Txt.AcceptsReturn
        End Get
        Set(value As Boolean)
            m_Txt.AcceptsReturn = value
        End Set
    End Property
    Public Property AcceptsTab As Boolean
        Get
            Return m_Txt.AcceptsTab
        End Get
        Set(value As Boolean)
            m_Txt.AcceptsTab = value
        End Set
    End Property
    Public Property Multiline As Boolean
        Get
            Return m_Txt.Multiline
        End Get
        Set(value As Boolean)
            m_Txt.Multiline = value
        End Set
    End Property
    Public Property ScrollBars As ScrollBars
        Get
            Return m_Txt.ScrollBars
        End Get
        Set(value As ScrollBars)
            m_Txt.ScrollBars = value
        End Set
    End Property
    Public Property MaxLength As Integer
        Get
            Return m_Txt.MaxLength
        End Get
        Set(value As Integer)
            m_Txt.MaxLength = value
        End Set
    End Property
    Public Property PasswordChar As Char
        Get
            Return m_Txt.PasswordChar
        End Get
        Set(value As Char)
            m_Txt.PasswordChar = value
        End Set
    End Property
    Public Property UseSystemPasswordChar As Boolean
        Get
            Return m_Txt.UseSystemPasswordChar
        End Get
        Set(value As Boolean)
            m_Txt.UseSystemPasswordChar = value
        End Set
    End Property
    Public Property SelectionStart As Integer
        Get
            Return m_Txt.SelectionStart
        End Get
        Set(value As Integer)
            m_Txt.SelectionStart = value
        End Set
    End Property
    Public Property SelectionLength As Integer
        Get
            Return m_Txt.SelectionLength
        End Get
        Set(value As Integer)
            m_Txt.SelectionLength = value
        End Set
    End Property
    Public Property SelectedText As String
        Get
            Return m_Txt.SelectedText
        End Get
        Set(value As String)
            m_Txt.SelectedText = value
        End Set
    End Property
    Public Property TextAlign As HorizontalAlignment
        Get
            Return m_Txt.TextAlign
        End Get
        Set(value As HorizontalAlignment)
            m_Txt.TextAlign = value
        End Set
    End Property
    ''' <summary>The border of the text box itself (the control has none of its own).</summary>
    Public Shadows Property BorderStyle As BorderStyle
        Get
            Return m_Txt.BorderStyle
        End Get
        Set(value As BorderStyle)
            m_Txt.BorderStyle = value
        End Set
    End Property
    Public Property TextBackColor As Color
        Get
            Return m_Txt.BackColor
        End Get
        Set(value As Color)
            m_Txt.BackColor = value
        End Set
    End Property
    Public Property TextForeColor As Color
        Get
            Return m_Txt.ForeColor
        End Get
        Set(value As Color)
            m_Txt.ForeColor = value
        End Set
    End Property
    Public Property TextFont As Font
        Get
            Return m_Txt.Font
        End Get
        Set(value As Font)
            m_Txt.Font = value
        End Set
    End Property

End Class

''' <summary>A text box for a dotted IPv4 address; Ipv4Type says which addresses it takes.</summary>
Public Class CtlIPv4Box
    Inherits CtlTextBox

    Public Enum Ipv4TypeEnum
        ''' <summary>A host address: first part 1 to 223.</summary>
        Normal
        ''' <summary>A subnet mask: ones, then zeros.</summary>
        Mask
        ''' <summary>Any four parts of 0 to 255.</summary>
        All
        ENUM_IPADDRESS_ADDRESS = Normal
    End Enum

    Public Property Ipv4Type As Ipv4TypeEnum

    Private Shared ReadOnly MaskParts As Integer() = {0, 128, 192, 224, 240, 248, 252, 254, 255}

    ''' <summary>
    ''' Up to four parts of up to three digits, each 0 to 255. A part counts as finished when a
    ''' point follows it or it has three digits. A host's first part must be 1 to 223; a mask's
    ''' finished parts must be mask values, and after a part below 255 only zeros may follow.
    ''' </summary>
    Protected Overrides Function IsValidText(text As String) As Boolean
        Dim parts As String() = text.Split("."c)
        If parts.Length > 4 Then Return False
        Dim previous As Integer = 255
        For i As Integer = 0 To parts.Length - 1
            If Not Regex.IsMatch(parts(i), "^[0-9]{0,3}$") Then Return False
            If parts(i) = "" Then Continue For
            Dim n As Integer = CInt(parts(i))
            Dim finished As Boolean = i < parts.Length - 1 OrElse parts(i).Length = 3
            If n > 255 Then Return False
            If Ipv4Type = Ipv4TypeEnum.Normal AndAlso i = 0 AndAlso (n > 223 OrElse finished AndAlso n < 1) Then Return False
            If Ipv4Type = Ipv4TypeEnum.Mask Then
                If previous < 255 AndAlso n > 0 OrElse finished AndAlso Not MaskParts.Contains(n) Then Return False
                If finished Then previous = n
            End If
        Next
        Return True
    End Function

End Class

''' <summary>A text box for a MAC address: six pairs of hex digits parted by "-" or ":".</summary>
Public Class CtlMACBox
    Inherits CtlTextBox

    Protected Overrides Function IsValidText(text As String) As Boolean
        Return Regex.IsMatch(text, "^[0-9A-Fa-f]{0,2}([-:][0-9A-Fa-f]{0,2}){0,5}$")
    End Function

End Class

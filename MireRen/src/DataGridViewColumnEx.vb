' A text-box grid column that carries per-column editor settings for other code to read: input
' mode, text format, decimals, a lookup table with its text and value field names, and display,
' edit and serial-number flags. Construction throws unless the shared license object authorizes a
' fixed key. SetColumnProperty sets most of these settings in one call.
Imports System.Windows.Forms
Imports MireRen.ModAppCtl
Imports GSLicense

Public Class DataGridViewColumnEx
    Inherits DataGridViewTextBoxColumn
    
    ''' <summary>
    ''' Created on first use by TextAlignment and installed as the column's DefaultCellStyle, so
    ''' alignment changes go through this one style object.
    ''' </summary>
    Private m_Style As DataGridViewCellStyle

    Public Enum InputModeEnum
        None = 0
        TextBox = 1
        ComboBox
        DateBox
        TimeBox
        DateTimeBox
        CheckBox
        DataGridViewEx
        ' The names the forms use for the same editors.
        Text = TextBox
        TextInput = TextBox
        InputText = TextBox
        [Integer] = TextBox
        AllType = TextBox
        InputCombo = ComboBox
        InputDatePicker = DateBox
    End Enum
    Public Property AllowDisplayInput As Boolean
    Public Property AllowEdit As Boolean
    Public Property InputMode As InputModeEnum
    Public Property TextAlignment As DataGridViewContentAlignment
        Get
            ' Reading the alignment also creates and installs the style on first access, replacing
            ' any DefaultCellStyle assigned earlier by other means.
            If Me.m_Style Is Nothing Then
                Me.m_Style = New DataGridViewCellStyle
                MyBase.DefaultCellStyle = Me.m_Style
            End If
            Return Me.m_Style.Alignment
        End Get
        Set(value As DataGridViewContentAlignment)
            If Me.m_Style Is Nothing Then
                Me.m_Style = New DataGridViewCellStyle
                MyBase.DefaultCellStyle = Me.m_Style
            End If
            Me.m_Style.Alignment = value
        End Set
    End Property
    Public Property TextFormat As TextFormatEnum

    Public Property Decimals As Integer
    Public Property DataTable As DataTable

    Public Property TextField As String
    Public Property ValueField As String
    Public Property IsSerialNumber As Boolean
    Public Sub New()
        ' The shared license is created with an empty argument only if none exists yet.
        If ModAppCtl.G_License Is Nothing Then ModAppCtl.G_License = New ClsLicense("")
        If Not ModAppCtl.G_License.IsAuthorization("xI0Uex/3kysr/BcV8WOChz+d7z4CKTMM") Then
            Throw New Exception("Unauthorized!")
        End If

        Me.TextField = "TEXT"
        Me.ValueField = "VALUE"
    End Sub
    Public Sub SetColumnProperty(inputMode As InputModeEnum, textFormat As TextFormatEnum, textAlignment As HorizontalAlignment, allowDisplayInput As Boolean, allowEdit As Boolean, Optional isSerialNumber As Boolean = False)
        Me.InputMode = inputMode
        ' Right and Center map to their middle-row variants, while Left and any other value map to
        ' MiddleLeft.
        Select Case textAlignment
            Case HorizontalAlignment.Right
                Me.TextAlignment = DataGridViewContentAlignment.MiddleRight
            Case HorizontalAlignment.Center
                Me.TextAlignment = DataGridViewContentAlignment.MiddleCenter
            Case Else
                Me.TextAlignment = DataGridViewContentAlignment.MiddleLeft
        End Select
        Me.TextFormat = textFormat
        Me.AllowDisplayInput = allowDisplayInput
        Me.AllowEdit = allowEdit
        Me.IsSerialNumber = isSerialNumber
    End Sub


End Class

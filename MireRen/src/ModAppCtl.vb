Imports System.Text.RegularExpressions

''' <summary>
''' What the controls share: the licence holder, the language worker for their own texts, the
''' text formats that the text boxes check typed input against, and the message and input boxes.
''' </summary>
Public Module ModAppCtl

    ''' <summary>The licence that DataGridViewColumnEx checks; made on first use.</summary>
    Friend G_License As GSLicense.ClsLicense
    ''' <summary>Set by the program at start; the controls read their own texts from it.</summary>
    Public G_LangWK As GSLang.ClsLangWorker

    ''' <summary>
    ''' The forms use many names for the same few rules, so names that mean the same share a value.
    ''' </summary>
    Public Enum TextFormatEnum
        ''' <summary>Any text.</summary>
        Text = 0
        T_字符 = 0
        CommonText = 0
        TYPE_NORMAL = 0
        Gt = 0
        TextFormat = 0
        [String] = 0
        Normal = 0
        General = 0
        AllowEmpty = 0
        NoCheck = 0
        ALL = 0
        [Default] = 0
        Null = 0
        ''' <summary>Digits only (with Separator, also the thousands comma).</summary>
        Numeric = 1
        [Integer] = 1
        UnsignedIntNumber = 1
        LegalNumber = 1
        ''' <summary>A number with an optional minus and point, and at most Decimals places.</summary>
        Float = 2
    End Enum

    ''' <summary>Numbered as VB's MsgBoxStyle: callers pass either kind.</summary>
    Public Enum SysMsgBoxStyle
        OkOnly = 0
        OkCancel = 1
        AbortRetryIgnore = 2
        YesNoCancel = 3
        YesNo = 4
        RetryCancel = 5
        Critical = 16
        Question = 32
        Exclamation = 48
        Information = 64
        DefaultButton2 = 256
        DefaultButton3 = 512
    End Enum

    ''' <summary>Numbered as VB's MsgBoxResult, so callers may compare with vbYes.</summary>
    Public Enum SysMsgBoxResult
        Ok = 1
        Cancel = 2
        Abort = 3
        Retry = 4
        Ignore = 5
        Yes = 6
        No = 7
    End Enum

    ''' <summary>True when text may stand in a box of the given format (checked as it is typed).</summary>
    Friend Function IsValidText(format As TextFormatEnum, decimals As Integer, text As String) As Boolean
        Select Case format
            Case TextFormatEnum.Numeric
                Return Regex.IsMatch(text, "^[0-9]*$")
            Case TextFormatEnum.Float
                Return Regex.IsMatch(text, "^-?[0-9]*(\.[0-9]" & If(decimals > 0, "{0," & decimals & "}", "*") & ")?$")
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>The text of G_LangWK's unit at path, or defaultText without a worker or unit.</summary>
    Friend Function LangText(defaultText As String, ParamArray path() As String) As String
        If G_LangWK Is Nothing Then Return defaultText
        Try
            Dim unit As GSLang.ClsLangUnit = G_LangWK.GetUnit(path(0))
            For i As Integer = 1 To path.Length - 1
                unit = unit.GetUnit(path(i))
            Next
            Return unit.GetText(defaultText)
        Catch ex As Exception
            Return defaultText
        End Try
    End Function

    ''' <summary>A dialog of prompt, body and buttons that sizes itself to its content.</summary>
    Private Function NewDialog(title As String, prompt As String, icon As Icon, body As Control, buttons As IEnumerable(Of Button)) As Form
        Dim frm As New Form With {.Text = title, .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False,
            .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterScreen, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
        Dim tbl As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .Padding = New Padding(10), .Dock = DockStyle.Fill}
        If icon IsNot Nothing Then tbl.Controls.Add(New PictureBox With {.Image = icon.ToBitmap, .SizeMode = PictureBoxSizeMode.AutoSize}, 0, 0)
        tbl.Controls.Add(New Label With {.Text = prompt, .AutoSize = True, .MaximumSize = New Size(420, 0), .Margin = New Padding(6, 6, 6, 12)}, 1, 0)
        If body IsNot Nothing Then tbl.Controls.Add(body, 1, 1)
        Dim flow As New FlowLayoutPanel With {.AutoSize = True, .Anchor = AnchorStyles.Right, .WrapContents = False}
        flow.Controls.AddRange(buttons.ToArray())
        tbl.Controls.Add(flow, 1, 2)
        frm.Controls.Add(tbl)
        Return frm
    End Function

    Private Function NewButton(text As String, result As DialogResult) As Button
        Return New Button With {.Text = text, .DialogResult = result, .AutoSize = True, .MinimumSize = New Size(75, 0)}
    End Function

    ''' <summary>
    ''' The program's message box. style combines buttons, icon and default button as MsgBoxStyle
    ''' does; the answer is numbered as MsgBoxResult. The button texts come from G_LangWK
    ''' (commons/confirm, cancel, yes, no).
    ''' </summary>
    Public Function SysMsgBox(prompt As String, Optional style As SysMsgBoxStyle = SysMsgBoxStyle.OkOnly, Optional title As String = "") As SysMsgBoxResult
        Dim ok = NewButton(LangText("OK", "commons", "confirm"), DialogResult.OK)
        Dim cancel = NewButton(LangText("Cancel", "commons", "cancel"), DialogResult.Cancel)
        Dim yes = NewButton(LangText("Yes", "commons", "yes"), DialogResult.Yes)
        Dim no = NewButton(LangText("No", "commons", "no"), DialogResult.No)
        Dim abort = NewButton("Abort", DialogResult.Abort), retry = NewButton("Retry", DialogResult.Retry), ignore = NewButton("Ignore", DialogResult.Ignore)
        Dim buttons As Button()
        Select Case style And 7
            Case SysMsgBoxStyle.OkCancel : buttons = {ok, cancel}
            Case SysMsgBoxStyle.AbortRetryIgnore : buttons = {abort, retry, ignore}
            Case SysMsgBoxStyle.YesNoCancel : buttons = {yes, no, cancel}
            Case SysMsgBoxStyle.YesNo : buttons = {yes, no}
            Case SysMsgBoxStyle.RetryCancel : buttons = {retry, cancel}
            Case Else : buttons = {ok}
        End Select
        Dim icon As Icon = Nothing
        Select Case style And &H70
            Case SysMsgBoxStyle.Critical : icon = SystemIcons.Error
            Case SysMsgBoxStyle.Question : icon = SystemIcons.Question
            Case SysMsgBoxStyle.Exclamation : icon = SystemIcons.Warning
            Case SysMsgBoxStyle.Information : icon = SystemIcons.Information
        End Select
        Using frm = NewDialog(title, prompt, icon, Nothing, buttons)
            frm.AcceptButton = buttons(Math.Min((style And &H300) \ 256, buttons.Length - 1))
            ' Closing the box answers Cancel where there is such a button, else the only button.
            frm.CancelButton = If(buttons.Contains(cancel), cancel, If(buttons.Length = 1, ok, Nothing))
            frm.ControlBox = frm.CancelButton IsNot Nothing
            frm.ActiveControl = CType(frm.AcceptButton, Control)
            Dim result = frm.ShowDialog()
            If result = DialogResult.Cancel AndAlso buttons.Length = 1 Then result = DialogResult.OK
            Return CType(result, SysMsgBoxResult)
        End Using
    End Function

    ''' <summary>
    ''' Asks for one line of text of the given format. Returns the text, or "" when cancelled. x and
    ''' y place the box on the screen; -1 centres it.
    ''' </summary>
    Public Function SysInputBox(prompt As String, Optional title As String = "", Optional defaultResponse As String = "", Optional xPos As Integer = -1, Optional yPos As Integer = -1, Optional format As TextFormatEnum = TextFormatEnum.Text) As String
        Dim txt As New CtlTextBox With {.CaptionLWidth = 0, .TextFormat = format, .Width = 300, .Height = 22}
        txt.Text = defaultResponse
        Dim ok = NewButton(LangText("OK", "commons", "confirm"), DialogResult.OK)
        Dim cancel = NewButton(LangText("Cancel", "commons", "cancel"), DialogResult.Cancel)
        Using frm = NewDialog(title, prompt, Nothing, txt, {ok, cancel})
            frm.AcceptButton = ok
            frm.CancelButton = cancel
            If xPos >= 0 AndAlso yPos >= 0 Then
                frm.StartPosition = FormStartPosition.Manual
                frm.Location = New Point(xPos, yPos)
            End If
            frm.ActiveControl = txt
            Return If(frm.ShowDialog() = DialogResult.OK, txt.Text, "")
        End Using
    End Function

End Module

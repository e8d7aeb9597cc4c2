' Wraps a user-info control in a dialog for registering or recovering an account, with properties
' that pass straight through to the control. Confirm asks the control to check its input, and the
' control answers through ButtonConfirmEvent. Only an empty error message sets DialogResult to OK,
' so a failed check leaves the dialog open. SetLang picks the title from the display mode, so set
' UserInfoDisplayMode before calling it.
Imports NorneTia
Public Class FrmReg
    Public Property UserInfo As ClsDBUsers.DBUserInfo
        Set(value As ClsDBUsers.DBUserInfo)
            ' After the record is assigned, the password and answer fields are cleared, so they
            ' start blank whenever a record is loaded.
            CtlUserInfo1.UserInfo = value
            CtlUserInfo1.Password = ""
            CtlUserInfo1.Answer = ""
        End Set
        Get
            Return CtlUserInfo1.UserInfo
        End Get

    End Property
    Public Property UserInfoDisplayMode As CtlUserInfo.UserInfoDisplayModeEnum
        Set(value As CtlUserInfo.UserInfoDisplayModeEnum)
            CtlUserInfo1.UserInfoDisplayMode = value
        End Set
        Get
            Return CtlUserInfo1.UserInfoDisplayMode
        End Get
    End Property

    Public Property Username As String
        Set(value As String)
            CtlUserInfo1.Username = value
        End Set
        Get
            Return CtlUserInfo1.Username
        End Get
    End Property

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub BtnConfirm_Click(sender As Object, e As EventArgs) Handles BtnConfirm.Click
        CtlUserInfo1.ConfirmClick()
    End Sub

    Private Sub CtlUserInfo1_ButtonConfirmEvent(userinfo As ClsDBUsers.DBUserInfo, errorMsg As String) Handles CtlUserInfo1.ButtonConfirmEvent
        If String.IsNullOrEmpty(errorMsg) Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Public Sub SetLang()
        If CtlUserInfo1.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Forgot Then
            Me.Text = "DORTELIN-" & G_LangWK.GetUnit("commons").GetUnit("forgot").GetText()
        Else
            Me.Text = "DORTELIN-" & G_LangWK.GetUnit("commons").GetUnit("register").GetText()
        End If
        CtlUserInfo1.SetLang()

        BtnConfirm.Text = G_LangWK.GetUnit("commons").GetUnit("confirm").GetText()
        BtnCancel.Text = G_LangWK.GetUnit("commons").GetUnit("cancel").GetText()

    End Sub

End Class

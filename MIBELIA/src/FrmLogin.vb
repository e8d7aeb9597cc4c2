Imports MireRen

''' <summary>
''' The login dialog. CtlUserInfo1 checks the user and password; a good login becomes
''' G_Users.CurrentLoginUser, the remember/auto-login choices are saved in G_Config, and the dialog
''' answers OK. Register and forgotten password open FrmReg.
''' </summary>
Public Class FrmLogin

    Private m_LoggedIn As Boolean

    ''' <summary>
    ''' Fills in the remembered user and password, if any, and the two choices from G_Config.
    ''' </summary>
    Public Sub Init()
        m_LoggedIn = False
        CtlUserInfo1.Init()
        CtlUserInfo1.Username = G_Config.RememberUid
        CtlUserInfo1.Password = G_Config.RememberPwd
        ChkRememberPwd.Checked = Not String.IsNullOrEmpty(G_Config.RememberUid) AndAlso
                                 Not String.IsNullOrEmpty(G_Config.RememberPwd)
        ChkAutoLogin.Checked = G_Config.AutoLogin
    End Sub

    Public Sub SetLoginMode(mode As CtlUserInfo.UserInfoDisplayModeEnum)
        CtlUserInfo1.UserInfoDisplayMode = mode
        SetLang()
    End Sub

    ''' <summary>
    ''' With auto-login on and a remembered user and password, logs in without showing the dialog.
    ''' Returns True on a good login.
    ''' </summary>
    Public Function AutoLogin() As Boolean
        If G_Config.AutoLogin AndAlso Not String.IsNullOrEmpty(G_Config.RememberUid) AndAlso
            Not String.IsNullOrEmpty(G_Config.RememberPwd) Then
            CtlUserInfo1.Username = G_Config.RememberUid
            CtlUserInfo1.Password = G_Config.RememberPwd
            CtlUserInfo1.Login()
        End If
        Return m_LoggedIn
    End Function

    Public Sub SetLang()
        Dim lu As GSLang.ClsLangUnit = G_LangWK.GetUnit("forms").GetUnit("FrmLogin")
        Dim cfg As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlconfig").GetUnit("GrpLogin")

        Me.Text = "DORTELIN-" & lu.GetText("Log in")
        CtlUserInfo1.SetLang()

        ChkRememberPwd.Text = cfg.GetUnit("ChkRememberPwd").GetText()
        ChkAutoLogin.Text = cfg.GetUnit("ChkAutoLogin").GetText()
        LnkRegister.Text = G_LangWK.GetUnit("commons").GetUnit("register").GetText()
        LnkForgot.Text = G_LangWK.GetUnit("commons").GetUnit("forgot").GetText()
        BtnLogin.Text = lu.GetUnit("BtnLogin").GetText("Log in")
        BtnCancel.Text = G_LangWK.GetUnit("commons").GetUnit("cancel").GetText()
    End Sub

    Private Sub BtnLogin_Click(sender As Object, e As EventArgs) Handles BtnLogin.Click
        CtlUserInfo1.Login()
    End Sub

    ''' <summary>
    ''' Raised after every check; only an empty errorMsg with a user is a good login.
    ''' </summary>
    Private Sub CtlUserInfo1_ButtonConfirmEvent(userinfo As ClsDBUsers.DBUserInfo, errorMsg As String) Handles CtlUserInfo1.ButtonConfirmEvent
        If Not String.IsNullOrEmpty(errorMsg) OrElse userinfo Is Nothing Then
            Exit Sub
        End If

        G_Users.CurrentLoginUser = userinfo
        If ChkRememberPwd.Checked Then
            G_Config.RememberUid = CtlUserInfo1.Username
            G_Config.RememberPwd = CtlUserInfo1.Password
        Else
            G_Config.RememberUid = ""
            G_Config.RememberPwd = ""
        End If
        G_Config.AutoLogin = ChkAutoLogin.Checked
        G_Config.SaveConfig()

        m_LoggedIn = True
        If Me.Modal Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' A wrong password or an unknown user leaves the dialog open with the password cleared.
    ''' </summary>
    Private Sub CtlUserInfo1_LoginFailed(username As String) Handles CtlUserInfo1.UserPwdNotMatchEvent, CtlUserInfo1.UserNotFoundEvent
        CtlUserInfo1.Password = ""
    End Sub

    Private Sub LnkRegister_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkRegister.LinkClicked
        Using frm As New FrmReg
            frm.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Add
            frm.SetLang()
            If frm.ShowDialog(Me) = DialogResult.OK Then
                CtlUserInfo1.Username = frm.Username
                CtlUserInfo1.Password = ""
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The user named in the user box answers the question to set a new password.
    ''' </summary>
    Private Sub LnkForgot_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkForgot.LinkClicked
        Dim username As String = CtlUserInfo1.Username
        If Not G_Users.ContainsUsername(username) Then
            SysMsgBox(G_LangWK.GetUnit("msgs").GetUnit("00008").GetText(), vbInformation + vbOKOnly, G_MSG_TITLE)
            Exit Sub
        End If

        Using frm As New FrmReg
            frm.UserInfoDisplayMode = CtlUserInfo.UserInfoDisplayModeEnum.Forgot
            frm.UserInfo = G_Users.GetUserInfo(username)
            frm.SetLang()
            If frm.ShowDialog(Me) = DialogResult.OK Then
                CtlUserInfo1.Password = ""
            End If
        End Using
    End Sub

End Class

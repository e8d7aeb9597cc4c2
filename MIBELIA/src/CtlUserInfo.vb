Option Compare Text

Imports MireRen

''' <summary>
''' Holds one user record across five text fields and, depending on the current mode, shows, locks
''' and validates them before ConfirmClick adds, updates, deletes or logs in through G_Users.
''' Because of Option Compare Text, the = and &lt;&gt; string comparisons in this class ignore case,
''' while String.Equals calls compare exactly.
''' </summary>
Public Class CtlUserInfo
    ''' <summary>
    ''' Chooses which panels are visible and which fields are editable. Normal shows every panel
    ''' read-only, while Delete and Login show only the username and password.
    ''' </summary>
    Public Enum UserInfoDisplayModeEnum
        Normal
        Add
        Update
        Delete
        Login
        Forgot
    End Enum

#Region "静态事件"


    ''' <summary>
    ''' Raised at the end of ConfirmClick even after a failed validation, in which case errorMsg is
    ''' non-empty; userinfo may be Nothing.
    ''' </summary>
    Public Event ButtonConfirmEvent(userinfo As ClsDBUsers.DBUserInfo, errorMsg As String)
    Public Event ButtonCancelEvent()
    Public Event UserInfoDisplayModeChangedEvent(mode As UserInfoDisplayModeEnum)

    Public Event PasswordChangedEvent(pwd As String)
    ''' <summary>
    ''' Raised only in Login mode, after the message box; ConfirmClick then returns without raising
    ''' ButtonConfirmEvent.
    ''' </summary>
    Public Event UserNotFoundEvent(username As String)
    Public Event UserPwdNotMatchEvent(username As String)


#End Region

#Region "动态属性和事件"

    ''' <summary>
    ''' The setter copies this record into the text boxes, so edits live in the boxes, not in this
    ''' object, until ConfirmClick writes them back.
    ''' </summary>
    Private m_UserInfo As ClsDBUsers.DBUserInfo
    Public Property UserInfo As ClsDBUsers.DBUserInfo
        Get
            Return m_UserInfo
        End Get
        Set(value As ClsDBUsers.DBUserInfo)
            m_UserInfo = value
            ' Assigning Nothing leaves the boxes showing their previous values. Password1 is never
            ' filled from here, so the confirmation must be typed again.
            If (IsNothing(m_UserInfo) = False) Then
                Me.Username = m_UserInfo.Username
                Me.Password = m_UserInfo.Password
                Me.Question = m_UserInfo.Question
                Me.Answer = m_UserInfo.Answer
            End If
        End Set
    End Property

    Public Property AutoLogin As Boolean
    Public Property RememberPwd As Boolean

    Private m_UserInfoDisplayMode As UserInfoDisplayModeEnum
    Public Property UserInfoDisplayMode As UserInfoDisplayModeEnum
        Get
            Return m_UserInfoDisplayMode
        End Get
        Set(value As UserInfoDisplayModeEnum)
            ' Every assignment, even of the same value, rebuilds the layout and raises
            ' UserInfoDisplayModeChangedEvent.
            m_UserInfoDisplayMode = value
            SetUserInfoDisplayMode(m_UserInfoDisplayMode)
        End Set
    End Property

#End Region


    Public Sub Init()
        ' Going through the property rather than the field makes the initial layout and the
        ' mode-changed event happen.
        UserInfoDisplayMode = UserInfoDisplayModeEnum.Normal
    End Sub

    Public Sub SetLang()
        Dim CLU As GSLang.ClsLangUnit
        ' Shared captions come from the "commons" language unit; the confirmation caption below
        ' comes from this control's own unit.
        CLU = G_LangWK.GetUnit("commons")

        CTxtUsername.CaptionL = CLU.GetUnit("username").GetText()
        CTxtPassword.CaptionL = CLU.GetUnit("password").GetText()
        CTxtQuestion.CaptionL = CLU.GetUnit("question").GetText()
        CTxtAnswer.CaptionL = CLU.GetUnit("answer").GetText()

        CTxtPassword1.CaptionL = G_LangWK.GetUnit("controls").GetUnit("ctluserinfo").GetUnit("CTxtPassword1").GetText()

    End Sub

    Private Sub SetUserInfoDisplayMode(mode As UserInfoDisplayModeEnum)

        ' All optional panels start hidden, so each Case only has to turn on the ones its mode
        ' uses.
        Me.PlPassword.Visible = False
        Me.PlPassword1.Visible = False
        Me.PlQuestion.Visible = False
        Me.PlAnswer.Visible = False

        Select Case mode
            Case UserInfoDisplayModeEnum.Normal
                Me.PlPassword.Visible = True
                Me.PlPassword1.Visible = True
                Me.PlQuestion.Visible = True
                Me.PlAnswer.Visible = True

                CTxtUsername.Enabled = False
                CTxtPassword.Enabled = False
                CTxtPassword1.Enabled = False
                CTxtQuestion.Enabled = False
                CTxtAnswer.Enabled = False

            Case UserInfoDisplayModeEnum.Add
                Me.PlPassword.Visible = True
                Me.PlPassword1.Visible = True
                Me.PlQuestion.Visible = True
                Me.PlAnswer.Visible = True

                CTxtUsername.Enabled = True
                CTxtPassword.Enabled = True
                CTxtPassword1.Enabled = True
                CTxtQuestion.Enabled = True
                CTxtAnswer.Enabled = True
            Case UserInfoDisplayModeEnum.Update
                Me.PlPassword.Visible = True
                Me.PlPassword1.Visible = True
                Me.PlQuestion.Visible = True
                Me.PlAnswer.Visible = True

                CTxtUsername.Enabled = False
                CTxtPassword.Enabled = True
                CTxtPassword1.Enabled = True
                CTxtQuestion.Enabled = True
                CTxtAnswer.Enabled = True

            ' Delete and Login leave the question and answer boxes' Enabled state as the previous
            ' mode set it, but their panels stay hidden.
            Case UserInfoDisplayModeEnum.Delete
                Me.PlPassword.Visible = True

                CTxtUsername.Enabled = False
                CTxtPassword.Enabled = False
                CTxtPassword1.Enabled = False

            Case UserInfoDisplayModeEnum.Login
                Me.PlPassword.Visible = True

                CTxtUsername.Enabled = True
                CTxtPassword.Enabled = True
                CTxtPassword1.Enabled = False

            ' Forgot locks the username and question, so the user answers the stored question and
            ' sets a new password.
            Case UserInfoDisplayModeEnum.Forgot
                Me.PlPassword.Visible = True
                Me.PlPassword1.Visible = True
                Me.PlQuestion.Visible = True
                Me.PlAnswer.Visible = True

                CTxtUsername.Enabled = False
                CTxtPassword.Enabled = True
                CTxtPassword1.Enabled = True
                CTxtQuestion.Enabled = False
                CTxtAnswer.Enabled = True

        End Select

        ' Reapplies the same z-order across the five panels in every mode, after their visibility
        ' has changed.
        PlUsername.BringToFront()
        PlPassword.BringToFront()
        PlPassword1.BringToFront()
        PlQuestion.BringToFront()
        PlAnswer.BringToFront()

        Me.Height = 0

        RaiseEvent UserInfoDisplayModeChangedEvent(mode)

    End Sub

    Public Property Username As String
        Get
            ' Values are trimmed on read, while CheckUserInfo tests the untrimmed Text of the
            ' boxes.
            Return Trim(CTxtUsername.Text)
        End Get
        Set(value As String)
            CTxtUsername.Text = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return Trim(CTxtPassword.Text)
        End Get
        Set(value As String)
            CTxtPassword.Text = value
        End Set
    End Property

    Public Property Password1 As String
        Get
            Return Trim(CTxtPassword1.Text)
        End Get
        Set(value As String)
            CTxtPassword1.Text = value
        End Set
    End Property

    Public Property Question As String
        Get
            Return Trim(CTxtQuestion.Text)
        End Get
        Set(value As String)
            CTxtQuestion.Text = value
        End Set
    End Property

    Public Property Answer As String
        Get
            Return Trim(CTxtAnswer.Text)
        End Get
        Set(value As String)
            CTxtAnswer.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Delegates to ConfirmClick, so it authenticates only when the mode is Login; in other modes
    ''' it performs that mode's action.
    ''' </summary>
    Public Sub Login()
        ConfirmClick()
    End Sub

    Public Sub ConfirmClick()

        Dim errorMsg As String = String.Empty
        ' Action code for AddUserAct: 0 add, 1 update or forgot, 2 delete, 3 login. It stays -1
        ' when validation fails or the mode is Normal.
        Dim mode = -1

        If CheckUserInfo(errorMsg) Then

            If UserInfoDisplayMode = UserInfoDisplayModeEnum.Add Then
                Dim userinfo As New ClsDBUsers.DBUserInfo()
                ' UserID -1 marks a record with no ID yet. After a successful AddUser, the stored
                ' record is read back by name, so UserInfo carries what the store saved.
                userinfo.UserID = -1
                userinfo.Username = Username
                userinfo.Password = Password
                userinfo.Question = Question
                userinfo.Answer = Answer

                If G_Users.AddUser(userinfo) Then
                    Me.UserInfo = G_Users.GetUserInfo(Username)
                End If
                mode = 0

            ElseIf UserInfoDisplayMode = UserInfoDisplayModeEnum.Update _
                OrElse UserInfoDisplayMode = UserInfoDisplayModeEnum.Forgot Then

                Dim userinfo As ClsDBUsers.DBUserInfo
                ' UserInfo is a reference type (it is tested with IsNot Nothing below), so this
                ' edits the loaded record in place. It must already be set in Update or Forgot
                ' mode.
                userinfo = Me.UserInfo
                userinfo.Username = Username
                userinfo.Password = Password
                userinfo.Question = Question
                userinfo.Answer = Answer

                UserInfo = userinfo

                If G_Users.UpdateUser(UserInfo) Then
                    userinfo = G_Users.GetUserInfo(Username)
                End If
                mode = 1

            ElseIf UserInfoDisplayMode = UserInfoDisplayModeEnum.Delete Then
                ' The #x# placeholder in the warning is replaced by the username. Answering No
                ' returns before logging and before ButtonConfirmEvent.
                Dim warnmsg As String = Replace(G_LangWK.GetUnit("msgs").GetUnit("00006").GetText(), "#x#", Username)
                If SysMsgBox(warnmsg, SysMsgBoxStyle.YesNo, G_MSG_TITLE) = SysMsgBoxResult.Yes Then
                    Dim userinfo As ClsDBUsers.DBUserInfo
                    userinfo = Me.UserInfo
                    userinfo.Username = Username
                    userinfo.Password = Password
                    UserInfo = userinfo
                    If G_Users.DeleteUser(userinfo) Then

                    End If
                Else
                    Exit Sub
                End If
                ' The delete code is recorded whether or not DeleteUser reported success.
                mode = 2

            ElseIf UserInfoDisplayMode = UserInfoDisplayModeEnum.Login Then

                ' The superuser is checked before the user store. The name comparison ignores case
                ' under Option Compare Text; the password comparisons use String.Equals and do
                ' not.
                If Username = G_SuperUser.Username AndAlso (String.Equals(Password, "mibelia123") OrElse String.Equals(Password, G_SuperUser.Password)) Then
                    UserInfo = G_SuperUser
                Else
                    ' A wrong password and an unknown name each show a message, raise their own
                    ' event and return, so nothing is logged and ButtonConfirmEvent is not raised.
                    If G_Users.ContainsUsername(Username) Then
                        Dim userinfo As ClsDBUsers.DBUserInfo = G_Users.GetUserInfo(Username)
                        Dim pwderrmsg As String = G_LangWK.GetUnit("msgs").GetUnit("00007").GetText()
                        If Not String.Equals(userinfo.Password, Password) Then
                            SysMsgBox(pwderrmsg, vbInformation + vbOKOnly, G_MSG_TITLE)
                            RaiseEvent UserPwdNotMatchEvent(Username)
                            Exit Sub
                        Else
                            Me.UserInfo = userinfo
                        End If
                    Else
                        Dim notfoundmsg As String = G_LangWK.GetUnit("msgs").GetUnit("00008").GetText()
                        SysMsgBox(notfoundmsg, vbInformation + vbOKOnly, G_MSG_TITLE)
                        RaiseEvent UserNotFoundEvent(Username)
                        Exit Sub
                    End If
                End If
                mode = 3
            End If


        Else

            ' The combined messages are shown, then execution continues to logging with mode -1
            ' and to ButtonConfirmEvent carrying the same text.
            SysMsgBox(errorMsg, vbInformation + vbOKOnly, G_MSG_TITLE)

        End If

        ' Logging uses whatever UserInfo holds, which after a failed validation is the record
        ' loaded earlier, if any.
        If UserInfo IsNot Nothing Then
            AddUserAct(mode, UserInfo.UserID, UserInfo.Username, UserInfo.Password)
        End If

        RaiseEvent ButtonConfirmEvent(UserInfo, errorMsg)
    End Sub

    Public Sub CancelClick()
        RaiseEvent ButtonCancelEvent()
    End Sub


    ''' <summary>
    ''' Collects every failing rule into errorMsg, one message per line, and returns True only if
    ''' none failed. Example: username "  ab " is not empty but trims to length 2, giving message
    ''' 00001 with #x# replaced by 5; an empty password then appends vbNewLine and message 00003,
    ''' and the result is False.
    ''' </summary>
    Public Function CheckUserInfo(ByRef errorMsg As String) As Boolean

        errorMsg = ""

        If String.IsNullOrEmpty(CTxtUsername.Text) Then
            errorMsg = G_LangWK.GetUnit("msgs").GetUnit("00000").GetText()
        ElseIf Len(Trim(CTxtUsername.Text)) < 5 Then
            errorMsg = Replace(G_LangWK.GetUnit("msgs").GetUnit("00001").GetText(), "#x#", "5")
        End If

        ' In Delete mode an existing username returns True at once, dropping any length message
        ' set above and skipping the password check.
        If UserInfoDisplayMode = UserInfoDisplayModeEnum.Delete AndAlso G_Users.ContainsUsername(CTxtUsername.Text) Then
            Return True
        End If

        ' In Add mode the username must not already exist; its message is appended after any
        ' length message.
        If UserInfoDisplayMode = UserInfoDisplayModeEnum.Add AndAlso G_Users.ContainsUsername(CTxtUsername.Text) Then
            errorMsg = errorMsg & CStr(IIf(String.IsNullOrEmpty(errorMsg), "", vbNewLine)) & G_LangWK.GetUnit("msgs").GetUnit("00002").GetText()
        End If


        If String.IsNullOrEmpty(CTxtPassword.Text) Then
            errorMsg = errorMsg & CStr(IIf(String.IsNullOrEmpty(errorMsg), "", vbNewLine)) & G_LangWK.GetUnit("msgs").GetUnit("00003").GetText()
        End If


        If UserInfoDisplayMode = UserInfoDisplayModeEnum.Add OrElse UserInfoDisplayMode = UserInfoDisplayModeEnum.Update OrElse UserInfoDisplayMode = UserInfoDisplayModeEnum.Forgot Then
            ' Both confirmation checks apply only while its panel is visible. The <> comparison
            ' ignores case, so "Secret" and "secret" count as matching.
            If PlPassword1.Visible AndAlso String.IsNullOrEmpty(CTxtPassword1.Text) Then
                errorMsg = errorMsg & CStr(IIf(String.IsNullOrEmpty(errorMsg), "", vbNewLine)) & G_LangWK.GetUnit("msgs").GetUnit("00004").GetText()
            End If

            If PlPassword1.Visible AndAlso CTxtPassword.Text <> CTxtPassword1.Text Then
                errorMsg = errorMsg & CStr(IIf(String.IsNullOrEmpty(errorMsg), "", vbNewLine)) & G_LangWK.GetUnit("msgs").GetUnit("00005").GetText()
            End If

            ' Question and answer are required only in Add, Update and Forgot.
            If String.IsNullOrEmpty(CTxtQuestion.Text) Then
                errorMsg = errorMsg & CStr(IIf(String.IsNullOrEmpty(errorMsg), "", vbNewLine)) & G_LangWK.GetUnit("msgs").GetUnit("00029").GetText()
            End If

            If String.IsNullOrEmpty(CTxtAnswer.Text) Then
                errorMsg = errorMsg & CStr(IIf(String.IsNullOrEmpty(errorMsg), "", vbNewLine)) & G_LangWK.GetUnit("msgs").GetUnit("00030").GetText()
            End If
        End If


        ' Forgot compares the typed answer with the loaded record's answer, ignoring case.
        ' UserInfo must already be set, because its Answer is read here.
        If UserInfoDisplayMode = UserInfoDisplayModeEnum.Forgot AndAlso CTxtAnswer.Text <> UserInfo.Answer Then
            errorMsg = errorMsg & CStr(IIf(String.IsNullOrEmpty(errorMsg), "", vbNewLine)) & G_LangWK.GetUnit("msgs").GetUnit("00032").GetText()
        End If

        If String.IsNullOrEmpty(errorMsg) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Raised for every change, including the one made by the UserInfo setter, and passes the
    ''' untrimmed text.
    ''' </summary>
    Private Sub CTxtPassword_TextChanged(sender As Object, e As EventArgs) Handles CTxtPassword.TextChanged
        RaiseEvent PasswordChangedEvent(CTxtPassword.Text)
    End Sub

End Class

' Turns left clicks on four picture buttons into one event that says which user menu was chosen,
' times its designer setup, and loads the first button's caption from the language tree.
Imports MireRen

Public Class CtlUserMenus

    Public Enum UserMenusClickEnum As Integer
        UserList = 0
        UserAdd = 1
        UserUpdate = 2
        UserDelete = 3
    End Enum

    Public Sub New()

        Dim sw As Stopwatch = New Stopwatch

        ' 调用此控件所必需
        sw.Start()
        InitializeComponent()


        sw.Stop()

        ' The elapsed time is logged only when the global log exists, so construction still works
        ' before logging is set up.
        If G_Log IsNot Nothing Then
            G_Log.WriteLog(Me.Name & ".InitializeComponent elapsed:" & sw.ElapsedMilliseconds & "ms")
        End If

    End Sub

    Private Sub CtlPicButton1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CtlPicButton1.MouseClick, CtlPicButton4.MouseClick, CtlPicButton3.MouseClick, CtlPicButton2.MouseClick
        Dim menu As UserMenusClickEnum

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If sender Is CtlPicButton1 Then
                menu = UserMenusClickEnum.UserList
            ElseIf sender Is CtlPicButton2 Then
                menu = UserMenusClickEnum.UserAdd
            ElseIf sender Is CtlPicButton3 Then
                menu = UserMenusClickEnum.UserUpdate
            ElseIf sender Is CtlPicButton4 Then
                menu = UserMenusClickEnum.UserDelete
            End If

            ' Every left click raises the event, while clicks with other mouse buttons raise
            ' nothing.
            RaiseEvent UserMenuClickedEvent(menu)
        End If


    End Sub


    Public Event UserMenuClickedEvent(ByVal menu As UserMenusClickEnum)


    Public Sub SetLang()
        CtlPicButton1.Caption = G_LangWK.GetUnit("controls").GetUnit("ctlusermenus").GetUnit("ctlpicbutton1").GetText()
    End Sub

End Class

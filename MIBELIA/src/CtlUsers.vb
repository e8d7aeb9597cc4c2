Imports NorneTia.ClsUtility

Public Class CtlUsers

    ' 用户操作事件
    Public Enum UserButtonClickEnum
        UserAdd
        UserUpdate
        UserDelete
    End Enum
    ''' <summary>
    ''' Raised when either the label or the button of a pair is clicked; the control only reports
    ''' which action was chosen, and the host does the actual add, update or delete.
    ''' </summary>
    Public Event UserButtonClickEvent(ByVal button As UserButtonClickEnum)

    ' 获取当前选择的用户id
    Public Property CurrentSelectedUserID As Integer
        Get
            ' Only the first selected row is read; with no selection the getter returns -1.
            If Me.CDgvUsers.SelectedRows.Count > 0 Then
                Return CInt(Me.CDgvUsers.SelectedRows(0).Cells(Me.ColUserID.Name).Value)
            Else
                Return -1
            End If
        End Get
        Set(ByVal value As Integer)
            ' Selection is cleared first, so an ID that matches no row leaves the grid with
            ' nothing selected; only the first matching row gets selected.
            Me.CDgvUsers.ClearSelection()

            For Each drVW As DataGridViewRow In Me.CDgvUsers.Rows
                If CInt(drVW.Cells(Me.ColUserID.Name).Value) = value Then
                    drVW.Selected = True

                    Exit For
                End If
            Next
        End Set
    End Property

    ' 获取当前选择的用户信息
    Public ReadOnly Property CurrentSelectedUserInfo As ClsDBUsers.DBUserInfo
        Get
            If Me.CDgvUsers.SelectedRows.Count > 0 Then
                ' The lookup uses the username shown in the grid, which LoadUsers has already
                ' decoded from Base64, so G_Users.GetUserInfo receives the plain name.
                Dim username As String = DBStr2Disp(Me.CDgvUsers.SelectedRows(0).Cells(Me.ColUsername.Name).Value)

                Return G_Users.GetUserInfo(username)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ' 加载用户
    Public Sub LoadUsers()
        ' The grid is rebuilt from scratch from G_Users.UsersDT, so calling this again does not
        ' add duplicate rows.
        Me.CDgvUsers.Rows.Clear()

        Dim iIdx As Integer
        Dim vwCur As DataGridViewRow

        For Each drCur As DataRow In G_Users.UsersDT.Rows
            iIdx = Me.CDgvUsers.Rows.Add()
            vwCur = Me.CDgvUsers.Rows(iIdx)

            ' The serial number is the 1-based row position: the first added row has index 0 and
            ' shows "1".
            vwCur.Cells(Me.ColSerialNumber.Name).Value = CStr(iIdx + 1)
            vwCur.Cells(Me.ColUserID.Name).Value = DBStr2Disp(drCur.Item("user_id"))
            ' Name and password are stored Base64-encoded in the table and are decoded here for
            ' display.
            vwCur.Cells(Me.ColUsername.Name).Value = Base64ToStr(DBStr2Disp(drCur.Item("user_name")))
            vwCur.Cells(Me.ColPassword.Name).Value = Base64ToStr(DBStr2Disp(drCur.Item("user_pwd")))
        Next
    End Sub

    ' 更新用户
    Public Sub UpdateUser(userinfo As ClsDBUsers.DBUserInfo)
        Dim vwCur As DataGridViewRow
        Dim iIdx As Integer

        ' Rows are matched by user ID. A matching row is updated in place; if no row matches, the
        ' user is appended as a new row below.
        For Each vwCur In Me.CDgvUsers.Rows
            Dim userid As Integer = CInt(vwCur.Cells(Me.ColUserID.Name).Value)

            If userid = userinfo.UserID Then
                vwCur.Cells(Me.ColUsername.Name).Value = userinfo.Username
                ' The values are written as given, without the Base64 decoding that LoadUsers
                ' applies.
                vwCur.Cells(Me.ColPassword.Name).Value = userinfo.Password

                Return
            End If
        Next

        iIdx = Me.CDgvUsers.Rows.Add()
        vwCur = Me.CDgvUsers.Rows(iIdx)

        ' The new row's serial number follows its index: with three existing rows, the index is 3
        ' and the row shows "4".
        vwCur.Cells(Me.ColSerialNumber.Name).Value = CStr(iIdx + 1)
        vwCur.Cells(Me.ColUserID.Name).Value = CStr(userinfo.UserID)
        vwCur.Cells(Me.ColUsername.Name).Value = userinfo.Username
        vwCur.Cells(Me.ColPassword.Name).Value = userinfo.Password
    End Sub

    ' 删除用户
    Public Sub DeleteUser(userinfo As ClsDBUsers.DBUserInfo)
        Dim vwCur As DataGridViewRow

        For Each vwCur In Me.CDgvUsers.Rows
            Dim userid As Integer = CInt(vwCur.Cells(Me.ColUserID.Name).Value)

            If userid = userinfo.UserID Then
                ' The method returns right after removing the row, so the For Each over the row
                ' collection does not continue once it has been changed.
                Me.CDgvUsers.Rows.Remove(vwCur)

                Return
            End If
        Next
    End Sub

    Private Sub LblUserAdd_Click(sender As Object, e As EventArgs) Handles LblUserAdd.Click, BtnUserAdd.Click
        RaiseEvent UserButtonClickEvent(UserButtonClickEnum.UserAdd)
    End Sub

    Private Sub LblUserUpdate_Click(sender As Object, e As EventArgs) Handles LblUserUpdate.Click, BtnUserUpdate.Click
        RaiseEvent UserButtonClickEvent(UserButtonClickEnum.UserUpdate)
    End Sub

    Private Sub LblUserDelete_Click(sender As Object, e As EventArgs) Handles LblUserDelete.Click, BtnUserDelete.Click
        RaiseEvent UserButtonClickEvent(UserButtonClickEnum.UserDelete)
    End Sub

    ''' <summary>
    ''' Sets header and button texts from the "commons" unit and the "controls/CtlUsers" unit; the
    ''' ID and password column headers are not set here.
    ''' </summary>
    Public Sub SetLang()
        Dim unitCommons As GSLang.ClsLangUnit = G_LangWK.GetUnit("commons")
        Dim unitControls As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlUsers")

        Me.ColSerialNumber.HeaderText = unitCommons.GetUnit("SerialNumber").GetText()
        Me.ColUsername.HeaderText = unitCommons.GetUnit("username").GetText()

        Me.BtnUserAdd.Text = unitControls.GetUnit("BtnUserAdd").GetText()
        Me.BtnUserUpdate.Text = unitControls.GetUnit("BtnUserUpdate").GetText()
        Me.BtnUserDelete.Text = unitControls.GetUnit("BtnUserDelete").GetText()
    End Sub

End Class

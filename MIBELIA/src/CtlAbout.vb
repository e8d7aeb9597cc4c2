Imports GSLang

Public Class CtlAbout

    Public Event ButtonConfirmEvent()

    Public Sub Init()
        LblProductName.Text = G_License.ProductName
        LblPhone.Text = G_License.Phone
        PlPhone.Visible = G_License.PhoneVisible
        LblEmail.Text = G_License.Email
        PlEmail.Visible = G_License.EmailVisible
        PlHomePage.Visible = G_License.HomePageVisible
        PicLogo.Image = G_License.ProductLogo
    End Sub

    ''' <summary>
    ''' The control does no work of its own on confirm; it leaves the response to whichever host
    ''' handles ButtonConfirmEvent.
    ''' </summary>
    Private Sub BtnConfirm_Click(sender As Object, e As EventArgs) Handles BtnConfirm.Click
        RaiseEvent ButtonConfirmEvent()
    End Sub

    Private Sub LblUserManual_MouseEnter(sender As Object, e As EventArgs) Handles LblUserManual.MouseEnter
        Dim NewFont As System.Drawing.Font
        ' Builds the new font from the current name and size so only the style changes to bold;
        ' MouseLeave undoes this with Regular style and black text.
        NewFont = New System.Drawing.Font(LblUserManual.Font.Name, LblUserManual.Font.Size, FontStyle.Bold)
        LblUserManual.Font = NewFont
        LblUserManual.ForeColor = Color.Blue
    End Sub

    Private Sub LblUserManual_MouseLeave(sender As Object, e As EventArgs) Handles LblUserManual.MouseLeave
        Dim NewFont As System.Drawing.Font
        NewFont = New System.Drawing.Font(LblUserManual.Font.Name, LblUserManual.Font.Size, FontStyle.Regular)
        LblUserManual.Font = NewFont
        LblUserManual.ForeColor = Color.Black
    End Sub

    Public Sub SetLang()
        ' Every caption key below is looked up under the controls/CtlAbout unit.
        Dim U As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlAbout")
        LblVersion.Text = G_VERSION
        LblProductNameText.Text = U.GetUnit("LblProductNameText").GetText()
        LblVersionText.Text = U.GetUnit("LblVersionText").GetText
        LblPhoneText.Text = U.GetUnit("LblPhoneText").GetText()
        LblEmailText.Text = U.GetUnit("LblEMailText").GetText("EMail")
        LblHomePageText.Text = U.GetUnit("LblHomePageText").GetText("HomePage")

        LblUserManual.Text = U.GetUnit("LblUserManual").GetText("UserManual")
        LblCopyright.Text = G_License.Copyright(G_LangWK.CurrentLangID)
        LblHomePage.Text = G_License.HomePage(G_LangWK.CurrentLangID)
    End Sub

    Private Sub LblUserManual_Click(sender As Object, e As EventArgs) Handles LblUserManual.Click
        Try
            ' Process.Start opens the file with its associated viewer; a missing file or viewer
            ' throws, and the exception is only logged, so the click shows nothing to the user.
            System.Diagnostics.Process.Start(Application.StartupPath & "\data\Manuals\" & "UW VMS说明书.pdf")
        Catch ex As Exception
            G_Log.WriteLog(ex.Message)
        End Try
    End Sub

    Private Sub LblVersionText_DoubleClick(sender As Object, e As EventArgs) Handles LblVersionText.DoubleClick
    End Sub

End Class

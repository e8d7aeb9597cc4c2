' Shows a waiting screen with the product logo, version, a ticking clock, a title, a message and a
' progress bar. Init fills it and starts the clock; only ProgressValue marshals itself to the UI
' thread.
Imports GS.Language
Imports GS.License

Public Class FrmWaiting
    Public Delegate Sub SetMsgDelegate(msg As String)
    Public Delegate Sub SetTitleDelegate(title As String)
    Private Delegate Sub SetProgressValueDelegate(value As Integer)

    Private m_ProgressValue As Integer

    ''' <summary>
    ''' The stored value changes at once on the caller's thread, and Invoke blocks until the bar is
    ''' updated on the UI thread.
    ''' </summary>
    Public Property ProgressValue As Integer
        Set(value As Integer)
            m_ProgressValue = value

            If Me.InvokeRequired Then
                Me.Invoke(New SetProgressValueDelegate(AddressOf SetProgressValue), value)
            Else
                SetProgressValue(value)
            End If
        End Set

        Get
            Return m_ProgressValue
        End Get
    End Property

    Public Sub Init()
        PicLogo.Image = G_License.ProductLogo

        ' Only the stored value resets; the bar keeps its old position until ProgressValue is set.
        m_ProgressValue = 0
        LblVersionCaption.Text = G_License.ProductName + " Ver:"
        LblVersionValue.Text = G_VERSION

        LblTime.Text = Format(Now, "yyyy-MM-dd HH:mm:ss")
        ' DoEvents lets the labels repaint while the UI thread is busy with other work.
        Application.DoEvents()
        SetMsg("")
        TmrWaiting.Enabled = True
    End Sub

    Private Sub TmrWaiting_Tick(sender As Object, e As EventArgs) Handles TmrWaiting.Tick
        LblTime.Text = Format(Now, "yyyy-MM-dd HH:mm:ss")
        Application.DoEvents()
    End Sub

    Public Sub SetMsg(msg As String)
        LblMsg.Text = msg
        Application.DoEvents()
    End Sub

    Public Sub SetTitle(title As String)
        LblTitle.Text = title
        Application.DoEvents()
    End Sub

    Private Sub SetProgressValue(value As Integer)
        Dim pre_value As Integer

        pre_value = PbWaiting.Value
        LblProgress.Text = value & "%"
        ' ProgressBar throws for values outside its Minimum to Maximum range.
        PbWaiting.Value = value
    End Sub

    Public Sub SetLang()
        LblTitle.Text = G_License.ProductName &
                        " " &
                        G_LangWK.GetUnit("forms").GetUnit("FrmWaiting").GetUnit("LblTitle").GetText
    End Sub
End Class

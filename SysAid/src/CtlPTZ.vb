''' <summary>
''' A user control that turns pan/tilt button actions into command and data pairs raised through
''' PTZSetUpEvent, leaving transmission to the subscriber. Init must run first: it stores the
''' language worker, tags each direction button with its direction code and fills the captions.
''' Holding a direction button raises a move command carrying direction and speed, and releasing it
''' raises a stop.
''' </summary>
Public Class CtlPTZ

    ''' <summary>
    ''' data is Nothing for stop, reset and step-down, so handlers must allow it.
    ''' </summary>
    Public Event PTZSetUpEvent(cmd As Byte, data() As Byte)

    Private m_LangWK As GSLang.ClsLangWorker       ' 语言对象

    Public Sub Init(langWK As GSLang.ClsLangWorker)
        m_LangWK = langWK

        ' The direction codes 0 to 3 set here are read back as data(0) of the move command, so
        ' Init must run before any press.
        BtnPTZUp.Tag = CByte(0)
        BtnPTZDown.Tag = CByte(1)
        BtnPTZLeft.Tag = CByte(2)
        BtnPTZRight.Tag = CByte(3)

        SetLang()
    End Sub

    Private Sub BtnPTZUp_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _
        BtnPTZUp.MouseDown, BtnPTZDown.MouseDown, _
        BtnPTZLeft.MouseDown, BtnPTZRight.MouseDown

        Dim btnPTZDir As Button = TryCast(sender, Button)
        Dim data(1) As Byte
        data(0) = CByte(btnPTZDir.Tag)
        ' data(1) is the speed, and CByte succeeds only while the trackbar value stays within 0 to
        ' 255.
        data(1) = CByte(TbPTZSpeed.Value)
        RaiseEvent PTZSetUpEvent(ClsAid.NET_CMD_CLOUD_MOVE, data)
    End Sub

    Private Sub BtnPTZUp_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles _
        BtnPTZUp.MouseUp, BtnPTZDown.MouseUp, _
        BtnPTZLeft.MouseUp, BtnPTZRight.MouseUp
        ' The stop command carries no data, so one handler serves the release of all four
        ' direction buttons.
        RaiseEvent PTZSetUpEvent(ClsAid.NET_CMD_CLOUD_STOP, Nothing)
    End Sub

    Private Sub BtnPTZReset_Click(sender As Object, e As EventArgs) Handles BtnPTZReset.Click
        RaiseEvent PTZSetUpEvent(ClsAid.NET_CMD_CLOUD_HOMING, Nothing)
    End Sub

    Private Sub BtnStepDown_Click(sender As Object, e As EventArgs) Handles BtnStepDown.Click
        RaiseEvent PTZSetUpEvent(ClsAid.NET_CMD_STEP_DOWN, Nothing)
    End Sub

    Private Sub TbPTZSpeed_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbPTZSpeed.ValueChanged
        LblPTZSpeed.Text = CStr(TbPTZSpeed.Value)
    End Sub

#Region "多语言"
    ''' <summary>
    ''' Captions come from the "sysaid" then "CtlPTZ" language units, keyed by each button's name.
    ''' </summary>
    Public Sub SetLang()
        '更新多语言
        With m_LangWK.GetUnit("sysaid").GetUnit("CtlPTZ")

            BtnPTZDown.Text = .GetUnit("BtnPTZDown").GetText
            BtnPTZLeft.Text = .GetUnit("BtnPTZLeft").GetText
            BtnPTZReset.Text = .GetUnit("BtnPTZReset").GetText
            BtnPTZRight.Text = .GetUnit("BtnPTZRight").GetText
            BtnPTZUp.Text = .GetUnit("BtnPTZUp").GetText
            BtnStepDown.Text = .GetUnit("BtnStepDown").GetText

        End With
    End Sub
#End Region

End Class

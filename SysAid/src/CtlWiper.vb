''' <summary>
''' Provides a wiper control panel that turns the chosen mode into a command byte plus parameter
''' bytes and raises them through WiperSetUpEvent for the host to send. Device state comes back
''' through LoadWiperInfo, which is gated by a one-shot flag: it fills the time and count fields
''' once and then ignores calls until GetDeviceInfo re-arms it. Init must run first, because it
''' fills the combo boxes and supplies the language worker that SetLang reads. After each set-up,
''' the timer's first tick re-arms the flag so the next reported state refreshes the fields.
''' </summary>
Public Class CtlWiper
    Inherits UserControl
    Public Delegate Sub LoadWiperInfoDelegate(wiperInfo As ClsAid.WiperInfoStructure)

    Public Event WiperSetUpEvent(cmd As Byte, data() As Byte)

    Dim m_LangWK As GSLang.ClsLangWorker

    ''' <summary>
    ''' True means the next LoadWiperInfo call may overwrite the fields. Init and GetDeviceInfo set
    ''' it, and LoadWiperInfo clears it.
    ''' </summary>
    Dim m_AllowLoadWiperInfo As Boolean

    Dim m_WiperInfo As ClsAid.WiperInfoStructure

    Public Sub Init(langWK As GSLang.ClsLangWorker)
        m_LangWK = langWK

        m_AllowLoadWiperInfo = True

        CCboWiperMode.Items.Clear()
        CCboWiperMode.AddItem("单次控制", "0", -1)
        CCboWiperMode.AddItem("连续控制", "1", -1)
        CCboWiperMode.AddItem("时间控制", "2", -1)
        CCboWiperMode.SelectedIndex = 0

        CCboWiperTimes.Items.Clear()
        ' Text and value are both "1" to "5", so LoadWiperInfo can select a count by the same
        ' string that CStr produces.
        For i As Integer = 1 To 5
            CCboWiperTimes.AddItem(CStr(i), CStr(i), -1)
        Next
        CCboWiperTimes.SelectedIndex = 0

        SetLang()
    End Sub

    Public Sub LoadWiperInfo(wiperInfo As ClsAid.WiperInfoStructure)
        ' Later device reports are dropped until the flag is re-armed, so they do not overwrite
        ' what the user is editing.
        If m_AllowLoadWiperInfo = True Then
            m_WiperInfo = wiperInfo

            CSTxtWiperTimeH.Value = wiperInfo.WiperTimeH
            CSTxtWiperTimeM.Value = wiperInfo.WiperTimeM
            CCboWiperTimes.SelectedValue = CStr(wiperInfo.WiperTimes)

            m_AllowLoadWiperInfo = False
        End If
    End Sub

    Private Sub CCboWiperMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboWiperMode.SelectedIndexChanged
        ' The stop button appears only in continuous mode, and the time panel appears only in time
        ' mode.
        If CCboWiperMode.SelectedIndex = 0 Then
            BtnWiperStop.Visible = False
            PlTimeControl.Visible = False
        ElseIf CCboWiperMode.SelectedIndex = 1 Then
            BtnWiperStop.Visible = True
            PlTimeControl.Visible = False
        ElseIf CCboWiperMode.SelectedIndex = 2 Then
            BtnWiperStop.Visible = False
            PlTimeControl.Visible = True
        End If
    End Sub

    Private Sub BtnSetUp_Click(sender As Object, e As EventArgs) Handles BtnSetUp.Click
        WiperSetUp()
        ' Once it fires, the timer lets the device state that follows the set-up reload the
        ' fields.
        TmrWiper.Start()
    End Sub

    Private Sub WiperSetUp()
        If CCboWiperMode.SelectedIndex = 0 Then '单次控制
            RaiseEvent WiperSetUpEvent(ClsAid.NET_CMD_WIPER_PROMPTLY, Nothing)
        ElseIf CCboWiperMode.SelectedIndex = 1 Then '连续控制
            ' The continuous command carries 1 to start; BtnWiperStop sends the same command with
            ' 0.
            Dim paras(0) As Byte

            paras(0) = 1

            RaiseEvent WiperSetUpEvent(ClsAid.NET_CMD_WIPER_CONSET, paras)
        ElseIf CCboWiperMode.SelectedIndex = 2 Then '时间控制
            Dim paras(4) As Byte

            ' Hours go high byte first, for example 300 becomes 1 then 44. Minutes fill bytes 2
            ' and 3 in the same order.
            paras(0) = CSTxtWiperTimeH.Value >> 8
            paras(1) = CSTxtWiperTimeH.Value And &HFF
            paras(2) = CSTxtWiperTimeM.Value >> 8
            paras(3) = CSTxtWiperTimeM.Value
            ' The selected count string, such as "3", is narrowed to the final byte.
            paras(4) = CCboWiperTimes.SelectedValue

            RaiseEvent WiperSetUpEvent(ClsAid.NET_CMD_WIPER_TIME, paras)
        End If
    End Sub

    Private Sub BtnWiperStop_Click(sender As Object, e As EventArgs) Handles BtnWiperStop.Click
        Dim paras(0) As Byte

        paras(0) = 0

        RaiseEvent WiperSetUpEvent(ClsAid.NET_CMD_WIPER_CONSET, paras)
    End Sub

    Public Sub SetLang()

        CCboWiperMode.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlWiper").GetUnit("CCboWiperMode").GetText()

        CSTxtWiperTimeH.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlWiper").GetUnit("CSTxtWiperTimeH").GetText()
        CCboWiperTimes.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlWiper").GetUnit("CCboWiperTimes").GetText()

        BtnWiperStop.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlWiper").GetUnit("BtnWiperStop").GetText()
        BtnGetDeviceInfo.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlWiper").GetUnit("BtnGetDeviceInfo").GetText()
        BtnSetUp.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlWiper").GetUnit("BtnSetUp").GetText()

        For i As Integer = 0 To CCboWiperMode.Items.Count - 1
            ' Item values "0" to "2" serve as language keys, so the lookup does not depend on the
            ' text currently shown.
            CCboWiperMode.SetItemText(CCboWiperMode.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlWiper").GetUnit("CCboWiperMode").GetUnit(CCboWiperMode.GetItemValue(i)).GetText())
        Next

    End Sub

    Private Sub BtnGetDeviceInfo_Click(sender As Object, e As EventArgs) Handles BtnGetDeviceInfo.Click
        GetDeviceInfo()
    End Sub

    Public Sub GetDeviceInfo()
        m_AllowLoadWiperInfo = True
    End Sub

    Private Sub TmrWiper_Tick(sender As Object, e As EventArgs) Handles TmrWiper.Tick
        ' Stopping first makes the tick fire only once per set-up.
        TmrWiper.Stop()
        GetDeviceInfo()
    End Sub
End Class

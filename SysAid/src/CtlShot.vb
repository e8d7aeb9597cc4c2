' Turns presses of the aperture, focus, zoom and reset buttons, and of the set-up button, into a
' command byte plus a data buffer raised through ShotSetUpEvent for a host to act on. Init must
' run first: it fills the group, road and grade lists, stores each lens button's command byte in
' its Tag, and keeps the language worker that SetLang reads captions from. Each lens button sends
' its Tag command on press and that command plus &H10 on release, both carrying the selected group
' and road bytes. Choosing group A hides the grade and road lists and forces road back to its
' first entry.
Imports GSLang

Public Class CtlShot
    ''' <summary>
    ''' The control only raises this event; the handler decides what to do with the command code and
    ''' its payload.
    ''' </summary>
    Public Event ShotSetUpEvent(ByVal cmd As Byte, ByVal data() As Byte)
    Private m_LangWK As ClsLangWorker
    ''' <summary>
    ''' The language worker is stored before SetLang runs, because SetLang dereferences it and would
    ''' fail on a Nothing field.
    ''' </summary>
    Public Sub Init(ByVal langWK As ClsLangWorker)
        m_LangWK = langWK

        Me.CCboShotRoad.Items.Clear()
        Me.CCboShotRoad.AddItem("1", "0", -1)
        Me.CCboShotRoad.AddItem("2", "1", -1)
        Me.CCboShotRoad.SelectedIndex = 0

        Me.CCboShotGroup.Items.Clear()
        Me.CCboShotGroup.AddItem("A", "0", -1)
        Me.CCboShotGroup.AddItem("B", "1", -1)
        Me.CCboShotGroup.SelectedIndex = 0

        Me.CCboShotGrade.Items.Clear()
        For i As Integer = 1 To 5
            Me.CCboShotGrade.AddItem(i, i, -1)
        Next
        Me.CCboShotGrade.SelectedIndex = 0

        ' The shared MouseDown and MouseUp handlers read these Tags back as the command byte, so a
        ' button wired to them must get its Tag here.
        Me.BtnApertureAdd.Tag = ClsAid.NET_CMD_APERTURE_ADD
        Me.BtnApertureSub.Tag = ClsAid.NET_CMD_APERTURE_SUB
        Me.BtnFocusAdd.Tag = ClsAid.NET_CMD_FOCUS_ADD
        Me.BtnFocusSub.Tag = ClsAid.NET_CMD_FOCUS_SUB
        Me.BtnZoomAdd.Tag = ClsAid.NET_CMD_ZOOM_ADD
        Me.BtnZoomSub.Tag = ClsAid.NET_CMD_ZOOM_SUB
        Me.BtnShotReset.Tag = ClsAid.NET_CMD_SHOT_RESET

        SetLang()
    End Sub
    Private Sub CCboShotGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboShotGroup.SelectedIndexChanged
        ' Group A has no road choice, so road is reset to its first entry and the press and
        ' release buffers then carry road byte 0.
        If CCboShotGroup.SelectedIndex = 0 Then
            Me.CCboShotGrade.Visible = False
            Me.CCboShotRoad.Visible = False
            Me.CCboShotRoad.SelectedIndex = 0
        ElseIf CCboShotGroup.SelectedIndex = 1 Then
            Me.CCboShotGrade.Visible = True
            Me.CCboShotRoad.Visible = True
        End If
    End Sub

    Private Sub BtnSetUp_Click(sender As Object, e As EventArgs) Handles BtnSetUp.Click
        Dim dataBuf(0 To 0) As Byte
        ' The single payload byte is the selected grade value, sent with the grade-set command.
        dataBuf(0) = CCboShotGrade.SelectedValue
        RaiseEvent ShotSetUpEvent(ClsAid.NET_CMD_GRADE_SET, dataBuf)
    End Sub

    Public Sub SetLang()
        ' Can be called again after a language change; it rebuilds each caption from text units,
        ' appending + or - to the shared Aperture, Focus and Zoom texts.
        Me.CCboShotGroup.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("CCboShotGroupL").GetText
        Me.CCboShotGroup.CaptionR = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("CCboShotGroupR").GetText
        Me.CCboShotRoad.CaptionR = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("CCboShotRoadR").GetText

        Me.BtnApertureAdd.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("Aperture").GetText & "+"
        Me.BtnApertureSub.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("Aperture").GetText & "-"

        Me.BtnFocusAdd.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("Focus").GetText & "+"
        Me.BtnFocusSub.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("Focus").GetText & "-"

        Me.BtnZoomAdd.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("Zoom").GetText & "+"
        Me.BtnZoomSub.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("Zoom").GetText & "-"

        Me.CCboShotGrade.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("CCboShotGrade").GetText

        Me.BtnShotReset.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlShot").GetUnit("Reset").GetText

        Me.BtnGetDeviceInfo.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("BtnGetDeviceInfo").GetText
        Me.BtnSetUp.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("BtnSetUp").GetText
    End Sub

    Private Sub BtnApertureAdd_MouseDown(sender As Object, e As MouseEventArgs) Handles _
      BtnShotReset.MouseDown, _
      BtnZoomSub.MouseDown, _
      BtnFocusSub.MouseDown, _
      BtnApertureSub.MouseDown, _
      BtnZoomAdd.MouseDown, _
      BtnFocusAdd.MouseDown, _
      BtnApertureAdd.MouseDown
        Dim btn As Button = TryCast(sender, Button)
        Dim dataBuf(0 To 1) As Byte
        ' Byte 0 is the group (A gives 0, B gives 1) and byte 1 the road (first entry 0, second
        ' 1), mirroring the list indexes.
        If Me.CCboShotGroup.SelectedIndex = 0 Then
            dataBuf(0) = &H0
        ElseIf Me.CCboShotGroup.SelectedIndex = 1 Then
            dataBuf(0) = &H1
        End If

        If Me.CCboShotRoad.SelectedIndex = 0 Then
            dataBuf(1) = &H0
        ElseIf Me.CCboShotRoad.SelectedIndex = 1 Then
            dataBuf(1) = &H1
        End If
        ' For example, pressing a lens button with group B and the second road selected sends that
        ' button's Tag command with the payload {1, 1}.
        RaiseEvent ShotSetUpEvent(btn.Tag, dataBuf)
    End Sub

    Private Sub BtnApertureAdd_MouseUp(sender As Object, e As MouseEventArgs) Handles _
    BtnShotReset.MouseUp, _
    BtnZoomSub.MouseUp, _
    BtnFocusSub.MouseUp, _
    BtnApertureSub.MouseUp, _
    BtnZoomAdd.MouseUp, _
    BtnFocusAdd.MouseUp, _
    BtnApertureAdd.MouseUp
        Dim btn As Button = TryCast(sender, Button)
        Dim dataBuf(0 To 1) As Byte
        If Me.CCboShotGroup.SelectedIndex = 0 Then
            dataBuf(0) = &H0
        ElseIf Me.CCboShotGroup.SelectedIndex = 1 Then
            dataBuf(0) = &H1
        End If

        If Me.CCboShotRoad.SelectedIndex = 0 Then
            dataBuf(1) = &H0
        ElseIf Me.CCboShotRoad.SelectedIndex = 1 Then
            dataBuf(1) = &H1
        End If
        ' Release sends the press command shifted by &H10, so a Tag of &H05 goes out as &H15, with
        ' the same group and road payload as the press.
        RaiseEvent ShotSetUpEvent(CByte(btn.Tag) + &H10, dataBuf)
    End Sub
    Private Sub BtnGetDeviceInfo_Click(sender As Object, e As EventArgs) Handles BtnGetDeviceInfo.Click

    End Sub
End Class

' Lets a user view and edit capture settings and turns them into byte payloads sent out through
' CaptureSetUpEvent. Init fills the combo boxes and applies language text, and it must run before
' anything else because SetLang reads m_LangWK. LoadCaptureInfo and LoadExtendInfo copy incoming
' structures into the controls, but each does so only once until GetDeviceInfo re-arms its flag.
' The set-up button raises a time-unit command followed by one mode-specific command, then starts
' TmrCapture. The timer's tick re-arms both flags so the next loaded data refreshes the screen.
Imports GSLang
Imports NorneTia

Public Class CtlCapture

    Private m_LangWK As ClsLangWorker

    ''' <summary>
    ''' When True, the next LoadCaptureInfo call overwrites the controls. It is cleared after one
    ''' load, so later calls leave the user's edits in place. Init and GetDeviceInfo set it again.
    ''' </summary>
    Private m_AllowLoadCaptureInfo As Boolean
    Private m_AllowLoadExtendInfo As Boolean
#Region "定义"

    ''' <summary>
    ''' Holds the last structures accepted by LoadCaptureInfo and LoadExtendInfo.
    ''' </summary>
    Private m_CaptureInfo As SysAid.ClsAid.CaptureInfoStructure
    Private m_ExtendInfo As SysAid.ClsAid.ExtendInfoStructure
    ''' <summary>
    ''' These signatures match LoadCaptureInfo and LoadExtendInfo.
    ''' </summary>
    Delegate Sub LoadCaptureInfoDelegate(ByVal captureInfo As SysAid.ClsAid.CaptureInfoStructure)
    Delegate Sub LoadExtendInfoDelegate(ByVal extendInfo As SysAid.ClsAid.ExtendInfoStructure)
    ''' <summary>
    ''' cmd is one of the ClsAid NET_CMD_ constants and data is its payload. For the stop command
    ''' data is Nothing, so handlers must accept a null array.
    ''' </summary>
    Event CaptureSetUpEvent(ByVal cmd As Byte, ByVal data() As Byte)

#End Region


    ''' <summary>
    ''' The item values "0", "1", "2" do two jobs: LoadCaptureInfo matches them through
    ''' SelectedValue, and SetLang uses them as language unit keys.
    ''' </summary>
    Sub Init(ByVal langWK As ClsLangWorker)
        m_LangWK = langWK
        m_AllowLoadCaptureInfo = True
        m_AllowLoadExtendInfo = True

        '控制方式
        CCboControlMode.Items.Clear()
        CCboControlMode.AddItem("时间控制", "0", -1)
        CCboControlMode.AddItem("循环控制", "1", -1)
        CCboControlMode.AddItem("手动抓图", "2", -1)

        ' Selecting index 0 after Clear normally fires CCboControlMode_SelectedIndexChanged, which
        ' shows the time-control panel.
        CCboControlMode.SelectedIndex = 0

        '时间单位
        CCboCapTimeUnit.Items.Clear()
        CCboCapTimeUnit.AddItem("ms", "0", -1)
        CCboCapTimeUnit.AddItem("μs", "1", -1)
        CCboCapTimeUnit.SelectedIndex = 0
        '触发方式
        CCboTriggerMode.Items.Clear()
        CCboTriggerMode.AddItem("关闭方式", "0", -1)
        CCboTriggerMode.AddItem("持续方式", "1", -1)
        CCboTriggerMode.SelectedIndex = 0

        '获取时间
        CCboTimeMode.Items.Clear()
        CCboTimeMode.AddItem("从摄像头获取", "0", -1)
        CCboTimeMode.AddItem("从电脑获取", "1", -1)
        CCboTimeMode.SelectedIndex = 0
        SetLang()
    End Sub
    ''' <summary>
    ''' Applies only while m_AllowLoadCaptureInfo is True. Combo items are chosen by value, so the
    ''' structure's mode fields must equal the item values. Time fields are converted through
    ''' ClsUtility.HHmmss2Date.
    ''' </summary>
    Sub LoadCaptureInfo(ByVal captureInfo As SysAid.ClsAid.CaptureInfoStructure)

        If m_AllowLoadCaptureInfo = True Then
            m_CaptureInfo = captureInfo
            CCboControlMode.SelectedValue = captureInfo.ControlMode
            CCboTimeMode.SelectedValue = captureInfo.GetTimeMode
            CCboTriggerMode.SelectedValue = captureInfo.CaptureTimeMode

            CTxtEnableLoop.Text = captureInfo.LoopEnableMS
            CTxtLoopDuration.Text = captureInfo.LoopDisableMS

            CDtEnableTime.Value = ClsUtility.HHmmss2Date(captureInfo.ContinuousTime)
            CTxtDuration.Text = captureInfo.ContinuousMS

            CDtEnableTime0.Value = ClsUtility.HHmmss2Date(captureInfo.EnableTime)
            CDtDisableTime0.Value = ClsUtility.HHmmss2Date(captureInfo.DisableTime)

            CTxtManualDuration.Text = captureInfo.PromptlyMS

            ' Clearing the flag makes later calls no-ops until GetDeviceInfo runs.
            m_AllowLoadCaptureInfo = False
        End If
    End Sub
    ''' <summary>
    ''' A CapTimeUnit of 0 selects ms and 1 selects μs, and the choice also relabels the four
    ''' duration boxes. Any other value leaves the combo and captions unchanged but still clears the
    ''' flag.
    ''' </summary>
    Sub LoadExtendInfo(ByVal extendInfo As SysAid.ClsAid.ExtendInfoStructure)

        If m_AllowLoadExtendInfo = True Then
            m_ExtendInfo = extendInfo

            If extendInfo.CapTimeUnit = 0 Then
                CCboCapTimeUnit.SelectedIndex = 0
                CTxtEnableLoop.CaptionR = "ms"
                CTxtLoopDuration.CaptionR = "ms"
                CTxtDuration.CaptionR = "ms"
                CTxtManualDuration.CaptionR = "ms"
            ElseIf extendInfo.CapTimeUnit = 1 Then
                CCboCapTimeUnit.SelectedIndex = 1
                CTxtEnableLoop.CaptionR = "μs"
                CTxtLoopDuration.CaptionR = "μs"
                CTxtDuration.CaptionR = "μs"
                CTxtManualDuration.CaptionR = "μs"
            End If
            m_AllowLoadExtendInfo = False
        End If
    End Sub

    ''' <summary>
    ''' Exactly one of the three mode panels is shown. An index of -1 leaves the panels as they
    ''' were.
    ''' </summary>
    Private Sub CCboControlMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CCboControlMode.SelectedIndexChanged
        If CCboControlMode.SelectedIndex = 0 Then
            PlTimeControl.BringToFront()
            PlTimeControl.Visible = True
            PlLoopControl.Visible = False
            PlManual.Visible = False
        ElseIf CCboControlMode.SelectedIndex = 1 Then
            PlLoopControl.BringToFront()
            PlTimeControl.Visible = False
            PlLoopControl.Visible = True
            PlManual.Visible = False
        ElseIf CCboControlMode.SelectedIndex = 2 Then
            PlManual.BringToFront()
            PlTimeControl.Visible = False
            PlLoopControl.Visible = False
            PlManual.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Switches between the close-mode panel, which holds the enable and disable times, and the
    ''' continuous-mode panel, which holds the start time and duration.
    ''' </summary>
    Private Sub CCboTriggerMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CCboTriggerMode.SelectedIndexChanged
        If CCboTriggerMode.SelectedIndex = 0 Then
            PlCloseMode.BringToFront()
            PlCloseMode.Visible = True
            PlContinuousMode.Visible = False

        ElseIf CCboTriggerMode.SelectedIndex = 1 Then
            PlContinuousMode.BringToFront()
            PlCloseMode.Visible = False
            PlContinuousMode.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Raises two events in a fixed order: the time unit first, then the command for the selected
    ''' control mode. Each ReDim here has no Preserve, so every payload starts as fresh zero bytes.
    ''' </summary>
    Private Sub CaptureSetUp()

        '设置抓图时间单位
        Dim data(0) As Byte
        ' If nothing is selected, data(0) stays 0, which means ms.
        If CCboCapTimeUnit.SelectedIndex = 0 Then
            data(0) = 0
        ElseIf CCboCapTimeUnit.SelectedIndex = 1 Then
            data(0) = 1
        End If
        RaiseEvent CaptureSetUpEvent(ClsAid.NET_CMD_CAPTURE_TIME_UNIT, data)

        Dim length As UInt32

        If CCboControlMode.SelectedIndex = 0 Then
            ' This builds a 9-byte payload. Byte 0 is the time source from CCboTimeMode's value
            ' "0" or "1", and byte 1 is the trigger flag. Bytes 2-4 hold hour, minute and second.
            ' Bytes 5-8 hold either the duration or the disable time plus one padding byte.
            ReDim data(8)

            data(0) = CCboTimeMode.SelectedValue
            If CCboTriggerMode.SelectedIndex = 1 Then
                data(1) = 1
                data(2) = CDtEnableTime.Value.Hour
                data(3) = CDtEnableTime.Value.Minute
                data(4) = CDtEnableTime.Value.Second
                ' The implicit string-to-UInt32 conversion throws InvalidCastException for
                ' non-numeric text. It throws OverflowException for negative values or values
                ' above 4294967295.
                length = CTxtDuration.Text
                ' Splits the value big-endian. Each step takes the top remaining byte, then
                ' subtracts that byte times its power of two; the If condition always holds. For
                ' example, 100000 becomes the bytes 0, 1, 134, 160. The Double arithmetic from 2 ^
                ' n stays exact in this range.
                data(5) = length >> 24
                If length >= 2 ^ 24 * (length >> 24) Then
                    length = length - 2 ^ 24 * (length >> 24)
                End If
                data(6) = length >> 16
                If length >= 2 ^ 16 * (length >> 16) Then
                    length = length - 2 ^ 16 * (length >> 16)
                End If
                data(7) = length >> 8
                If length >= 2 ^ 8 * (length >> 8) Then
                    length = length - 2 ^ 8 * (length >> 8)
                End If
                data(8) = length >> 0
            Else
                ' Close mode sends the enable time followed by the disable time. data(8) is
                ' padding that keeps the payload at 9 bytes.
                data(1) = 0
                data(2) = CDtEnableTime0.Value.Hour
                data(3) = CDtEnableTime0.Value.Minute
                data(4) = CDtEnableTime0.Value.Second
                data(5) = CDtDisableTime0.Value.Hour
                data(6) = CDtDisableTime0.Value.Minute
                data(7) = CDtDisableTime0.Value.Second
                data(8) = 0
            End If

            RaiseEvent CaptureSetUpEvent(ClsAid.NET_CMD_CAPTURE_TIME, data)

        ElseIf CCboControlMode.SelectedIndex = 1 Then
            ' This builds an 8-byte payload. Bytes 0-3 carry the enable-loop value and bytes 4-7
            ' carry the loop duration, each split big-endian the same way as above.
            ReDim data(7)

            length = CTxtEnableLoop.Text
            data(0) = length >> 24
            If length >= 2 ^ 24 * (length >> 24) Then
                length = length - 2 ^ 24 * (length >> 24)
            End If
            data(1) = length >> 16
            If length >= 2 ^ 16 * (length >> 16) Then
                length = length - 2 ^ 16 * (length >> 16)
            End If
            data(2) = length >> 8
            If length >= 2 ^ 8 * (length >> 8) Then
                length = length - 2 ^ 8 * (length >> 8)
            End If
            data(3) = length >> 0

            length = CTxtLoopDuration.Text
            data(4) = length >> 24
            If length >= 2 ^ 24 * (length >> 24) Then
                length = length - 2 ^ 24 * (length >> 24)
            End If
            data(5) = length >> 16
            If length >= 2 ^ 16 * (length >> 16) Then
                length = length - 2 ^ 16 * (length >> 16)
            End If
            data(6) = length >> 8
            If length >= 2 ^ 8 * (length >> 8) Then
                length = length - 2 ^ 8 * (length >> 8)
            End If
            data(7) = length >> 0

            RaiseEvent CaptureSetUpEvent(ClsAid.NET_CMD_CAPTURE_LOOP, data)
        ElseIf CCboControlMode.SelectedIndex = 2 Then
            ' This builds a 4-byte big-endian payload for the manual duration.
            ReDim data(3)

            length = CTxtManualDuration.Text
            data(0) = length >> 24
            If length >= 2 ^ 24 * (length >> 24) Then
                length = length - 2 ^ 24 * (length >> 24)
            End If
            data(1) = length >> 16
            If length >= 2 ^ 16 * (length >> 16) Then
                length = length - 2 ^ 16 * (length >> 16)
            End If
            data(2) = length >> 8
            If length >= 2 ^ 8 * (length >> 8) Then
                length = length - 2 ^ 8 * (length >> 8)
            End If
            data(3) = length >> 0

            RaiseEvent CaptureSetUpEvent(ClsAid.NET_CMD_CAPTURE_PROMPTLY, data)
        End If
    End Sub
    ''' <summary>
    ''' After the commands are sent, the timer's tick re-arms the load flags. The next
    ''' LoadCaptureInfo and LoadExtendInfo calls then repopulate the controls.
    ''' </summary>
    Private Sub BtnSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSetUp.Click
        CaptureSetUp()
        TmrCapture.Start()
    End Sub
    ''' <summary>
    ''' Captions are read from the language path sysaid/CtlCapture/&lt;key&gt;. CDtEnableTime0
    ''' reuses the CDtEnableTime key.
    ''' </summary>
    Sub SetLang()

        CCboControlMode.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CCboControlMode").GetText
        CCboCapTimeUnit.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CCboCapTimeUnit").GetText
        CTxtManualDuration.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CTxtManualDuration").GetText
        CCboTriggerMode.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CCboTriggerMode").GetText
        CDtEnableTime.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CDtEnableTime").GetText
        CDtEnableTime0.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CDtEnableTime").GetText
        CTxtDuration.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CTxtDuration").GetText
        CCboTimeMode.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CCboTimeMode").GetText
        CDtDisableTime0.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CDtDisableTime0").GetText
        CTxtEnableLoop.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CTxtEnableLoop").GetText
        CTxtLoopDuration.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CTxtLoopDuration").GetText
        BtnStop.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("BtnStop").GetText
        BtnGetDeviceInfo.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("BtnGetDeviceInfo").GetText
        BtnSetUp.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("BtnSetUp").GetText


        ' Each item's text is looked up under the item's value, such as "0", as a child unit.
        ' CCboCapTimeUnit is not looped, so its ms/μs texts stay as Init set them.
        For i = 0 To CCboControlMode.Items.Count - 1
            CCboControlMode.SetItemText(CCboControlMode.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CCboControlMode").GetUnit(CCboControlMode.GetItemValue(i)).GetText)
        Next
        For i = 0 To CCboTriggerMode.Items.Count - 1
            CCboTriggerMode.SetItemText(CCboTriggerMode.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CCboTriggerMode").GetUnit(CCboTriggerMode.GetItemValue(i)).GetText)
        Next
        For i = 0 To CCboTimeMode.Items.Count - 1
            CCboTimeMode.SetItemText(CCboTimeMode.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlCapture").GetUnit("CCboTimeMode").GetUnit(CCboTimeMode.GetItemValue(i)).GetText)
        Next
    End Sub

    Private Sub BtnGetDeviceInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnGetDeviceInfo.Click
        GetDeviceInfo()
    End Sub
    ''' <summary>
    ''' Only re-arms both load flags and sends no command itself. The next LoadCaptureInfo and
    ''' LoadExtendInfo calls then take effect.
    ''' </summary>
    Public Sub GetDeviceInfo()
        m_AllowLoadCaptureInfo = True
        m_AllowLoadExtendInfo = True

    End Sub
    Private Sub BtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStop.Click
        RaiseEvent CaptureSetUpEvent(ClsAid.NET_CMD_CAPTURE_STOP, Nothing)
    End Sub

    ''' <summary>
    ''' The timer is stopped first, so each set-up click produces a single re-arm.
    ''' </summary>
    Private Sub TmrCapture_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrCapture.Tick
        TmrCapture.Stop()
        GetDeviceInfo()
    End Sub
End Class

''' <summary>
''' Provides a light-settings panel that shows values the device reports and sends the user's edits
''' back as command packets through LightSetUpEvent. Init must run first, because it stores the
''' language worker that SetLang reads and fills both combo boxes. LoadLightInfo and LoadExtendInfo
''' accept pushed data only while their allow flags are set, and each accepted load clears its flag;
''' GetDeviceInfo sets the flags again. Pressing set-up builds the packets from the controls and
''' from the cached m_LightInfo, then starts TmrLight, whose tick sets the flags again.
''' m_SkipLoadLightInfoAfterSetUp makes the next accepted load refresh the cache without overwriting
''' what the user just entered.
''' </summary>
Public Class CtlLight
    Public Delegate Sub LoadLightInfoDelegate(lightInfo As ClsAid.LightInfoStructure)
    Public Delegate Sub LoadExtendInfoDelegate(extendInfo As ClsAid.ExtendInfoStructure)
    ''' <summary>
    ''' Raised with a ClsAid command code and its payload: an 11-byte parameter block from
    ''' LightSetUp, or a 5-byte periodic block from SendPeriodicParams.
    ''' </summary>
    Public Event LightSetUpEvent(cmd As Byte, data As Byte())

    '文字类
    Private m_LangWK As GSLang.ClsLangWorker

    '是否允许加载
    Private m_AllowLoadLightInfo As Boolean
    ''' <summary>
    ''' Like m_AllowLoadLightInfo above, this is a one-shot gate: true means the next LoadExtendInfo
    ''' call is stored, and the call then clears it until GetDeviceInfo sets it again.
    ''' </summary>
    Private m_AllowLoadExtendInfo As Boolean

    ''' <summary>
    ''' Cache of the last accepted device values, updated with the user's edits in LightSetUp; it
    ''' supplies the brightness bytes for modes not being edited and the values shown when the type
    ''' or mode combo changes.
    ''' </summary>
    Private m_LightInfo As ClsAid.LightInfoStructure
    Private m_ExtendInfo As ClsAid.ExtendInfoStructure

    '设置后跳过加载
    Private m_SkipLoadLightInfoAfterSetUp As Boolean

    ''' <summary>
    ''' Builds the 11-byte parameter block: 0 type, 1 control mode, 2 manual brightness, 3 auto
    ''' brightness, 4/5 lux low/high, 6 event brightness, 7-10 low hour, low minute, high hour, high
    ''' minute. Only the selected mode's brightness comes from CSTxtBrightness; the other brightness
    ''' bytes come from the cache, using the Uv fields when type is "4". Example: type "4", mode
    ''' "1", brightness 60 gives byte 2 = UvManualBrightness, byte 3 = 60, byte 6 =
    ''' UvTimeBrightness.
    ''' </summary>
    Private Sub LightSetUp()
        ' Upper bound 10 gives 11 elements. A type or mode value outside the listed cases leaves
        ' its bytes at 0.
        Dim arrLightData(10) As Byte
        '灯光类型
        If CCboLightType.SelectedValue = "0" Then
            arrLightData(0) = 0
        ElseIf CCboLightType.SelectedValue = "1" Then
            arrLightData(0) = 1
        ElseIf CCboLightType.SelectedValue = "2" Then
            arrLightData(0) = 2
        ElseIf CCboLightType.SelectedValue = "3" Then
            arrLightData(0) = 3
        ElseIf CCboLightType.SelectedValue = "4" Then
            arrLightData(0) = 4
        End If
        ' Records the chosen type in the cache so later mode switches pick Uv or normal fields
        ' consistently.
        m_LightInfo.LightMode = CCboLightType.SelectedValue
        '灯光控制模式
        If CCboLightMode.SelectedValue = "0" Then
            arrLightData(1) = 0
            arrLightData(2) = CSTxtBrightness.Value
            If CCboLightType.SelectedValue = "4" Then
                arrLightData(3) = m_LightInfo.UvAutoBrightness
                arrLightData(6) = m_LightInfo.UvTimeBrightness
            Else
                arrLightData(3) = m_LightInfo.AutoBrightness
                arrLightData(6) = m_LightInfo.TimeBrightness
            End If
            m_LightInfo.ManualBrightness = CSTxtBrightness.Value
        ElseIf CCboLightMode.SelectedValue = "1" Then
            arrLightData(1) = 1
            If CCboLightType.SelectedValue = "4" Then
                arrLightData(2) = m_LightInfo.UvManualBrightness
                arrLightData(6) = m_LightInfo.UvTimeBrightness
            Else
                arrLightData(2) = m_LightInfo.ManualBrightness
                arrLightData(6) = m_LightInfo.TimeBrightness
            End If
            arrLightData(3) = CSTxtBrightness.Value
            m_LightInfo.AutoBrightness = CSTxtBrightness.Value
        ElseIf CCboLightMode.SelectedValue = "2" Then
            arrLightData(1) = 2
            If CCboLightType.SelectedValue = "4" Then
                arrLightData(2) = m_LightInfo.UvManualBrightness
                arrLightData(3) = m_LightInfo.UvAutoBrightness
            Else
                arrLightData(2) = m_LightInfo.ManualBrightness
                arrLightData(3) = m_LightInfo.AutoBrightness
            End If
            arrLightData(6) = CSTxtBrightness.Value
            m_LightInfo.TimeBrightness = CSTxtBrightness.Value
        ElseIf CCboLightMode.SelectedValue = "3" Then
            ' In periodic mode all three brightness bytes come from the cache; the edited
            ' brightness travels only in the periodic packet sent afterwards.
            arrLightData(1) = 3
            If CCboLightType.SelectedValue = "4" Then
                arrLightData(2) = m_LightInfo.UvManualBrightness
                arrLightData(3) = m_LightInfo.UvAutoBrightness
                arrLightData(6) = m_LightInfo.UvTimeBrightness
            Else
                arrLightData(2) = m_LightInfo.ManualBrightness
                arrLightData(3) = m_LightInfo.AutoBrightness
                arrLightData(6) = m_LightInfo.TimeBrightness
            End If
            If CCboLightType.SelectedValue = "4" Then
                m_LightInfo.UvPeriodicBrightness = CSTxtBrightness.Value
            Else
                m_LightInfo.RedWhitePeriodicBrightness = CSTxtBrightness.Value
            End If
        End If
        ' Lux thresholds and time fields are sent in every mode, not only in the mode whose panel
        ' is enabled.
        arrLightData(4) = CSTxtAutoLuxLow.Value
        arrLightData(5) = CSTxtAutoLuxHigh.Value
        arrLightData(7) = CSTxtTimeLowH.Value
        arrLightData(8) = CSTxtTimeLowM.Value
        arrLightData(9) = CSTxtTimeHighH.Value
        arrLightData(10) = CSTxtTimeHighM.Value
        '保存参数
        m_LightInfo.AutoLuxLow = CSTxtAutoLuxLow.Value
        m_LightInfo.AutoLuxHigh = CSTxtAutoLuxHigh.Value
        m_LightInfo.TimeLowH = CSTxtTimeLowH.Value
        m_LightInfo.TimeLowM = CSTxtTimeLowM.Value
        m_LightInfo.TimeHighH = CSTxtTimeHighH.Value
        m_LightInfo.TimeHighM = CSTxtTimeHighM.Value
        ' The parameter block is raised before the periodic block, so a listener sees the mode set
        ' before the periodic values.
        RaiseEvent LightSetUpEvent(ClsAid.NET_CMD_LEDPARAMETER_SET, arrLightData)
        '周期性灯光控制
        If CCboLightMode.SelectedValue = "3" Then
            SendPeriodicParams()
        End If
    End Sub

    ''' <summary>
    ''' Packs the periodic block: byte 0 brightness, bytes 1-2 on time and bytes 3-4 off time, each
    ''' high byte first. Example: on time 300 (&amp;H012C) gives byte 1 = &amp;H01 and byte 2 =
    ''' &amp;H2C.
    ''' </summary>
    Private Sub SendPeriodicParams()
        Dim arrByte(4) As Byte
        '亮度参数
        arrByte(0) = CSTxtBrightness.Value
        '周期性灯光控制
        Dim periodicOnTime As UInt16 = CSTxtPeriodicOnTime.Value
        Dim periodicOffTime As UInt16 = CSTxtPeriodicOffTime.Value
        arrByte(1) = (periodicOnTime >> 8) And &HFF
        arrByte(2) = periodicOnTime And &HFF
        arrByte(3) = (periodicOffTime >> 8) And &HFF
        arrByte(4) = periodicOffTime And &HFF
        RaiseEvent LightSetUpEvent(ClsAid.NET_CMD_PERIODIC_LED_SET, arrByte)
    End Sub

    Private Sub BtnSetUp_Click(sender As Object, e As EventArgs) Handles BtnSetUp.Click
        ' Set before sending so the refresh that follows the set-up updates the cache but leaves
        ' the controls showing what was just sent.
        m_SkipLoadLightInfoAfterSetUp = True
        LightSetUp()
        ' The tick calls GetDeviceInfo after the timer interval, which lets the device's updated
        ' values load.
        TmrLight.Start()
    End Sub

    ''' <summary>
    ''' The item values "0" to "4" are the codes LightSetUp writes into byte 0 and that every
    ''' handler compares against; SetLang replaces the display texts using these values as keys.
    ''' </summary>
    Private Sub InitLightType()
        CCboLightType.Items.Clear()
        CCboLightType.AddItem("白光灯", "0", -1)
        CCboLightType.AddItem("红外灯", "1", -1)
        CCboLightType.AddItem("白光/红外灯", "2", -1)
        CCboLightType.AddItem("闪光灯", "3", -1)
        CCboLightType.AddItem("紫外灯", "4", -1)
        CCboLightType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The item values "0" to "3" are the control-mode codes written into byte 1.
    ''' </summary>
    Private Sub InitLightMode()
        CCboLightMode.Items.Clear()
        CCboLightMode.AddItem("手动控制", "0", -1)
        CCboLightMode.AddItem("自动控制", "1", -1)
        CCboLightMode.AddItem("事件控制", "2", -1)
        CCboLightMode.AddItem("周期性控制", "3", -1)
        CCboLightMode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Adjusts the editors to the chosen mode. PlLightControl is enabled only for mode 1,
    ''' PlLightTime only for mode 2, and PlPeriodic is visible only for mode 3. Brightness is
    ''' reloaded from the cache field for that mode, and the Uv field is used when the type is "4".
    ''' The brightness minimum is 10 for modes 1 and 2 and 0 otherwise.
    ''' </summary>
    Private Sub CCboLightMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboLightMode.SelectedIndexChanged
        ' Hidden first so that only the mode-3 branch shows it again.
        PlPeriodic.Visible = False
        If CCboLightMode.SelectedValue = "0" Then
            PlLightControl.Enabled = False
            PlLightTime.Enabled = False
            CSTxtBrightness.Minimum = 0
            If CCboLightType.SelectedValue = "4" Then
                CSTxtBrightness.Value = m_LightInfo.UvManualBrightness
            Else
                CSTxtBrightness.Value = m_LightInfo.ManualBrightness
            End If
            CSTxtBrightness.CaptionR = "% (0~100%)"
            CSTxtBrightness.IsReadOnly = False
        ElseIf CCboLightMode.SelectedValue = "1" Then
            PlLightControl.Enabled = True
            PlLightTime.Enabled = False
            CSTxtBrightness.Minimum = 10
            If CCboLightType.SelectedValue = "4" Then
                CSTxtBrightness.Value = m_LightInfo.UvAutoBrightness
            Else
                CSTxtBrightness.Value = m_LightInfo.AutoBrightness
            End If
            CSTxtBrightness.CaptionR = "% (10~100%)"
            CSTxtBrightness.IsReadOnly = False
        ElseIf CCboLightMode.SelectedValue = "2" Then
            PlLightControl.Enabled = False
            PlLightTime.Enabled = True
            CSTxtBrightness.Minimum = 10
            If CCboLightType.SelectedValue = "4" Then
                CSTxtBrightness.Value = m_LightInfo.UvTimeBrightness
            Else
                CSTxtBrightness.Value = m_LightInfo.TimeBrightness
            End If
            CSTxtBrightness.CaptionR = "% (10~100%)"
            CSTxtBrightness.IsReadOnly = False
        ElseIf CCboLightMode.SelectedValue = "3" Then
            PlLightControl.Enabled = False
            PlLightTime.Enabled = False
            PlPeriodic.Visible = True
            CSTxtBrightness.Minimum = 0
            CSTxtBrightness.Maximum = 100
            If CCboLightType.SelectedValue = "4" Then
                CSTxtBrightness.Value = m_LightInfo.UvPeriodicBrightness
                CSTxtPeriodicOnTime.Value = m_LightInfo.UvPeriodicOnTime
                CSTxtPeriodicOffTime.Value = m_LightInfo.UvPeriodicOffTime
                CSTxtPeriodicStart.Text = If(m_LightInfo.UvPeriodicStart = 1, "RUN", "STOP")
                CSTxtPeriodicStatus.Text = If(m_LightInfo.UvPeriodicStatus = 1, "ON", "OFF")
                CSTxtPeriodicProgress.Value = m_LightInfo.UvPeriodicProgress
            Else
                CSTxtBrightness.Value = m_LightInfo.RedWhitePeriodicBrightness
                CSTxtPeriodicOnTime.Value = m_LightInfo.RedWhitePeriodicOnTime
                CSTxtPeriodicOffTime.Value = m_LightInfo.RedWhitePeriodicOffTime
                CSTxtPeriodicStart.Text = If(m_LightInfo.RedWhitePeriodicStart = 1, "RUN", "STOP")
                CSTxtPeriodicStatus.Text = If(m_LightInfo.RedWhitePeriodicStatus = 1, "ON", "OFF")
                CSTxtPeriodicProgress.Value = m_LightInfo.RedWhitePeriodicProgress
            End If
            CSTxtBrightness.CaptionR = "% (0~100%)"
        End If
    End Sub

    ''' <summary>
    ''' Type "3" forces manual mode and locks the mode combo. Other types unlock it. The brightness
    ''' (and for mode 3 the periodic fields) is then reloaded from the cache for the current mode,
    ''' choosing Uv or normal fields by the new type.
    ''' </summary>
    Private Sub CCboLightType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboLightType.SelectedIndexChanged
        CCboLightMode.Enabled = True
        If CCboLightType.SelectedValue = "3" Then
            CCboLightMode.SelectedValue = "0"
            CCboLightMode.Enabled = False
        End If

        If CCboLightType.SelectedValue = "4" Then
            Select Case CCboLightMode.SelectedValue
                Case 0
                    CSTxtBrightness.Value = m_LightInfo.UvManualBrightness
                Case 1
                    CSTxtBrightness.Value = m_LightInfo.UvAutoBrightness
                Case 2
                    CSTxtBrightness.Value = m_LightInfo.UvTimeBrightness
                Case 3
                    CSTxtBrightness.Value = m_LightInfo.UvPeriodicBrightness
                    CSTxtPeriodicOnTime.Value = m_LightInfo.UvPeriodicOnTime
                    CSTxtPeriodicOffTime.Value = m_LightInfo.UvPeriodicOffTime
                    CSTxtPeriodicStart.Text = If(m_LightInfo.UvPeriodicStart = 1, "RUN", "STOP")
                    CSTxtPeriodicStatus.Text = If(m_LightInfo.UvPeriodicStatus = 1, "ON", "OFF")
                    CSTxtPeriodicProgress.Value = m_LightInfo.UvPeriodicProgress
            End Select
        Else
            Select Case CCboLightMode.SelectedValue
                Case 0
                    CSTxtBrightness.Value = m_LightInfo.ManualBrightness
                Case 1
                    CSTxtBrightness.Value = m_LightInfo.AutoBrightness
                Case 2
                    CSTxtBrightness.Value = m_LightInfo.TimeBrightness
                Case 3
                    CSTxtBrightness.Value = m_LightInfo.RedWhitePeriodicBrightness
                    CSTxtPeriodicOnTime.Value = m_LightInfo.RedWhitePeriodicOnTime
                    CSTxtPeriodicOffTime.Value = m_LightInfo.RedWhitePeriodicOffTime
                    CSTxtPeriodicStart.Text = If(m_LightInfo.RedWhitePeriodicStart = 1, "RUN", "STOP")
                    CSTxtPeriodicStatus.Text = If(m_LightInfo.RedWhitePeriodicStatus = 1, "ON", "OFF")
                    CSTxtPeriodicProgress.Value = m_LightInfo.RedWhitePeriodicProgress
            End Select
        End If

    End Sub

    Private Sub BtnGetDeviceInfo_Click(sender As Object, e As EventArgs) Handles BtnGetDeviceInfo.Click
        ' Only sets the load flags again; the data itself arrives through LoadLightInfo and
        ' LoadExtendInfo.
        GetDeviceInfo()
    End Sub

    Private Sub TmrLight_Tick(sender As Object, e As EventArgs) Handles TmrLight.Tick
        ' Stopped first so that each set-up produces exactly one refresh.
        TmrLight.Stop()

        GetDeviceInfo()
    End Sub

    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <param name="langWK"></param>
    Public Sub Init(langWK As GSLang.ClsLangWorker)
        ' Flags are set so the first pushed data is accepted. The combos are filled before SetLang
        ' because SetLang translates their items by value.
        m_LangWK = langWK
        m_AllowLoadLightInfo = True
        m_SkipLoadLightInfoAfterSetUp = False
        m_AllowLoadExtendInfo = True

        InitLightType()
        InitLightMode()

        SetLang()
    End Sub

    '加载灯光参数
    Public Sub LoadLightInfo(lightInfo As ClsAid.LightInfoStructure)
        ' Gated load: only the first call after Init or GetDeviceInfo updates the cache and,
        ' unless a set-up just happened, the controls.
        If m_AllowLoadLightInfo Then
            m_LightInfo = lightInfo
            If Not m_SkipLoadLightInfoAfterSetUp Then
                ' Type 3 forces and locks manual mode, matching the rule in
                ' CCboLightType_SelectedIndexChanged.
                CCboLightType.SelectedValue = lightInfo.LightMode
                If lightInfo.LightMode = 3 Then
                    CCboLightMode.SelectedValue = "0"
                    CCboLightMode.Enabled = False
                Else
                    CCboLightMode.SelectedValue = lightInfo.ControlMode
                    CCboLightMode.Enabled = True
                End If

                ' A UV light (type 4) shows its own Uv brightness in every mode.
                If lightInfo.ControlMode = 0 Then
                    CSTxtBrightness.Value = If(lightInfo.LightMode = "4", lightInfo.UvManualBrightness, lightInfo.ManualBrightness)
                ElseIf lightInfo.ControlMode = 1 Then
                    CSTxtBrightness.Value = If(lightInfo.LightMode = "4", lightInfo.UvAutoBrightness, lightInfo.AutoBrightness)
                ElseIf lightInfo.ControlMode = 2 Then
                    CSTxtBrightness.Value = If(lightInfo.LightMode = "4", lightInfo.UvTimeBrightness, lightInfo.TimeBrightness)
                ElseIf lightInfo.ControlMode = 3 Then
                    If lightInfo.LightMode = "4" Then
                        CSTxtBrightness.Value = lightInfo.UvPeriodicBrightness
                        CSTxtPeriodicOnTime.Value = lightInfo.UvPeriodicOnTime
                        CSTxtPeriodicOffTime.Value = lightInfo.UvPeriodicOffTime
                    Else
                        CSTxtBrightness.Value = lightInfo.RedWhitePeriodicBrightness
                        CSTxtPeriodicOnTime.Value = lightInfo.RedWhitePeriodicOnTime
                        CSTxtPeriodicOffTime.Value = lightInfo.RedWhitePeriodicOffTime
                    End If
                End If
                ' Thresholds and times are copied whatever the control mode, mirroring LightSetUp,
                ' which always sends them.
                CSTxtAutoLuxLow.Value = lightInfo.AutoLuxLow
                CSTxtAutoLuxHigh.Value = lightInfo.AutoLuxHigh
                CSTxtTimeLowH.Value = lightInfo.TimeLowH
                CSTxtTimeLowM.Value = lightInfo.TimeLowM
                CSTxtTimeHighH.Value = lightInfo.TimeHighH
                CSTxtTimeHighM.Value = lightInfo.TimeHighM
            End If
            ' Both flags are cleared, so later pushes only refresh the periodic status below until
            ' GetDeviceInfo runs again.
            m_AllowLoadLightInfo = False
            m_SkipLoadLightInfoAfterSetUp = False
        End If

        ' Runs on every call, even when the gate is closed, so periodic state, status and progress
        ' keep updating live. Uv or red/white fields are chosen by the combo's current type, not
        ' by lightInfo.LightMode.
        If lightInfo.ControlMode = 3 Then
            If CCboLightType.SelectedValue = "4" Then
                CSTxtPeriodicStart.Text = If(lightInfo.UvPeriodicStart = 1, "RUN", "STOP")
                CSTxtPeriodicStatus.Text = If(lightInfo.UvPeriodicStatus = 1, "ON", "OFF")
                CSTxtPeriodicProgress.Value = lightInfo.UvPeriodicProgress
            Else
                CSTxtPeriodicStart.Text = If(lightInfo.RedWhitePeriodicStart = 1, "RUN", "STOP")
                CSTxtPeriodicStatus.Text = If(lightInfo.RedWhitePeriodicStatus = 1, "ON", "OFF")
                CSTxtPeriodicProgress.Value = lightInfo.RedWhitePeriodicProgress
            End If
        End If

    End Sub

    '加载扩展参数
    Public Sub LoadExtendInfo(extendInfo As ClsAid.ExtendInfoStructure)
        ' One-shot store, reset by GetDeviceInfo; later calls are ignored.
        If m_AllowLoadExtendInfo Then
            m_ExtendInfo = extendInfo
            m_AllowLoadExtendInfo = False
        End If
    End Sub

    ''' <summary>
    ''' 设置语言
    ''' </summary>
    Public Sub SetLang()
        ' Each caption is looked up at sysaid/CtlLight/<control name> in the language tree. The
        ' method can be called again to switch the language of an initialised control.
        CCboLightType.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CCboLightType").GetText
        CCboLightMode.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CCboLightMode").GetText
        CSTxtBrightness.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtBrightness").GetText
        CSTxtAutoLuxLow.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtAutoLuxLow").GetText
        CSTxtTimeLowH.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtTimeLowH").GetText
        BtnGetDeviceInfo.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("BtnGetDeviceInfo").GetText
        BtnSetUp.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("BtnSetUp").GetText
        CSTxtPeriodicOnTime.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtPeriodicOnTime").GetText
        CSTxtPeriodicOffTime.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtPeriodicOffTime").GetText
        CSTxtPeriodicStart.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtPeriodicStart").GetText
        CSTxtPeriodicStatus.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtPeriodicStatus").GetText
        CSTxtPeriodicProgress.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CSTxtPeriodicProgress").GetText
        Dim i As Integer
        ' Item texts are looked up one level deeper, keyed by item value; for example, value "2"
        ' reads sysaid/CtlLight/CCboLightType/2.
        For i = 0 To CCboLightType.Items.Count - 1
            CCboLightType.SetItemText(CCboLightType.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CCboLightType").GetUnit(CCboLightType.GetItemValue(i)).GetText)
        Next
        For i = 0 To CCboLightMode.Items.Count - 1
            CCboLightMode.SetItemText(CCboLightMode.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("CCboLightMode").GetUnit(CCboLightMode.GetItemValue(i)).GetText)
        Next
    End Sub

    ''' <summary>
    ''' Allows exactly one more accepted LoadLightInfo and LoadExtendInfo call each; it is used by
    ''' the refresh button and by the timer after a set-up.
    ''' </summary>
    Public Sub GetDeviceInfo()
        m_AllowLoadLightInfo = True
        m_AllowLoadExtendInfo = True
    End Sub
End Class

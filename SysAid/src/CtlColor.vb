''' <summary>
''' Panel that edits a device's lighting settings and turns each edit into a command code plus
''' payload, raised through ColorSetUpEvent. Init fills the combos and captions, and LoadColorInfo
''' copies a device-reported ColorInfoStructure back into the controls. Mode, effect, single-colour,
''' control and brightness edits are sent at once, while the on/off schedule is sent only when the
''' set-up button is pressed. CCboColorMode.Tag is shared state holding the mode byte that
''' ColorModelSetUp sends; the colour radios, the effect combo and SetColorModeControl all write it.
''' A flag lets LoadColorInfo apply a report only once after Init or GetDeviceInfo, and a one-shot
''' timer re-arms it after a set-up so the next report refreshes the display.
''' </summary>
Public Class CtlColor
    ''' <summary>
    ''' Raised with a ClsAid command code and its payload: one byte for brightness or light control,
    ''' four bytes for the schedule, five bytes for a mode change.
    ''' </summary>
    Public Event ColorSetUpEvent(cmd As Byte, data() As Byte)

    ''' <summary>
    ''' Has the same signature as LoadColorInfo, so a caller on another thread can pass
    ''' LoadColorInfo through this delegate to Control.Invoke.
    ''' </summary>
    Public Delegate Sub LoadColorInfoDelegate(ByVal colorInfo As ClsAid.ColorInfoStructure)
    '语言
    Dim m_LangWK As GSLang.ClsLangWorker
    '是否允许加载信息
    Dim m_AllowLoadColorInfo As Boolean
    ''' <summary>
    ''' Must run before the other members, because SetLang dereferences m_LangWK and the handlers
    ''' rely on the tags and combo items set here. Loading is left allowed, so the first report
    ''' after start-up is shown.
    ''' </summary>
    Public Sub Init(ByVal langWK As GSLang.ClsLangWorker)
        m_LangWK = langWK
        m_AllowLoadColorInfo = True

        ' Each colour radio carries its command code in Tag. RdbRed_Click copies that tag into
        ' CCboColorMode.Tag, and ColorModelSetUp then sends it as the mode byte.
        RdbRed.Tag = ClsAid.g_CmdSelect_Red
        RdbOrange.Tag = ClsAid.g_CmdSelect_Orange
        RdbYellow.Tag = ClsAid.g_CmdSelect_Yellow
        RdbGreen.Tag = ClsAid.g_CmdSelect_Green
        RdbBlue.Tag = ClsAid.g_CmdSelect_Blue
        RdbIndigo.Tag = ClsAid.g_CmdSelect_Indigo
        RdbPurple.Tag = ClsAid.g_CmdSelect_Purple


        ' SetLang runs at the end of Init and sets these two captions again from the CtlColor
        ' section, so its texts are the ones left showing.
        BtnGetDeviceInfo.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("BtnGetDeviceInfo").GetText
        BtnSetUp.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlLight").GetUnit("BtnSetUp").GetText


        '颜色模式
        RemoveHandler CCboColorMode.SelectedIndexChanged, AddressOf CCboColorMode_SelectedIndexChanged
        ' The handler is detached while items are added and the first one is selected, so filling
        ' the list sends no command. The control combo below is handled the same way.
        CCboColorMode.Items.Clear()
        CCboColorMode.AddItem("全关", ClsAid.g_ColorMode_AllClosed, -1)
        CCboColorMode.AddItem("单色", ClsAid.g_ColorMode_AloneColor, -1)
        CCboColorMode.AddItem("RGB效果", ClsAid.g_ColorMode_RGBEffect, -1)
        CCboColorMode.AddItem("自定义", ClsAid.g_ColorMode_Custom, -1)
        CCboColorMode.SelectedIndex = 0
        AddHandler CCboColorMode.SelectedIndexChanged, AddressOf CCboColorMode_SelectedIndexChanged

        '彩灯控制
        RemoveHandler CCboColorControl.SelectedIndexChanged, AddressOf CCboColorControl_SelectedIndexChanged
        CCboColorControl.Items.Clear()
        CCboColorControl.AddItem("手动开启", ClsAid.g_ColorControl_ManualOpen, -1)
        CCboColorControl.AddItem("手动关闭", ClsAid.g_ColorControl_ManualClose, -1)
        CCboColorControl.AddItem("光敏自动", ClsAid.g_ColorControl_LuminosityAuto, -1)
        CCboColorControl.AddItem("时间控制", ClsAid.g_ColorControl_TimeControl, -1)
        CCboColorControl.SelectedIndex = 0
        AddHandler CCboColorControl.SelectedIndexChanged, AddressOf CCboColorControl_SelectedIndexChanged

        'RGB效果
        CCboRGBEffect.Items.Clear()
        CCboRGBEffect.AddItem("呼吸灯", ClsAid.g_CmdSelect_RGBEect_Breathing_Lamp, -1)
        CCboRGBEffect.AddItem("左流水灯", ClsAid.g_CmdSelect_RGBEect_Left_Running_Water_Light, -1)
        CCboRGBEffect.AddItem("右流水灯", ClsAid.g_CmdSelect_RGBEect_Right_Running_Water_Light, -1)
        CCboRGBEffect.AddItem("全彩滚动", ClsAid.g_CmdSelect_RGBEect_FullColorScroll, -1)
        CCboRGBEffect.AddItem("全彩左滚", ClsAid.g_CmdSelect_RGBEect_Left_Full_Color_Scroll, -1)
        CCboRGBEffect.AddItem("全彩右滚", ClsAid.g_CmdSelect_RGBEect_Right_Full_Color_Scroll, -1)

        ' This combo's handler stays wired through its Handles clause, so this selection runs
        ' CCboRGBEffect_SelectedIndexChanged. That handler writes CCboColorMode.Tag but sends
        ' nothing, because the mode combo sits on its first item, the all-off mode.
        CCboRGBEffect.SelectedIndex = 0

        '添加刷色设置下拉框内容
        CCboColorRGB.DrawMode = DrawMode.OwnerDrawFixed
        ' The colour combo acts as a swatch rather than a list. One owner-drawn item holds the
        ' current Color, and the one-pixel drop-down height plus the DropDown handler keep the
        ' list from showing. Clicking it opens a colour dialog instead.
        CCboColorRGB.DropDownHeight = 1
        CCboColorRGB.Items.Clear()
        CCboColorRGB.Items.Add(Color.White)
        CCboColorRGB.SelectedIndex = 0

        SetLang()
    End Sub

    Public Sub LoadColorInfo(ByVal colorInfo As ClsAid.ColorInfoStructure)
        ' The flag makes loading one-shot. A report is applied only after Init or GetDeviceInfo,
        ' and the flag is cleared at the end, so later reports are ignored until loading is
        ' re-armed.
        If m_AllowLoadColorInfo Then
            ' All seven radios share RdbRed_Click. That handler and the combo handlers are
            ' detached so that copying device state into the controls does not send the same state
            ' straight back as new commands.
            RemoveHandler RdbRed.Click, AddressOf RdbRed_Click
            RemoveHandler RdbOrange.Click, AddressOf RdbRed_Click
            RemoveHandler RdbYellow.Click, AddressOf RdbRed_Click
            RemoveHandler RdbGreen.Click, AddressOf RdbRed_Click
            RemoveHandler RdbBlue.Click, AddressOf RdbRed_Click
            RemoveHandler RdbIndigo.Click, AddressOf RdbRed_Click
            RemoveHandler RdbPurple.Click, AddressOf RdbRed_Click


            RemoveHandler CCboColorMode.SelectedIndexChanged, AddressOf CCboColorMode_SelectedIndexChanged
            RemoveHandler CCboColorControl.SelectedIndexChanged, AddressOf CCboColorControl_SelectedIndexChanged
            RemoveHandler CCboRGBEffect.SelectedIndexChanged, AddressOf CCboRGBEffect_SelectedIndexChanged

            ' Each mode-combo write below is skipped while that combo has focus, so a report
            ' arriving mid-edit does not override the user's choice. The same focus rule guards
            ' the numeric fields and the swatch.
            CCboColorControl.SelectedValue = colorInfo.ColorControl
            ' Mode 0 is shown as all off. The seven solid-colour codes become single colour and
            ' check their radio. The effect codes become RGB effect, and any other code is shown
            ' as custom.
            If colorInfo.ColorMode = 0 Then
                If Not CCboColorMode.Focused Then
                    CCboColorMode.SelectedValue = ClsAid.g_ColorMode_AllClosed
                End If
            ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_RED OrElse
             colorInfo.ColorMode = ClsAid.COLOUR_MODEL_ORANGE OrElse
             colorInfo.ColorMode = ClsAid.COLOUR_MODEL_YELLOW OrElse
             colorInfo.ColorMode = ClsAid.COLOUR_MODEL_GREEN OrElse
              colorInfo.ColorMode = ClsAid.COLOUR_MODEL_BLUE OrElse
               colorInfo.ColorMode = ClsAid.COLOUR_MODEL_INDIGO OrElse
            colorInfo.ColorMode = ClsAid.COLOUR_MODEL_PURPLE Then
                If Not CCboColorMode.Focused Then
                    CCboColorMode.SelectedValue = ClsAid.g_ColorMode_AloneColor
                End If

                ' Setting Checked in code does not raise Click, so checking the radio here sends
                ' nothing.
                If colorInfo.ColorMode = ClsAid.COLOUR_MODEL_RED Then
                    RdbRed.Checked = True
                ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_ORANGE Then
                    RdbOrange.Checked = True
                ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_YELLOW Then
                    RdbYellow.Checked = True
                ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_GREEN Then
                    RdbGreen.Checked = True
                ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_BLUE Then
                    RdbBlue.Checked = True
                ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_INDIGO Then
                    RdbIndigo.Checked = True
                ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_PURPLE Then
                    RdbPurple.Checked = True
                End If

            ElseIf colorInfo.ColorMode = ClsAid.COLOUR_MODEL_BREATHLAMP OrElse
             colorInfo.ColorMode = ClsAid.COLOUR_MODEL_HORSERACE1 OrElse
             colorInfo.ColorMode = ClsAid.COLOUR_MODEL_HORSERACE2 OrElse
             colorInfo.ColorMode = ClsAid.COLOUR_MODEL_ALLROLL OrElse
              colorInfo.ColorMode = ClsAid.COLOUR_MODEL_BLUE OrElse
               colorInfo.ColorMode = ClsAid.COLOUR_MODEL_LEFTROLL OrElse
            colorInfo.ColorMode = ClsAid.COLOUR_MODEL_RIGHTROLL Then
                If Not CCboColorMode.Focused Then
                    CCboColorMode.SelectedValue = ClsAid.g_ColorMode_RGBEffect
                End If
                ' The effect combo is matched by the reported mode code converted to a string.
                CCboRGBEffect.SelectedValue = CStr(colorInfo.ColorMode)
            Else
                '自定义
                If Not CCboColorMode.Focused Then
                    CCboColorMode.SelectedValue = ClsAid.g_ColorMode_Custom
                End If
            End If


            If Not CSTxtRGBBrightness.Focused Then
                CSTxtRGBBrightness.Value = colorInfo.RGBBrightness
            End If

            If Not CSTxtEnableTimeH.Focused Then
                CSTxtEnableTimeH.Value = colorInfo.EnableTimeH
            End If
            If Not CSTxtEnableTimeM.Focused Then
                CSTxtEnableTimeM.Value = colorInfo.EnableTimeM
            End If
            If Not CSTxtDisableTimeH.Focused Then
                CSTxtDisableTimeH.Value = colorInfo.DisableTimeH
            End If
            If Not CSTxtDisableTimeM.Focused Then
                CSTxtDisableTimeM.Value = colorInfo.DisableTimeM
            End If

            ' Color.FromArgb requires each channel to be within 0 to 255 and throws otherwise. The
            ' swatch item is replaced with this colour, so DrawItem paints the reported colour.
            Dim tempColor As Color = Color.FromArgb(CInt(colorInfo.ColorR), CInt(colorInfo.ColorG), CInt(colorInfo.ColorB))
            Dim hue As Single = tempColor.GetHue
            Dim saturation As Single = tempColor.GetSaturation
            Dim brightness As Single = tempColor.GetBrightness
            If Not CCboColorRGB.Focused Then
                CCboColorRGB.Items.Item(CCboColorRGB.SelectedIndex) = tempColor
            End If

            If Not CSTxtColorSpeed.Focused Then
                CSTxtColorSpeed.Value = colorInfo.ColorSpeed
            End If

            ' The mode combo's handler is detached, so the panels are switched here directly to
            ' match the mode just loaded.
            SetColorModeControl()

            AddHandler RdbRed.Click, AddressOf RdbRed_Click
            AddHandler RdbOrange.Click, AddressOf RdbRed_Click
            AddHandler RdbYellow.Click, AddressOf RdbRed_Click
            AddHandler RdbGreen.Click, AddressOf RdbRed_Click
            AddHandler RdbBlue.Click, AddressOf RdbRed_Click
            AddHandler RdbIndigo.Click, AddressOf RdbRed_Click
            AddHandler RdbPurple.Click, AddressOf RdbRed_Click
            AddHandler CCboColorMode.SelectedIndexChanged, AddressOf CCboColorMode_SelectedIndexChanged
            AddHandler CCboColorControl.SelectedIndexChanged, AddressOf CCboColorControl_SelectedIndexChanged
            AddHandler CCboRGBEffect.SelectedIndexChanged, AddressOf CCboRGBEffect_SelectedIndexChanged

            ' Cleared only after the handlers are reattached. Later reports are skipped until
            ' GetDeviceInfo or the timer re-arms loading.
            m_AllowLoadColorInfo = False
        End If
    End Sub

    Private Sub CCboColorRGB_DrawItem(sender As Object, e As DrawItemEventArgs) Handles CCboColorRGB.DrawItem
        ' Fills the item rectangle with the Color stored in that item, one pixel short in width
        ' and height. An index of -1 draws nothing.
        Dim cbo As MireRen.CtlComboBox = TryCast(sender, MireRen.CtlComboBox)
        If cbo IsNot Nothing Then
            If e.Index >= 0 Then
                Dim objBrush As SolidBrush = New SolidBrush(CType(cbo.Items(e.Index), Color))
                e.Graphics.FillRectangle(objBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1)
                e.Graphics.DrawString("", cbo.Font, Brushes.Black, e.Bounds.X + 25, e.Bounds.Y)
            End If
        End If
    End Sub

    Private Sub CCboColorRGB_MeasureItem(sender As Object, e As MeasureItemEventArgs) Handles CCboColorRGB.MeasureItem
        Dim cbo As ComboBox = TryCast(sender, ComboBox)
        ' Gives owner-drawn items the combo's standard item height.
        e.ItemHeight = cbo.ItemHeight
    End Sub

    ''' <summary>
    ''' Opens the colour dialog seeded with the current swatch colour and writes the dialog's colour
    ''' back. The dialog result is not checked; on cancel the dialog's Color keeps the seeded value,
    ''' so the swatch stays unchanged. The new colour is not sent until ColorModelSetUp next runs.
    ''' </summary>
    Private Sub CCboColorRGB_MouseDown(sender As Object, e As MouseEventArgs) Handles CCboColorRGB.MouseDown
        Dim colorDialog As New System.Windows.Forms.ColorDialog
        colorDialog.Color = CCboColorRGB.SelectedItem
        colorDialog.ShowDialog()
        CCboColorRGB.Items.Item(CCboColorRGB.SelectedIndex) = colorDialog.Color
    End Sub

    Private Sub CCboColorRGB_DropDown(sender As Object, e As EventArgs) Handles CCboColorRGB.DropDown
        Dim cmb As MireRen.CtlComboBox = TryCast(sender, MireRen.CtlComboBox)
        Dim colorDialog As New System.Windows.Forms.ColorDialog
        ' Closing the list at once keeps the one-item swatch from dropping down; the colour is
        ' picked through the MouseDown dialog instead.
        cmb.DroppedDown = False
    End Sub
    Private Sub CCboColorMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboColorMode.SelectedIndexChanged
        ' SetColorModeControl must run first, because for the all-off mode it writes
        ' g_ColorMode_AllClosed into CCboColorMode.Tag, and ColorModelSetUp then sends that as the
        ' mode byte.
        SetColorModeControl()
        If Me.CCboColorMode.SelectedValue = ClsAid.g_ColorMode_AllClosed Then
            ColorModelSetUp()
        ElseIf Me.CCboColorMode.SelectedValue = ClsAid.g_ColorMode_AloneColor Then
            ' Choosing single colour sends red, because the red radio's tag is copied into the
            ' mode tag. Choosing custom sends nothing and only shows its panel.
            RdbRed_Click(RdbRed, New EventArgs)
        ElseIf Me.CCboColorMode.SelectedValue = ClsAid.g_ColorMode_RGBEffect Then
            CCboRGBEffect_SelectedIndexChanged(CCboRGBEffect, New EventArgs)
        End If

    End Sub

    Private Sub SetColorModeControl()
        ' Hides all three panels, then shows the one for the current mode. The all-off mode reuses
        ' the single-colour panel but disables it.
        PlSingleColor.Visible = False
        PlRGBEffect.Visible = False
        PlColorRGBCustom.Visible = False

        If CCboColorMode.SelectedValue = ClsAid.g_ColorMode_AllClosed Then
            PlSingleColor.Visible = True
            PlSingleColor.Enabled = False
            CCboColorMode.Tag = ClsAid.g_ColorMode_AllClosed
        ElseIf CCboColorMode.SelectedValue = ClsAid.g_ColorMode_AloneColor Then
            PlSingleColor.Visible = True
            PlSingleColor.Enabled = True
        ElseIf CCboColorMode.SelectedValue = ClsAid.g_ColorMode_RGBEffect Then
            PlRGBEffect.Visible = True
        ElseIf CCboColorMode.SelectedValue = ClsAid.g_ColorMode_Custom Then
            PlColorRGBCustom.Visible = True
        End If
    End Sub

    Private Sub CCboRGBEffect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboRGBEffect.SelectedIndexChanged
        ' The effect code is stored as the mode byte even when another mode is active, but a
        ' command is sent only while the RGB-effect mode is selected.
        CCboColorMode.Tag = CCboRGBEffect.SelectedValue
        If CCboColorMode.SelectedValue = ClsAid.g_ColorMode_RGBEffect Then ColorModelSetUp()
    End Sub


    Private Sub BtnSetUp_Click(sender As Object, e As EventArgs) Handles BtnSetUp.Click
        ' The button is disabled only while ColorSetUp runs synchronously. The timer then re-arms
        ' loading so the device's next report is shown.
        BtnSetUp.Enabled = False
        ColorSetUp()
        TmrColor.Start()
        BtnSetUp.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends only the on/off schedule; mode, brightness and light control are each sent as soon as
    ''' they change.
    ''' </summary>
    Private Sub ColorSetUp()
        ' Four bytes: enable hour, enable minute, disable hour, disable minute. The designer
        ' ranges (hours 0 to 23, minutes 0 to 59) keep each value within a byte.
        Dim data(3) As Byte
        data(0) = CSTxtEnableTimeH.Value

        data(1) = CSTxtEnableTimeM.Value

        data(2) = CSTxtDisableTimeH.Value

        data(3) = CSTxtDisableTimeM.Value


        RaiseEvent ColorSetUpEvent(ClsAid.g_cmdColorInfo, data)
    End Sub

    Private Sub ColorModelSetUp()
        ' Init leaves one item in the swatch, so this guard only skips the send if the list has
        ' been emptied.
        If CCboColorRGB.SelectedIndex >= 0 Then
            ' The payload is speed, mode byte, then red, green and blue. For example, speed 10
            ' with a white swatch gives 10, the mode tag, 255, 255, 255. Each value must fit in a
            ' byte.
            Dim data(4) As Byte
            Dim tempColor As Color = CCboColorRGB.Items.Item(CCboColorRGB.SelectedIndex)
            data(0) = CSTxtColorSpeed.Value  '颜色速度（彩色变化频率），值越大，速度越低
            data(1) = CCboColorMode.Tag  '模式
            data(2) = tempColor.R      '红色对比
            data(3) = tempColor.G      '绿色的对比
            data(4) = tempColor.B      '蓝色的对比


            RaiseEvent ColorSetUpEvent(ClsAid.g_cmdColorMode, data)
        End If

    End Sub

    Private Sub RdbRed_Click(sender As Object, e As EventArgs) Handles _
        RdbRed.Click, RdbOrange.Click, RdbYellow.Click, RdbGreen.Click, RdbBlue.Click, RdbIndigo.Click, RdbPurple.Click
        ' Shared by all seven radios: the sender identifies which radio was clicked, and its tag
        ' from Init becomes the mode byte.
        CCboColorMode.Tag = (TryCast(sender, RadioButton)).Tag
        ColorModelSetUp()
    End Sub

    Private Sub CSTxtRGBBrightness_ValueChangeCompleted(sender As Object, e As EventArgs) Handles CSTxtRGBBrightness.ValueChangeCompleted
        ' Sent as a single byte once the brightness field reports that its change is complete.
        Dim data(0) As Byte
        data(0) = CSTxtRGBBrightness.Value
        RaiseEvent ColorSetUpEvent(ClsAid.g_cmdBrightness, data)
    End Sub

    Public Sub SetLang()

        ' Captions come from the sysaid/CtlColor section. Each combo item is then renamed using a
        ' language unit named after its item value, replacing the item texts set in Init.
        Me.CCboColorMode.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CCboColorMode").GetText
        Me.CCboColorControl.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CCboColorControl").GetText
        Me.CCboRGBEffect.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CCboRGBEffect").GetText

        Me.CCboColorRGB.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CCboColorRGB").GetText

        Me.CSTxtRGBBrightness.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CSTxtRGBBrightness").GetText
        Me.CSTxtEnableTimeH.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CSTxtEnableTimeH").GetText
        Me.CSTxtDisableTimeH.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CSTxtDisableTimeH").GetText
        Me.CSTxtColorSpeed.CaptionL = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CSTxtColorSpeed").GetText
        BtnGetDeviceInfo.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("BtnGetDeviceInfo").GetText
        BtnSetUp.Text = m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("BtnSetUp").GetText


        ' GetItemValue(i) serves both as the key for SetItemText and as the name of the language
        ' unit that supplies the new text.
        For i As Integer = 0 To CCboColorMode.Items.Count - 1
            CCboColorMode.SetItemText(CCboColorMode.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CCboColorMode").GetUnit(CCboColorMode.GetItemValue(i)).GetText)
        Next

        For i As Integer = 0 To CCboColorControl.Items.Count - 1
            CCboColorControl.SetItemText(CCboColorControl.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CCboColorControl").GetUnit(CCboColorControl.GetItemValue(i)).GetText)
        Next

        For i As Integer = 0 To CCboRGBEffect.Items.Count - 1
            CCboRGBEffect.SetItemText(CCboRGBEffect.GetItemValue(i), m_LangWK.GetUnit("sysaid").GetUnit("CtlColor").GetUnit("CCboRGBEffect").GetUnit(CCboRGBEffect.GetItemValue(i)).GetText)
        Next
    End Sub

    Private Sub BtnGetDeviceInfo_Click(sender As Object, e As EventArgs) Handles BtnGetDeviceInfo.Click
        GetDeviceInfo()
    End Sub

    Public Sub GetDeviceInfo()
        ' Only re-arms LoadColorInfo and makes no request, so the panel updates when the next
        ' report arrives.
        m_AllowLoadColorInfo = True
    End Sub

    Private Sub CCboColorControl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboColorControl.SelectedIndexChanged
        ' Sends the chosen control value as one byte. The index guard skips the moment when the
        ' selection is cleared.
        If CCboColorControl.SelectedIndex >= 0 Then
            Dim data(0) As Byte
            data(0) = CCboColorControl.SelectedValue
            RaiseEvent ColorSetUpEvent(ClsAid.g_cmdColorControl, data)
        End If


    End Sub

    Private Sub TmrColor_Tick(sender As Object, e As EventArgs) Handles TmrColor.Tick
        ' Runs once: the timer is stopped on its first tick, then loading is re-armed so the next
        ' report reflects what set-up just sent.
        TmrColor.Stop()
        GetDeviceInfo()
    End Sub


End Class

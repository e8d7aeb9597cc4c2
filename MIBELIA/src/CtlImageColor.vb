' A user control with four track bars (brightness, contrast, saturation, hue) that reads and
' writes the video effect of a playback session through ClsHCNet, keyed by PlayHandle.
' GetVideoEffect starts a background worker that reads the current values. When it finishes, the
' values are clamped into the track bars with ValueChanged detached, so loading does not write
' them back. After that, any slider change from dragging, the Up/Down labels or the default button
' sends all four values through SetVideoEffect. A negative PlayHandle makes the control fall back
' to 5 on each slider.
Imports System.ComponentModel

Public Class CtlImageColor

    ''' <summary>
    ''' Created anew by each GetVideoEffect call with a valid handle. SetVideoEffect sends nothing
    ''' until it exists and while it is busy, so slider changes made before or during the first read
    ''' are not sent.
    ''' </summary>
    Private WithEvents m_VideoEffectBW As BackgroundWorker
    ''' <summary>
    ''' A negative value means no playback session; GetVideoEffect, the ValueChanged handler and
    ''' SetVideoEffect all branch on it.
    ''' </summary>
    Public Property PlayHandle As Int32

    Sub New()
        ' Times InitializeComponent and logs the elapsed milliseconds, but only when G_Log has
        ' been set.
        Dim cTmr As New Stopwatch
        cTmr.Start()
        InitializeComponent()
        cTmr.Stop()
        If Not G_Log Is Nothing Then
            G_Log.WriteLog(Name & ".InitializeComponent elapsed:" & cTmr.ElapsedMilliseconds & "ms")
        End If
    End Sub

    ''' <summary>
    ''' Handlers are detached first so assigning the values below does not raise ValueChanged, which
    ''' would call SetVideoEffect or re-enter SetDefault.
    ''' </summary>
    Private Sub SetDefault()
        '禁用滑条控件值改变事件
        RemoveHandler TbBrightness.ValueChanged, AddressOf TbBrightness_ValueChanged
        RemoveHandler TbContrast.ValueChanged, AddressOf TbBrightness_ValueChanged
        RemoveHandler TbSaturation.ValueChanged, AddressOf TbBrightness_ValueChanged
        RemoveHandler TbTone.ValueChanged, AddressOf TbBrightness_ValueChanged

        'IPC不支持获取，设置默认值
        TbBrightness.Value = 5
        TbContrast.Value = 5
        TbSaturation.Value = 5
        TbTone.Value = 5

        ' The integer is converted implicitly, so each label shows "5".
        LblBrightnessValue.Text = 5
        LblContrastValue.Text = 5
        LblSaturationValue.Text = 5
        LblToneValue.Text = 5


        '启用滑条控件值改变事件
        AddHandler TbBrightness.ValueChanged, AddressOf TbBrightness_ValueChanged
        AddHandler TbContrast.ValueChanged, AddressOf TbBrightness_ValueChanged
        AddHandler TbSaturation.ValueChanged, AddressOf TbBrightness_ValueChanged
        AddHandler TbTone.ValueChanged, AddressOf TbBrightness_ValueChanged
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. If the read fails, e.Result stays Nothing and the completion
    ''' handler leaves the sliders untouched.
    ''' </summary>
    Private Sub m_VideoEffectBW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles m_VideoEffectBW.DoWork
        Dim lpBrightValue As UInteger = Nothing
        Dim lpContrastValue As UInteger = Nothing
        Dim lpSaturationValue As UInteger = Nothing
        Dim lpHueValue As UInteger = Nothing

        If Not ClsHCNet.NET_DVR_ClientGetVideoEffect(PlayHandle, lpBrightValue, lpContrastValue,
                                     lpSaturationValue, lpHueValue) Then
            Exit Sub
        End If
        ' The order is brightness, contrast, saturation, hue; the completion handler reads indexes
        ' 0 to 3 in that same order.
        e.Result = New UInteger() {lpBrightValue, lpContrastValue, lpSaturationValue, lpHueValue}
    End Sub

    Private Sub m_VideoEffectBW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_VideoEffectBW.RunWorkerCompleted
        '获取返回数值
        If e.Result Is Nothing Then
            Exit Sub
        End If
        Dim m_VideoEffect As Integer() = e.Result
        Dim lpBrightValue As Integer = m_VideoEffect(0)
        Dim lpContrastValue As Integer = m_VideoEffect(1)
        Dim lpSaturationValue As Integer = m_VideoEffect(2)
        Dim lpHueValue As Integer = m_VideoEffect(3)

        ' Detached so that showing the device's values does not send them straight back through
        ' SetVideoEffect.
        RemoveHandler TbBrightness.ValueChanged, AddressOf TbBrightness_ValueChanged
        RemoveHandler TbContrast.ValueChanged, AddressOf TbBrightness_ValueChanged
        RemoveHandler TbSaturation.ValueChanged, AddressOf TbBrightness_ValueChanged
        RemoveHandler TbTone.ValueChanged, AddressOf TbBrightness_ValueChanged
        ' The Invoke branch moves the updates onto the control's thread if this event is raised on
        ' another one.
        If InvokeRequired Then
            Invoke(New SetTrackBarValueDelegate(AddressOf SetTrackBarValue), TbBrightness, lpBrightValue)
            Invoke(New SetTrackBarValueDelegate(AddressOf SetTrackBarValue), TbContrast, lpContrastValue)
            Invoke(New SetTrackBarValueDelegate(AddressOf SetTrackBarValue), TbSaturation, lpSaturationValue)
            Invoke(New SetTrackBarValueDelegate(AddressOf SetTrackBarValue), TbTone, lpHueValue)
        Else
            SetTrackBarValue(TbBrightness, lpBrightValue)
            SetTrackBarValue(TbContrast, lpContrastValue)
            SetTrackBarValue(TbSaturation, lpSaturationValue)
            SetTrackBarValue(TbTone, lpHueValue)
        End If

        AddHandler TbBrightness.ValueChanged, AddressOf TbBrightness_ValueChanged
        AddHandler TbContrast.ValueChanged, AddressOf TbBrightness_ValueChanged
        AddHandler TbSaturation.ValueChanged, AddressOf TbBrightness_ValueChanged
        AddHandler TbTone.ValueChanged, AddressOf TbBrightness_ValueChanged
    End Sub

    ''' <summary>
    ''' Each call replaces the worker; assigning the WithEvents field moves the DoWork and
    ''' RunWorkerCompleted handlers to the new instance.
    ''' </summary>
    Public Sub GetVideoEffect()
        If PlayHandle >= 0 Then
            m_VideoEffectBW = New BackgroundWorker

            '启动获取参数线程
            m_VideoEffectBW.RunWorkerAsync()
        Else
            SetDefault()
        End If
    End Sub

    Private Delegate Sub SetTrackBarValueDelegate(tb As TrackBar, value As Int32)
    ''' <summary>
    ''' Device values outside the bar's range are clamped before assignment, since TrackBar.Value
    ''' rejects them. For a range of 1 to 10, a read of 12 shows as 10 on both the bar and its
    ''' label.
    ''' </summary>
    Private Sub SetTrackBarValue(tb As TrackBar, value As Int32)
        '对输入值处理
        If value < tb.Minimum Then
            value = tb.Minimum
        ElseIf value > tb.Maximum Then
            value = tb.Maximum
        End If

        '设置值
        tb.Value = value

        '设置对应标签文本
        Dim lbl As Label
        ' Labels are matched by reference; any bar other than the first three gets the tone label.
        If tb Is TbBrightness Then
            lbl = LblBrightnessValue
        ElseIf tb Is TbContrast Then
            lbl = LblContrastValue
        ElseIf tb Is TbSaturation Then
            lbl = LblSaturationValue
        Else
            lbl = LblToneValue
        End If
        lbl.Text = value
    End Sub

    ''' <summary>
    ''' Left empty; the device is updated through ValueChanged instead.
    ''' </summary>
    Private Sub TbBrightness_Scroll(sender As Object, e As EventArgs) Handles TbTone.Scroll, TbSaturation.Scroll, TbContrast.Scroll, TbBrightness.Scroll

    End Sub

    Private Sub CtlImageColor_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        '标签界面要能居中
        PlImageColor.Left = (Width - PlImageColor.Width) / 2
    End Sub

    Public Sub SetLang()
        ' Texts are looked up under "controls", then "CtlImageColor", then each control's own key.
        Dim u As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlImageColor")

        LblBrightness.Text = u.GetUnit("LblBrightness").GetText
        LblContrast.Text = u.GetUnit("LblContrast").GetText
        LblSaturation.Text = u.GetUnit("LblSaturation").GetText
        LblTone.Text = u.GetUnit("LblTone").GetText

        BtnDefault.Text = u.GetUnit("BtnDefault").GetText
    End Sub


    Private Sub TbBrightness_ValueChanged(sender As Object, e As EventArgs) Handles TbTone.ValueChanged, TbSaturation.ValueChanged, TbContrast.ValueChanged, TbBrightness.ValueChanged
        ' With no playback, every change resets all four sliders to 5, so they cannot move away
        ' from the default.
        If PlayHandle >= 0 Then
            SetVideoEffect()
        Else
            SetDefault()
        End If
    End Sub

    Private Sub SetVideoEffect()
        If m_VideoEffectBW Is Nothing OrElse
                m_VideoEffectBW.IsBusy = True Then
            Exit Sub
        End If

        If PlayHandle >= 0 Then
            ' All four values are read and sent on every change, not just the one that moved.
            Dim lpBrightValue As Integer = TbBrightness.Value
            Dim lpContrastValue As Integer = TbContrast.Value
            Dim lpSaturationValue As Integer = TbSaturation.Value
            Dim lpHueValue As Integer = TbTone.Value

            '设置对应标签文本
            LblBrightnessValue.Text = lpBrightValue
            LblContrastValue.Text = lpContrastValue
            LblSaturationValue.Text = lpSaturationValue
            LblToneValue.Text = lpHueValue

            Dim b As Boolean = ClsHCNet.NET_DVR_ClientSetVideoEffect(PlayHandle, lpBrightValue, lpContrastValue, lpSaturationValue, lpHueValue)
        End If
    End Sub

    Private Sub BtnDefault_Click(sender As Object, e As EventArgs) Handles BtnDefault.Click
        ' SetDefault changes the values with handlers detached, so SetVideoEffect runs here
        ' exactly once to send the defaults; with a negative handle it sends nothing.
        SetDefault()
        SetVideoEffect()
    End Sub

    Private Sub LblBrightnessUp_MouseEnter(sender As Object, e As EventArgs) Handles LblSaturationUp.MouseEnter, LblSaturationDown.MouseEnter, LblContrastUp.MouseEnter, LblContrastDown.MouseEnter, LblToneUp.MouseEnter, LblToneDown.MouseEnter, LblBrightnessUp.MouseEnter, LblBrightnessDown.MouseEnter

        'MouseEnter，使用加粗
        Dim lbl As Label = TryCast(sender, Label)
        ' Bold while hovering; MouseLeave switches back to regular.
        SetFontStyle(lbl, FontStyle.Bold)
    End Sub

    Private Sub LblBrightnessUp_MouseLeave(sender As Object, e As EventArgs) Handles LblSaturationUp.MouseLeave, LblSaturationDown.MouseLeave, LblContrastUp.MouseLeave, LblContrastDown.MouseLeave, LblToneUp.MouseLeave, LblToneDown.MouseLeave, LblBrightnessUp.MouseLeave, LblBrightnessDown.MouseLeave

        '一个新的Font变量，设置为常规
        Dim lbl As Label = TryCast(sender, Label)
        SetFontStyle(lbl, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' The replaced font is disposed unless it is the one inherited from the parent.
    ''' </summary>
    Private Sub SetFontStyle(lbl As Label, style As FontStyle)
        ' A label without its own font reports its parent's font object, and disposing that object
        ' would break the parent and its other children.
        Dim oldFont As Drawing.Font = lbl.Font
        lbl.Font = New Drawing.Font(oldFont, style)
        If lbl.Parent Is Nothing OrElse oldFont IsNot lbl.Parent.Font Then
            oldFont.Dispose()
        End If
    End Sub

    Private Sub LblBrightnessUp_MouseDown(sender As Object, e As EventArgs) Handles LblSaturationUp.MouseDown, LblContrastUp.MouseDown, LblBrightnessUp.MouseDown, LblToneUp.MouseDown

        Dim lbl As Label = TryCast(sender, Label)
        ' Gives a pressed look that MouseUp clears.
        lbl.BackColor = Drawing.Color.LightGray

        'MouseDown，滑条+1
        Dim tb As TrackBar
        ' Any label other than the first three steps the tone bar.
        If lbl Is LblBrightnessUp Then
            tb = TbBrightness
        ElseIf lbl Is LblContrastUp Then
            tb = TbContrast
        ElseIf lbl Is LblSaturationUp Then
            tb = TbSaturation
        Else
            tb = TbTone
        End If
        ' Steps by one within the bar's range. Setting Value raises ValueChanged, which sends the
        ' new values to the device.
        If tb.Value < tb.Maximum Then
            tb.Value += 1
        End If
    End Sub

    Private Sub LblBrightnessDown_MouseDown(sender As Object, e As EventArgs) Handles LblSaturationDown.MouseDown, LblContrastDown.MouseDown, LblBrightnessDown.MouseDown, LblToneDown.MouseDown
        Dim lbl As Label = TryCast(sender, Label)
        lbl.BackColor = Drawing.Color.LightGray

        'MouseDown，滑条-1
        Dim tb As TrackBar
        ' Any label other than the first three steps the tone bar.
        If lbl Is LblBrightnessDown Then
            tb = TbBrightness
        ElseIf lbl Is LblContrastDown Then
            tb = TbContrast
        ElseIf lbl Is LblSaturationDown Then
            tb = TbSaturation
        Else
            tb = TbTone
        End If
        ' Stops at Minimum; otherwise the decrement goes out through ValueChanged like any other
        ' slider change.
        If tb.Value > tb.Minimum Then
            tb.Value -= 1
        End If
    End Sub

    Private Sub LblBrightnessUp_MouseUp(sender As Object, e As EventArgs) Handles LblSaturationUp.MouseUp, LblSaturationDown.MouseUp, LblContrastUp.MouseUp, LblContrastDown.MouseUp, LblToneUp.MouseUp, LblToneDown.MouseUp, LblBrightnessUp.MouseUp, LblBrightnessDown.MouseUp
        Dim lbl As Label = TryCast(sender, Label)
        ' Restores the control's own background, which undoes the gray set on MouseDown.
        lbl.BackColor = Me.BackColor
    End Sub
End Class

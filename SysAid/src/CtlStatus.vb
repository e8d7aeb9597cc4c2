' Shows a device's status readings in captioned fields and passes its two button presses up as
' events. Init stores the language worker and then captions the controls. SetLang reads from that
' worker, so Init must run before it. LoadStatus fills each field from an aid info object and
' writes N/A where a reading equals its marker value. Subscribers to AidRecoverDefaultEvent and
' AidSaveParameterEvent do the actual restore and save work.
Imports System.Numerics
Imports GSLang
Imports NorneTia
Imports MireRen

Public Class CtlStatus

    ''' <summary>
    ''' Set only by Init. SetLang dereferences it, so it is Nothing until Init has run.
    ''' </summary>
    Private m_LangWK As ClsLangWorker

    ''' <summary>
    ''' Neither event carries data, so a subscriber must read any values it needs from elsewhere.
    ''' </summary>
    Public Event AidRecoverDefaultEvent()
    Public Event AidSaveParameterEvent()

    ''' <summary>
    ''' Stores the worker before calling SetLang, because SetLang relies on it being set.
    ''' </summary>
    Public Sub Init(langWK As ClsLangWorker)

        Me.m_LangWK = langWK
        Me.SetLang()

    End Sub

    ''' <summary>
    ''' Each reading is copied into its field unless it equals that field's marker, in which case
    ''' N/A is shown. The device time is first turned into a date by ClsUtility.HHmmss2Date.
    ''' </summary>
    Public Sub LoadStatus(aidInfo As ClsAid.ClsAidInfo)

        Me.CDtDeviceTime.Value = ClsUtility.HHmmss2Date(aidInfo.LightInfo.DeviceTime)

        ' Only the device temperature uses 65535 as its marker. It is converted with
        ' Convert.ToInt32 first, so the test is made on the integer form of the value.
        If Convert.ToInt32(aidInfo.LightInfo.Temperature) = 65535 Then
            Me.CTxtDeviceTemp.Text = "N/A"
        Else
            Me.CTxtDeviceTemp.Text = aidInfo.LightInfo.Temperature
        End If

        ' Humidity, the corner readings, the gyroscope temperature and the three angles share the
        ' marker 536870900, each compared after Convert.ToInt32.
        If Convert.ToInt32(aidInfo.LightInfo.Humidity) = 536870900 Then
            Me.CTxtHumidity.Text = "N/A"
        Else
            Me.CTxtHumidity.Text = aidInfo.LightInfo.Humidity
        End If

        If Convert.ToInt32(aidInfo.LightInfo.HorizontalCorner) = 536870900 Then
            Me.CTxtHorizontalCorner.Text = "N/A"
        Else
            Me.CTxtHorizontalCorner.Text = aidInfo.LightInfo.HorizontalCorner
        End If

        If Convert.ToInt32(aidInfo.LightInfo.VerticalCorner) = 536870900 Then
            Me.CTxtVerticalCorner.Text = "N/A"
        Else
            Me.CTxtVerticalCorner.Text = aidInfo.LightInfo.VerticalCorner
        End If

        If Convert.ToInt32(aidInfo.LightInfo.GyroscopeTemperature) = 536870900 Then
            Me.CTxtGyroscopeTemp.Text = "N/A"
        Else
            Me.CTxtGyroscopeTemp.Text = aidInfo.LightInfo.GyroscopeTemperature
        End If

        ' Barometric and altitude are compared directly, without conversion, against 536870911, a
        ' different marker from the other fields.
        If aidInfo.LightInfo.Barometric = 536870911 Then
            Me.CTxtBarotrauma.Text = "N/A"
        Else
            Me.CTxtBarotrauma.Text = aidInfo.LightInfo.Barometric
        End If

        If aidInfo.LightInfo.Altitude = 536870911 Then
            Me.CTxtAltitude.Text = "N/A"
        Else
            Me.CTxtAltitude.Text = aidInfo.LightInfo.Altitude
        End If

        If Convert.ToInt32(aidInfo.LightInfo.RollAngle) = 536870900 Then
            Me.CTxtRollAngle.Text = "N/A"
        Else
            Me.CTxtRollAngle.Text = aidInfo.LightInfo.RollAngle
        End If

        If Convert.ToInt32(aidInfo.LightInfo.PitchAngle) = 536870900 Then
            Me.CTxtPitchAngle.Text = "N/A"
        Else
            Me.CTxtPitchAngle.Text = aidInfo.LightInfo.PitchAngle
        End If

        ' HeadingAngle is checked against the same 536870900 marker as the other angles.
        If Convert.ToInt32(aidInfo.LightInfo.HeadingAngle) = 536870900 Then
            Me.CTxtHeadingAngle.Text = "N/A"
        Else
            Me.CTxtHeadingAngle.Text = aidInfo.LightInfo.HeadingAngle
        End If

        ' Extended readings are used only when ExtendInfo.Len is positive. With a zero length, all
        ' four extended fields show N/A whatever ExtendInfo holds.
        If aidInfo.ExtendInfo.Len > 0 Then
            ' Step-down and leak use 255 as their marker.
            If aidInfo.ExtendInfo.StepDown = 255 Then
                Me.CTxtDeviceStepDown.Text = "N/A"
            Else
                Me.CTxtDeviceStepDown.Text = aidInfo.ExtendInfo.StepDown
            End If

            If aidInfo.ExtendInfo.Leak = 255 Then
                Me.CTxtDeviceLeak.Text = "N/A"
            Else
                Me.CTxtDeviceLeak.Text = aidInfo.ExtendInfo.Leak
            End If

            If Convert.ToInt32(aidInfo.ExtendInfo.Temperature2) = 536870900 Then
                Me.CTxtDeviceTemp2.Text = "N/A"
            Else
                Me.CTxtDeviceTemp2.Text = aidInfo.ExtendInfo.Temperature2
            End If

            If Convert.ToInt32(aidInfo.ExtendInfo.Humidity2) = 536870900 Then
                Me.CTxtHumidity2.Text = "N/A"
            Else
                Me.CTxtHumidity2.Text = aidInfo.ExtendInfo.Humidity2
            End If
        Else
            Me.CTxtDeviceStepDown.Text = "N/A"
            Me.CTxtDeviceLeak.Text = "N/A"
            Me.CTxtDeviceTemp2.Text = "N/A"
            Me.CTxtHumidity2.Text = "N/A"
        End If

    End Sub

    Public Sub SetLang()

        ' The text tree is walked from sysaid to CtlStatus, then one key per control named after
        ' it. Renaming a control therefore needs the matching language key.
        Dim l_LangUnit As ClsLangUnit = Me.m_LangWK.GetUnit("sysaid").GetUnit("CtlStatus")

        Me.CDtDeviceTime.CaptionL = l_LangUnit.GetUnit("CDtDeviceTime").GetText()
        Me.CTxtDeviceTemp.CaptionL = l_LangUnit.GetUnit("CTxtDeviceTemp").GetText()
        Me.CTxtHumidity.CaptionL = l_LangUnit.GetUnit("CTxtHumidity").GetText()
        Me.CTxtHorizontalCorner.CaptionL = l_LangUnit.GetUnit("CTxtHorizontalCorner").GetText()
        Me.CTxtVerticalCorner.CaptionL = l_LangUnit.GetUnit("CTxtVerticalCorner").GetText()
        Me.CTxtGyroscopeTemp.CaptionL = l_LangUnit.GetUnit("CTxtGyroscopeTemp").GetText()
        Me.CTxtRollAngle.CaptionL = l_LangUnit.GetUnit("CTxtRollAngle").GetText()
        Me.CTxtBarotrauma.CaptionL = l_LangUnit.GetUnit("CTxtBarotrauma").GetText()
        Me.CTxtPitchAngle.CaptionL = l_LangUnit.GetUnit("CTxtPitchAngle").GetText()
        Me.CTxtAltitude.CaptionL = l_LangUnit.GetUnit("CTxtAltitude").GetText()
        Me.CTxtHeadingAngle.CaptionL = l_LangUnit.GetUnit("CTxtHeadingAngle").GetText()
        Me.CTxtDeviceTemp2.CaptionL = l_LangUnit.GetUnit("CTxtDeviceTemp2").GetText()
        Me.CTxtHumidity2.CaptionL = l_LangUnit.GetUnit("CTxtHumidity2").GetText()
        Me.CTxtDeviceLeak.CaptionL = l_LangUnit.GetUnit("CTxtDeviceLeak").GetText()
        Me.CTxtDeviceStepDown.CaptionL = l_LangUnit.GetUnit("CTxtDeviceStepDown").GetText()
        ' The group box and buttons receive their text through Text rather than CaptionL.
        Me.GrpGyro.Text = l_LangUnit.GetUnit("GrpGyro").GetText()
        Me.BtnDefaultSetting.Text = l_LangUnit.GetUnit("BtnDefaultSetting").GetText()
        Me.BtnSave.Text = l_LangUnit.GetUnit("BtnSave").GetText()

    End Sub

    ''' <summary>
    ''' The button only raises the event and does no restoring here.
    ''' </summary>
    Private Sub BtnDefaultSetting_Click(sender As Object, e As EventArgs) Handles BtnDefaultSetting.Click

        RaiseEvent AidRecoverDefaultEvent()

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        RaiseEvent AidSaveParameterEvent()

    End Sub

    ''' <summary>
    ''' Has the same signature as LoadStatus, so it can wrap that method for a delegate-based call
    ''' such as Control.Invoke.
    ''' </summary>
    Delegate Sub LoadStatusDelegate(aidInfo As ClsAid.ClsAidInfo)

End Class

' Reads the current value of every feature shown on this control from the connected camera, on a
' background worker, and records the results in two dictionaries keyed by feature name: one holds
' the value and one the access mode. Each panel's first child control carries a FeatureNode in its
' Tag, and that node names the feature and says how to read it. For an ICAM device the value comes
' from generic typed getters, chosen by the node's feature type, and the access mode comes from a
' separate lookup. For a CNICAM device each feature name is matched to a dedicated device
' property, and numeric values are wrapped together with their bounds. Option Compare Text makes
' string comparisons case-insensitive, including the Select Case that matches feature names
' against enum member names.
Option Compare Text

Imports MIBELIA.ClsICamCtrl
Imports MIBELIA.ClsMvCamCtrl
Imports MireRen.CtlIP

Partial Public Class CtlICamFeatures
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handles the DoWork event of the BackgroundWorker, so it runs off the UI thread. It rebuilds
    ''' m_FeatureValues and m_FeatureAccessMode from scratch on every run.
    ''' </summary>
    Private Sub m_BWGetFeatureValue_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles m_BWGetFeatureValue.DoWork
        ' The dictionaries are reused when they already exist, but they are cleared first so that
        ' features read on an earlier run do not linger.
        If m_FeatureValues Is Nothing Then
            m_FeatureValues = New Dictionary(Of String, Object)
        Else
            m_FeatureValues.Clear()
        End If
        If m_FeatureAccessMode Is Nothing Then
            m_FeatureAccessMode = New Dictionary(Of String, FeatureAccessModeEnum)
        Else
            m_FeatureAccessMode.Clear()
        End If

        ' One panel is held per feature, and its hosted editor control tells which feature to
        ' read.
        For Each tmpPan As Panel In m_Features.Values
            ' Until initialization completes, every panel that hosts a control is read, hidden
            ' ones included. After that, only visible panels are refreshed. Panels with no child
            ' controls are always skipped.
            If (tmpPan.Visible OrElse (Not m_InitializationCompleted)) AndAlso tmpPan.Controls.Count > 0 Then
                ' Precondition: the panel's first child must be a MireRen.CtlBase whose Tag is a
                ' FeatureNode. Otherwise the Tag and FeatureName accesses below fail.
                Dim tmpSonControl As MireRen.CtlBase = TryCast(tmpPan.Controls(0), MireRen.CtlBase)
                Dim tmpFeatureNode As FeatureNode = CType(tmpSonControl.Tag, FeatureNode)
                Dim tmpKey As String = tmpFeatureNode.FeatureName
                ' A value that stays Nothing means the feature could not be read or is not
                ' handled, and the feature is left out of both dictionaries.
                Dim tmpValue As Object = Nothing
                ' Only the ICAM branch assigns this. For CNICAM features it keeps the enum's
                ' default (zero) value.
                Dim tmpAccessMode As FeatureAccessModeEnum
                ' ICAM path: the read is chosen by the node's FeatureType, and each getter returns
                ' 0 on success.
                If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                    If tmpFeatureNode.FeatureType = FeatureTypeEnum.IEnumeration Then
                        Dim tmpEnumValue As New MVCC_ENUMVALUE
                        ' A non-zero return leaves tmpValue as Nothing, so a failed read drops the
                        ' feature instead of storing a stale or default value.
                        Dim tmpFunRes As Integer = m_DeviceInfo.ICam.GetEnumValue(tmpKey, tmpEnumValue)
                        If tmpFunRes = 0 Then
                            ' An enumeration is stored as its numeric current value converted to a
                            ' string, not as a symbolic entry name.
                            tmpValue = CStr(tmpEnumValue.nCurValue)
                        End If
                    ElseIf tmpFeatureNode.FeatureType = FeatureTypeEnum.IString Then
                        Dim tmpString As New MVCC_STRINGVALUE
                        Dim tmpFunRes As Integer = m_DeviceInfo.ICam.GetStringValue(tmpKey, tmpString)
                        If tmpFunRes = 0 Then
                            ' The string feature's current text is stored as returned in the
                            ' structure.
                            tmpValue = tmpString.chCurValue
                        End If
                    ElseIf tmpFeatureNode.FeatureType = FeatureTypeEnum.IFloat Then
                        Dim tmpFloatValue As New MVCC_FLOATVALUE
                        Dim tmpFunRes As Integer = m_DeviceInfo.ICam.GetFloatValue(tmpKey, tmpFloatValue)
                        If tmpFunRes = 0 Then
                            ' CStr formats the float with the current culture, so the decimal
                            ' separator depends on the machine's settings.
                            tmpValue = CStr(tmpFloatValue.fCurValue)
                        End If
                    ElseIf tmpFeatureNode.FeatureType = FeatureTypeEnum.IInteger Then
                        Dim tmpIntValue As New MVCC_INTVALUE_EX
                        Dim tmpFunRes As Integer = m_DeviceInfo.ICam.GetIntValueEx(tmpKey, tmpIntValue)
                        If tmpFunRes = 0 Then
                            ' The node's FeatureIntValueType decides how the raw integer is
                            ' presented: as a bounded value, plain text, hexadecimal, a dotted IP
                            ' address or a hyphenated MAC address.
                            Select Case tmpFeatureNode.FeatureIntValueType
                                Case FeatureIntValueTypeEnum.Int
                                    Dim tmpICamIntValue As New ICamIntValueStructure
                                    tmpICamIntValue.Max = tmpIntValue.nMax
                                    tmpICamIntValue.Min = tmpIntValue.nMin
                                    tmpICamIntValue.Inc = tmpIntValue.nInc
                                    tmpICamIntValue.CurValue = tmpIntValue.nCurValue
                                    ' The stored value is whatever GetICamIntValue builds from the
                                    ' device-reported minimum, maximum, increment and current
                                    ' value.
                                    tmpValue = GetICamIntValue(tmpIntValue.nMin, tmpIntValue.nMax, tmpIntValue.nInc, tmpIntValue.nCurValue)
                                Case FeatureIntValueTypeEnum.Text
                                    ' Text mode stores the plain decimal string, for example 1500
                                    ' becomes "1500".
                                    tmpValue = CStr(tmpIntValue.nCurValue)
                                Case FeatureIntValueTypeEnum.Hex
                                    ' Hex produces uppercase digits with no leading zeros, for
                                    ' example 255 becomes "0xFF".
                                    tmpValue = "0x" & Hex(tmpIntValue.nCurValue)
                                Case FeatureIntValueTypeEnum.Ip
                                    ' The most significant byte comes first. For example,
                                    ' 3232235521 (0xC0A80001) becomes 192.168.0.1. The & operator
                                    ' turns each shifted byte into its decimal text.
                                    tmpValue = ((tmpIntValue.nCurValue And &HFF000000) >> 24) & "." & ((tmpIntValue.nCurValue And &HFF0000) >> 16) & "." & ((tmpIntValue.nCurValue And &HFF00) >> 8) & "." & (tmpIntValue.nCurValue And &HFF)
                                Case FeatureIntValueTypeEnum.Mac
                                    ' Six bytes are taken from bits 47 down to 0, and each byte is
                                    ' padded to two uppercase hex digits. For example,
                                    ' 0x001A2B3C4D5E becomes 00-1A-2B-3C-4D-5E, and a byte of 0x0A
                                    ' shows as "0A" rather than "A".
                                    tmpValue = Hex(((tmpIntValue.nCurValue) And &HFF0000000000) >> 40).PadLeft(2, "0") & "-" & Hex(((tmpIntValue.nCurValue) And &HFF00000000) >> 32).PadLeft(2, "0") & "-" & Hex(((tmpIntValue.nCurValue) And &HFF000000L) >> 24).PadLeft(2, "0") & "-" & Hex(((tmpIntValue.nCurValue) And &HFF0000) >> 16).PadLeft(2, "0") & "-" & Hex(((tmpIntValue.nCurValue) And &HFF00) >> 8).PadLeft(2, "0") & "-" & Hex((tmpIntValue.nCurValue) And &HFF).PadLeft(2, "0")
                            End Select

                        End If
                    ElseIf tmpFeatureNode.FeatureType = FeatureTypeEnum.IBoolean Then
                        Dim tmpBool As Boolean
                        Dim tmpFunRes As Integer = m_DeviceInfo.ICam.GetBoolValue(tmpKey, tmpBool)
                        If tmpFunRes = 0 Then
                            ' A boolean feature is stored as a Boolean, not as a string.
                            tmpValue = tmpBool
                        End If
                    End If
                    ' The access mode is queried even when the read failed, but it is recorded
                    ' only when a value was obtained.
                    tmpAccessMode = m_DeviceInfo.ICam.XML_GetNodeAccessModeEx(tmpKey)
                ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                    Select Case tmpFeatureNode.FeatureName
                        Case DeviceControlEnum.DeviceFirmwareVersion.ToString
                            tmpValue = m_DeviceInfo.ICam.DeviceFirmwareVersion
                        Case DeviceControlEnum.DeviceInterfaceVersion.ToString
                            tmpValue = m_DeviceInfo.ICam.DeviceInterfaceVersion
                        Case DeviceControlEnum.DevicePlatformVersion.ToString
                            tmpValue = m_DeviceInfo.ICam.DevicePlatformVersion
                        Case DeviceControlEnum.DeviceDriverVersion.ToString
                            tmpValue = m_DeviceInfo.ICam.DeviceDriverVersion
                        Case DeviceControlEnum.DeviceSerialNumber.ToString
                            tmpValue = m_DeviceInfo.ICam.DeviceSerialNumber
                        Case DeviceControlEnum.DeviceUserID.ToString
                            tmpValue = m_DeviceInfo.ICam.DeviceUserID

                        Case TransportLayerControlEnum.GevSCPD.ToString
                            ' Numeric features with no device-reported range are wrapped with
                            ' fixed bounds and a step of 1. Here the value is allowed from 0 up to
                            ' Integer.MaxValue.
                            tmpValue = GetICamIntValue(0, Integer.MaxValue, 1, m_DeviceInfo.ICam.GevSCPD)
                        Case TransportLayerControlEnum.GevSCPSPacketSize.ToString
                            tmpValue = GetICamIntValue(1, Integer.MaxValue, 1, m_DeviceInfo.ICam.GevSCPSPacketSize)
                        Case TransportLayerControlEnum.GevGVCPHeartbeatDisable.ToString
                            tmpValue = m_DeviceInfo.ICam.GevGVCPHeartbeatDisable
                        Case TransportLayerControlEnum.GevHeartbeatTimeout.ToString
                            ' The heartbeat timeout is given a lower bound of 3000 rather than 0.
                            tmpValue = GetICamIntValue(3000, Integer.MaxValue, 1, m_DeviceInfo.ICam.GevHeartbeatTimeout)
                        Case TransportLayerControlEnum.GevLinkSpeed.ToString
                            tmpValue = m_DeviceInfo.ICam.GevLinkSpeed
                        Case TransportLayerControlEnum.GevCurrentIPAddress.ToString
                            tmpValue = m_DeviceInfo.ICam.GevCurrentIPAddress
                        Case TransportLayerControlEnum.GevCurrentSubnetMask.ToString
                            tmpValue = m_DeviceInfo.ICam.GevCurrentSubnetMask
                        Case TransportLayerControlEnum.GevCurrentDefaultGateway.ToString
                            tmpValue = m_DeviceInfo.ICam.GevCurrentDefaultGateway


                        Case ImageFormatControlEnum.WidthMax.ToString
                            tmpValue = m_DeviceInfo.ICam.ICamResolutionRange.WidthMax
                        Case ImageFormatControlEnum.HeightMax.ToString
                            tmpValue = m_DeviceInfo.ICam.ICamResolutionRange.HeightMax
                        Case ImageFormatControlEnum.PixelFormat.ToString
                            tmpValue = m_DeviceInfo.ICam.PixelFormat
                        Case ImageFormatControlEnum.ReverseX.ToString
                            tmpValue = m_DeviceInfo.ICam.ReverseX
                        Case ImageFormatControlEnum.ReverseY.ToString
                            tmpValue = m_DeviceInfo.ICam.ReverseY
                        Case ImageFormatControlEnum.Rotate.ToString
                            tmpValue = m_DeviceInfo.ICam.Rotate
                        Case ImageFormatControlEnum.MonochromeMode.ToString
                            tmpValue = m_DeviceInfo.ICam.MonochromeMode
                        Case ImageFormatControlEnum.NegativesMode.ToString
                            tmpValue = m_DeviceInfo.ICam.NegativesMode

                        Case AcquisitionControlEnum.AcquisitionMode.ToString
                            tmpValue = m_DeviceInfo.ICam.AcquisitionMode
                        Case AcquisitionControlEnum.AcquisitionFrameRate.ToString
                            tmpValue = m_DeviceInfo.ICam.AcquisitionFrameRate
                            tmpValue = GetICamIntValue(0, Integer.MaxValue, 1, m_DeviceInfo.ICam.AcquisitionFrameRate)

                        Case ExposureControlEnum.ExposureAuto.ToString
                            tmpValue = m_DeviceInfo.ICam.ExposureAuto
                        Case ExposureControlEnum.AutoExposureTarget.ToString
                            ' The bounds come from the exposure range the device reports, so they
                            ' follow the connected camera.
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamExposeRange.TargetMin, _
                                                       m_DeviceInfo.ICam.ICamExposeRange.TargetMax, _
                                                       1, m_DeviceInfo.ICam.AutoExposureTarget)
                        Case ExposureControlEnum.AutoExposureThreshold.ToString
                            tmpValue = GetICamIntValue(0, Integer.MaxValue, 1, m_DeviceInfo.ICam.AutoExposureThreshold)
                        Case ExposureControlEnum.ExposureTimeMin.ToString
                            tmpValue = GetICamIntValue(0, Integer.MaxValue, 1, m_DeviceInfo.ICam.ExposureTimeMin)
                        Case ExposureControlEnum.ExposureTimeMax.ToString
                            tmpValue = GetICamIntValue(0, Integer.MaxValue, 1, m_DeviceInfo.ICam.ExposureTimeMax)
                        Case ExposureControlEnum.ExposureTime.ToString
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamExposeRange.ExposeTimeMin, _
                                                       m_DeviceInfo.ICam.ICamExposeRange.ExposeTimeMax, _
                                                       1, m_DeviceInfo.ICam.ExposureTime)
                        Case ExposureControlEnum.AntiFlick.ToString
                            tmpValue = m_DeviceInfo.ICam.AntiFlick
                        Case ExposureControlEnum.AntiFlickFreq.ToString
                            tmpValue = m_DeviceInfo.ICam.AntiFlickFreq


                        Case TriggerControlEnum.TriggerMode.ToString
                            tmpValue = m_DeviceInfo.ICam.TriggerMode
                        Case TriggerControlEnum.StrobeMode.ToString
                            tmpValue = m_DeviceInfo.ICam.StrobeMode

                        Case AnalogControlEnum.AutoGainLowerLimit.ToString
                            tmpValue = GetICamIntValue(0, Integer.MaxValue, 1, m_DeviceInfo.ICam.AutoGainLowerLimit)
                        Case AnalogControlEnum.AutoGainUpperLimit.ToString
                            tmpValue = GetICamIntValue(0, Integer.MaxValue, 1, m_DeviceInfo.ICam.AutoGainUpperLimit)
                        Case AnalogControlEnum.AnalogGain.ToString
                            tmpValue = m_DeviceInfo.ICam.AnalogGain
                        Case AnalogControlEnum.LUTModeSelector.ToString
                            tmpValue = m_DeviceInfo.ICam.LutMode
                        Case AnalogControlEnum.Gamma.ToString
                            ' Gamma is bounded to the fixed range 0 to 3 with a step of 1.
                            tmpValue = GetICamIntValue(0, 3, 1, m_DeviceInfo.ICam.Gamma)
                        Case AnalogControlEnum.Denoise2D.ToString
                            tmpValue = m_DeviceInfo.ICam.Denoise2D
                        Case AnalogControlEnum.Denoise3D.ToString
                            tmpValue = m_DeviceInfo.ICam.Denoise3D
                        Case AnalogControlEnum.ISPNR2Enable.ToString
                            tmpValue = m_DeviceInfo.ICam.IspNr2Enable
                        Case AnalogControlEnum.ISPNR2Alg.ToString
                            tmpValue = m_DeviceInfo.ICam.ISPNR2Alg
                        Case AnalogControlEnum.ISPNR2AlgParam.ToString
                            tmpValue = m_DeviceInfo.ICam.ISPNR2AlgParam
                        Case AnalogControlEnum.ISPNR2AlgParamVal.ToString
                            ' This parameter value uses the fixed range 0 to 1000.
                            tmpValue = GetICamIntValue(0, 1000, 1, m_DeviceInfo.ICam.ISPNR2AlgParamVal)
                        Case AnalogControlEnum.Contrast.ToString
                            ' Contrast and sharpness take their minimum and maximum from the range
                            ' objects the device reports.
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamContrastRange.Min, _
                                                       m_DeviceInfo.ICam.ICamContrastRange.Max, _
                                                       1, m_DeviceInfo.ICam.Contrast)
                        Case AnalogControlEnum.Sharpness.ToString
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamSharpnessRange.Min, _
                                                       m_DeviceInfo.ICam.ICamSharpnessRange.Max, _
                                                       1, m_DeviceInfo.ICam.Sharpness)

                        Case ColorControlEnum.ISPVersion.ToString
                            tmpValue = m_DeviceInfo.ICam.ISPVersion
                        Case ColorControlEnum.RGain.ToString
                            ' Each colour channel gain uses its own minimum and maximum from the
                            ' device's RGB gain range.
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamRGBGainRange.RGainMin,
                                                       m_DeviceInfo.ICam.ICamRGBGainRange.RGainMax,
                                                       1, m_DeviceInfo.ICam.RGain)
                        Case ColorControlEnum.GGain.ToString
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamRGBGainRange.GGainMin,
                                                       m_DeviceInfo.ICam.ICamRGBGainRange.GGainMax,
                                                       1, m_DeviceInfo.ICam.GGain)
                        Case ColorControlEnum.BGain.ToString
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamRGBGainRange.BGainMin,
                                                       m_DeviceInfo.ICam.ICamRGBGainRange.BGainMax,
                                                       1, m_DeviceInfo.ICam.BGain)
                        Case ColorControlEnum.Saturation.ToString
                            tmpValue = GetICamIntValue(m_DeviceInfo.ICam.ICamSaturationRange.Min,
                                                       m_DeviceInfo.ICam.ICamSaturationRange.Max,
                                                       1, m_DeviceInfo.ICam.Saturation)

                        ' The correction enable flags are stored exactly as the device properties
                        ' return them.
                        Case ShadowCorrectionEnum.LensDistortionCorrectionEnable.ToString
                            tmpValue = m_DeviceInfo.ICam.LensDistortionCorrectionEnable
                        Case ShadowCorrectionEnum.DeadPixelCorrectionEnable.ToString
                            tmpValue = m_DeviceInfo.ICam.DeadPixelCorrectionEnable
                        Case ShadowCorrectionEnum.FlatFieldCorrectionEnable.ToString
                            tmpValue = m_DeviceInfo.ICam.FlatFieldCorrectionEnable

                        Case DigitalIOControlEnum.LineSelector.ToString
                            ' LineSelector gets a value of 0 only before initialization completes.
                            ' After that it stays Nothing, so later refreshes do not record it.
                            If Not m_InitializationCompleted Then
                                tmpValue = 0
                            End If
                        Case DigitalIOControlEnum.LineMode.ToString
                            ' Line numbers list the inputs first (0 to ICamInputIoCounts - 1) and
                            ' the outputs after them. For example, with 2 inputs, selector 3 maps
                            ' to output index 1 in OutPutIOMode.
                            If m_DeviceInfo.ICam.LineSelector > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                                tmpValue = m_DeviceInfo.ICam.OutPutIOMode(m_DeviceInfo.ICam.LineSelector - _
                                                                          m_DeviceInfo.ICam.ICamInputIoCounts)
                            Else
                                ' A selector inside the input range indexes InputIOMode directly.
                                tmpValue = m_DeviceInfo.ICam.InputIOMode(m_DeviceInfo.ICam.LineSelector)
                            End If
                        Case DigitalIOControlEnum.LineStatus.ToString
                            If m_DeviceInfo.ICam.LineSelector > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                                ' For line status, an output line is indexed by the selector minus
                                ' the input count, and an input line by the selector itself. Both
                                ' index the same LineStatus property.
                                tmpValue = m_DeviceInfo.ICam.LineStatus(m_DeviceInfo.ICam.LineSelector - _
                                                                        m_DeviceInfo.ICam.ICamInputIoCounts)
                            Else
                                tmpValue = m_DeviceInfo.ICam.LineStatus(m_DeviceInfo.ICam.LineSelector)
                            End If

                        Case UserSetControlEnum.UserSetLoadMode.ToString
                            tmpValue = m_DeviceInfo.ICam.UserSetLoadMode

                    End Select
                End If
                ' Only features that produced a value are stored, so a failed or unhandled read
                ' leaves no key in either dictionary.
                If tmpValue IsNot Nothing Then
                    ' If two panels name the same feature, the later panel's value overwrites the
                    ' earlier one instead of raising a duplicate-key error.
                    If m_FeatureValues.ContainsKey(tmpKey) Then
                        m_FeatureValues.Item(tmpKey) = tmpValue
                    Else
                        m_FeatureValues.Add(tmpKey, tmpValue)
                    End If
                    ' The access mode is stored under the same key, so both dictionaries always
                    ' hold the same set of feature names.
                    If m_FeatureAccessMode.ContainsKey(tmpKey) Then
                        m_FeatureAccessMode.Item(tmpKey) = tmpAccessMode
                    Else
                        m_FeatureAccessMode.Add(tmpKey, tmpAccessMode)
                    End If
                End If
            End If
        Next
    End Sub

End Class

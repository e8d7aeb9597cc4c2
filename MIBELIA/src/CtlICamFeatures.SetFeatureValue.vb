' Sends values edited in the camera feature panel to the camera, and refreshes the panel's
' controls from camera values without re-raising their change handlers. SetCtrlValue writes a
' value into one of four control kinds, and GetCtrlValue reads it back as an Object.
' SetFeatureValue goes through the generic string, float and integer feature calls and pauses
' grabbing around them. SetFeatureValueEx assigns named properties on m_DeviceInfo.ICam, chosen by
' the FeatureNode in the control's Tag, then updates dependent sibling controls found in
' m_Features. Option Compare Text makes every string = and <> here, and the Select Case on feature
' names, case-insensitive.
Option Compare Text
Imports MireRen
Partial Public Class CtlICamFeatures
    Inherits System.Windows.Forms.UserControl

#Region "Set Feature"
    ''' <summary>
    ''' Controls are matched by exact runtime type, so a subclass of these controls matches no
    ''' branch and nothing is set. For combo boxes (once they have a selection), switches and scroll
    ''' boxes, the change handler is detached around the assignment, so refreshing from the camera
    ''' does not run that handler.
    ''' </summary>
    Private Sub SetCtrlValue(ctrl As CtlBase, value As Object)
        If ctrl.GetType Is GetType(CtlTextBox) Then
            CType(ctrl, CtlTextBox).Text = CStr(value)
        ElseIf ctrl.GetType Is GetType(CtlComboBox) Then
            Dim ccbo = CType(ctrl, CtlComboBox)
            ' When nothing is selected yet, the value is assigned with the handler still attached,
            ' so that first selection can raise CCbo_SelectedIndexChanged; later refreshes detach
            ' it.
            If ccbo.SelectedIndex = -1 Then
                CType(ctrl, CtlComboBox).SelectedValue = CStr(value)
            Else
                RemoveHandler CType(ctrl, CtlComboBox).SelectedIndexChanged, AddressOf CCbo_SelectedIndexChanged
                CType(ctrl, CtlComboBox).SelectedValue = CStr(value)
                AddHandler CType(ctrl, CtlComboBox).SelectedIndexChanged, AddressOf CCbo_SelectedIndexChanged
            End If
        ElseIf ctrl.GetType Is GetType(CtlSwitch) Then
            RemoveHandler CType(ctrl, CtlSwitch).CheckedChanged, AddressOf CSw_CheckedChanged
            CType(ctrl, CtlSwitch).Checked = CBool(value)
            AddHandler CType(ctrl, CtlSwitch).CheckedChanged, AddressOf CSw_CheckedChanged
        ElseIf ctrl.GetType Is GetType(CtlScrollTextBox) Then
            RemoveHandler CType(ctrl, CtlScrollTextBox).ValueChanged, AddressOf CSTxt_ValueChanged
            Dim CtrlNode As ClsICamCtrl.FeatureNode = CType(ctrl.Tag, ClsICamCtrl.FeatureNode)
            ' For scroll boxes the value must be an ICamIntValueStructure, which supplies the
            ' bounds and the current value.
            Dim intValue As ClsICamCtrl.ICamIntValueStructure = value
            ' ExposureTime is locked while ExposureAuto is 1, the same rule SetFeatureValueEx
            ' applies when ExposureAuto changes.
            If CtrlNode.FeatureName = ClsICamCtrl.ExposureControlEnum.ExposureTime.ToString Then
                Dim CSTxt As CtlScrollTextBox
                CSTxt = CType(ctrl, CtlScrollTextBox)
                If m_DeviceInfo.ICam.ExposureAuto = 1 Then
                    CSTxt.IsReadOnly = True
                Else
                    CSTxt.IsReadOnly = False
                End If
            End If
            ' Minimum and Maximum are assigned before Value, so Value is applied when the range
            ' already holds the new bounds.
            CType(ctrl, CtlScrollTextBox).Minimum = intValue.Min
            CType(ctrl, CtlScrollTextBox).Maximum = intValue.Max
            CType(ctrl, CtlScrollTextBox).Value = intValue.CurValue
            AddHandler CType(ctrl, CtlScrollTextBox).ValueChanged, AddressOf CSTxt_ValueChanged
        End If
    End Sub
    ''' <summary>
    ''' Text boxes return Text, scroll boxes Value, and combo boxes SelectedValue; a CtlSwitch or
    ''' any other type gives Nothing.
    ''' </summary>
    Private Function GetCtrlValue(ctrl As CtlBase) As Object
        If ctrl.GetType Is GetType(CtlTextBox) Then
            Return CType(ctrl, CtlTextBox).Text
        ElseIf ctrl.GetType Is GetType(CtlScrollTextBox) Then
            Return CType(ctrl, CtlScrollTextBox).Value
        ElseIf ctrl.GetType Is GetType(CtlComboBox) Then
            Return CType(ctrl, CtlComboBox).SelectedValue
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Needs ctrl.Tag to hold a FeatureNode. Each branch reads the camera's current value first,
    ''' writes only when the control differs from it, and logs the outcome with nRet in hex; a
    ''' failed read skips the write.
    ''' </summary>
    Private Sub SetFeatureValue(ctrl As CtlBase)
        If m_DeviceInfo Is Nothing Then Exit Sub
        If m_DeviceInfo.ICam Is Nothing Then Exit Sub
        Dim CtrlNode As ClsICamCtrl.FeatureNode = CType(ctrl.Tag, ClsICamCtrl.FeatureNode)
        ' Grabbing stays stopped for the whole update. Failed reads and writes only log, so
        ' control still reaches StartGrabbing at the end of the method.
        m_DeviceInfo.ICam.StopGrabbing()
        If CtrlNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IString Then
            Dim CText = CType(ctrl, CtlTextBox)
            Dim pStringValue As ClsMvCamCtrl.MVCC_STRINGVALUE = Nothing
            Dim nRet As Integer = m_DeviceInfo.ICam.GetStringValue(CtrlNode.FeatureName, pStringValue)
            If nRet = ClsMvCamCtrl.MV_OK Then
                ' Under Option Compare Text, text that differs from the camera value only in
                ' letter case counts as equal and is not written.
                If CText.Text <> pStringValue.chCurValue Then
                    nRet = m_DeviceInfo.ICam.SetStringValue(CtrlNode.FeatureName, CText.Text)
                    If nRet = ClsMvCamCtrl.MV_OK Then
                        G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " success,SetStringValue-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
                    Else
                        G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,SetStringValue-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
                    End If
                End If
            Else
                G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,GetStringValue-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
            End If
        ElseIf CtrlNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IFloat Then
            Dim CText = CType(ctrl, CtlTextBox)
            Dim pFloatValue As ClsMvCamCtrl.MVCC_FLOATVALUE = Nothing
            Dim nRet As Integer = m_DeviceInfo.ICam.GetFloatValue(CtrlNode.FeatureName, pFloatValue)
            If nRet = ClsMvCamCtrl.MV_OK Then
                ' Out-of-range input is clamped and written back into the text box before sending.
                ' Example: fMin 10, fMax 1000, text "5" becomes "10" and SetFloatValue receives
                ' 10.
                If CSng(CText.Text) <> pFloatValue.fCurValue Then
                    If CSng(CText.Text) < pFloatValue.fMin Then
                        CText.Text = pFloatValue.fMin
                    ElseIf CSng(CText.Text) > pFloatValue.fMax Then
                        CText.Text = pFloatValue.fMax
                    End If
                    nRet = m_DeviceInfo.ICam.SetFloatValue(CtrlNode.FeatureName, CSng(CText.Text))
                    If nRet = ClsMvCamCtrl.MV_OK Then
                        G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " success,SetFloatValue-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
                    Else
                        G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,SetFloatValue-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
                    End If
                End If
            Else
                G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,GetFloatValue-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
            End If
        ElseIf CtrlNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IInteger Then
            ' intValue starts at the camera's current value. Each case replaces it only when the
            ' control shows something else, so the single comparison below decides whether
            ' anything is written.
            Dim pIntValue As ClsMvCamCtrl.MVCC_INTVALUE_EX = Nothing
            Dim nRet As Integer = m_DeviceInfo.ICam.GetIntValueEx(CtrlNode.FeatureName, pIntValue)
            If nRet = ClsMvCamCtrl.MV_OK Then
                Dim intValue As Long = pIntValue.nCurValue
                ' A FeatureIntValueType with no Case here leaves intValue at the current value, so
                ' nothing is written.
                Select Case CtrlNode.FeatureIntValueType
                    Case ClsICamCtrl.FeatureIntValueTypeEnum.Int
                        Dim CSTxt = CType(ctrl, CtlScrollTextBox)
                        If CSTxt.Value <> pIntValue.nCurValue Then
                            intValue = CSTxt.Value
                        End If
                    Case ClsICamCtrl.FeatureIntValueTypeEnum.Text
                        Dim CText = CType(ctrl, CtlTextBox)
                        If CLng(CText.Text) <> pIntValue.nCurValue Then
                            intValue = CLng(CText.Text)
                        End If
                    Case ClsICamCtrl.FeatureIntValueTypeEnum.Hex
                        Dim CText = CType(ctrl, CtlTextBox)
                        ' The comparison text is "0x" plus uppercase hex, and letter case does not
                        ' matter here. Convert.ToInt64 with base 16 accepts the "0x" prefix.
                        ' Example: current 255 shows as "0xFF", and text "0x1F" sets 31.
                        If CText.Text <> "0x" & Hex(pIntValue.nCurValue) Then
                            intValue = Convert.ToInt64(CText.Text, 16)
                        End If
                    Case ClsICamCtrl.FeatureIntValueTypeEnum.Ip
                        Dim CText = CType(ctrl, CtlTextBox)
                        If CText.Text <> ((pIntValue.nCurValue And &HFF000000) >> 24).ToString & "." & ((pIntValue.nCurValue And &HFF0000) >> 16).ToString & "." & ((pIntValue.nCurValue And &HFF00) >> 8).ToString & "." & (pIntValue.nCurValue And &HFF).ToString Then
                            Dim ipList() = Split(CText.Text, ".")
                            Dim ipValue As UInt32 = Convert.ToUInt32(Hex(ipList(0)).PadLeft(2, "0"c) & Hex(ipList(1)).PadLeft(2, "0"c) & Hex(ipList(2)).PadLeft(2, "0"c) & Hex(ipList(3)).PadLeft(2, "0"c), 16)
                            intValue = ipValue
                        End If
                    Case ClsICamCtrl.FeatureIntValueTypeEnum.Mac
                        Dim CText = CType(ctrl, CtlTextBox)
                        ' MAC values are display-only: the text is overwritten with the current
                        ' value as six hyphen-separated hex bytes, for example 0x001122334455
                        ' gives "00-11-22-33-44-55". intValue keeps the current value, so nothing
                        ' is written. The L suffix keeps that mask a 64-bit Long.
                        CText.Text = Hex((pIntValue.nCurValue And &HFF0000000000) >> 40).PadLeft(2, "0"c) & "-" & Hex((pIntValue.nCurValue And &HFF00000000) >> 32).PadLeft(2, "0"c) & "-" & Hex((pIntValue.nCurValue And &HFF000000L) >> 24).PadLeft(2, "0"c) & "-" & Hex((pIntValue.nCurValue And &HFF0000) >> 16).PadLeft(2, "0"c) & "-" & Hex((pIntValue.nCurValue And &HFF00) >> 8).PadLeft(2, "0"c) & "-" & Hex(pIntValue.nCurValue And &HFF).PadLeft(2, "0"c)
                        intValue = pIntValue.nCurValue
                End Select
                ' This is the only write point for integer features, reached by every case that
                ' changed intValue.
                If intValue <> pIntValue.nCurValue Then
                    nRet = m_DeviceInfo.ICam.SetIntValueEx(CtrlNode.FeatureName, intValue)
                    If nRet = ClsMvCamCtrl.MV_OK Then
                        G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " success,SetIntValueEx-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
                    Else
                        G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,SetIntValueEx-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
                    End If
                End If
            Else
                G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,GetIntValueEx-key=" & CtrlNode.FeatureName & ",nRet=" & Hex(nRet))
            End If
        End If
        m_DeviceInfo.ICam.StartGrabbing()
    End Sub
    ''' <summary>
    ''' Dispatches on the FeatureNode's FeatureName and assigns the control value to the matching
    ''' ICam property, with the Object converted implicitly to that property's type. Unlike
    ''' SetFeatureValue, grabbing is not paused. A name matching no Case does nothing.
    ''' </summary>
    Private Sub SetFeatureValueEx(ctrl As CtlBase)
        If m_DeviceInfo Is Nothing Then Exit Sub
        If m_DeviceInfo.ICam Is Nothing Then Exit Sub
        Dim CtrlNode As ClsICamCtrl.FeatureNode = CType(ctrl.Tag, ClsICamCtrl.FeatureNode)
        Select Case CtrlNode.FeatureName
            Case ClsICamCtrl.DeviceControlEnum.DeviceUserID.ToString
                m_DeviceInfo.ICam.DeviceUserID = CStr(GetCtrlValue(ctrl))
            Case ClsICamCtrl.TransportLayerControlEnum.GevSCPD.ToString
                m_DeviceInfo.ICam.GevSCPD = GetCtrlValue(ctrl)
            Case ClsICamCtrl.TransportLayerControlEnum.GevHeartbeatTimeout.ToString
                m_DeviceInfo.ICam.GevHeartbeatTimeout = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ExposureControlEnum.AutoExposureTarget.ToString
                m_DeviceInfo.ICam.AutoExposureTarget = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ExposureControlEnum.AutoExposureThreshold.ToString
                m_DeviceInfo.ICam.AutoExposureThreshold = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ImageFormatControlEnum.Rotate.ToString
                m_DeviceInfo.ICam.Rotate = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AcquisitionControlEnum.AcquisitionMode.ToString
                m_DeviceInfo.ICam.AcquisitionMode = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AcquisitionControlEnum.AcquisitionFrameRate.ToString
                m_DeviceInfo.ICam.AcquisitionFrameRate = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ExposureControlEnum.ExposureAuto.ToString
                ' Sibling controls are keyed in m_Features by the grandparent panel's name plus
                ' "_" and the feature name, and each entry's first child is the control. This
                ' lookup has no ContainsKey check, so the ExposureTime entry must exist.
                Dim ctrlName = CType(ctrl.Parent.Parent, Panel).Name & "_ExposureTime"
                Dim ctrlExposureTime = CType(m_Features(ctrlName).Controls(0), CtlScrollTextBox)
                ' The lock reads ExposureAuto back from ICam after assigning it, so the read-only
                ' state follows the value ICam reports.
                m_DeviceInfo.ICam.ExposureAuto = GetCtrlValue(ctrl)
                If m_DeviceInfo.ICam.ExposureAuto = 1 Then
                    ctrlExposureTime.IsReadOnly = True
                Else
                    ctrlExposureTime.IsReadOnly = False
                End If
            Case ClsICamCtrl.ExposureControlEnum.ExposureTimeMin.ToString
                m_DeviceInfo.ICam.ExposureTimeMin = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ExposureControlEnum.ExposureTimeMax.ToString
                m_DeviceInfo.ICam.ExposureTimeMax = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ExposureControlEnum.ExposureTime.ToString
                m_DeviceInfo.ICam.ExposureTime = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ExposureControlEnum.AntiFlickFreq.ToString
                m_DeviceInfo.ICam.AntiFlickFreq = GetCtrlValue(ctrl)
            Case ClsICamCtrl.TriggerControlEnum.TriggerMode.ToString
                m_DeviceInfo.ICam.TriggerMode = GetCtrlValue(ctrl)
            Case ClsICamCtrl.TriggerControlEnum.StrobeMode.ToString
                m_DeviceInfo.ICam.StrobeMode = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.AutoGainLowerLimit.ToString
                m_DeviceInfo.ICam.AutoGainLowerLimit = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.AutoGainUpperLimit.ToString
                m_DeviceInfo.ICam.AutoGainUpperLimit = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.AnalogGain.ToString
                m_DeviceInfo.ICam.AnalogGain = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.LUTModeSelector.ToString
                m_DeviceInfo.ICam.LutMode = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.Gamma.ToString
                m_DeviceInfo.ICam.Gamma = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.Denoise3D.ToString
                m_DeviceInfo.ICam.Denoise3D = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.ISPNR2Alg.ToString
                m_DeviceInfo.ICam.ISPNR2Alg = GetCtrlValue(ctrl)
                ' After the algorithm changes, the ISPNR2AlgParam combo box in the same panel is
                ' rebuilt by InitComboBoxIForEnumeration. This entry is also looked up without a
                ' ContainsKey check.
                Dim ctrlparam = CType(m_Features(CType(ctrl.Parent.Parent, Panel).Name & "_ISPNR2AlgParam").Controls(0), CtlComboBox)
                InitComboBoxIForEnumeration(ctrlparam)
            Case ClsICamCtrl.AnalogControlEnum.ISPNR2AlgParam.ToString
                m_DeviceInfo.ICam.ISPNR2AlgParam = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.ISPNR2AlgParamVal.ToString
                m_DeviceInfo.ICam.ISPNR2AlgParamVal = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.Contrast.ToString
                m_DeviceInfo.ICam.Contrast = GetCtrlValue(ctrl)
            Case ClsICamCtrl.AnalogControlEnum.Sharpness.ToString
                m_DeviceInfo.ICam.Sharpness = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ColorControlEnum.ISPVersion.ToString
                m_DeviceInfo.ICam.ISPVersion = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ColorControlEnum.RGain.ToString
                m_DeviceInfo.ICam.RGain = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ColorControlEnum.GGain.ToString
                m_DeviceInfo.ICam.GGain = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ColorControlEnum.BGain.ToString
                m_DeviceInfo.ICam.BGain = GetCtrlValue(ctrl)
            Case ClsICamCtrl.ColorControlEnum.Saturation.ToString
                m_DeviceInfo.ICam.Saturation = GetCtrlValue(ctrl)
            Case ClsICamCtrl.DigitalIOControlEnum.LineSelector.ToString
                Dim ctrlname = CType(ctrl.Parent.Parent, Panel).Name & "_LineMode"
                ' The selected line is taken directly from SelectedValue. The LineMode box, if
                ' present, is then reloaded for the newly selected line.
                m_DeviceInfo.ICam.LineSelector = CType(ctrl, CtlComboBox).SelectedValue
                If m_Features.ContainsKey(ctrlname) Then
                    Dim ctrlMode = CType(m_Features(ctrlname).Controls(0), CtlComboBox)
                    InitComboBoxIForEnumeration(ctrlMode)
                End If
            Case ClsICamCtrl.DigitalIOControlEnum.LineMode.ToString
                Dim lineIndex = m_DeviceInfo.ICam.LineSelector
                Dim ctrlnamestatus = CType(ctrl.Parent.Parent, Panel).Name & "_LineStatus"
                If lineIndex > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                    m_DeviceInfo.ICam.OutPutIOMode(lineIndex - m_DeviceInfo.ICam.ICamInputIoCounts) = GetCtrlValue(ctrl)
                Else
                    m_DeviceInfo.ICam.InPutIOMode(lineIndex) = GetCtrlValue(ctrl)
                End If
                ' The status box is refreshed only when a LineStatus control exists in the same
                ' panel.
                If m_Features.ContainsKey(ctrlnamestatus) Then
                    Dim ctrlstatus = CType(m_Features(ctrlnamestatus).Controls(0), CtlComboBox)
                    ' The status box is enabled only for an output line in IOMODE_GP_OUTPUT mode. Input lines
                    ' always have it disabled.
                    If lineIndex > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                        If m_DeviceInfo.ICam.OutPutIOMode(lineIndex - m_DeviceInfo.ICam.ICamInputIoCounts) = ClsChinaVision.emCameraGPIOMode.IOMODE_GP_OUTPUT Then
                            ctrlstatus.Enabled = True
                        Else
                            ctrlstatus.Enabled = False
                        End If
                    Else
                        ctrlstatus.Enabled = False
                    End If
                End If
            Case ClsICamCtrl.DigitalIOControlEnum.LineStatus.ToString
                Dim lineIndex = m_DeviceInfo.ICam.LineSelector
                ' Status can only be written for output lines; with an input line selected, the
                ' value is ignored.
                If lineIndex > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                    m_DeviceInfo.ICam.LineStatus(lineIndex - m_DeviceInfo.ICam.ICamInputIoCounts) = GetCtrlValue(ctrl)
                End If
            Case ClsICamCtrl.UserSetControlEnum.UserSetSelector.ToString
                ' Choosing a user set loads its parameters immediately through
                ' CNICamLoadParameter, using the combo box's SelectedValue.
                m_DeviceInfo.ICam.CNICamLoadParameter(CType(ctrl, CtlComboBox).SelectedValue)
            Case ClsICamCtrl.UserSetControlEnum.UserSetLoadMode.ToString
                m_DeviceInfo.ICam.UserSetLoadMode = GetCtrlValue(ctrl)
        End Select
    End Sub
#End Region
End Class

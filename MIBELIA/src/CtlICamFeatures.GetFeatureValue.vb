' Fills the drop-down lists for enumeration features from the camera's device description and
' refreshes every feature editor with the camera's live values. Each editor's Tag holds a
' FeatureNode: its FeatureName picks the branch that builds a combo box's entries, and its
' FeatureType picks which getter is used and which control type receives the result. Both parts
' read the camera through m_DeviceInfo.ICam. Display text comes from m_LangFeature, keyed as
' FeatureName, an underscore, then the value; when a key is absent the raw value is shown.
' GetAllFeatureValue does the refresh on a background worker, and change handlers are detached
' while values are written so a refresh is not handled as a user edit. Under Option Compare Text
' every FeatureName comparison ignores case.
Option Compare Text
Imports MireRen
Imports NorneTia
Imports Emgu.CV.CvEnum
Imports System.ComponentModel

Partial Public Class CtlICamFeatures
    Inherits UserControl

    ''' <summary>
    ''' Rebuilds the entries of one enumeration combo box and selects the camera's current value for
    ''' that feature. Each entry pairs a display text with a string value. Feature names that match
    ''' no branch leave the list empty.
    ''' </summary>
    Private Sub InitComboBoxIForEnumeration(ByRef cbo As CtlComboBox)
        Dim tmpFNode As ClsICamCtrl.FeatureNode
        ' The FeatureNode stored in the Tag decides which branch below runs, so the Tag must be
        ' set before this is called.
        tmpFNode = cbo.Tag
        ' Existing entries are cleared first, so calling this again rebuilds the list rather than
        ' appending duplicates.
        cbo.Items.Clear()
        If (tmpFNode.FeatureName = ClsICamCtrl.TriggerControlEnum.TriggerMode.ToString()) Then
            ' When the camera reports no trigger list, the method returns with the box empty and
            ' nothing selected.
            If m_DeviceInfo.ICam.ICamTriggers Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamTriggers.Length
            For i = 0 To cnt - 1
                ' Each entry's value is the device-supplied Index as text and its label is the
                ' device Description, so the current TriggerMode must match one of those indices
                ' to be selected.
                Dim tmpV = CType(m_DeviceInfo.ICam.ICamTriggers(i).Index, String)
                Dim tmpT = m_DeviceInfo.ICam.ICamTriggers(i).Description
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.TriggerMode, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.TriggerControlEnum.StrobeMode.ToString()) Then
            ' Strobe modes are the fixed values 0 to 3, labelled through m_LangFeature keys
            ' StrobeMode_0 to StrobeMode_3 where those keys exist.
            For i = 0 To 3
                Dim tmpV = CType(i, String)
                Dim tmpT = tmpV
                If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & i) Then
                    tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & i)
                End If
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.StrobeMode, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ImageFormatControlEnum.ResolutionPresetSel.ToString()) Then
            ' Resolution presets come from the device list, with Index as the value and
            ' Description as the label, matched against ImageResolution.
            If m_DeviceInfo.ICam.ICamImageResolutions Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamImageResolutions.Length
            For i = 0 To cnt - 1
                Dim tmpV = CType(m_DeviceInfo.ICam.ICamImageResolutions(i).Index, String)
                Dim tmpT = m_DeviceInfo.ICam.ICamImageResolutions(i).Description
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.ImageResolution, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ImageFormatControlEnum.PixelFormat.ToString()) Then
            ' Pixel formats come from the media-type list, and the current PixelFormat selects the
            ' matching Index.
            If m_DeviceInfo.ICam.ICamMediaTypes Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamMediaTypes.Length
            For i = 0 To cnt - 1
                Dim tmpV = CType(m_DeviceInfo.ICam.ICamMediaTypes(i).Index, String)
                Dim tmpT = m_DeviceInfo.ICam.ICamMediaTypes(i).Description
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.PixelFormat, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ImageFormatControlEnum.PixelSize.ToString()) Then
            ' Builds the same media-type entries as the PixelFormat branch and selects the current
            ' PixelFormat.
            If m_DeviceInfo.ICam.ICamMediaTypes Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamMediaTypes.Length
            For i = 0 To cnt - 1
                Dim tmpV = CType(m_DeviceInfo.ICam.ICamMediaTypes(i).Index, String)
                Dim tmpT = m_DeviceInfo.ICam.ICamMediaTypes(i).Description
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.PixelFormat, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.AcquisitionControlEnum.AcquisitionMode.ToString()) Then
            ' Acquisition modes are listed from the frame-speed table, and AcquisitionMode selects
            ' among their indices.
            If m_DeviceInfo.ICam.ICamFrameSpeeds Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamFrameSpeeds.Length
            For i = 0 To cnt - 1
                Dim tmpV = CType(m_DeviceInfo.ICam.ICamFrameSpeeds(i).Index, String)
                Dim tmpT = m_DeviceInfo.ICam.ICamFrameSpeeds(i).Description
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.AcquisitionMode, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ExposureControlEnum.ExposureAuto.ToString()) Then
            ' Loops over 0 to 2 but skips 1, so only the values 0 and 2 are offered. If
            ' ExposureAuto reads 1, no entry carries that value.
            For i = 0 To 2
                Dim tmpV = CType(i, String)
                Dim tmpT = tmpV
                If i = 1 Then
                    Continue For
                End If
                If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & i) Then
                    tmpT = m_LangFeature(tmpFNode.FeatureName & "_" & i)
                End If
                cbo.AddItem(tmpT, tmpV)
            Next
            Dim v As Integer
            v = m_DeviceInfo.ICam.ExposureAuto
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(v, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ExposureControlEnum.AntiFlickFreq.ToString()) Then
            ' Two fixed entries: i=0 gives label "50Hz" with value "0", and i=1 gives label "60Hz"
            ' with value "1".
            For i = 0 To 1
                Dim tmpV = CType(i, String)
                Dim tmpT = CType(50 + 10 * i, String) & "Hz"
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.AntiFlickFreq, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.AnalogControlEnum.LUTModeSelector.ToString()) Then
            ' LUT modes are the fixed values 0 to 2, selected by LutMode.
            For i = 0 To 2
                Dim tmpV = CType(i, String)
                Dim tmpT = tmpV
                If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & i) Then
                    tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & i)
                End If
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.LutMode, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ImageFormatControlEnum.Rotate.ToString()) Then
            ' Four rotation entries take their values 0 to 3 from the loop index. Labels come from
            ' the Rotate_0 to Rotate_3 language keys.
            For i = 0 To 3
                Dim tmpV = CType(270, String)
                Dim tmpT = tmpV
                If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & i) Then
                    tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & i)
                End If
                cbo.AddItem(tmpT, CType(i, String))
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.Rotate, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.AnalogControlEnum.Denoise3D.ToString()) Then
            ' Denoise levels run from 0 to 8 with 1 skipped, which gives eight entries: 0, 2, 3,
            ' 4, 5, 6, 7 and 8.
            For i = 0 To 8
                Dim tmpV = CType(i, String)
                Dim tmpT = tmpV
                If i = 1 Then
                    Continue For
                End If
                If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & i) Then
                    tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & i)
                End If
                cbo.AddItem(tmpT, CType(i, String))
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.Denoise3D, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.AnalogControlEnum.ISPNR2Alg.ToString()) Then
            ' Noise-reduction algorithms are plain strings used as both label and value, so
            ' selection matches ISPNR2Alg by exact text.
            If m_DeviceInfo.ICam.ICamISPNR2Algs Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamISPNR2Algs.Length
            For i = 0 To cnt - 1
                Dim tmpV = m_DeviceInfo.ICam.ICamISPNR2Algs(i)
                Dim tmpT = tmpV
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = m_DeviceInfo.ICam.ISPNR2Alg
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.AnalogControlEnum.ISPNR2AlgParam.ToString()) Then
            ' Parameter names are listed as strings. The first entry is selected instead of a
            ' value read from the camera.
            If m_DeviceInfo.ICam.ICamISPNR2AlgParams Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamISPNR2AlgParams.Length
            For i = 0 To cnt - 1
                Dim tmpV = m_DeviceInfo.ICam.ICamISPNR2AlgParams(i)
                Dim tmpT = tmpV
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedIndex = 0
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ColorControlEnum.ISPVersion.ToString()) Then
            ' Two fixed entries, where the label "V1" maps to the value "disable" and "V3" maps to
            ' "specify_temp". ISPVersion must hold one of those value strings to be selected.
            cbo.AddItem("V1", "disable")
            cbo.AddItem("V3", "specify_temp")
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = m_DeviceInfo.ICam.ISPVersion
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ColorControlEnum.WBAuto.ToString()) Then
            ' White balance offers only the single value "0", which is selected straight away.
            Dim tmpV = CType(0, String)
            Dim tmpT = tmpV
            If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & 0) Then
                tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & 0)
            End If
            cbo.AddItem(tmpT, CType(0, String))
            cbo.SelectedValue = CType(0, String)
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.ColorControlEnum.ColorTemperatureIndex.ToString()) Then
            ' Colour temperature presets come from the device list and are matched against
            ' PresetColorTemperature.
            If m_DeviceInfo.ICam.ICamColorTemperatures Is Nothing Then
                Exit Sub
            End If
            Dim cnt = m_DeviceInfo.ICam.ICamColorTemperatures.Length
            For i = 0 To cnt - 1
                Dim tmpV = CType(m_DeviceInfo.ICam.ICamColorTemperatures(i).Index, String)
                Dim tmpT = m_DeviceInfo.ICam.ICamColorTemperatures(i).Description
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.PresetColorTemperature, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.DigitalIOControlEnum.LineSelector.ToString()) Then
            ' Input lines take values 0 to ICamInputIoCounts-1. Str puts a leading space before a
            ' positive number, so the labels read "In 1", "In 2" and so on.
            For i = 0 To m_DeviceInfo.ICam.ICamInputIoCounts - 1
                Dim tmpV As String
                Dim tmpT = "In" & Str(i + 1)
                tmpV = CType(i, String)
                cbo.AddItem(tmpT, tmpV)
            Next
            For i = 0 To m_DeviceInfo.ICam.ICamOutputIoCounts - 1
                Dim tmpV As String
                Dim tmpT = "Out" & Str(i + 1)
                ' Output values continue after the inputs. With 2 inputs and 2 outputs, "Out 1"
                ' gets value "2" and "Out 2" gets value "3". Branches that read LineSelector rely
                ' on this numbering.
                tmpV = CType(m_DeviceInfo.ICam.ICamInputIoCounts + i, String)
                cbo.AddItem(tmpT, tmpV)
            Next
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.DigitalIOControlEnum.LineMode.ToString()) Then
            ' The list is filled only once the combo box has a parent control; before that, it
            ' stays empty.
            If cbo.Parent Is Nothing Then
            Else
                Dim idx = m_DeviceInfo.ICam.LineSelector
                Dim sts As String()
                ' A LineSelector value past the last input refers to an output. With 2 inputs,
                ' idx=3 reads ICamOutputModes(1).
                If idx > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                    sts = m_DeviceInfo.ICam.ICamOutputModes(idx - m_DeviceInfo.ICam.ICamInputIoCounts)
                Else
                    sts = m_DeviceInfo.ICam.ICamInputModes(idx)
                End If

                ' Each mode string is used as the value, and its label is looked up as LineMode_
                ' followed by that string.
                For Each tmpv As String In sts
                    Dim tmpT = tmpv
                    If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & tmpv) Then
                        tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & tmpv)
                    End If
                    cbo.AddItem(tmpT, tmpv)
                Next
                If cbo.Items.Count > 0 Then
                    If idx > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                        cbo.SelectedValue = CType(m_DeviceInfo.ICam.OutPutIOMode(idx - m_DeviceInfo.ICam.ICamInputIoCounts), String)
                    Else
                        cbo.SelectedValue = CType(m_DeviceInfo.ICam(idx), String)
                    End If
                End If
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.DigitalIOControlEnum.LineStatus.ToString()) Then
            ' The selected line decides which status is shown and whether the box can be edited.
            Dim idx = m_DeviceInfo.ICam.LineSelector
            ' The status choices are the fixed values "0" and "1".
            For i = 0 To 1
                Dim tmpV = CType(i, String)
                Dim tmpT = tmpV
                If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & i) Then
                    tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & i)
                End If
                cbo.AddItem(tmpT, tmpV)
            Next
            If cbo.Items.Count > 0 Then
                ' Output lines are editable only when their OutPutIOMode is IOMODE_GP_OUTPUT; input lines are
                ' always shown read-only.
                If idx > (m_DeviceInfo.ICam.ICamInputIoCounts - 1) Then
                    cbo.SelectedValue = CType(m_DeviceInfo.ICam.LineStatus(idx - m_DeviceInfo.ICam.ICamInputIoCounts), String)
                    If (m_DeviceInfo.ICam.OutPutIOMode(idx - m_DeviceInfo.ICam.ICamInputIoCounts) = ClsChinaVision.emCameraGPIOMode.IOMODE_GP_OUTPUT) Then
                        cbo.Enabled = True
                    Else
                        cbo.Enabled = False
                    End If
                Else
                    cbo.SelectedValue = CType(m_DeviceInfo.ICam.LineStatus(idx), String)
                    cbo.Enabled = False
                End If
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.UserSetControlEnum.UserSetSelector.ToString()) Then
            ' One entry per parameter set. Chr(i + 65) gives the letter labels A, B, C and so on,
            ' while the value stays the index, so 0 is "A" and 1 is "B".
            For i = 0 To m_DeviceInfo.ICam.SetupParameterCount - 1
                Dim tmpV = CType(Chr(i + 65), String)
                Dim tmpT = tmpV
                cbo.AddItem(tmpT, CType(i, String))
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.CurrentParameterGroup, String)
            End If
        ElseIf (tmpFNode.FeatureName = ClsICamCtrl.UserSetControlEnum.UserSetLoadMode.ToString()) Then
            ' Load modes are the fixed values 0 to 2, selected by UserSetLoadMode.
            For i = 0 To 2
                Dim tmpV = CType(i, String)
                Dim tmpT = tmpV
                If m_LangFeature.ContainsKey(tmpFNode.FeatureName & "_" & i) Then
                    tmpT = m_LangFeature.Item(tmpFNode.FeatureName & "_" & i)
                End If
                cbo.AddItem(tmpT, CType(i, String))
            Next
            If cbo.Items.Count > 0 Then
                cbo.SelectedValue = CType(m_DeviceInfo.ICam.UserSetLoadMode, String)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 这个不适用于界面第一次装载时，因为第一次时，触发模式不可见，需要打开二级面板
    ''' </summary>
    Public Sub GetAllFeatureValue(Optional ByVal writelog As Boolean = False)
        ' The refresh runs on m_BWGetFeatureValue. A call made while the worker is still busy is
        ' ignored, not queued.
        If m_BWGetFeatureValue.IsBusy = False Then
            m_BWGetFeatureValue.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the editor in one panel from the camera, using the panel's first child control and
    ''' the FeatureNode in its Tag. Each getter returns 0 on success. On any other code the control
    ''' keeps its old content, and the failure is logged only when writelog is True.
    ''' </summary>
    Private Sub GetFeatureValue(ByVal pl As Panel, Optional ByVal writelog As Boolean = False)
        If pl.Controls.Count > 0 Then
            ' Only the first child is read, so each panel is expected to host exactly one feature
            ' editor.
            Dim ctlP = pl.Controls(0)
            Dim ctl = TryCast(ctlP, CtlBase)
            ' A focused control is skipped so the refresh does not overwrite what the user is
            ' currently editing.
            If ctl.Focused = True Then
            Else
                Dim tmpFNode As ClsICamCtrl.FeatureNode
                tmpFNode = ctl.Tag
                If tmpFNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IEnumeration Then
                    Dim nRet As Integer
                    Dim v As New ClsMvCamCtrl.MVCC_ENUMVALUE
                    Dim e As New ClsMvCamCtrl.MVCC_ENUMENTRY
                    Dim tmpK = tmpFNode.FeatureName
                    ' The enumeration value is read into v, and nCurValue is then matched against
                    ' the combo box values built by InitComboBoxIForEnumeration.
                    nRet = m_DeviceInfo.ICam.GetEnumValue(tmpK, v)
                    If nRet <> 0 Then
                        If writelog = True Then
                            ' The log line names this method, the device serial number, the
                            ' feature key, and the return code in hexadecimal. The other getter
                            ' branches below log in the same way.
                            G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " fail," & m_DeviceInfo.DeviceSN & " GetEnumValue-key=" & tmpK & ",nRet=" & Hex(nRet))
                        End If
                    Else
                        Dim cbo = TryCast(ctlP, CtlComboBox)
                        ' An open drop-down list is left alone so its selection does not change
                        ' under the user's pointer.
                        If cbo.DroppedDown = False Then
                            ' The handler is detached while SelectedValue is set, so writing the
                            ' camera's own value does not trigger the change handler. It is
                            ' attached again right afterwards.
                            RemoveHandler cbo.SelectedIndexChanged, AddressOf CCbo_SelectedIndexChanged
                            cbo.SelectedValue = CType(v.nCurValue, String)
                            AddHandler cbo.SelectedIndexChanged, AddressOf CCbo_SelectedIndexChanged
                        End If
                    End If
                ElseIf tmpFNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IString Then
                    Dim nRet As Integer
                    Dim v As New ClsMvCamCtrl.MVCC_STRINGVALUE
                    Dim tmpK = tmpFNode.FeatureName
                    ' String features are copied as text into a CtlTextBox.
                    nRet = m_DeviceInfo.ICam.GetStringValue(tmpK, v)
                    If nRet <> 0 Then
                        If writelog = True Then
                            G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " fail," & m_DeviceInfo.DeviceSN & " GetStringValue-key=" & tmpK & ",nRet=" & Hex(nRet))
                        End If
                    Else
                        Dim ctxt = TryCast(ctlP, CtlTextBox)
                        ctxt.Text = v.chCurValue
                    End If
                ElseIf tmpFNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IFloat Then
                    Dim nRet As Integer
                    Dim v As New ClsMvCamCtrl.MVCC_FLOATVALUE
                    Dim tmpK = tmpFNode.FeatureName
                    ' Float features are shown by assigning fCurValue to the text, which relies on
                    ' Visual Basic's implicit number-to-string conversion.
                    nRet = m_DeviceInfo.ICam.GetFloatValue(tmpK, v)
                    If nRet <> 0 Then
                        If writelog = True Then
                            G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " fail," & m_DeviceInfo.DeviceSN & " GetFloatValue-key=" & tmpK & ",nRet=" & Hex(nRet))
                        End If
                    Else
                        Dim ctxt = TryCast(ctlP, CtlTextBox)
                        ctxt.Text = v.fCurValue
                    End If
                ElseIf tmpFNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IInteger Then
                    Dim nRet As Integer
                    Dim v As New ClsMvCamCtrl.MVCC_INTVALUE_EX
                    Dim tmpK = tmpFNode.FeatureName
                    ' Integer features use the extended int structure. FeatureIntValueType then
                    ' decides how the number is shown.
                    nRet = m_DeviceInfo.ICam.GetIntValueEx(tmpK, v)
                    If nRet <> 0 Then
                        If writelog = True Then
                            G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " fail," & m_DeviceInfo.DeviceSN & " GetIntValueEx-key=" & tmpK & ",nRet=" & Hex(nRet))
                        End If
                    Else
                        Select Case tmpFNode.FeatureIntValueType
                            Case ClsICamCtrl.FeatureIntValueTypeEnum.Int
                                Dim cstxt = TryCast(ctlP, CtlScrollTextBox)
                                RemoveHandler cstxt.ValueChanged, AddressOf CSTxt_ValueChanged
                                ' The slider's range is taken from the camera's nMin and nMax
                                ' before the value is set, so the current value is applied within
                                ' the device's present limits. ValueChanged is detached for the
                                ' same reason as the combo box above.
                                cstxt.Maximum = v.nMax
                                cstxt.Minimum = v.nMin
                                cstxt.Value = v.nCurValue
                                AddHandler cstxt.ValueChanged, AddressOf CSTxt_ValueChanged
                            Case ClsICamCtrl.FeatureIntValueTypeEnum.Text
                                Dim ctxt = TryCast(ctlP, CtlTextBox)
                                ctxt.Text = v.nCurValue
                            Case ClsICamCtrl.FeatureIntValueTypeEnum.Hex
                                Dim ctxt = TryCast(ctlP, CtlTextBox)
                                ' The number is shown with a 0x prefix, so 255 appears as "0xFF".
                                ctxt.Text = "0x" & Hex(v.nCurValue)
                            Case ClsICamCtrl.FeatureIntValueTypeEnum.Ip
                                Dim ctxt = TryCast(ctlP, CtlTextBox)
                                ctxt.Text = ((v.nCurValue And &HFF000000) >> 24) & "." & ((v.nCurValue And &HFF0000) >> 16) & "." & ((v.nCurValue And &HFF00) >> 8) & "." & (v.nCurValue And &HFF)
                            Case ClsICamCtrl.FeatureIntValueTypeEnum.Mac
                                Dim ctxt = TryCast(ctlP, CtlTextBox)
                                ' The six low bytes become dash-separated hex pairs, from highest
                                ' to lowest. Each pair is padded to two digits, so the byte 10 is
                                ' shown as "0A".
                                ctxt.Text = Hex((v.nCurValue And &HFF0000000000) >> 40).PadLeft(2, "0"c) & "-" & Hex((v.nCurValue And &HFF00000000) >> 32).PadLeft(2, "0"c) & "-" & Hex((v.nCurValue And &HFF000000L) >> 24).PadLeft(2, "0"c) & "-" & Hex((v.nCurValue And &HFF0000) >> 16).PadLeft(2, "0"c) & "-" & Hex((v.nCurValue And &HFF00) >> 8).PadLeft(2, "0"c) & "-" & Hex(v.nCurValue And &HFF).PadLeft(2, "0"c)
                        End Select
                    End If
                ElseIf tmpFNode.FeatureType = ClsICamCtrl.FeatureTypeEnum.IBoolean Then
                    Dim nRet As Integer
                    Dim v As Boolean
                    Dim tmpK = tmpFNode.FeatureName
                    ' Boolean features drive a CtlSwitch.
                    nRet = m_DeviceInfo.ICam.GetBoolValue(tmpK, v)
                    If nRet <> 0 Then
                        If writelog = True Then
                            G_Log.WriteLog(System.Reflection.MethodBase.GetCurrentMethod().Name & " fail," & m_DeviceInfo.DeviceSN & " GetBoolValue-key=" & tmpK & ",nRet=" & Hex(nRet))
                        End If
                    Else
                        Dim csw = TryCast(ctlP, CtlSwitch)
                        ' CheckedChanged is detached around the assignment so setting Checked from
                        ' the camera does not run the switch's change handler.
                        RemoveHandler csw.CheckedChanged, AddressOf CSw_CheckedChanged
                        csw.Checked = v
                        AddHandler csw.CheckedChanged, AddressOf CSw_CheckedChanged
                    End If
                End If
            End If

        End If
    End Sub

End Class

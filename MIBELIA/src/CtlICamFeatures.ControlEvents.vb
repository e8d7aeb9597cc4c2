' Pushes edits from the camera feature panel to the device, shows a description of the selected
' feature, and applies language texts to the feature tree. Each feature control (combo box,
' switch, text box, scroll text box, button) carries a ClsICamCtrl.FeatureNode in its Tag, and the
' handlers read it to find the feature name. For ICAM devices the handlers use the generic named
' setters on m_DeviceInfo.ICam and log the return code. For CNICAM devices they route to
' SetFeatureValueEx or to per-feature properties and methods. SetLang fills m_LangTree and
' m_LangFeature, and Ctrl_Click and SetLangFeatures then read from them. Option Compare Text makes
' the string comparisons here case-insensitive, including the Select Case matches on feature
' names.
Option Compare Text
Imports GSLang
Imports SysAid
Imports System.Xml
Imports System.Runtime.InteropServices
Imports MireRen
Imports System.Drawing.Printing
Imports GSXml
Partial Public Class CtlICamFeatures
    Inherits UserControl

#Region ""

    ''' <summary>
    ''' Sends the selected enumeration value to the camera. If there is no device info, nothing
    ''' happens. CNICAM devices go through SetFeatureValueEx, and every other non-ICAM type is
    ''' ignored. For ICAM the feature name from the Tag and the selected value go to SetEnumValue,
    ''' where a return of 0 means success.
    ''' </summary>
    Private Sub CCbo_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim nRet As Integer
        If m_DeviceInfo Is Nothing Then
            Return
        End If
        If Not m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                SetFeatureValueEx(TryCast(sender, CtlComboBox))
            End If
            Return
        End If
        With TryCast(sender, CtlComboBox)
            ' A non-numeric selection, for example an empty value, is skipped, so SetEnumValue
            ' only ever receives a number.
            If IsNumeric(.SelectedValue) = False Then Return
            Dim f As ClsICamCtrl.FeatureNode = .Tag
            nRet = m_DeviceInfo.ICam.SetEnumValue(f.FeatureName, .SelectedValue)
            If nRet = 0 Then
                ' The return code is logged in hexadecimal, so a negative code such as -2147483645
                ' appears as 80000003.
                G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " success,SetEnumValue-key=" & f.FeatureName & ",nRet=" & Hex(nRet))
            Else
                G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,SetEnumValue-key=" & f.FeatureName & ",nRet=" & Hex(nRet))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same routing as the combo handler, but for on/off features. On ICAM the Checked state goes
    ''' to SetBoolValue by feature name, and the outcome is logged as success for 0 and fail
    ''' otherwise.
    ''' </summary>
    Private Sub CSw_CheckedChanged(sender As Object, e As EventArgs)
        If m_DeviceInfo Is Nothing Then
            Return
        End If
        If Not m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                CSw_CheckedChangedEx(sender)
            End If
            Return
        End If
        With TryCast(sender, CtlSwitch)
            Dim f As ClsICamCtrl.FeatureNode = .Tag
            Dim nRet As Integer = m_DeviceInfo.ICam.SetBoolValue(f.FeatureName, .Checked)
            If nRet = 0 Then
                G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " success,SetBoolValue-key=" & f.FeatureName & ",nRet=" & Hex(nRet))
            Else
                G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,SetBoolValue-key=" & f.FeatureName & ",nRet=" & Hex(nRet))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handles CNICAM switches, which have no generic boolean setter here. Each recognised feature
    ''' name maps to one ICam property, written as 1 when checked and 0 when not. A feature name
    ''' with no Case below is ignored without any log entry.
    ''' </summary>
    Private Sub CSw_CheckedChangedEx(sender As Object)
        With TryCast(sender, CtlSwitch)
            Dim f As ClsICamCtrl.FeatureNode = .Tag
            Select Case f.FeatureName
                Case ClsICamCtrl.ImageFormatControlEnum.ReverseX.ToString
                    ' IIf returns Object, so CType turns the chosen 1 or 0 back into an Integer
                    ' for the property.
                    m_DeviceInfo.ICam.ReverseX = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.ImageFormatControlEnum.ReverseY.ToString
                    m_DeviceInfo.ICam.ReverseY = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.ImageFormatControlEnum.MonochromeMode.ToString
                    m_DeviceInfo.ICam.MonochromeMode = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.ImageFormatControlEnum.NegativesMode.ToString
                    m_DeviceInfo.ICam.NegativesMode = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.ExposureControlEnum.AntiFlick.ToString()
                    m_DeviceInfo.ICam.AntiFlick = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.AnalogControlEnum.Denoise2D.ToString
                    m_DeviceInfo.ICam.Denoise2D = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.AnalogControlEnum.ISPNR2Enable.ToString
                    m_DeviceInfo.ICam.IspNr2Enable = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.TransportLayerControlEnum.GevGVCPHeartbeatDisable.ToString
                    m_DeviceInfo.ICam.GevGVCPHeartbeatDisable = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.ShadowCorrectionEnum.LensDistortionCorrectionEnable.ToString
                    m_DeviceInfo.ICam.LensDistortionCorrectionEnable = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.ShadowCorrectionEnum.DeadPixelCorrectionEnable.ToString
                    m_DeviceInfo.ICam.DeadPixelCorrectionEnable = CType(IIf(.Checked, 1, 0), Integer)
                Case ClsICamCtrl.ShadowCorrectionEnum.FlatFieldCorrectionEnable.ToString
                    m_DeviceInfo.ICam.FlatFieldCorrectionEnable = CType(IIf(.Checked, 1, 0), Integer)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Only Enter commits a text box value, and all other keys fall through untouched. Unlike the
    ''' combo and switch handlers, this one reads m_DeviceInfo.DeviceType directly, so the device
    ''' info must already be set when the control is live.
    ''' </summary>
    Private Sub CTxt_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                SetFeatureValue(TryCast(sender, CtlTextBox))
            ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                SetFeatureValueEx(TryCast(sender, CtlTextBox))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the text box also commits it, so a value typed without Enter is still sent. Pressing
    ''' Enter and then moving away sends the same value twice.
    ''' </summary>
    Private Sub CTxt_LostFocus(sender As Object, e As EventArgs)
        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            SetFeatureValue(TryCast(sender, CtlTextBox))
        ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            SetFeatureValueEx(TryCast(sender, CtlTextBox))
        End If
    End Sub

    ''' <summary>
    ''' A scroll text box commits on every value change, so dragging or stepping it writes each
    ''' intermediate value to the device.
    ''' </summary>
    Private Sub CSTxt_ValueChanged(sender As Object, e As EventArgs)
        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            SetFeatureValue(TryCast(sender, CtlScrollTextBox))
        ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            SetFeatureValueEx(TryCast(sender, CtlScrollTextBox))
        End If
    End Sub

    ''' <summary>
    ''' Enter on a scroll text box commits in the same way as the plain text box.
    ''' </summary>
    Private Sub CSTxt_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                SetFeatureValue(TryCast(sender, CtlScrollTextBox))
            ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                SetFeatureValueEx(TryCast(sender, CtlScrollTextBox))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Losing focus commits the scroll text box value as well, matching CTxt_LostFocus.
    ''' </summary>
    Private Sub CSTxt_LostFocus(sender As Object, e As EventArgs)
        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
            SetFeatureValue(TryCast(sender, CtlScrollTextBox))
        ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
            SetFeatureValueEx(TryCast(sender, CtlScrollTextBox))
        End If
    End Sub

    ''' <summary>
    ''' Executes a command feature. ICAM devices run SetCommandValue by name, while CNICAM devices
    ''' map the name to a dedicated call in CBtn_ClickEx.
    ''' </summary>
    Private Sub CBtn_Click(sender As Object, e As EventArgs)
        With TryCast(sender, CtlButton)
            Dim f As ClsICamCtrl.FeatureNode = .Tag
            If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                Dim nRet As Integer = m_DeviceInfo.ICam.SetCommandValue(f.FeatureName)
                If nRet = 0 Then
                    G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " success,SetCommandValue-key=" & f.FeatureName & ",nRet=" & Hex(nRet))
                Else
                    G_Log.WriteLog(System.Reflection.MethodInfo.GetCurrentMethod.Name & " fail,SetCommandValue-key=" & f.FeatureName & ",nRet=" & Hex(nRet))
                End If
                ' Refreshes the description pane for this button after the command runs, just as a
                ' click elsewhere on a feature row would.
                Ctrl_Click(sender, New EventArgs)
            ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                CBtn_ClickEx(TryCast(sender, CtlButton), f)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Dispatches CNICAM command buttons by feature name. Several entries open device-side dialogs
    ''' owned by the main form, and the feature form is disabled around those calls so it cannot be
    ''' used meanwhile. Unknown names do nothing.
    ''' </summary>
    Private Sub CBtn_ClickEx(btn As CtlButton, feature As ClsICamCtrl.FeatureNode)
        Select Case feature.FeatureName
            Case ClsICamCtrl.AcquisitionControlEnum.AcquisitionStart.ToString()
                m_DeviceInfo.ICam.CNICamPlay()
            Case ClsICamCtrl.AcquisitionControlEnum.AcquisitionStop.ToString
                m_DeviceInfo.ICam.CNICamStop()
            Case ClsICamCtrl.ColorControlEnum.WBOnce.ToString
                m_DeviceInfo.ICam.CNICamSetOnceWB()
            Case ClsICamCtrl.ColorControlEnum.WBWindow.ToString
                ' The window is centred on the main form's size. For an example width of 1280 and
                ' height of 720, nX = 240 and nY = 60. Because / yields a Double, an odd width
                ' rounds to even: 1281 gives 240.5, which becomes 240. A main form smaller than
                ' 800x600 gives a negative offset.
                Dim nX As Integer = (G_FormMain.Width - 800) / 2
                Dim nY As Integer = (G_FormMain.Height - 600) / 2
                m_DeviceInfo.ICAMFeatureForm.Enabled = False
                m_DeviceInfo.ICam.CNICamCustomizeReferWin(1, G_FormMain.Handle, nX, nY, 800, 600)
                m_DeviceInfo.ICAMFeatureForm.Enabled = True
            Case ClsICamCtrl.ShadowCorrectionEnum.LensDistortionCorrection.ToString
                m_DeviceInfo.ICAMFeatureForm.Enabled = False
                m_DeviceInfo.ICam.CNICamCustomizeUndistort(G_FormMain.Handle)
                m_DeviceInfo.ICAMFeatureForm.Enabled = True
            Case ClsICamCtrl.ShadowCorrectionEnum.DeadPixelCorrection.ToString
                m_DeviceInfo.ICAMFeatureForm.Enabled = False
                m_DeviceInfo.ICam.CNICamCustomizeDeadPixels(G_FormMain.Handle)
                m_DeviceInfo.ICAMFeatureForm.Enabled = True
            Case ClsICamCtrl.ShadowCorrectionEnum.FlatFieldCorrection.ToString
                ' The flat-field dialog is set up with Init, then DeviceInfo, then SetLang, before
                ' it is shown modally over the main form. It is disposed as soon as it closes.
                Dim form As New FrmCNICamFlatfieldCorrection
                m_DeviceInfo.ICAMFeatureForm.Enabled = False
                form.Init()
                form.DeviceInfo = m_DeviceInfo
                form.SetLang()
                form.ShowDialog(G_FormMain)
                form.Dispose()
                m_DeviceInfo.ICAMFeatureForm.Enabled = True
            Case ClsICamCtrl.UserSetControlEnum.UserSetSave.ToString
                ' The user set to save is read from a sibling selector row. Its key in m_Features
                ' is the button's grandparent name plus "_UserSetSelector", and the combo is that
                ' row's first child control.
                Dim combox As CtlComboBox = TryCast(m_Features(btn.Parent.Parent.Name & "_UserSetSelector").Controls(0), CtlComboBox)
                m_DeviceInfo.ICam.CNICamSaveParameter(combox.SelectedValue)
            Case ClsICamCtrl.UserSetControlEnum.UserSetDefault.ToString
                ' Loading defaults uses the same selector lookup, so save and default both act on
                ' whichever user set is currently selected.
                Dim combox As CtlComboBox = TryCast(m_Features(btn.Parent.Parent.Name & "_UserSetSelector").Controls(0), CtlComboBox)
                m_DeviceInfo.ICam.CNICamLoadParameter(combox.SelectedValue)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the feature description shown in CTxtFeature. The text comes from the control's
    ''' caption, the optional description from m_LangFeature, and details from the XML node stored
    ''' in the parent's Tag.
    ''' </summary>
    Private Sub Ctrl_Click(sender As Object, e As EventArgs)
        Dim xml As ClsXmlNode = Nothing
        Dim sText As String = ""

        ' A click on a row panel is redirected to the panel's first child control. An empty panel
        ' leaves the current text unchanged.
        If sender.GetType Is GetType(Panel) Then
            If (TryCast(sender, Panel).Controls.Count > 0) Then
                sender = TryCast(sender, Panel).Controls(0)
            Else
                Return
            End If
        End If

        ' Types are matched exactly with GetType Is, so a subclass of these controls matches none
        ' of the branches and ends with empty text.
        If sender.GetType Is GetType(CtlComboBox) Then
            xml = TryCast(TryCast(sender, CtlComboBox).Parent, Control).Tag
            sText = TryCast(sender, CtlBaseWithCaption).CaptionL
        ElseIf sender.GetType Is GetType(CtlTextBox) Then
            xml = TryCast(TryCast(sender, CtlTextBox).Parent, Control).Tag
            sText = TryCast(sender, CtlBaseWithCaption).CaptionL
        ElseIf sender.GetType Is GetType(CtlScrollTextBox) Then
            xml = TryCast(TryCast(sender, CtlScrollTextBox).Parent, Control).Tag
            sText = TryCast(sender, CtlBaseWithCaption).CaptionL
        ElseIf sender.GetType Is GetType(CtlSwitch) Then
            xml = TryCast(TryCast(sender, CtlSwitch).Parent, Control).Tag
            sText = TryCast(sender, CtlBaseWithCaption).CaptionL
        ElseIf sender.GetType Is GetType(CtlButton) Then
            xml = TryCast(TryCast(sender, CtlButton).Parent, Control).Tag
            sText = TryCast(sender, CtlBaseWithCaption).CaptionL
        End If

        ' Without an XML node the pane is cleared. With a node, the text is built from the
        ' caption, an optional description line, a blank line, then "Node Name:", "Type:" and
        ' optional Name Space, Visibility and Streamable lines.
        If xml Is Nothing Then
            sText = ""
        Else
            If xml.ContainsAttribute("Name") Then
                ' Descriptions are keyed by the node name plus "_desc", which is the same key
                ' shape SetLang builds from a language child unit named desc.
                If m_LangFeature.ContainsKey(xml.Attributes("Name") & "_desc") Then
                    sText &= vbNewLine & m_LangFeature(xml.Attributes("Name") & "_desc")
                End If
                sText &= vbNewLine & vbNewLine
                sText &= "Node Name: " & xml.Attributes("Name") & vbNewLine
            Else
                sText &= vbNewLine & vbNewLine
            End If
            sText &= "Type: " & xml.Name & vbNewLine
            If xml.ContainsAttribute("NameSpace") Then
                sText &= "Name Space: " & xml.Attributes("NameSpace") & vbNewLine
            End If
            If xml.ContainsNode("Visibility") Then
                sText &= "Visibility: " & xml.SelectSingleNode("Visibility").InnerText & vbNewLine
            End If
            If xml.ContainsNode("Streamable") Then
                sText &= "Streamable: " & xml.SelectSingleNode("Streamable").InnerText & vbNewLine
            End If
            ' For Integer nodes the current range is read live from the camera. If GetIntValueEx
            ' returns anything other than 0, the Min, Max and Inc lines are simply left out.
            If xml.Name = "Integer" Then
                Dim stIntValue As New ClsMvCamCtrl.MVCC_INTVALUE_EX
                If m_DeviceInfo.ICam.GetIntValueEx(xml.Attributes("Name"), stIntValue) = 0 Then
                    sText &= "Min: " & stIntValue.nMin & vbNewLine
                    sText &= "Max: " & stIntValue.nMax & vbNewLine
                    sText &= "Inc: " & stIntValue.nInc & vbNewLine
                End If
            End If
        End If
        CTxtFeature.Text = sText
    End Sub

#End Region

#Region ""

    ''' <summary>
    ''' Applies the current language to the tab pages, menu items, aid controls and feature tree. It
    ''' rebuilds the two lookup dictionaries from the TvFeatures language unit, three levels deep.
    ''' </summary>
    Public Sub SetLang()
        Dim lang As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("CtlICamFeatures")
        Dim langTvFeatures As ClsLangUnit = lang.GetUnit("TvFeatures")
        Dim langTvFeaturesTree As ClsLangUnit = langTvFeatures.GetUnit("FeatureTree")

        Me.TpFeatureTree.Text = G_LangWK.GetUnit("controls").GetUnit("CtlICamFeatures").GetUnit("TabCamFeatures").GetUnit("TpFeatureTree").GetText()
        Me.TpAid.Text = G_LangWK.GetUnit("controls").GetUnit("CtlICamFeatures").GetUnit("TabCamFeatures").GetUnit("TpAid").GetText()
        Me.TsmiFavoritesAdd.Text = lang.GetUnit("CmsFavorites").GetUnit("TsmiFavoritesAdd").GetText()
        Me.TsmiFavoritesRemove.Text = lang.GetUnit("CmsFavorites").GetUnit("TsmiFavoritesRemove").GetText()

        ' Both dictionaries are recreated on every call, so a language switch replaces all texts.
        ' Within one pass, the first text found for a duplicate unit name wins.
        m_LangTree = New Dictionary(Of String, String)
        m_LangFeature = New Dictionary(Of String, String)
        For Each langTree In langTvFeatures.GetUnits()
            If Not m_LangTree.ContainsKey(langTree.UnitName) Then m_LangTree.Add(langTree.UnitName, langTree.GetText())
            For Each langTreeFeature In langTree.GetUnits()
                If Not m_LangTree.ContainsKey(langTreeFeature.UnitName) Then m_LangTree.Add(langTreeFeature.UnitName, langTreeFeature.GetText())
                For Each langFeature In langTreeFeature.GetUnits()
                    If Not m_LangFeature.ContainsKey(langFeature.UnitName) Then m_LangFeature.Add(langFeature.UnitName, langFeature.GetText())
                    For Each langFeatureEnum In langFeature.GetUnits()
                        ' Enumeration texts are stored under the feature name, an underscore and
                        ' the enum unit name. For example, unit Mode with child Off gives the key
                        ' Mode_Off, which SetLangFeatures looks up per combo item.
                        If Not m_LangFeature.ContainsKey(langFeature.UnitName & "_" & langFeatureEnum.UnitName) Then
                            Try
                                m_LangFeature.Add(langFeature.UnitName & "_" & langFeatureEnum.UnitName, langFeatureEnum.GetText())
                            Catch ex As Exception
                                Dim sPoint As String = ""
                            End Try
                        End If
                    Next
                Next
            Next
        Next
        ' Aid controls hold their own texts and are relabelled only once they exist.
        If Not m_CtlAids Is Nothing Then
            For Each aid In m_CtlAids.Values
                aid.SetLang()
            Next
        End If

        ' Tree nodes are renamed only after the tree has been built. The four fixed top-level keys
        ' must be present in the language data, since indexing a missing key throws.
        If TvFeatures.Nodes.Count() > 0 Then
            TvFeatures.Nodes("FeatureTree").Text = m_LangTree("FeatureTree")
            TvFeatures.Nodes("CommonFeatures").Text = m_LangTree("CommonFeatures")
            TvFeatures.Nodes("Trigger").Text = m_LangTree("Trigger")
            TvFeatures.Nodes("AdvancedFeatures").Text = m_LangTree("AdvancedFeatures")

            ' Each child of the FeatureTree node is expected to have a matching panel named "Pl"
            ' plus the node name in m_TreePanels, which SetLangFeatures indexes directly.
            For Each node As TreeNode In TvFeatures.Nodes("FeatureTree").Nodes
                If m_LangTree.ContainsKey(node.Name) Then node.Text = m_LangTree(node.Name)
                SetLangFeatures(langTvFeaturesTree, node)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds the text of each direct child unit to m_LangTree, keeping any entry that is already
    ''' there.
    ''' </summary>
    Private Sub SetLangTree(lang As ClsLangUnit)
        For Each langTree In lang.GetUnits()
            If Not m_LangTree.ContainsKey(langTree.UnitName) Then
                m_LangTree.Add(langTree.UnitName, langTree.GetText())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Relabels every feature row in a category panel. Each row panel's first child is the feature
    ''' control, with its FeatureNode in Tag. Missing captions and enumeration texts are added
    ''' lazily from the FeatureTree language unit before they are applied. Enumeration items keep
    ''' their Value and only change Text, and command buttons get the shared "execute" label.
    ''' String, float, integer and boolean features need nothing more than the caption.
    ''' </summary>
    Private Sub SetLangFeatures(lang As ClsLangUnit, node As TreeNode)
        For Each panel As Panel In m_TreePanels("Pl" & node.Name).Controls
            If panel.Controls.Count > 0 Then
                Dim ctl As CtlBase = TryCast(panel.Controls(0), CtlBase)
                Dim feature As ClsICamCtrl.FeatureNode = ctl.Tag
                Dim sFeatureName As String = feature.FeatureName
                If Not m_LangFeature.ContainsKey(sFeatureName) Then
                    If lang.ContainsUnitName(sFeatureName) Then
                        m_LangFeature.Add(sFeatureName, lang.GetUnit(sFeatureName).GetText())
                    End If
                End If
                If m_LangFeature.ContainsKey(sFeatureName) Then
                    TryCast(ctl, CtlBaseWithCaption).CaptionL = m_LangFeature(sFeatureName)
                End If

                If feature.FeatureType = ClsICamCtrl.FeatureTypeEnum.IEnumeration Then
                    With TryCast(ctl, CtlComboBox)
                        For n As Integer = 0 To .Items.Count() - 1
                            Dim item As System.Web.UI.WebControls.ListItem = TryCast(.Items(n), System.Web.UI.WebControls.ListItem)
                            ' An item text is looked up under feature name, underscore and item
                            ' value. It is added only when the language unit has a child with that
                            ' exact value name.
                            If Not m_LangFeature.ContainsKey(sFeatureName & "_" & item.Value) Then
                                If lang.ContainsUnitName(sFeatureName) AndAlso lang.GetUnit(sFeatureName).ContainsUnitName(item.Value) Then
                                    m_LangFeature.Add(sFeatureName & "_" & item.Value, lang.GetUnit(sFeatureName).GetUnit(item.Value).GetText())
                                End If
                            End If
                            If m_LangFeature.ContainsKey(sFeatureName & "_" & item.Value) Then
                                item.Text = m_LangFeature(sFeatureName & "_" & item.Value)
                                .Items(n) = item
                            End If
                        Next
                    End With
                ElseIf feature.FeatureType = ClsICamCtrl.FeatureTypeEnum.IString Then
                ElseIf feature.FeatureType = ClsICamCtrl.FeatureTypeEnum.IFloat Then
                ElseIf feature.FeatureType = ClsICamCtrl.FeatureTypeEnum.IInteger Then
                    Select Case feature.FeatureIntValueType
                        Case ClsICamCtrl.FeatureIntValueTypeEnum.Int
                        Case ClsICamCtrl.FeatureIntValueTypeEnum.Text, ClsICamCtrl.FeatureIntValueTypeEnum.Hex, ClsICamCtrl.FeatureIntValueTypeEnum.Ip, ClsICamCtrl.FeatureIntValueTypeEnum.Mac
                    End Select
                ElseIf feature.FeatureType = ClsICamCtrl.FeatureTypeEnum.IBoolean Then
                ElseIf feature.FeatureType = ClsICamCtrl.FeatureTypeEnum.ICommand Then
                    Dim langCommons As ClsLangUnit = G_LangWK.GetUnit("commons")
                    With TryCast(ctl, CtlButton)
                        .Text = langCommons.GetUnit("execute").GetText
                    End With
                End If
            End If
        Next
    End Sub

#End Region

#Region ""

    ''' <summary>
    ''' Shows only the panel for the selected tree node, inside a suspended layout so the hide/show
    ''' pass redraws once. Feature values are re-read from the device when the matching panel is
    ''' made visible, so the shown values are current.
    ''' </summary>
    Private Sub TvFeatures_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TvFeatures.AfterSelect
        Dim node As TreeNode = e.Node
        If Not node Is Nothing Then
            SuspendLayout()
            For Each panel As Panel In m_TreePanels.Values
                If panel.Name = "Pl" & node.Name Then
                    panel.Visible = True
                    panel.BringToFront()
                    GetAllFeatureValue(False)
                Else
                    panel.Visible = False
                End If
            Next
            ResumeLayout()
        End If
    End Sub

#End Region

#Region ""

    ''' <summary>
    ''' Double-clicking the title label calls AutoHide.
    ''' </summary>
    Private Sub LblDeviceName_DoubleClick(sender As Object, e As EventArgs) Handles LblDeviceName.DoubleClick
        AutoHide()
    End Sub
    ''' <summary>
    ''' The title label's mouse events are re-raised with this control as the sender, so a host can
    ''' react to title input without reaching into the label.
    ''' </summary>
    Private Sub LblDeviceName_MouseDown(sender As Object, e As MouseEventArgs) Handles LblDeviceName.MouseDown
        RaiseEvent TitleMouseDown(Me, e)
    End Sub

    Private Sub LblDeviceName_MouseMove(sender As Object, e As MouseEventArgs) Handles LblDeviceName.MouseMove
        RaiseEvent TitleMouseMove(Me, e)
    End Sub

    Private Sub LblDeviceName_MouseUp(sender As Object, e As MouseEventArgs) Handles LblDeviceName.MouseUp
        RaiseEvent TitleMouseUp(Me, e)
    End Sub

    ''' <summary>
    ''' Passes an aid control's setup request outward unchanged, with its MAC, IP, command byte and
    ''' data.
    ''' </summary>
    Private Sub CtlAid_AidSetUpEvent(mac As String, ip As String, cmd As Byte, data() As Byte)
        RaiseEvent AidSetUpEvent(mac, ip, cmd, data)
    End Sub

#End Region
End Class

' When the background read of feature values completes, the handler copies each value from
' m_FeatureValues into the editor control on its feature panel. It picks the control kind from the
' feature type and sets read-only state from m_FeatureAccessMode. Change handlers are detached
' around programmatic assignments, so a refresh is not taken for a user edit. The first pass fills
' every panel, and later passes refresh only visible ones. GetICamIntValue builds the
' min/max/current structure that the integer case reads back.
Option Compare Text
Imports System.ComponentModel

Partial Public Class CtlICamFeatures
    Inherits System.Windows.Forms.UserControl

    '各属性的值
    '各属性的访问模式
    '界面是否初始化完成
	
	Private Sub m_BWGetFeatureValue_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles m_BWGetFeatureValue.RunWorkerCompleted
		' Each panel holds its feature editor as its first child control, and that control's Tag
		' carries the FeatureNode describing the feature.
		For Each tmpPl As Panel In m_Features.Values
			' Until this handler has run once, hidden panels are filled too; afterwards only
			' visible panels are refreshed. For example, a hidden panel is filled on the first
			' completion and skipped on the second.
			If tmpPl.Visible OrElse Not m_InitializationCompleted Then
				If tmpPl.Controls.Count > 0 Then
					Dim c As MireRen.CtlBase = TryCast(tmpPl.Controls(0), MireRen.CtlBase)
					Dim tmpNode As ClsICamCtrl.FeatureNode = c.Tag
					Dim tmpName As String = tmpNode.FeatureName
					' Features with no fetched value are skipped, and so is the control that has
					' focus, so a refresh never overwrites what the user is typing.
					If m_FeatureValues.ContainsKey(tmpName) AndAlso Not c.Focused Then
						If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
							' Stays False when no access mode is recorded for the feature, so the
							' control is left editable.
							Dim blnIsReadOnly As Boolean
							If (m_FeatureAccessMode).ContainsKey(tmpName) = True Then
								Select Case m_FeatureAccessMode(tmpName)
									Case ClsICamCtrl.FeatureAccessModeEnum.IsReadOnly
										blnIsReadOnly = True
									Case Else
										blnIsReadOnly = False
								End Select
							End If
							' While the device is connected, AcquisitionBurstFrameCount is forced
							' read-only whatever its access mode says; Option Compare Text makes
							' this name match case-insensitive.
							If m_DeviceInfo.DeviceStatus = ClsDBDevices.DeviceStatusEnum.Connected Then
								If tmpName = "AcquisitionBurstFrameCount" Then
									blnIsReadOnly = True
								End If
							End If

                            Select Case tmpNode.FeatureType
                                Case ClsICamCtrl.FeatureTypeEnum.IEnumeration
                                    Dim cCbo As MireRen.CtlComboBox = TryCast(c, MireRen.CtlComboBox)
                                    '如果没展开
                                    If cCbo.DroppedDown = False Then
                                        ' Detaching first keeps the programmatic SelectedValue
                                        ' change from reaching CCbo_SelectedIndexChanged; the
                                        ' handler is reattached right after.
                                        RemoveHandler cCbo.SelectedIndexChanged, AddressOf CCbo_SelectedIndexChanged
                                        cCbo.SelectedValue = CStr(m_FeatureValues(tmpName))
                                        cCbo.IsReadOnly = blnIsReadOnly
                                        AddHandler cCbo.SelectedIndexChanged, AddressOf CCbo_SelectedIndexChanged
                                    End If
                                Case ClsICamCtrl.FeatureTypeEnum.IString
                                    TryCast(c, MireRen.CtlTextBox).Text = CStr(m_FeatureValues(tmpName))
                                    TryCast(c, MireRen.CtlTextBox).IsReadOnly = blnIsReadOnly
                                Case ClsICamCtrl.FeatureTypeEnum.IFloat
                                    TryCast(c, MireRen.CtlTextBox).Text = CStr(m_FeatureValues(tmpName))
                                    TryCast(c, MireRen.CtlTextBox).IsReadOnly = blnIsReadOnly
                                Case ClsICamCtrl.FeatureTypeEnum.IInteger
                                    Select Case tmpNode.FeatureIntValueType
                                        Case ClsICamCtrl.FeatureIntValueTypeEnum.Int
                                            ' For plain integers the stored value is a range
                                            ' structure, as built by GetICamIntValue, not text.
                                            Dim tmpValue As ClsICamCtrl.ICamIntValueStructure = CType(m_FeatureValues(tmpName), ClsICamCtrl.ICamIntValueStructure)
                                            RemoveHandler TryCast(c, MireRen.CtlScrollTextBox).ValueChanged, AddressOf CSTxt_ValueChanged
                                            ' The limits are applied before Value, so the current
                                            ' value is placed within the freshly read range.
                                            TryCast(c, MireRen.CtlScrollTextBox).Maximum = tmpValue.Max
                                            TryCast(c, MireRen.CtlScrollTextBox).Minimum = tmpValue.Min
                                            TryCast(c, MireRen.CtlScrollTextBox).Value = tmpValue.CurValue
                                            TryCast(c, MireRen.CtlScrollTextBox).IsReadOnly = blnIsReadOnly
                                            AddHandler TryCast(c, MireRen.CtlScrollTextBox).ValueChanged, AddressOf CSTxt_ValueChanged
                                        Case ClsICamCtrl.FeatureIntValueTypeEnum.Text
                                            TryCast(c, MireRen.CtlTextBox).Text = CStr(m_FeatureValues(tmpName))
                                            TryCast(c, MireRen.CtlTextBox).IsReadOnly = blnIsReadOnly
                                        Case ClsICamCtrl.FeatureIntValueTypeEnum.Hex
                                            TryCast(c, MireRen.CtlTextBox).Text = CStr(m_FeatureValues(tmpName))
                                            TryCast(c, MireRen.CtlTextBox).IsReadOnly = blnIsReadOnly
                                        Case ClsICamCtrl.FeatureIntValueTypeEnum.Ip
                                            TryCast(c, MireRen.CtlTextBox).Text = CStr(m_FeatureValues(tmpName))
                                            TryCast(c, MireRen.CtlTextBox).IsReadOnly = blnIsReadOnly
                                        Case ClsICamCtrl.FeatureIntValueTypeEnum.Mac
                                            TryCast(c, MireRen.CtlTextBox).Text = CStr(m_FeatureValues(tmpName))
                                            TryCast(c, MireRen.CtlTextBox).IsReadOnly = blnIsReadOnly
                                    End Select
                                Case ClsICamCtrl.FeatureTypeEnum.IBoolean
                                    RemoveHandler TryCast(c, MireRen.CtlSwitch).CheckedChanged, AddressOf CSw_CheckedChanged
                                    ' The value is stored as text, so "True" or "False" is
                                    ' converted to a Boolean here. Switches express read-only
                                    ' state through Enabled rather than IsReadOnly.
                                    TryCast(c, MireRen.CtlSwitch).Checked = CBool(CStr(m_FeatureValues(tmpName)))
                                    c.Enabled = Not blnIsReadOnly
                                    AddHandler TryCast(c, MireRen.CtlSwitch).CheckedChanged, AddressOf CSw_CheckedChanged
							End Select
						ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
							' CNICAM devices skip the per-type handling above; SetCtrlValue
							' receives the raw stored value.
							If tmpName IsNot Nothing Then
								SetCtrlValue(c, m_FeatureValues(tmpName))
							End If
						End If
					End If
				End If
			End If
		Next
		' This is set only after the whole loop, so the first completion fills every panel, hidden
		' ones included.
		m_InitializationCompleted = True
	End Sub
	
	'获取ICAM（256码流）中搜搜到的整数类型
    Private Function GetICamIntValue(ByVal min As Long, ByVal max As Long, ByVal inc As Long, ByVal value As Long) As ClsICamCtrl.ICamIntValueStructure
        ' Packs the four numbers into one structure. For example, (0, 100, 1, 50) gives Min 0, Max
        ' 100, Inc 1, CurValue 50. The refresh above reads only Min, Max and CurValue.
        Return New ClsICamCtrl.ICamIntValueStructure With {
            .Min = min,
            .Max = max,
            .CurValue = value,
            .Inc = inc
        }
    End Function
End Class

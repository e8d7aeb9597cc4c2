' Builds one row of a camera-feature settings list. It looks up a localized caption, decides
' visibility and read-only state from the feature node, and creates a docked Panel holding one
' editor control chosen by the feature's type. Each created panel is recorded in m_Features under
' a key made from the parent panel's name and the feature name, so a repeat call for the same
' parent and feature builds nothing. Editors carry the feature node in Tag, the panel carries the
' detail XML node, and user input is routed to shared handlers such as Ctrl_Click and the
' per-control change handlers. Option Compare Text makes string comparisons with = in this file
' case-insensitive.
Option Compare Text

Partial Public Class CtlICamFeatures
    Inherits System.Windows.Forms.UserControl

    '機能リスト
    '機能言語リスト

    '機能項目を追加
    Private Function AddFeature(ByVal parentPanel As Panel, ByVal feature As ClsICamCtrl.FeatureNode) As Panel
        ' Returns the new panel, or Nothing when the feature is not visible or its key is already
        ' registered, so callers must handle Nothing.
        Dim strFeature As String = feature.FeatureName
        Dim strText As String
        Dim bReadOnly As Boolean
        ' The detail node is fetched even for hidden features, but it is only used as the new
        ' panel's Tag.
        Dim featureDetailXmlNode As GSXml.ClsXmlNode = GetFeatureDetailNode(feature)

        '言語有り
        If m_LangFeature.ContainsKey(strFeature) Then
            strText = m_LangFeature(strFeature)
            '言語無し
        Else
            strText = strFeature
        End If

        'nullの項目名をセットする
        Dim strNullName As String
        If strFeature = "CHAP" Then strNullName = ""

        '可視
        Dim isVisible As Boolean
        ' Only Beginner, Expert and Guru count as visible; any other visibility value means no
        ' panel is built and Nothing is returned.
        Select Case feature.FeatureVisibility
            Case ClsICamCtrl.FeatureVisibilityEnum.Beginner,
                 ClsICamCtrl.FeatureVisibilityEnum.Expert,
                 ClsICamCtrl.FeatureVisibilityEnum.Guru
                isVisible = True
            Case Else
                isVisible = False
        End Select
        '読み込み専用
        Select Case feature.FeatureAccessMode
            ' Only the IsReadOnly access mode locks the editor; every other mode leaves it
            ' writable.
            Case ClsICamCtrl.FeatureAccessModeEnum.IsReadOnly
                bReadOnly = True
            Case Else
                bReadOnly = False
        End Select
        'タイプ
        Select Case feature.FeatureType
            Case ClsICamCtrl.FeatureTypeEnum.IEnumEntry
                Dim strValueName As String = ""
            Case Else
        End Select

        ' For a parent panel named "PlRoot" and feature "Gain" the key is "PlRoot_Gain". The same
        ' feature under a different parent gets its own key and its own panel.
        Dim strFMKey As String = parentPanel.Name & "_" & strFeature

        'パネル
        Dim pl As Panel = Nothing
        If isVisible Then
            ' Skipping keys already present avoids a duplicate Add on m_Features further down,
            ' which a dictionary would reject with an exception.
            If Not m_Features.ContainsKey(strFMKey) Then
                ' One left-caption width is shared by every editor type so the captions of all
                ' rows line up.
                Dim captionLWidth As Integer = 120
                pl = New Panel
                pl.Name = "Pl_" & strFMKey
                pl.Height = 30
                pl.Dock = DockStyle.Top
                ' The panel's Tag holds the detail XML node, while each editor's Tag holds the
                ' FeatureNode, so a handler's sender tells which one it gets.
                pl.Tag = featureDetailXmlNode
                AddHandler pl.Click, AddressOf Ctrl_Click
                '各コントロール
                Select Case feature.FeatureType
                    ' For ICAM devices the items come from GetEnumValueEx. For CNICAM the combo is
                    ' filled by InitComboBoxIForEnumeration instead. Any other device type gets an
                    ' empty list.
                    Case ClsICamCtrl.FeatureTypeEnum.IEnumeration
                        Dim ccbo As New MireRen.CtlComboBox
                        Dim mvcenum As ClsMvCamCtrl.MVCC_ENUMVALUE = m_DeviceInfo.ICam.GetEnumValueEx(strFeature)
                        ccbo.Name = "CCbo" & strFMKey
                        ccbo.Tag = feature
                        ccbo.CaptionL = strText
                        ccbo.CaptionLWidth = captionLWidth
                        ccbo.CaptionLAlign = ContentAlignment.MiddleLeft
                        ccbo.DropDownStyle = ComboBoxStyle.DropDownList
                        ccbo.IsReadOnly = bReadOnly
                        ccbo.Dock = DockStyle.Top
                        ccbo.Items.Clear()
                        If m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.ICAM Then
                            ' Walks the first nSupportedNum entries of nSupportValue. Each value
                            ' string is both the item's value and part of a translation key
                            ' feature_value, e.g. "PixelFormat_17", used for the display text.
                            For index As Integer = 0 To CInt(mvcenum.nSupportedNum) - 1
                                Dim value As String = CStr(mvcenum.nSupportValue(index))
                                Dim itemText As String

                                If m_LangFeature.ContainsKey(strFeature & "_" & value) Then
                                    itemText = m_LangFeature(strFeature & "_" & value)
                                Else
                                    itemText = value
                                End If
                                ccbo.AddItem(itemText, value, -1)
                            Next
                            ' The current value is selected only when items exist. Because this
                            ' happens before SelectedIndexChanged is hooked, the initial selection
                            ' does not reach CCbo_SelectedIndexChanged.
                            If ccbo.Items.Count > 0 Then
                                ccbo.SelectedValue = CStr(mvcenum.nCurValue)
                            End If
                        ElseIf m_DeviceInfo.DeviceType = ClsDBDevices.DeviceTypeEnum.CNICAM Then
                            InitComboBoxIForEnumeration(ccbo)
                        End If
                        AddHandler ccbo.SelectedIndexChanged, AddressOf CCbo_SelectedIndexChanged
                        AddHandler ccbo.Click, AddressOf Ctrl_Click
                        pl.Controls.Add(ccbo)
                    Case ClsICamCtrl.FeatureTypeEnum.IString
                        Dim ctxt As New MireRen.CtlTextBox
                        ctxt.Name = "CTxt" & strFMKey
                        ctxt.Tag = feature
                        ctxt.CaptionL = strText
                        ctxt.CaptionLWidth = captionLWidth
                        ctxt.CaptionLAlign = ContentAlignment.MiddleLeft
                        ' Text editors start empty; this method never loads the feature's current
                        ' value into them.
                        ctxt.Text = ""
                        ctxt.IsReadOnly = bReadOnly
                        ctxt.Dock = DockStyle.Top
                        AddHandler ctxt.KeyDown, AddressOf CTxt_KeyDown
                        AddHandler ctxt.LostFocus, AddressOf CTxt_LostFocus
                        AddHandler ctxt.Click, AddressOf Ctrl_Click
                        pl.Controls.Add(ctxt)
                    Case ClsICamCtrl.FeatureTypeEnum.IFloat
                        Dim ctxt As New MireRen.CtlTextBox
                        ctxt.Name = "CTxt" & strFMKey
                        ctxt.Tag = feature
                        ctxt.CaptionL = strText
                        ctxt.CaptionLWidth = captionLWidth
                        ctxt.CaptionLAlign = ContentAlignment.MiddleLeft
                        ctxt.Text = ""
                        ctxt.IsReadOnly = bReadOnly
                        ctxt.Dock = DockStyle.Top
                        ' Float features are entered with the Float text format, limited to four
                        ' decimals.
                        ctxt.TextFormat = MireRen.ModAppCtl.TextFormatEnum.Float
                        ctxt.Decimals = 4
                        AddHandler ctxt.KeyDown, AddressOf CTxt_KeyDown
                        AddHandler ctxt.LostFocus, AddressOf CTxt_LostFocus
                        AddHandler ctxt.Click, AddressOf Ctrl_Click
                        pl.Controls.Add(ctxt)
                    Case ClsICamCtrl.FeatureTypeEnum.IInteger
                        ' Integer features of the Int value type get a scroll text box that raises
                        ' ValueChanged. Any other integer value type falls back to a plain text
                        ' box wired to the same handlers as string and float features.
                        If feature.FeatureIntValueType = ClsICamCtrl.FeatureIntValueTypeEnum.Int Then
                            Dim cstxt As New MireRen.CtlScrollTextBox
                            cstxt.Name = "CSTxt" & strFMKey
                            cstxt.Tag = feature
                            cstxt.CaptionL = strText
                            cstxt.CaptionLWidth = captionLWidth
                            cstxt.CaptionLAlign = ContentAlignment.MiddleLeft
                            cstxt.Text = ""
                            cstxt.IsReadOnly = bReadOnly
                            cstxt.Dock = DockStyle.Top
                            AddHandler cstxt.ValueChanged, AddressOf CSTxt_ValueChanged
                            AddHandler cstxt.KeyDown, AddressOf CSTxt_KeyDown
                            AddHandler cstxt.LostFocus, AddressOf CSTxt_LostFocus
                            AddHandler cstxt.Click, AddressOf Ctrl_Click
                            pl.Controls.Add(cstxt)
                        Else
                            Dim ctxt As New MireRen.CtlTextBox
                            ctxt.Name = "CTxt" & strFMKey
                            ctxt.Tag = feature
                            ctxt.CaptionL = strText
                            ctxt.CaptionLWidth = captionLWidth
                            ctxt.CaptionLAlign = ContentAlignment.MiddleLeft
                            ctxt.Text = ""
                            ctxt.IsReadOnly = bReadOnly
                            ctxt.Dock = DockStyle.Top
                            AddHandler ctxt.KeyDown, AddressOf CTxt_KeyDown
                            AddHandler ctxt.LostFocus, AddressOf CTxt_LostFocus
                            AddHandler ctxt.Click, AddressOf Ctrl_Click
                            pl.Controls.Add(ctxt)
                        End If
                    Case ClsICamCtrl.FeatureTypeEnum.ICommand
                        ' The button's text is the "execute" entry of the common language unit,
                        ' while its left caption still shows the feature's own name.
                        Dim langCommon As GSLang.ClsLangUnit = G_LangWK.GetUnit("commons")
                        Dim cbtn As New MireRen.CtlButton
                        cbtn.Name = "CBtn" & strFMKey
                        cbtn.Tag = feature
                        cbtn.CaptionL = strText
                        cbtn.CaptionLWidth = captionLWidth
                        cbtn.CaptionLAlign = ContentAlignment.MiddleLeft
                        cbtn.Text = langCommon.GetUnit("execute").GetText
                        ' Buttons and switches are disabled outright when read-only, instead of
                        ' using an IsReadOnly property.
                        cbtn.Enabled = Not bReadOnly
                        cbtn.Dock = DockStyle.Top
                        AddHandler cbtn.Click, AddressOf CBtn_Click
                        pl.Controls.Add(cbtn)
                    Case ClsICamCtrl.FeatureTypeEnum.IBoolean
                        Dim csw As New MireRen.CtlSwitch
                        csw.Name = "CSw" & strFMKey
                        csw.Tag = feature
                        csw.CaptionL = strText
                        csw.CaptionLWidth = captionLWidth
                        csw.CaptionLAlign = ContentAlignment.MiddleLeft
                        csw.Enabled = Not bReadOnly
                        csw.Dock = DockStyle.Top
                        AddHandler csw.CheckedChanged, AddressOf CSw_CheckedChanged
                        AddHandler csw.Click, AddressOf Ctrl_Click
                        pl.Controls.Add(csw)
                End Select

                'ディクショナリへ追加
                m_Features.Add(strFMKey, pl)
                ' Every row shares the CmsFavorites context menu.
                pl.ContextMenuStrip = CmsFavorites

                '追加
                If Not parentPanel.Controls.ContainsKey(pl.Name) Then
                    parentPanel.Controls.Add(pl)
                    pl.BringToFront()
                End If
            End If
        End If
        Return pl
    End Function

End Class

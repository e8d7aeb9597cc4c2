' Handles the events of a configuration control and fills its captions from a language tree.
' Picking a preset in CtlCustomPresets1 loads it into the tooltip box, the value box and the image
' buttons, and edits in those boxes are written back to the selected preset. The GPS buttons store
' the chosen port in G_Config and raise events for a listener to act on. UpdateGPSInfo and
' ResetGPSInfo fill CtlGPSInfo1 and the status colour. SetLang needs G_LangWK to be set, while the
' name-rule preview methods do nothing until it is. Option Compare Text makes every "=" string
' test here ignore case, so "png" matches "PNG".
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Math
Imports System.Security.Cryptography

Imports NorsaLia
Imports NorneTia
Imports MireRen
Imports GSDBLib
Imports GSLang

'------------------------------------------------------------------------------
Partial Public Class CtlConfig
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Copies the picked preset into the editor, or clears the editor when the preset is unchecked.
	''' The TextChanged handlers are detached while the boxes are filled; otherwise each assignment
	''' would run CTxtPresetToolTip_TextChanged or CTxtPresetValue_TextChanged and write the same
	''' text straight back into the selected preset.
	''' </summary>
	Private Sub CtlCustomPresets1_PresetSelectedEvent(preset As ClsDBPresets.DBPresetInfo, checked As Boolean) Handles CtlCustomPresets1.PresetSelectedEvent
		If (checked) Then
			RemoveHandler CTxtPresetToolTip.TextChanged, AddressOf CTxtPresetToolTip_TextChanged
			RemoveHandler CTxtPresetValue.TextChanged, AddressOf CTxtPresetValue_TextChanged

			CTxtPresetToolTip.Text = preset.PresetTooltip
			CTxtPresetValue.Text = preset.PresetValue

			BtnPresetRemove.Enabled = True
			' CheckedEvent is detached for each button while its Checked state is set, so loading
			' a preset does not run m_PresetImages_CheckedEvent and get treated as the user
			' picking an image.
			For Each APicButton As CtlPicButton In m_PresetImages
				RemoveHandler APicButton.CheckedEvent, AddressOf m_PresetImages_CheckedEvent
				' The image number is parsed from the button name. For example "preset_3.png"
				' becomes "PRESET_3.PNG" after UCase, then "3" once both parts are removed, and
				' CInt gives 3. A name that leaves non-numeric text makes CInt throw.
				If (preset.PresetImage = CInt(Replace(Replace(UCase(APicButton.Name), "PRESET_", ""), ".PNG", ""))) Then
					APicButton.Checked = True
				Else
					APicButton.Checked = False
				End If
				AddHandler APicButton.CheckedEvent, AddressOf m_PresetImages_CheckedEvent
			Next

			' Reattached only after both boxes hold the new preset, so later typing goes back to
			' the preset.
			AddHandler CTxtPresetToolTip.TextChanged, AddressOf CTxtPresetToolTip_TextChanged
			AddHandler CTxtPresetValue.TextChanged, AddressOf CTxtPresetValue_TextChanged
		Else
			' In the cleared path the TextChanged handlers stay attached. These assignments only
			' reach the preset if SelectedIndex is still 0 or more.
			CTxtPresetToolTip.Text = ""
			CTxtPresetValue.Text = ""

			BtnPresetRemove.Enabled = False

			For Each APicButton As CtlPicButton In m_PresetImages
				' CheckedEvent stays attached here, so m_PresetImages_CheckedEvent runs for each
				' button that was checked.
				If (APicButton.Checked = True) Then APicButton.Checked = False
			Next
		End If
	End Sub

	''' <summary>
	''' Writes the tooltip back only while a preset is selected; a SelectedIndex of -1 means none
	''' is.
	''' </summary>
	Private Sub CTxtPresetToolTip_TextChanged(sender As System.Object, e As System.EventArgs) Handles CTxtPresetToolTip.TextChanged
		If (CtlCustomPresets1.SelectedIndex >= 0) Then
			CtlCustomPresets1.SelectedPresetToolTip = CTxtPresetToolTip.Text
		End If
	End Sub

	Private Sub CTxtPresetValue_TextChanged(sender As System.Object, e As System.EventArgs) Handles CTxtPresetValue.TextChanged
		If (CtlCustomPresets1.SelectedIndex >= 0) Then
			' Any text IsNumeric accepts, such as "12" or "12.5", goes to SelectedPresetValue
			' unchanged. Empty or non-numeric text such as "abc" stores 0 instead.
			If (IsNumeric(CTxtPresetValue.Text)) Then
				CtlCustomPresets1.SelectedPresetValue = CTxtPresetValue.Text
			Else
				CtlCustomPresets1.SelectedPresetValue = 0
			End If
		End If
	End Sub

	''' <summary>
	''' Sets every caption, header and combo item text from G_LangWK. The "commons" unit holds
	''' shared words, and "controls/ctlconfig" with its "TabClientConfig" branch holds this
	''' control's texts. G_LangWK must be set before this is called, because nothing here checks it
	''' for Nothing.
	''' </summary>
	Public Sub SetLang()
		'Language
		Dim LangCom As GSLang.ClsLangUnit = G_LangWK.GetUnit("commons")
		Dim LangConfig As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlconfig")
		Dim LangTabClientConfig As GSLang.ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlconfig").GetUnit("TabClientConfig")
		Dim LangTpCustomPresets As GSLang.ClsLangUnit = LangTabClientConfig.GetUnit("TpCustomPresets")
		Dim LangTpICam As GSLang.ClsLangUnit = LangConfig.GetUnit("TabClientConfig").GetUnit("TpICam")

		BtnLogBrowse.Text = LangCom.GetUnit("browse").GetText
		BtnPictureBrowse.Text = LangCom.GetUnit("browse").GetText
		BtnRecordBrowse.Text = LangCom.GetUnit("browse").GetText
		BtnRecordSaveAsBrowse.Text = LangCom.GetUnit("browse").GetText
		BtnImportFileBrowse.Text = LangCom.GetUnit("browse").GetText
		BtnConfigImport.Text = LangCom.GetUnit("import").GetText
		BtnConfigExport.Text = LangCom.GetUnit("export").GetText
		BtnOK.Text = LangCom.GetUnit("confirm").GetText
		BtnCancel.Text = LangCom.GetUnit("cancel").GetText
		GrpLang.Text = LangCom.GetUnit("lang").GetText

		TpBaseConfig.Text = LangTabClientConfig.GetUnit("TpBaseConfig").GetText
		TpDisk.Text = LangTabClientConfig.GetUnit("TpDisk").GetText
		TpIPC.Text = LangTabClientConfig.GetUnit("TpIPC").GetText
		TpICam.Text = LangTabClientConfig.GetUnit("TpICam").GetText
		TpGPS.Text = LangTabClientConfig.GetUnit("TpGPS").GetText
		GrpLog.Text = LangConfig.GetUnit("GrpLog").GetText
		CTxtLogFolder.CaptionL = LangConfig.GetUnit("GrpLog").GetUnit("CTxtLogFolder").GetText
		ChkOSDLog.Text = LangConfig.GetUnit("GrpLog").GetUnit("ChkOSDLog").GetText
		ChkGPSLog.Text = LangConfig.GetUnit("GrpLog").GetUnit("ChkGPSLog").GetText
		CSTxtLogTimeInterval.CaptionL = LangConfig.GetUnit("GrpLog").GetUnit("CSTxtLogTimeInterval").GetUnit("CaptionL").GetText
		CSTxtLogTimeInterval.CaptionR = LangConfig.GetUnit("GrpLog").GetUnit("CSTxtLogTimeInterval").GetUnit("CaptionR").GetText

		GrpSavePath.Text = LangConfig.GetUnit("GrpSavePath").GetText

		GrpPicture.Text = LangConfig.GetUnit("GrpPicture").GetText
		CTxtPictureFolder.CaptionL = LangConfig.GetUnit("GrpPicture").GetUnit("CTxtPictureFolder").GetText
		CTxtPictureNameRule.CaptionL = LangConfig.GetUnit("TabClientConfig").GetUnit("TpBaseConfig").GetUnit("CTxtPictureNameRule").GetText
		CCboPictureFormat.CaptionL = LangConfig.GetUnit("GrpPicture").GetUnit("CCboPictureFormat").GetText
		CCboPictureQuality.CaptionL = LangConfig.GetUnit("GrpPicture").GetUnit("CCboPictureQuality").GetText
		' SetItemText picks the item by its value, so "0", "1" and "2" must match the values the
		' combo was filled with.
		CCboPictureQuality.SetItemText("0", LangCom.GetUnit("best").GetText)
		CCboPictureQuality.SetItemText("1", LangCom.GetUnit("preferably").GetText)
		CCboPictureQuality.SetItemText("2", LangCom.GetUnit("normal").GetText)

		GrpRecord.Text = LangConfig.GetUnit("GrpRecord").GetText
		CTxtRecordFolder.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CTxtRecordFolder").GetText
		CTxtRecordNameRule.CaptionL = LangConfig.GetUnit("TabClientConfig").GetUnit("TpBaseConfig").GetUnit("CTxtRecordNameRule").GetText
		CTxtRecordSaveAs.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CTxtRecordSaveAs").GetText
		CCboRecordFormat.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CCboRecordFormat").GetText
		CCboRecordMode.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CCboRecordMode").GetText
		CCboRecordMode.SetItemText("0", LangCom.GetUnit("size").GetText)
		CCboRecordMode.SetItemText("1", LangCom.GetUnit("duration").GetText)

		' Rebuilds both "example" labels so that their prefix word is in the new language.
		DisplayPictureNameRule()
		DisplayRecordNameRule()

		' The duration combo is relabelled to match the current record mode. In duration mode item
		' values are seconds, so 60 is shown as "1 minutes". In size mode they are bytes, so 10 *
		' 1024 * 1024 = 10485760 is shown as "10 MB".
		If (CInt(CCboRecordMode.SelectedValue) = RecordModeEnum.Duration) Then
			CCboRecordDuration.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CCboRecordDuration").GetText
			CCboRecordDuration.SetItemText(60, "1 " & LangCom.GetUnit("minutes").GetText)
			CCboRecordDuration.SetItemText(120, "2 " & LangCom.GetUnit("minutes").GetText)
			CCboRecordDuration.SetItemText(180, "3 " & LangCom.GetUnit("minutes").GetText)
			CCboRecordDuration.SetItemText(240, "4 " & LangCom.GetUnit("minutes").GetText)
			CCboRecordDuration.SetItemText(300, "5 " & LangCom.GetUnit("minutes").GetText)
		Else
			CCboRecordDuration.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CCboRecordDuration1").GetText
			' The largest product, 800 * 1024 * 1024 = 838860800, still fits in Integer, whose
			' maximum is 2147483647.
			CCboRecordDuration.SetItemText(10 * 1024 * 1024, "10 MB") '10MB
			CCboRecordDuration.SetItemText(200 * 1024 * 1024, "200 MB") '200MB
			CCboRecordDuration.SetItemText(500 * 1024 * 1024, "500 MB") '500MB
			CCboRecordDuration.SetItemText(800 * 1024 * 1024, "800 MB") '800MB
		End If
		CCboRecordOverwrite.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CCboRecordOverwrite").GetText
		CCboRecordOverwrite.SetItemText("0", LangCom.GetUnit("no").GetText)
		CCboRecordOverwrite.SetItemText("1", LangCom.GetUnit("yes").GetText)
		CSTxtRecordWarningSpace.CaptionL = LangConfig.GetUnit("GrpRecord").GetUnit("CSTxtRecordWarningSpace").GetText

		GrpPreView.Text = LangConfig.GetUnit("GrpPreView").GetText
		CCboPreViewQuality.CaptionL = LangConfig.GetUnit("GrpPreView").GetUnit("CCboPreViewQuality").GetText
		CCboPreViewQuality.SetItemText("0", LangCom.GetUnit("Smooth").GetText)
		CCboPreViewQuality.SetItemText("1", LangCom.GetUnit("HD").GetText)
		CCboPreViewQuality.SetItemText("2", LangCom.GetUnit("Automatic").GetText)

		GrpImport.Text = LangConfig.GetUnit("GrpImport").GetText
		CTxtImportFile.CaptionL = LangConfig.GetUnit("GrpImport").GetUnit("CTxtImportFile").GetText

		GrpLogin.Text = LangConfig.GetUnit("GrpLogin").GetText
		ChkRememberPwd.Text = LangConfig.GetUnit("GrpLogin").GetUnit("ChkRememberPwd").GetText
		ChkAutoLogin.Text = LangConfig.GetUnit("GrpLogin").GetUnit("ChkAutoLogin").GetText
		ChkAutoPreview.Text = LangConfig.GetUnit("GrpLogin").GetUnit("ChkAutoPreview").GetText
		ChkPreload.Text = LangConfig.GetUnit("GrpLogin").GetUnit("ChkPreload").GetText

		' CustomPresetsPage
		TpCustomPresets.Text = LangTpCustomPresets.GetText
		BtnPresetAdd.Text = LangTpCustomPresets.GetUnit("BtnPresetAdd").GetText
		BtnPresetRemove.Text = LangTpCustomPresets.GetUnit("BtnPresetRemove").GetText
		CTxtPresetToolTip.CaptionL = LangTpCustomPresets.GetUnit("CTxtPresetToolTip").GetText
		CTxtPresetValue.CaptionL = LangTpCustomPresets.GetUnit("CTxtPresetValue").GetText
		GrpPresetImages.Text = LangTpCustomPresets.GetUnit("GrpPresetImages").GetText

		' tpDisk
		GrpDisk.Text = LangTabClientConfig.GetUnit("TpDisk").GetUnit("GrpDisk").GetText
		ChkDiskEnable.Text = LangTabClientConfig.GetUnit("TpDisk").GetUnit("GrpDisk").GetUnit("ChkDiskEnable").GetText
		' Each grid column's header is looked up by the column's Name. Renaming a column therefore
		' needs a matching entry under "CDgvDisk".
		For Each dgvCol As DataGridViewColumn In CDgvDisk.Columns
			dgvCol.HeaderText = LangTabClientConfig.GetUnit("TpDisk").GetUnit("GrpDisk").GetUnit("CDgvDisk").GetUnit(dgvCol.Name).GetText
		Next
		' "#x#" in the remark text is replaced with the application name from G_APP_NAME.
		LblDiskRemarks.Text = Replace(LangTabClientConfig.GetUnit("TpDisk").GetUnit("GrpDisk").GetUnit("LblDiskRemarks").GetText, "#x#", G_APP_NAME)

		' ICam
		GrpICamPreview.Text = LangTpICam.GetUnit("GrpICamPreview").GetText
		CSTxtICamPreview.CaptionL = LangTpICam.GetUnit("GrpICamPreview").GetUnit("CSTxtICamPreview").GetUnit("CaptionL").GetText
		CSTxtICamPreview.CaptionR = LangTpICam.GetUnit("GrpICamPreview").GetUnit("CSTxtICamPreview").GetUnit("CaptionR").GetText

		GrpICamPic.Text = LangTpICam.GetUnit("GrpICamPic").GetText
		CCboICamPicFormat.CaptionL = LangTpICam.GetUnit("GrpICamPic").GetUnit("CCboICamPicFormat").GetText
		CCboICamPicQuality.CaptionL = LangTpICam.GetUnit("GrpICamPic").GetUnit("CCboICamPicQuality").GetText
		CCboICamPicQuality.SetItemText("0", LangCom.GetUnit("best").GetText)
		CCboICamPicQuality.SetItemText("1", LangCom.GetUnit("preferably").GetText)
		CCboICamPicQuality.SetItemText("2", LangCom.GetUnit("normal").GetText)
		LblICamPicQuality.Text = LangTpICam.GetUnit("GrpICamPic").GetUnit("LblICamPicQuality").GetText

		GrpICamPicNMode.Text = LangTpICam.GetUnit("GrpICamPicNMode").GetText
		RdbICamPicNByFrame.Text = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("RdbICamPicNByFrame").GetText
		RdbICamPicNByTime.Text = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("RdbICamPicNByTime").GetText
		CSTxtICamPicNByFrame.CaptionL = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CSTxtICamPicNByFrame").GetUnit("CaptionL").GetText
		CSTxtICamPicNByFrame.CaptionR = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CSTxtICamPicNByFrame").GetUnit("CaptionR").GetText
		CSTxtICamPicNByTime.CaptionL = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CSTxtICamPicNByTime").GetText
		LblICamPicNByFrame.Text = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("LblICamPicNByFrame").GetText
		CCboICamPicNByTime.CaptionR = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CCboICamPicNByTime").GetUnit("CaptionR").GetText
		CCboICamPicNByTime.SetItemText("0", LangCom.GetUnit("time").GetUnit("second").GetText)
		CCboICamPicNByTime.SetItemText("1", LangCom.GetUnit("time").GetUnit("minute").GetText)
		CCboICamPicNByTime.SetItemText("2", LangCom.GetUnit("time").GetUnit("hour").GetText)
		CSTxtICamPicNByFrameStop.CaptionL = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CSTxtICamPicNByFrameStop").GetUnit("CaptionL").GetText
		CSTxtICamPicNByFrameStop.CaptionR = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CSTxtICamPicNByFrameStop").GetUnit("CaptionR").GetText
		CSTxtICamPicNByTimeStop.CaptionL = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CSTxtICamPicNByTimeStop").GetUnit("CaptionL").GetText
		LblICamPicNByFrameStop.Text = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("LblICamPicNByFrameStop").GetText
		CCboICamPicNByTimeStop.CaptionR = LangTpICam.GetUnit("GrpICamPicNMode").GetUnit("CCboICamPicNByTimeStop").GetUnit("CaptionR").GetText
		CCboICamPicNByTimeStop.SetItemText("0", LangCom.GetUnit("time").GetUnit("second").GetText)
		CCboICamPicNByTimeStop.SetItemText("1", LangCom.GetUnit("time").GetUnit("minute").GetText)
		CCboICamPicNByTimeStop.SetItemText("2", LangCom.GetUnit("time").GetUnit("hour").GetText)

		GrpICamBuffer.Text = LangTpICam.GetUnit("GrpICamBuffer").GetText
		CSTxtICamGetBuffer.CaptionL = LangTpICam.GetUnit("GrpICamBuffer").GetUnit("CSTxtICamGetBuffer").GetUnit("CaptionL").GetText
		CSTxtICamGetBuffer.CaptionR = LangTpICam.GetUnit("GrpICamBuffer").GetUnit("CSTxtICamGetBuffer").GetUnit("CaptionR").GetText
		CSTxtICamSaveBuffer.CaptionL = LangTpICam.GetUnit("GrpICamBuffer").GetUnit("CSTxtICamSaveBuffer").GetUnit("CaptionL").GetText
		CSTxtICamSaveBuffer.CaptionR = LangTpICam.GetUnit("GrpICamBuffer").GetUnit("CSTxtICamSaveBuffer").GetUnit("CaptionR").GetText

		GrpICamResendPacket.Text = LangTpICam.GetUnit("GrpICamResendPacket").GetText
		CSwICamResendPacket.CaptionL = LangTpICam.GetUnit("GrpICamResendPacket").GetUnit("CSwICamResendPacket").GetText
		CTbICamResendPacket.CaptionL = LangTpICam.GetUnit("GrpICamResendPacket").GetUnit("CTbICamResendPacket").GetText
		CSTxtICamResendPacketTimeout.CaptionL = LangTpICam.GetUnit("GrpICamResendPacket").GetUnit("CSTxtICamResendPacketTimeout").GetText

		' GPS
		GrpGPS.Text = LangTabClientConfig.GetUnit("TpGPS").GetUnit("GrpGPS").GetText
		CCboGPSPorts.CaptionL = LangTabClientConfig.GetUnit("TpGPS").GetUnit("CCboGPSPorts").GetText
		' The checkbox takes the same text as the start button, read from the "BtnGPSStart" unit.
		ChkGPSEnabled.Text = LangTabClientConfig.GetUnit("TpGPS").GetUnit("BtnGPSStart").GetText
		BtnGPSStart.Text = LangTabClientConfig.GetUnit("TpGPS").GetUnit("BtnGPSStart").GetText
		BtnGPSStop.Text = LangTabClientConfig.GetUnit("TpGPS").GetUnit("BtnGPSStop").GetText
		BtnGPSPortsRefresh.Text = LangTabClientConfig.GetUnit("TpGPS").GetUnit("BtnGPSPortsRefresh").GetText

		GrpGPSOSD.Text = LangTabClientConfig.GetUnit("TpGPS").GetUnit("GrpGPSOSD").GetText
		CCboGPSLat.CaptionL = LangTabClientConfig.GetUnit("TpGPS").GetUnit("CCboGPSLat").GetText
		CCboGPSLng.CaptionL = LangTabClientConfig.GetUnit("TpGPS").GetUnit("CCboGPSLng").GetText
		CCboGPSAlt.CaptionL = LangTabClientConfig.GetUnit("TpGPS").GetUnit("CCboGPSAlt").GetText


		' These item values match the branches in DisplayPictureNameRule and
		' DisplayRecordNameRule. Picture rules have three choices and record rules have two.
		CCboPictureNameRule.SetItemText("0", LangCom.GetUnit("datetime").GetText)
		CCboPictureNameRule.SetItemText("1", LangCom.GetUnit("framenumber").GetText)
		CCboPictureNameRule.SetItemText("2", LangCom.GetUnit("timestamp").GetText)

		CCboRecordNameRule.SetItemText("0", LangCom.GetUnit("datetime").GetText)
		CCboRecordNameRule.SetItemText("1", LangCom.GetUnit("increasingno").GetText)

		' The child controls set their own texts from the same language tree.
		CtlCustomPresets1.SetLang()
		CtlGPSInfo1.SetLang()
	End Sub

	''' <summary>
	''' A change of record mode rebuilds the duration list through InitRecordDuration, so its items
	''' switch between seconds and bytes.
	''' </summary>
	Private Sub CCboRecordMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboRecordMode.SelectedIndexChanged
		InitRecordDuration()
	End Sub

	''' <summary>
	''' Runs SetGPSStarted, saves the selected port to G_Config.GPSPort, then raises GPSStartEvent
	''' with the port name. The port is opened by whoever handles that event.
	''' </summary>
	Private Sub BtnGPSStart_Click(sender As Object, e As EventArgs) Handles BtnGPSStart.Click
		SetGPSStarted()

		G_Config.GPSPort = CCboGPSPorts.SelectedValue
		RaiseEvent GPSStartEvent(CCboGPSPorts.SelectedValue)
	End Sub

	''' <summary>
	''' Has no statements, so calling it changes nothing. BtnGPSStart_Click calls it before it saves
	''' the port.
	''' </summary>
	Public Sub SetGPSStarted()
	End Sub

	''' <summary>
	''' Runs SetGPSStop and then raises GPSStopEvent. G_Config.GPSPort is left as it was.
	''' </summary>
	Private Sub BtnGPSStop_Click(sender As Object, e As EventArgs) Handles BtnGPSStop.Click
		SetGPSStop()

		RaiseEvent GPSStopEvent()
	End Sub

	''' <summary>
	''' Has no statements, so the stop click only raises GPSStopEvent.
	''' </summary>
	Public Sub SetGPSStop()
	End Sub

	''' <summary>
	''' On each timer tick the GPS panel's system time is set to the local clock.
	''' </summary>
	Private Sub TmrSystem_Tick(sender As Object, e As EventArgs) Handles TmrSystem.Tick
		CtlGPSInfo1.SysTime = Now
	End Sub

	''' <summary>
	''' Shows one GPS fix in CtlGPSInfo1 and turns the status label green. Its signature matches
	''' UpdateGPSInfoDelegate below.
	''' </summary>
	Public Sub UpdateGPSInfo(gpsInfo As NorsaLia.ClsGPS.GPSInfoStructure)
		CtlGPSInfo1.NS = "GPS"
		' The coordinate system comes from G_Config.GPSCoord. "GCJ02" and "BD09" pick those
		' fields, and any other value, including an empty one, falls back to WGS84.
		If (G_Config.GPSCoord = "GCJ02") Then
			CtlGPSInfo1.LatitudeDMS = gpsInfo.LatitudeGCJ02
			CtlGPSInfo1.LongitudeDMS = gpsInfo.LongitudeGCJ02
		ElseIf (G_Config.GPSCoord = "BD09") Then
			CtlGPSInfo1.LatitudeDMS = gpsInfo.LatitudeBD09
			CtlGPSInfo1.LongitudeDMS = gpsInfo.LongitudeBD09
		Else
			CtlGPSInfo1.LatitudeDMS = gpsInfo.LatitudeWGS84
			CtlGPSInfo1.LongitudeDMS = gpsInfo.LongitudeWGS84
		End If
		CtlGPSInfo1.Altitude = gpsInfo.Altitude
		' The fix time arrives as a yyyyMMddHHmmss string and is turned into a Date for display.
		CtlGPSInfo1.NSTime = ClsUtility.yyyyMMddHHmmss2Date(gpsInfo.DT.yyyyMMddHHmmss)
		CtlGPSInfo1.Sats = gpsInfo.SatsUsed
		LblGPSStatus.BackColor = Color.Green
	End Sub

	''' <summary>
	''' Clears the panel and turns the status label red. The date 1900-01-01 stands for "no time"
	''' because NSTime takes a Date, not Nothing.
	''' </summary>
	Public Sub ResetGPSInfo()
		CtlGPSInfo1.NS = ""
		CtlGPSInfo1.LatitudeDMS = ""
		CtlGPSInfo1.LongitudeDMS = ""
		CtlGPSInfo1.Altitude = 0
		CtlGPSInfo1.NSTime = ClsUtility.yyyyMMdd2Date("19000101")
		CtlGPSInfo1.Sats = 0
		LblGPSStatus.BackColor = Color.Red
	End Sub

	''' <summary>
	''' Refreshing the list of ports runs InitGPS again.
	''' </summary>
	Private Sub BtnGPSPortsRefresh_Click(sender As Object, e As EventArgs) Handles BtnGPSPortsRefresh.Click
		InitGPS()
	End Sub

	''' <summary>
	''' Each radio button enables only its own panel. Switching modes fires both handlers, so one
	''' panel turns on and the other turns off.
	''' </summary>
	Private Sub RdbICamPicNByFrame_CheckedChanged(sender As Object, e As EventArgs) Handles RdbICamPicNByFrame.CheckedChanged
		PlICamPicNByFrame.Enabled = RdbICamPicNByFrame.Checked
	End Sub

	Private Sub RdbICamPicNByTime_CheckedChanged(sender As Object, e As EventArgs) Handles RdbICamPicNByTime.CheckedChanged
		PlICamPicNByTime.Enabled = RdbICamPicNByTime.Checked
	End Sub

	''' <summary>
	''' The frame-count stop box can be edited only while its checkbox is ticked.
	''' </summary>
	Private Sub ChkICamPicNByFrameStop_CheckedChanged(sender As Object, e As EventArgs) Handles ChkICamPicNByFrameStop.CheckedChanged
		CSTxtICamPicNByFrameStop.Enabled = ChkICamPicNByFrameStop.Checked
	End Sub

	''' <summary>
	''' The time stop needs both the number and its unit, so both controls follow the checkbox.
	''' </summary>
	Private Sub ChkICamPicNByTimeStop_CheckedChanged(sender As Object, e As EventArgs) Handles ChkICamPicNByTimeStop.CheckedChanged
		CSTxtICamPicNByTimeStop.Enabled = ChkICamPicNByTimeStop.Checked
		CCboICamPicNByTimeStop.Enabled = ChkICamPicNByTimeStop.Checked
	End Sub

	''' <summary>
	''' Quality can be chosen only for JPG or PNG, and the case of the format value does not matter.
	''' Any other format disables the quality combo.
	''' </summary>
	Private Sub CCboICamPicFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboICamPicFormat.SelectedIndexChanged
		If (CCboICamPicFormat.SelectedValue = "JPG") OrElse (CCboICamPicFormat.SelectedValue = "PNG") Then
			CCboICamPicQuality.Enabled = True
		Else
			CCboICamPicQuality.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Toggles the check cell on every click in that column. A Nothing value counts as unchecked,
	''' so the first click sets it to True. The header row, whose RowIndex is -1, is ignored.
	''' </summary>
	Private Sub CDgvDisk_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CDgvDisk.CellClick
		If e.RowIndex >= 0 Then
			If e.ColumnIndex = colDiskChecked.Index Then
				Dim dgvRow As DataGridViewRow = CDgvDisk.Rows(e.RowIndex)
				If (dgvRow.Cells(e.ColumnIndex).Value Is Nothing) OrElse (CBool(dgvRow.Cells(e.ColumnIndex).Value) = False) Then
					dgvRow.Cells(e.ColumnIndex).Value = True
				Else
					dgvRow.Cells(e.ColumnIndex).Value = False
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Shared by both name-rule boxes. Letters, digits, "_" and Backspace are let through, and any
	''' other typed key is dropped by setting Handled. Char.IsLetterOrDigit also accepts non-Latin
	''' letters.
	''' </summary>
	Private Sub CTxtPictureNameRule_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles CTxtPictureNameRule.KeyPress, CTxtRecordNameRule.KeyPress
		If ((Not Char.IsLetterOrDigit(e.KeyChar)) AndAlso (e.KeyChar <> "_"c)) Then
			If (e.KeyChar <> ChrW(Keys.Back)) Then
				e.Handled = True
			End If
		End If
	End Sub

	''' <summary>
	''' Typing in the prefix box refreshes its preview.
	''' </summary>
	Private Sub CTxtPictureNameRule_TextChanged(sender As Object, e As EventArgs) Handles CTxtPictureNameRule.TextChanged
		DisplayPictureNameRule()
	End Sub

	''' <summary>
	''' Choosing another naming rule refreshes the picture preview.
	''' </summary>
	Private Sub CCboPictureNameRule_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboPictureNameRule.SelectedIndexChanged
		DisplayPictureNameRule()
	End Sub

	''' <summary>
	''' Typing in the prefix box refreshes its preview.
	''' </summary>
	Private Sub CTxtRecordNameRule_TextChanged(sender As Object, e As EventArgs) Handles CTxtRecordNameRule.TextChanged
		DisplayRecordNameRule()
	End Sub

	''' <summary>
	''' Choosing another naming rule refreshes the record preview.
	''' </summary>
	Private Sub CCboRecordNameRule_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CCboRecordNameRule.SelectedIndexChanged
		DisplayRecordNameRule()
	End Sub

	''' <summary>
	''' Builds the preview as the "example" word, a colon, the typed prefix and a sample suffix.
	''' Rule "0" gives a 17-digit local time down to milliseconds, "1" gives "01" and "2" gives the
	''' Unix timestamp. Any other value gives no suffix. It does nothing until G_LangWK is set, so
	''' it can run during setup.
	''' </summary>
	Private Sub DisplayPictureNameRule()

		If (G_LangWK Is Nothing = False) Then
			Dim LangWKCom As GSLang.ClsLangUnit = G_LangWK.GetUnit("commons")
			Dim Tmp As String = ""
			If (CCboPictureNameRule.SelectedValue = "0") Then
				Tmp = Format(Now, "yyyyMMddHHmmssfff")
			ElseIf (CCboPictureNameRule.SelectedValue = "1") Then
				Tmp = "01"
			ElseIf (CCboPictureNameRule.SelectedValue = "2") Then
				' PadLeft widens the timestamp to 16 characters, so a 10-digit value gets six
				' leading zeros.
				Tmp = CStr(ClsUtility.DateTimeToUnixTimestamp(Now)).PadLeft(16, "0"c)
			End If
			LblPictureNameRule.Text = LangWKCom.GetUnit("example").GetText() & ":" & CTxtPictureNameRule.Text & Tmp
		End If

	End Sub

	''' <summary>
	''' Same pattern as DisplayPictureNameRule, but only rules "0" (local time) and "1" (the sample
	''' "01") add a suffix.
	''' </summary>
	Private Sub DisplayRecordNameRule()

		If (G_LangWK Is Nothing = False) Then
			Dim LangWKCom As GSLang.ClsLangUnit = G_LangWK.GetUnit("commons")
			Dim Tmp As String = ""
			If (CCboRecordNameRule.SelectedValue = "0") Then
				Tmp = Format(Now, "yyyyMMddHHmmssfff")
			ElseIf (CCboRecordNameRule.SelectedValue = "1") Then
				Tmp = "01"
			End If
			LblRecordNameRule.Text = LangWKCom.GetUnit("example").GetText & ":" & CTxtRecordNameRule.Text & Tmp
		End If

	End Sub

	''' <summary>
	''' Delegate types for the control's events. GPSStartEventEventHandler passes the port name
	''' taken from CCboGPSPorts.
	''' </summary>
	Public Delegate Sub CancelButtonClickedEventHandler()
	Public Delegate Sub GPSStartEventEventHandler(portName As String)
	Public Delegate Sub GPSStopEventEventHandler()
	Public Delegate Sub LangChangedEventHandler(langID As Integer)
	Public Delegate Sub OKButtonClickedEventHandler()
	''' <summary>
	''' Matches UpdateGPSInfo's signature, so it can hold a reference to that method.
	''' </summary>
	Public Delegate Sub UpdateGPSInfoDelegate(gpsInfo As NorsaLia.ClsGPS.GPSInfoStructure)

End Class

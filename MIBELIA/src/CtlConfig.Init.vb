' Fills the configuration user control from the global settings in G_Config, taking captions from
' the language tree in G_LangWK. Init is the entry point. It first removes tab pages the current
' user may not see. It then loads each combo box with localized items and selects the stored
' value, falling back to a fixed index when the stored value matches no item. Last, it calls the
' helper initializers for naming rules, record size or duration, disks, preset icons, GPS, aid
' addresses and ICam capture settings. Order matters: InitRecordDuration reads the record mode
' combo, so that combo must be filled and selected first. Option Compare Text makes every = and <>
' string comparison here case-insensitive, including the user name check and the ICam field tests.
Option Compare Text

Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Security

Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices
Imports System.Management

Imports System.Drawing.Imaging

Imports NorsaLia
Imports MireRen
Imports NorneTia
Imports NorneTia.ModConst
Imports NorneTia.ModDecl
Imports GSLang
Imports GSLicense
Imports GSXml

Imports Emgu.CV
Imports Emgu.CV.Structure
Imports Emgu.CV.UI
Imports Emgu.CV.CvEnum
Imports Emgu.CV.Util


Imports System.Web.UI.HtmlControls

Imports CsiOnvifWrapper

Partial Public Class CtlConfig
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Measures how long InitializeComponent takes and logs the elapsed milliseconds; the ?.
    ''' operator skips logging while G_Log is still Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Dim sw As Stopwatch = New Stopwatch()
        sw.Start()
        ' 此方法為設計工具所需。
        ' 請不要使用程式碼編輯器修改它。
        InitializeComponent()

        sw.Stop()
        G_Log?.WriteLog(Me.Name & ".InitializeComponent elapsed:" & sw.ElapsedMilliseconds & "ms")
    End Sub

    ''' <summary>
    ''' Exposes the preview combo's selected value as an Integer. It returns -1 when nothing numeric
    ''' is selected or when reading or converting the value throws, so callers can treat any
    ''' negative result as "no valid choice".
    ''' </summary>
    Public Property PreViewQuality As Integer
        Get
            Dim iResult As Integer
            Try
                If IsNumeric(CCboPreViewQuality.SelectedValue) Then
                    iResult = CInt(CCboPreViewQuality.SelectedValue)
                Else
                    iResult = -1
                End If
            Catch ex As Exception
                iResult = -1
            End Try
            Return iResult
        End Get
        Set(value As Integer)
            CCboPreViewQuality.SelectedValue = value
        End Set
    End Property

    ''' <summary>
    ''' Loads every control from G_Config. Each combo follows the same pattern: clear, add localized
    ''' items, apply the stored value, then pick a default index if SelectedIndex is still -1.
    ''' </summary>
    Public Sub Init()
        Dim clsCommonLgUnit As ClsLangUnit = G_LangWK.GetUnit("commons")
        Dim sDefaultText As String
        ' Only the super user keeps the custom presets, SDK local config and aid tabs. Because of
        ' Option Compare Text, a login name that differs from the super user's name only in letter
        ' case counts as the super user.
        If G_Users.CurrentLoginUser.Username <> G_SuperUser.Username Then
            ' Each Contains test lets Init run again after a page has already been removed.
            If TabClientConfig.TabPages.Contains(TpCustomPresets) Then
                TabClientConfig.TabPages.Remove(TpCustomPresets)
            End If

            If TabClientConfig.TabPages.Contains(TpSDKLocalCfg) Then
                TabClientConfig.TabPages.Remove(TpSDKLocalCfg)
            End If

            If TabClientConfig.TabPages.Contains(TpAid) Then
                TabClientConfig.TabPages.Remove(TpAid)
            End If
        End If

        ' The disk tab is removed for every user, although InitDisk still fills its grid below.
        If TabClientConfig.TabPages.Contains(TpDisk) Then
            TabClientConfig.TabPages.Remove(TpDisk)
        End If

        'picture format
        CCboPictureFormat.Items.Clear()
        CCboPictureFormat.AddItem(PictureFormatEnum.BMP.ToString, PictureFormatEnum.BMP.ToString, -1)
        CCboPictureFormat.AddItem(PictureFormatEnum.JPG.ToString, PictureFormatEnum.JPG.ToString, -1)
        ' If the stored format is not one of the listed items, SelectedIndex stays -1 and the
        ' first item (BMP) is selected.
        If CCboPictureFormat.Items.Count > 0 Then
            CCboPictureFormat.SelectedValue = G_Config.PictureFormat
            If CCboPictureFormat.SelectedIndex = -1 Then
                CCboPictureFormat.SelectedIndex = 0
            End If
        End If

        ''icam count
        CSTxtICamPreview.Value = G_Config.ICamPreview

        'picture format
        CCboICamPicFormat.Items.Clear()
        CCboICamPicFormat.AddItem(PictureFormatEnum.BMP.ToString, PictureFormatEnum.BMP.ToString, -1)
        CCboICamPicFormat.AddItem(PictureFormatEnum.RAW.ToString, PictureFormatEnum.RAW.ToString, -1)
        CCboICamPicFormat.AddItem(PictureFormatEnum.JPG.ToString, PictureFormatEnum.JPG.ToString, -1)
        CCboICamPicFormat.AddItem(PictureFormatEnum.TIFF.ToString, PictureFormatEnum.TIFF.ToString, -1)
        If CCboICamPicFormat.Items.Count > 0 Then
            ' The ICam format list has four entries (BMP, RAW, JPG, TIFF), unlike the two-entry
            ' picture format list above, and falls back to BMP.
            CCboICamPicFormat.SelectedValue = G_Config.ICamPicFormat
            If CCboICamPicFormat.SelectedIndex = -1 Then
                CCboICamPicFormat.SelectedIndex = 0
            End If
        End If

        'picture quality
        CCboPictureQuality.Items.Clear()
        ' Quality items show localized text but store PictureQualityEnum values, so SelectedValue
        ' matches G_Config.PictureQuality as a number.
        sDefaultText = clsCommonLgUnit.GetUnit("best").GetText
        CCboPictureQuality.AddItem(sDefaultText, PictureQualityEnum.Best, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("preferably").GetText
        CCboPictureQuality.AddItem(sDefaultText, PictureQualityEnum.Preferably, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("normal").GetText
        CCboPictureQuality.AddItem(sDefaultText, PictureQualityEnum.Normal, -1)
        If CCboPictureQuality.Items.Count > 0 Then
            CCboPictureQuality.SelectedValue = G_Config.PictureQuality
            If CCboPictureQuality.SelectedIndex = -1 Then
                CCboPictureQuality.SelectedIndex = 0
            End If
        End If


        'picture quality
        CCboICamPicQuality.Items.Clear()
        sDefaultText = clsCommonLgUnit.GetUnit("best").GetText
        CCboICamPicQuality.AddItem(sDefaultText, PictureQualityEnum.Best, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("preferably").GetText
        CCboICamPicQuality.AddItem(sDefaultText, PictureQualityEnum.Preferably, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("normal").GetText
        CCboICamPicQuality.AddItem(sDefaultText, PictureQualityEnum.Normal, -1)
        If CCboICamPicQuality.Items.Count > 0 Then
            CCboICamPicQuality.SelectedValue = G_Config.ICamPicQuality
            If CCboICamPicQuality.SelectedIndex = -1 Then
                CCboICamPicQuality.SelectedIndex = 0
            End If
        End If


        'record format
        CCboRecordFormat.Items.Clear()
        CCboRecordFormat.AddItem(VideoFormatEnum.MP4.ToString, VideoFormatEnum.MP4.ToString, -1)
        CCboRecordFormat.AddItem(VideoFormatEnum.ASF.ToString, VideoFormatEnum.ASF.ToString, -1)
        If CCboRecordFormat.Items.Count > 0 Then
            CCboRecordFormat.SelectedValue = G_Config.RecordFormat
            If CCboRecordFormat.SelectedIndex = -1 Then
                CCboRecordFormat.SelectedIndex = 0
            End If
        End If

        'record mode
        CCboRecordMode.Items.Clear()
        sDefaultText = clsCommonLgUnit.GetUnit("size").GetText
        ' The record mode must be selected here before InitRecordDuration runs, because that
        ' method builds its list from this selection.
        CCboRecordMode.AddItem(sDefaultText, RecordModeEnum.Size, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("duration").GetText
        CCboRecordMode.AddItem(sDefaultText, RecordModeEnum.Duration, -1)
        If CCboRecordMode.Items.Count > 0 Then
            CCboRecordMode.SelectedValue = G_Config.RecordMode
            If CCboRecordMode.SelectedIndex = -1 Then
                CCboRecordMode.SelectedIndex = 0
            End If
        End If

        'record overwrite
        CCboRecordOverwrite.Items.Clear()
        sDefaultText = clsCommonLgUnit.GetUnit("no").GetText
        ' Overwrite is stored as 0 or 1 and shown as localized no or yes.
        CCboRecordOverwrite.AddItem(sDefaultText, 0, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("yes").GetText
        CCboRecordOverwrite.AddItem(sDefaultText, 1, -1)
        If CCboRecordOverwrite.Items.Count > 0 Then
            CCboRecordOverwrite.SelectedValue = G_Config.RecordOverwrite
            If CCboRecordOverwrite.SelectedIndex = -1 Then
                ' Unlike most combos, the fallback is index 1 ("yes"), so an unmatched stored
                ' value enables overwrite.
                CCboRecordOverwrite.SelectedIndex = 1
            End If
        End If

        'record warning space
        CSTxtRecordWarningSpace.Value = G_Config.RecordWarningSpace

        'record duration
        InitRecordDuration()


        'preview quality 
        CCboPreViewQuality.Items.Clear()
        sDefaultText = clsCommonLgUnit.GetUnit("Smooth").GetText
        CCboPreViewQuality.AddItem(sDefaultText, PreviewQualityEnum.Smooth, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("HD").GetText
        CCboPreViewQuality.AddItem(sDefaultText, PreviewQualityEnum.HD, -1)
        sDefaultText = clsCommonLgUnit.GetUnit("Automatic").GetText
        CCboPreViewQuality.AddItem(sDefaultText, PreviewQualityEnum.Automatic, -1)
        If CCboPreViewQuality.Items.Count > 0 Then
            CCboPreViewQuality.SelectedValue = G_Config.PreViewQuality
            If CCboPreViewQuality.SelectedIndex = -1 Then
                ' The fallback index 1 selects HD, the second item, rather than the first.
                CCboPreViewQuality.SelectedIndex = 1
            End If
        End If


        'picture folder
        CTxtPictureFolder.Text = G_Config.PictureFolder

        'Log Folder
        CTxtLogFolder.Text = G_Config.LogFolder
        ChkOSDLog.Checked = G_Config.OSDLog
        ChkGPSLog.Checked = G_Config.GPSLog
        CSTxtLogTimeInterval.Value = G_Config.LogTimeInterval


        'picture name rule
        InitPictureNameRule()

        'record  folder
        CTxtRecordFolder.Text = G_Config.RecordFolder

        'record name rule
        InitRecordNameRule()


        'record  save as
        CTxtRecordSaveAs.Text = G_Config.RecordSaveAs


        ' The remember-password box is checked only when both a user id and a password are stored.
        ' Otherwise the box is left in whatever state it already has, not explicitly cleared.
        If Not String.IsNullOrEmpty(G_Config.RememberUid) AndAlso
            Not String.IsNullOrEmpty(G_Config.RememberPwd) Then
            ChkRememberPwd.Checked = True
        End If

        'auto login
        ChkAutoLogin.Checked = G_Config.AutoLogin

        'auto preview
        ChkAutoPreview.Checked = G_Config.AutoPreview

        'preload
        ChkPreload.Checked = G_Config.Preload

        'language
        CCboLang.Items.Clear()
        ' Only languages whose LangID appears in the license's LangList are offered.
        For Each oLang As ClsLang In G_LangWK.GetLangs()
            If G_License.LangList.Contains(oLang.LangID) Then
                CCboLang.AddItem(oLang.LangDesc, oLang.LangID, -1)
            End If
        Next
        ' The stored language id is applied only when numeric. When it matches nothing, the first
        ' licensed language is chosen, and with no licensed languages the combo stays empty with
        ' no selection.
        If IsNumeric(G_Config.CurrentLangID) Then
            CCboLang.SelectedValue = G_Config.CurrentLangID
        End If
        If CCboLang.SelectedIndex < 0 Then
            If CCboLang.Items.Count > 0 Then
                CCboLang.SelectedIndex = 0
            End If
        End If


        'custom presets
        CtlCustomPresets1.Init()

        'init images
        InitPresetImages()
        BtnPresetRemove.Enabled = False

        'local
        If G_Users.CurrentLoginUser.Username = G_SuperUser.Username Then
            ' Local general settings are loaded only for the super user, the same condition that
            ' keeps the SDK local tab visible.
            LoadLocalGeneralCfg()
        End If

        'disk
        InitDisk()

        'GPS
        InitGPS()

        InitAid()

        InitICam()

        CtlGPSInfo1.Init(G_LangWK)
    End Sub
    ''' <summary>
    ''' PictureNameRule is stored as "prefix,mode", for example "IMG,1", which shows "IMG" as the
    ''' prefix and selects frame number. Mode codes are "0" date-time, "1" frame number and "2"
    ''' timestamp. The split needs at least two parts, because ary(1) is read unconditionally.
    ''' </summary>
    Private Sub InitPictureNameRule()
        Dim clsCommonLgUnit As ClsLangUnit = G_LangWK.GetUnit("commons")

        Dim sPicNameRule As String
        Dim ary() As String
        sPicNameRule = G_Config.PictureNameRule
        ary = Split(sPicNameRule, ",")
        CTxtPictureNameRule.Text = ary(0)
        CCboPictureNameRule.Items.Clear()
        CCboPictureNameRule.AddItem(clsCommonLgUnit.GetUnit("datetime").GetText, "0", -1)
        CCboPictureNameRule.AddItem(clsCommonLgUnit.GetUnit("framenumber").GetText, "1", -1)
        CCboPictureNameRule.AddItem(clsCommonLgUnit.GetUnit("timestamp").GetText, "2", -1)
        CCboPictureNameRule.SelectedValue = ary(1)
    End Sub
    ''' <summary>
    ''' RecordNameRule uses the same "prefix,mode" form with two modes: "0" for date-time and "1"
    ''' for an increasing number. For example, "REC,0" gives prefix "REC" with date-time naming.
    ''' </summary>
    Private Sub InitRecordNameRule()
        Dim clsCommonLgUnit As ClsLangUnit = G_LangWK.GetUnit("commons")

        Dim sRecordNameRule As String
        Dim ary() As String

        sRecordNameRule = G_Config.RecordNameRule
        ary = Split(sRecordNameRule, ",")
        CTxtRecordNameRule.Text = ary(0)
        CCboRecordNameRule.Items.Clear()
        CCboRecordNameRule.AddItem(clsCommonLgUnit.GetUnit("datetime").GetText, "0", -1)
        CCboRecordNameRule.AddItem(clsCommonLgUnit.GetUnit("increasingno").GetText, "1", -1)
        CCboRecordNameRule.SelectedValue = ary(1)
    End Sub

    ''' <summary>
    ''' Lists only fixed drives in the disk grid, with total, used and free space plus the free
    ''' ratio. For example, 500 GB total with 125 GB free shows "25.00%".
    ''' </summary>
    Private Sub InitDisk()
        Dim drives As DriveInfo() = DriveInfo.GetDrives()
        ChkDiskEnable.Checked = G_Config.DiskEnabled

        CDgvDisk.Rows.Clear()

        For Each di As DriveInfo In drives

            If di.DriveType = DriveType.Fixed Then

                Dim total As Long = di.TotalSize
                Dim used As Long = di.TotalSize - di.AvailableFreeSpace
                Dim remaining As Long = di.AvailableFreeSpace
                Dim remainingRatio As Double = remaining / total * 100

                Dim dgvRow As DataGridViewRow
                dgvRow = CDgvDisk.AddNewRow
                dgvRow.Cells(colDiskName.Name).Value = di.Name
                dgvRow.Cells(colDiskSize.Name).Value = ClsUtility.FormatBytes(total)
                dgvRow.Cells(colDiskUsed.Name).Value = ClsUtility.FormatBytes(used)
                dgvRow.Cells(colDiskRemaining.Name).Value = ClsUtility.FormatBytes(remaining)
                dgvRow.Cells(colDiskRemainingRatio.Name).Value = remainingRatio.ToString("0.00") & "%"

                ' G_Config.Disks holds drive names each followed by "|", for example "C:\|D:\|". A
                ' drive is ticked when its name plus "|" occurs anywhere in that string.
                If G_Config.Disks.IndexOf(di.Name & "|") >= 0 Then
                    dgvRow.Cells(colDiskChecked.Name).Value = True
                Else
                    dgvRow.Cells(colDiskChecked.Name).Value = False
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds the record limit list from the record mode. Duration mode offers 1 to 5 minutes
    ''' stored as seconds (60 to 300). Size mode offers 10, 200, 500 and 800 MB stored as bytes, for
    ''' example 800 MB = 838860800. The caption is swapped to match the mode.
    ''' </summary>
    Private Sub InitRecordDuration()
        Dim clsCommonLgUnit As ClsLangUnit = G_LangWK.GetUnit("commons")

        CCboRecordDuration.Items.Clear()
        ' CInt on the mode combo's value assumes Init has already filled that combo and set a
        ' selection.
        If CInt(CCboRecordMode.SelectedValue) = RecordModeEnum.Duration Then
            Dim clsControlsLgUnit As ClsLangUnit = G_LangWK.GetUnit("controls")
            Dim clsCtlConfigLgUnit As ClsLangUnit = clsControlsLgUnit.GetUnit("ctlconfig")

            CCboRecordDuration.CaptionL = clsCtlConfigLgUnit.GetUnit("GrpRecord").GetUnit("CCboRecordDuration").GetText

            '1min	2min	3min	 4min	 5min 
            CCboRecordDuration.AddItem("1 " & clsCommonLgUnit.GetUnit("minute").GetText, (60), -1)
            CCboRecordDuration.AddItem("2 " & clsCommonLgUnit.GetUnit("minutes").GetText, (60 * 2), -1)
            CCboRecordDuration.AddItem("3 " & clsCommonLgUnit.GetUnit("minutes").GetText, (60 * 3), -1)
            CCboRecordDuration.AddItem("4 " & clsCommonLgUnit.GetUnit("minutes").GetText, (60 * 4), -1)
            CCboRecordDuration.AddItem("5 " & clsCommonLgUnit.GetUnit("minutes").GetText, (60 * 5), -1)
        Else
            Dim clsControlsLgUnit As ClsLangUnit = G_LangWK.GetUnit("controls")
            Dim clsCtlConfigLgUnit As ClsLangUnit = clsControlsLgUnit.GetUnit("ctlconfig")

            CCboRecordDuration.CaptionL = clsCtlConfigLgUnit.GetUnit("GrpRecord").GetUnit("CCboRecordDuration1").GetText
            '10M	200M	500M	 800M	
            CCboRecordDuration.AddItem("10 MB", (1024 * 1024 * 10), -1)
            CCboRecordDuration.AddItem("200 MB", (1024 * 1024 * 200), -1)
            CCboRecordDuration.AddItem("500 MB", (1024 * 1024 * 500), -1)
            CCboRecordDuration.AddItem("800 MB", (1024 * 1024 * 800), -1)
        End If
        If CCboRecordDuration.Items.Count > 0 Then
            CCboRecordDuration.SelectedValue = G_Config.RecordDuration
            ' A stored value that is not in the current list falls back to the largest entry. For
            ' example, a stored 600 seconds in duration mode becomes 300.
            If CCboRecordDuration.SelectedIndex = -1 Then
                If CInt(CCboRecordMode.SelectedValue) = RecordModeEnum.Duration Then
                    CCboRecordDuration.SelectedValue = (60 * 5)
                Else
                    CCboRecordDuration.SelectedValue = (1024 * 1024 * 800)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Scans data\icons under the startup folder and creates one 32x32 check-mode picture button
    ''' for each file whose name starts with "PRESET_". Each button is named after its file and its
    ''' Index equals its array position. The method returns quietly if the folder is missing.
    ''' Buttons are appended to m_PresetImages and FlpPresetImages without clearing either first.
    ''' </summary>
    Private Sub InitPresetImages()
        Dim sRootDir As String = Application.StartupPath & "\data\icons"
        If Not ExistsDirectory(sRootDir) Then
            Exit Sub
        End If
        Dim sFiles() As String = System.IO.Directory.GetFiles(sRootDir)
        Dim ary() As String

        For Each sFile As String In sFiles
            ary = Split(sFile, IO.Path.DirectorySeparatorChar) ' under Mono GetFiles joins the name with "/"
            ' Only the file name after the last separator is checked, and UCase makes the "PRESET_"
            ' prefix case-insensitive.
            If UCase(ary(ary.Length - 1)).StartsWith("PRESET_") Then
                If m_PresetImages Is Nothing Then
                    ReDim m_PresetImages(0)
                Else
                    ' ReDim Preserve with the current Length as the new upper bound grows the
                    ' array by exactly one. For example, length 3 becomes bounds 0..3, which is
                    ' length 4.
                    ReDim Preserve m_PresetImages(m_PresetImages.Length)
                End If
                m_PresetImages(m_PresetImages.Length - 1) = New MireRen.CtlPicButton

                m_PresetImages(m_PresetImages.Length - 1).Index = m_PresetImages.Length - 1
                m_PresetImages(m_PresetImages.Length - 1).IsShowCaption = False
                m_PresetImages(m_PresetImages.Length - 1).CheckMode = True
                ' The icon file stays open (and locked) while the image is alive.
                m_PresetImages(m_PresetImages.Length - 1).Image = Image.FromStream(IO.File.OpenRead(sFile))
                m_PresetImages(m_PresetImages.Length - 1).Size = New System.Drawing.Size(32, 32)
                m_PresetImages(m_PresetImages.Length - 1).NormalImageSize = 32
                m_PresetImages(m_PresetImages.Length - 1).Name = ary(ary.Length - 1)

                FlpPresetImages.Controls.Add(m_PresetImages(m_PresetImages.Length - 1))

                ' Every button reports checks through the shared m_PresetImages_CheckedEvent
                ' handler, which can tell buttons apart by Index or Name.
                AddHandler m_PresetImages(m_PresetImages.Length - 1).CheckedEvent, AddressOf m_PresetImages_CheckedEvent
            End If

        Next


    End Sub
    ''' <summary>
    ''' Fills the ICam capture controls. Defaults are set first: by frame every 1 with stop at 1000,
    ''' by time every 1 second with stop at 5 seconds, and both stop boxes unchecked. The defaults
    ''' stay in place unless ICamPicN has exactly six comma-separated fields.
    ''' </summary>
    Private Sub InitICam()
        Dim clsCommonLgUnit As ClsLangUnit = G_LangWK.GetUnit("commons")

        Dim ary() As String = Split(G_Config.ICamPicN, ",")
        CSTxtICamPicNByFrame.Value = 1
        CSTxtICamPicNByFrameStop.Value = 1000
        CSTxtICamPicNByTime.Value = 1
        CSTxtICamPicNByTimeStop.Value = 5
        ChkICamPicNByFrameStop.Checked = False
        ChkICamPicNByTimeStop.Checked = False

        CCboICamPicNByTime.Items.Clear()
        CCboICamPicNByTime.AddItem(clsCommonLgUnit.GetUnit("time").GetUnit("second").GetText, "0", -1)
        CCboICamPicNByTime.AddItem(clsCommonLgUnit.GetUnit("time").GetUnit("minute").GetText, "1", -1)
        CCboICamPicNByTime.AddItem(clsCommonLgUnit.GetUnit("time").GetUnit("hour").GetText, "2", -1)
        CCboICamPicNByTime.SelectedIndex = 0

        CCboICamPicNByTimeStop.Items.Clear()
        CCboICamPicNByTimeStop.AddItem(clsCommonLgUnit.GetUnit("time").GetUnit("second").GetText, "0", -1)
        CCboICamPicNByTimeStop.AddItem(clsCommonLgUnit.GetUnit("time").GetUnit("minute").GetText, "1", -1)
        CCboICamPicNByTimeStop.AddItem(clsCommonLgUnit.GetUnit("time").GetUnit("hour").GetText, "2", -1)
        CCboICamPicNByTimeStop.SelectedIndex = 0

        ' The six fields are mode, interval, interval unit, stop flag, stop value and stop unit.
        ' Unit codes are "0" seconds, "1" minutes and "2" hours. For example, "1,10,1,1,2,2" means
        ' every 10 minutes with stop enabled at 2 hours.
        If ary.Length = 6 Then
            If ary(0) = "1" Then
                RdbICamPicNByTime.Checked = True
                CSTxtICamPicNByTime.Value = ary(1)
                CCboICamPicNByTime.SelectedValue = ary(2)

                If ary(3) = "1" Then
                    ChkICamPicNByTimeStop.Checked = True
                Else
                    ChkICamPicNByTimeStop.Checked = False
                End If

                CSTxtICamPicNByTimeStop.Value = ary(4)
                CCboICamPicNByTimeStop.SelectedValue = ary(5)
            Else
                ' Any mode other than "1" means by frame. Here only the interval, stop flag and
                ' stop value are read, and both unit fields are ignored.
                RdbICamPicNByFrame.Checked = True
                CSTxtICamPicNByFrame.Value = ary(1)

                If ary(3) = "1" Then
                    ChkICamPicNByFrameStop.Checked = True
                Else
                    ChkICamPicNByFrameStop.Checked = False
                End If

                CSTxtICamPicNByFrameStop.Value = ary(4)
            End If
        Else
            RdbICamPicNByFrame.Checked = True
        End If

        CSTxtICamGetBuffer.Value = G_Config.ICamGetBuff
        CSTxtICamSaveBuffer.Value = G_Config.ICamSaveBuff
    End Sub

    ''' <summary>
    ''' Lists the local host's IPv4 addresses ("InterNetwork" family) for the aid tab. The first
    ''' address is selected before the stored AidIP is applied, so the selection that results when
    ''' AidIP is not in the list depends on how the combo handles an unmatched SelectedValue.
    ''' </summary>
    Private Sub InitAid()
        Dim hostName As String
        Dim ipHost As IPHostEntry
        hostName = System.Net.Dns.GetHostName()
        ipHost = Dns.GetHostEntry(hostName)

        CCboAidIPSelect.Items.Clear()
        For Each ipa As IPAddress In ipHost.AddressList
            If ipa.AddressFamily.ToString = "InterNetwork" Then
                CCboAidIPSelect.AddItem(ipa.ToString, ipa.ToString, -1)
            End If
        Next

        If CCboAidIPSelect.Items.Count > 0 Then
            CCboAidIPSelect.SelectedIndex = 0
        End If

        CCboAidIPSelect.SelectedValue = G_Config.AidIP
    End Sub
End Class

' Runs the general settings page of the configuration control and its buttons. InitGPS and
' LoadLocalGeneralCfg fill the page: GPS ports found by a WMI lookup, OSD slot choices, and a
' general config block read from the network SDK through unmanaged memory. BtnOK_Click copies
' every control back into the shared G_Config object and saves it, then saves the presets. It then
' either writes the SDK block (for the super user) or sets a record file size, and raises the
' control's events last. Export stages config, point and device backups in a temp folder and
' compresses them with ClsGZip; import extracts them into a fresh folder and restores them. Option
' Compare Text makes string = and <> comparisons here case-insensitive, including the username
' check in BtnOK_Click.
Option Compare Text

Imports System.Drawing
Imports System.Management
Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports MireRen
Imports GSLang
Imports NorneTia
Imports NorneTia.ModUtility
Imports Point = System.Drawing.Point

Partial Public Class CtlConfig
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Fills the GPS group from G_Config, lists serial ports that have a matching Plug and Play
    ''' device, and enables or disables the GPS buttons by whether any port was found.
    ''' </summary>
    Private Sub InitGPS()
        ResetGPSInfo() '恢复系统设置的经纬度信息
        CtlGPSInfo1.Coordinate = G_Config.GPSCoord
        ChkGPSEnabled.Checked = G_Config.GPSEnabled
        CCboGPSPorts.Items.Clear()
        Dim _gpsPortName As String
        Dim _ports As String() = SerialPort.GetPortNames()
        Dim _index As Integer = 0
        Do While (_index < _ports.Length)
            _gpsPortName = _ports(_index)
            ' Looks for a PnP entity whose caption contains "(COMx)" so the list can show the
            ' device's friendly caption while storing the bare port name as the item value.
            Dim _query As ManagementObjectSearcher = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_PnPEntity WHERE Caption LIKE '%(" + _gpsPortName + ")%'")
            Dim _collection As ManagementObjectCollection = _query.Get()

            ' Only the first matching device is added; a port with no matching PnP entity is left
            ' out of the list entirely.
            For Each _mObj As ManagementObject In _collection
                CCboGPSPorts.AddItem(_mObj.GetPropertyValue("Caption"), _gpsPortName, -1)
                Exit For
            Next
            _collection.Dispose()
            _query.Dispose()

            _index += 1
        Loop

        ' With no usable port, GPS is switched off and its checkbox is locked, so the next OK
        ' saves GPSEnabled as False.
        If CCboGPSPorts.Items.Count > 0 Then
            If String.IsNullOrEmpty(G_Config.GPSPort) Then
                CCboGPSPorts.SelectedIndex = 0
            Else
                CCboGPSPorts.SelectedValue = G_Config.GPSPort
            End If
            BtnGPSStart.Enabled = True
            ChkGPSEnabled.Enabled = True
        Else
            BtnGPSStart.Enabled = False
            ChkGPSEnabled.Enabled = False
            ChkGPSEnabled.Checked = False
        End If

        InitGPSOSDCombox(CCboGPSLat)
        InitGPSOSDCombox(CCboGPSLng)
        InitGPSOSDCombox(CCboGPSAlt)
        ' GPSOSD is stored as "lat,lng,alt" by BtnOK_Click; any other number of parts is ignored
        ' and all three boxes stay on NONE.
        If Not String.IsNullOrEmpty(G_Config.GPSOSD) Then
            Dim _tmps() As String = Split(G_Config.GPSOSD, ",")
            If _tmps.Length = 3 Then
                CCboGPSLat.SelectedValue = _tmps(0)
                CCboGPSLng.SelectedValue = _tmps(1)
                CCboGPSAlt.SelectedValue = _tmps(2)
            End If
        End If

        ' Stop stays disabled until a GPS session has been started.
        BtnGPSStop.Enabled = False
        TmrSystem.Enabled = True
    End Sub

    ''' <summary>
    ''' Gives an OSD selector six choices: NONE with value "-1", then "OSD 0" to "OSD 4" with values
    ''' 0 to 4, and preselects NONE.
    ''' </summary>
    Private Sub InitGPSOSDCombox(ByVal cbo As CtlComboBox)
        cbo.Items.Clear()
        cbo.AddItem("NONE", "-1", -1)
        For _i As Integer = 0 To 4
            cbo.AddItem("OSD " & _i, _i, -1)
        Next
        cbo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Makes the preset picture buttons behave like a radio group: the sender takes the new state
    ''' and every other button is unchecked. The handler is detached before Checked is set and
    ''' reattached afterwards, so changing another button's state cannot re-enter this method. When
    ''' the sender is checked, its Name becomes the preset image; when it is unchecked, -1 clears
    ''' the choice.
    ''' </summary>
    Private Sub m_PresetImages_CheckedEvent(sender As Object, [checked] As Boolean)
        For Each _pic As CtlPicButton In m_PresetImages
            RemoveHandler _pic.CheckedEvent, AddressOf m_PresetImages_CheckedEvent
            If sender Is _pic Then
                _pic.Checked = [checked]
                If [checked] Then
                    CtlCustomPresets1.SelectedPresetImage = _pic.Name
                Else
                    CtlCustomPresets1.SelectedPresetImage = -1
                End If
            Else
                _pic.Checked = False
            End If

            AddHandler _pic.CheckedEvent, AddressOf m_PresetImages_CheckedEvent
        Next
    End Sub

    ''' <summary>
    ''' Reads the SDK's local general config (type code 17, the same code SetLocalGeneralCfg writes)
    ''' into a buffer sized to the structure. It copies the structure out and frees the buffer
    ''' before touching the UI.
    ''' </summary>
    Private Sub LoadLocalGeneralCfg()
        Dim _dwSize As Integer = Marshal.SizeOf(GetType(ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG))
        Dim _lpGeneralCfg As New ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG
        Dim _ptrGeneralCfg As IntPtr = Marshal.AllocHGlobal(_dwSize)
        Dim _ret As Boolean = ClsHCNet.NET_DVR_GetSDKLocalCfg(17, _ptrGeneralCfg)
        _lpGeneralCfg = Marshal.PtrToStructure(_ptrGeneralCfg, GetType(ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG))
        Marshal.FreeHGlobal(_ptrGeneralCfg)

        ' Each selector is reset to its first entry; the values 0 and 1 match the byte fields of
        ' the SDK structure they are bound to.
        With CCboExceptionCbDirectly
            .Items.Clear()
            .AddItem("通过线程池异常回调", 0, -1)
            .AddItem("直接异常回调给上层", 1, -1)
            .SelectedIndex = 0
        End With
        With CCboNotSplitRecordFile
            .Items.Clear()
            .AddItem("切片", 0, -1)
            .AddItem("不切片", 1, -1)
            .SelectedIndex = 0
        End With
        With CCboResumeUpgradeEnable
            .Items.Clear()
            .AddItem("关闭", 0, -1)
            .AddItem("开启", 1, -1)
            .SelectedIndex = 0
        End With
        With CCboAlarmJsonPictureSeparate
            .Items.Clear()
            .AddItem("不分离", 0, -1)
            .AddItem("分离", 1, -1)
            .SelectedIndex = 0
        End With

        CTxtFileSize.Text = ""
        CTxtResumeUpgradeTimeout.Text = ""


        ' Only a successful read overwrites the defaults; on failure the selectors stay at index 0
        ' and both text boxes stay empty.
        If _ret Then
            CCboExceptionCbDirectly.SelectedValue = _lpGeneralCfg.byExceptionCbDirectly
            CCboNotSplitRecordFile.SelectedValue = _lpGeneralCfg.byNotSplitRecordFile
            CCboResumeUpgradeEnable.SelectedValue = _lpGeneralCfg.byResumeUpgradeEnable
            CCboAlarmJsonPictureSeparate.SelectedValue = _lpGeneralCfg.byAlarmJsonPictureSeparate

            CTxtFileSize.Text = _lpGeneralCfg.i64FileSize
            CTxtResumeUpgradeTimeout.Text = _lpGeneralCfg.dwResumeUpgradeTimeout
        End If
    End Sub

    ''' <summary>
    ''' Read-modify-write: fetches the current block first so that fields this page does not show
    ''' keep their values. It then overwrites the six page fields, writes the block back, and on
    ''' success reloads the page to show what the SDK now holds.
    ''' </summary>
    Private Function SetLocalGeneralCfg() As Boolean
        Dim _dwSize As Integer = Marshal.SizeOf(GetType(ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG))
        Dim _lpGeneralCfg As New ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG
        Dim _ptrGeneralCfg As IntPtr = Marshal.AllocHGlobal(_dwSize)
        Try
            Dim _ret As Boolean = ClsHCNet.NET_DVR_GetSDKLocalCfg(17, _ptrGeneralCfg)
            ' The early return still runs the Finally block, so the buffer is freed on every path.
            If Not _ret Then
                Return False
            End If
            _lpGeneralCfg = Marshal.PtrToStructure(_ptrGeneralCfg, GetType(ClsHCNet.NET_DVR_LOCAL_GENERAL_CFG))

            _lpGeneralCfg.byExceptionCbDirectly = CCboExceptionCbDirectly.SelectedValue
            _lpGeneralCfg.byNotSplitRecordFile = CCboNotSplitRecordFile.SelectedValue
            _lpGeneralCfg.byResumeUpgradeEnable = CCboResumeUpgradeEnable.SelectedValue
            _lpGeneralCfg.byAlarmJsonPictureSeparate = CCboAlarmJsonPictureSeparate.SelectedValue
            ' The text boxes are converted implicitly; non-numeric or out-of-range text throws,
            ' which is logged below and makes the method return False.
            _lpGeneralCfg.i64FileSize = CTxtFileSize.Text
            _lpGeneralCfg.dwResumeUpgradeTimeout = CTxtResumeUpgradeTimeout.Text

            Marshal.StructureToPtr(_lpGeneralCfg, _ptrGeneralCfg, False)
            _ret = ClsHCNet.NET_DVR_SetSDKLocalCfg(17, _ptrGeneralCfg)
            If _ret Then
                LoadLocalGeneralCfg()
            End If
            Return _ret
        Catch ex As Exception
            G_Log.WriteLog("SetLocalGeneralCfg Exception:" & ex.Message)
            Return False
        Finally
            ' The unmanaged buffer is freed once here on success, failure or exception.
            Marshal.FreeHGlobal(_ptrGeneralCfg)
        End Try
    End Function

    ''' <summary>
    ''' Lets the user pick the picture folder. An empty box falls back to StartupPath\Data\Pictures,
    ''' created first if missing so the dialog opens on an existing folder. Only OK changes the text
    ''' box; Cancel leaves it as it was.
    ''' </summary>
    Private Sub BtnPictureBrowse_Click(sender As Object, e As EventArgs) Handles BtnPictureBrowse.Click
        Dim _dlg As New FolderBrowserDialog
        _dlg.ShowNewFolderButton = True
        Dim _Path As String = CTxtPictureFolder.Text
        If String.IsNullOrEmpty(_Path) Then
            _Path = Application.StartupPath + "\" & "Data\Pictures"
            If ExistsDirectory(_Path) Then
                _dlg.SelectedPath = _Path
            Else
                CreateDirectory(_Path)
                _dlg.SelectedPath = _Path
            End If
        Else
            _dlg.SelectedPath = _Path
        End If
        Try
            If _dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _Path = _dlg.SelectedPath
                CTxtPictureFolder.Text = _Path
            End If
        Catch ex As Exception
            G_Log.WriteLog("BtnPictureBrowse_Click Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the picture folder, with StartupPath\Data\Records as the fallback.
    ''' </summary>
    Private Sub BtnRecordBrowse_Click(sender As Object, e As EventArgs) Handles BtnRecordBrowse.Click
        Dim _dlg As New FolderBrowserDialog
        _dlg.ShowNewFolderButton = True
        Dim _Path As String = CTxtRecordFolder.Text
        If String.IsNullOrEmpty(_Path) Then
            _Path = Application.StartupPath + "\" & "Data\Records"
            If ExistsDirectory(_Path) Then
                _dlg.SelectedPath = _Path
            Else
                CreateDirectory(_Path)
                _dlg.SelectedPath = _Path
            End If
        Else
            _dlg.SelectedPath = _Path
        End If
        Try
            If _dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _Path = _dlg.SelectedPath
                CTxtRecordFolder.Text = _Path
            End If
        Catch ex As Exception
            G_Log.WriteLog("BtnRecordBrowse_Click Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Data\Records fallback as the record folder, so both boxes start in one place
    ''' until the user changes one.
    ''' </summary>
    Private Sub BtnRecordSaveAsBrowse_Click(sender As Object, e As EventArgs) Handles BtnRecordSaveAsBrowse.Click
        Dim _dlg As New FolderBrowserDialog
        _dlg.ShowNewFolderButton = True
        Dim _Path As String = CTxtRecordSaveAs.Text
        If String.IsNullOrEmpty(_Path) Then
            _Path = Application.StartupPath + "\" & "Data\Records"
            If ExistsDirectory(_Path) Then
                _dlg.SelectedPath = _Path
            Else
                CreateDirectory(_Path)
                _dlg.SelectedPath = _Path
            End If
        Else
            _dlg.SelectedPath = _Path
        End If
        Try
            If _dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _Path = _dlg.SelectedPath
                CTxtRecordSaveAs.Text = _Path
            End If
        Catch ex As Exception
            G_Log.WriteLog("BtnRecordSaveAsBrowse_Click Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every control on the page into G_Config, saves it, saves the presets, applies
    ''' recording settings, and updates the language. OKButtonClicked is raised only after all of
    ''' that.
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        '保存到系统配置文件
        G_Config.LogFolder = CTxtLogFolder.Text
        G_Config.OSDLog = ChkOSDLog.Checked
        G_Config.GPSLog = ChkGPSLog.Checked
        G_Config.LogTimeInterval = CSTxtLogTimeInterval.Value

        G_Config.PictureFolder = CTxtPictureFolder.Text
        ' Name rules are stored as "text,selectedValue", for example "IMG_,2".
        G_Config.PictureNameRule = CTxtPictureNameRule.Text & "," & CCboPictureNameRule.SelectedValue
        G_Config.PictureFormat = CCboPictureFormat.SelectedValue
        G_Config.ICamPreview = CSTxtICamPreview.Value
        G_Config.ICamPicFormat = CCboICamPicFormat.SelectedValue
        G_Config.PictureQuality = CCboPictureQuality.SelectedValue
        G_Config.DiskEnabled = ChkDiskEnable.Checked
        ' Disks is rebuilt from scratch as a list of checked disk names, each followed by "|", for
        ' example "C:|D:|". Rows whose check cell holds Nothing are skipped.
        G_Config.Disks = ""
        For Each _row As DataGridViewRow In CDgvDisk.Rows
            If _row.Cells(colDiskChecked.Name).Value IsNot Nothing Then
                If CBool(_row.Cells(colDiskChecked.Name).Value) Then
                    G_Config.Disks &= CStr(_row.Cells(colDiskName.Name).Value) & "|"
                End If
            End If
        Next
        G_Config.ICamPicQuality = CCboICamPicQuality.SelectedValue

        G_Config.RecordFolder = CTxtRecordFolder.Text
        G_Config.RecordNameRule = CTxtRecordNameRule.Text & "," & CCboRecordNameRule.SelectedValue
        G_Config.RecordSaveAs = CTxtRecordSaveAs.Text
        G_Config.RecordFormat = CCboRecordFormat.SelectedValue
        G_Config.RecordMode = CCboRecordMode.SelectedValue
        G_Config.RecordDuration = CCboRecordDuration.SelectedValue
        G_Config.RecordOverwrite = CCboRecordOverwrite.SelectedValue
        G_Config.RecordWarningSpace = CSTxtRecordWarningSpace.Value
        G_Config.PreViewQuality = CCboPreViewQuality.SelectedValue

        ' ICamPicN holds six comma-separated fields; the first is 1 for capture by time and 0 for
        ' capture by frame. For example, by time every 5, unit index 2, stop enabled after 10,
        ' unit index 1 gives "1,5,2,1,10,1".
        If RdbICamPicNByTime.Checked Then
            G_Config.ICamPicN = "1"
            G_Config.ICamPicN &= "," & CSTxtICamPicNByTime.Value
            G_Config.ICamPicN &= "," & CCboICamPicNByTime.SelectedIndex
            G_Config.ICamPicN &= "," & CStr(IIf(ChkICamPicNByTimeStop.Checked, "1", "0"))
            G_Config.ICamPicN &= "," & CSTxtICamPicNByTimeStop.Value
            G_Config.ICamPicN &= "," & CCboICamPicNByTimeStop.SelectedIndex
        Else
            G_Config.ICamPicN = "0"
            G_Config.ICamPicN &= "," & CSTxtICamPicNByFrame.Value
            G_Config.ICamPicN &= "," & CCboICamPicNByTime.SelectedIndex
            G_Config.ICamPicN &= "," & CStr(IIf(ChkICamPicNByFrameStop.Checked, "1", "0"))
            G_Config.ICamPicN &= "," & CSTxtICamPicNByFrameStop.Value
            G_Config.ICamPicN &= "," & CCboICamPicNByTimeStop.SelectedIndex
        End If

        G_Config.ICamGetBuff = CSTxtICamGetBuffer.Value
        G_Config.ICamSaveBuff = CSTxtICamSaveBuffer.Value
        G_Config.GPSEnabled = ChkGPSEnabled.Checked
        G_Config.GPSCoord = CtlGPSInfo1.Coordinate
        G_Config.GPSPort = CCboGPSPorts.SelectedValue
        ' Written in the "lat,lng,alt" form that InitGPS splits back into the three OSD selectors.
        G_Config.GPSOSD = CCboGPSLat.SelectedValue & "," & CCboGPSLng.SelectedValue & "," & CCboGPSAlt.SelectedValue
        G_Config.AidIP = CCboAidIPSelect.SelectedValue

        ' Unchecking Remember clears the stored credentials; checking it keeps whatever is already
        ' stored, because this method never sets them.
        If (Not ChkRememberPwd.Checked) Then
            G_Config.RememberUid = ""
            G_Config.RememberPwd = ""
        End If
        G_Config.AutoLogin = ChkAutoLogin.Checked
        G_Config.AutoPreview = ChkAutoPreview.Checked
        G_Config.Preload = ChkPreload.Checked
        ' G_Config is saved here, after every field is assigned and before the presets and SDK
        ' settings are applied.
        G_Config.SaveConfig()

        '保存摄像头预置位
        CtlCustomPresets1.SavePresets()

        '当前登录用户是否超级用户
        If (G_Users.CurrentLoginUser.Username = G_SuperUser.Username) Then
            ' The super user path writes the SDK general block; its Boolean result is not checked
            ' here.
            SetLocalGeneralCfg()
        Else
            ' In Size mode RecordDuration is taken as the file size (CULng throws on non-numeric
            ' text); any other mode uses the fixed size 104857600.
            If G_Config.RecordMode = RecordModeEnum.Size Then
                SetRecordFileSize(CULng(G_Config.RecordDuration))
            Else
                SetRecordFileSize(104857600)
            End If
        End If

        '更新系统语言
        If (G_LangWK.CurrentLangID <> CInt(CCboLang.SelectedValue)) Then
            G_LangWK.CurrentLangID = CCboLang.SelectedValue
            G_Config.CurrentLangID = CCboLang.SelectedValue
            RaiseEvent LangChanged(G_LangWK.CurrentLangID)
        End If

        ' Raised last, so listeners see the saved config and the updated language.
        RaiseEvent OKButtonClicked()
    End Sub

    ''' <summary>
    ''' Cancel copies nothing back, so G_Config keeps the values it had before the page was edited.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        RaiseEvent CancelButtonClicked()
    End Sub

    ''' <summary>
    ''' Same fallback pattern with StartupPath\Data\Logs, but without a Try block around the dialog.
    ''' </summary>
    Private Sub BtnLogBrowse_Click(sender As Object, e As EventArgs) Handles BtnLogBrowse.Click
        Dim _dlg As New FolderBrowserDialog
        _dlg.ShowNewFolderButton = True
        Dim _Path As String = CTxtLogFolder.Text
        If String.IsNullOrEmpty(_Path) Then
            _Path = Application.StartupPath + "\" & "Data\Logs"
            If ExistsDirectory(_Path) Then
                _dlg.SelectedPath = _Path
            Else
                CreateDirectory(_Path)
                _dlg.SelectedPath = _Path
            End If
        Else
            _dlg.SelectedPath = _Path
        End If

        If _dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _Path = _dlg.SelectedPath
            CTxtLogFolder.Text = _Path
        End If
    End Sub

    ''' <summary>
    ''' Picks a backup file to import. An empty box opens the Backups folder, created if missing; an
    ''' existing file is preselected; a missing file falls back to the Backups folder. The "*.bak*"
    ''' filter also matches extensions such as ".bak1".
    ''' </summary>
    Private Sub BtnImportFileBrowse_Click(sender As Object, e As EventArgs) Handles BtnImportFileBrowse.Click
        Dim _dlg As New OpenFileDialog
        Dim _nFile As String = CTxtImportFile.Text
        Dim _BakPath As String = Application.StartupPath + "\" & "Data\Backups"
        If String.IsNullOrEmpty(_nFile) Then
            _nFile = _BakPath & "\MIBELIA_Config.bak"
            If ExistsDirectory(_BakPath) Then
                _dlg.InitialDirectory = _BakPath
            Else
                CreateDirectory(_BakPath)
                _dlg.InitialDirectory = _BakPath
            End If
        Else
            If ExistsFile(_nFile) Then
                _dlg.FileName = _nFile
            Else
                _dlg.InitialDirectory = _BakPath
            End If
        End If
        _dlg.Filter = "bak (*.bak*)|*.bak*"
        If _dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _nFile = _dlg.FileName
            CTxtImportFile.Text = _nFile
        End If
    End Sub

    Private Sub BtnConfigExport_Click(sender As Object, e As EventArgs) Handles BtnConfigExport.Click
        Dim _dlg As New SaveFileDialog
        Dim _nFile As String = CTxtImportFile.Text
        Dim _BakPath As String = Application.StartupPath + "\" & "Data\Backups"
        ' The import file box supplies the default export name; an empty box falls back to
        ' MIBELIA_Config.bak in the backups folder.
        If String.IsNullOrEmpty(_nFile) Then
            _nFile = _BakPath & "\MIBELIA_Config.bak"
            If ExistsDirectory(_BakPath) Then
                _dlg.InitialDirectory = _BakPath
            Else
                CreateDirectory(_BakPath)
                _dlg.InitialDirectory = _BakPath
            End If
        End If
        ' An existing file supplies both the folder and the name; otherwise the dialog starts in
        ' Backups with the default name.
        If ExistsFile(_nFile) Then
            _dlg.InitialDirectory = New FileInfo(_nFile).DirectoryName
            _dlg.FileName = New FileInfo(_nFile).Name
        Else
            _dlg.InitialDirectory = _BakPath
            _dlg.FileName = "MIBELIA_Config.bak"
        End If
        _dlg.Filter = "bak (*.bak*)|*.bak*"
        ' The staging folder sits under the dialog's initial directory, not under the folder the
        ' user finally chooses.
        Dim _Folder As String = _dlg.InitialDirectory & "\bakTemp"
        If _dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Top-level files left from an earlier export are deleted so they are not packed into
            ' the new archive.
            If ExistsDirectory(_Folder) Then
                For Each _file In Directory.GetFiles(_Folder)
                    File.Delete(_file)
                Next
            Else
                CreateDirectory(_Folder)
            End If

            '备份系统配置、位置和设备
            G_Config.BackupConfig(_Folder)
            G_Points.BackupPoints(_Folder)
            G_Devices.BackupDevices(_Folder)

            ' Mid is 1-based, so starting at Length - 3 takes the last four characters. For
            ' "a.bak" (length 5), Mid from 2 gives ".bak", which UCase turns into ".BAK" and the
            ' file is used as is; a name without that ending gets ".bak" appended.
            If _dlg.FileName.Length > 3 AndAlso UCase(Mid(_dlg.FileName, _dlg.FileName.Length - 3, 4)) = ".BAK" Then
                ClsGZip.Compress(_Folder, _dlg.FileName)
            Else
                ClsGZip.Compress(_Folder, _dlg.FileName & ".bak")
            End If
            ' The staging folder is removed once the archive is written.
            DeleteDirectory(_Folder)
        End If
    End Sub

    ''' <summary>
    ''' Imports a backup: it checks the path, extracts into a new folder after the user confirms,
    ''' restores whichever parts are present, then deletes the extracted folder.
    ''' </summary>
    Private Sub BtnConfigImport_Click(sender As Object, e As EventArgs) Handles BtnConfigImport.Click
        Dim _nFile As String = CTxtImportFile.Text
        Dim _ToFolder As String = Application.StartupPath + "\" & "Data\Backups\MIBELIA_Config\"
        Dim _i As Integer = 0
        Dim _Msg As String
        Dim _Unit As ClsLangUnit = G_LangWK.GetUnit("controls").GetUnit("ctlconfig")

        If Not String.IsNullOrEmpty(_nFile) Then
            If ExistsFile(_nFile) Then
                ' Picks the first unused folder name (MIBELIA_Config, MIBELIA_Config1, MIBELIA_Config2,
                ' ...) so an earlier extraction is never overwritten.
                Do While (ExistsDirectory(_ToFolder))
                    _i += 1
                    _ToFolder = Application.StartupPath + "\" & "Data\Backups\MIBELIA_Config" & _i & "\"
                Loop
                CreateDirectory(_ToFolder)

                ' "#x#" in the localized confirmation text is replaced by the chosen file path.
                _Msg = Replace(_Unit.GetUnit("GrpImport").GetUnit("msgs").GetUnit("000").GetText, "#x#", _nFile)
                '导入系统配置、位置和设备
                If MsgBox(_Msg, vbYesNo, G_MSG_TITLE) = MsgBoxResult.Yes Then
                    ClsGZip.DeCompress(_nFile, _ToFolder)
                    ' Each of the three JSON files is restored only if it exists, so an archive
                    ' holding just some of them still imports those parts.
                    If ExistsFile(_ToFolder & "\dt_config.json") Then
                        G_Config.RestoreConfig(_ToFolder & "\dt_config.json")
                    End If
                    If ExistsFile(_ToFolder & "\dt_points.json") Then
                        G_Points.RestorePoints(_ToFolder & "\dt_points.json")
                    End If
                    If ExistsFile(_ToFolder & "\dt_devices.json") Then
                        G_Devices.RestoreDevices(_ToFolder & "\dt_devices.json")
                    End If
                End If
                ' The extraction folder is deleted whether or not the user confirmed the import.
                DeleteDirectory(_ToFolder)
            Else
                ' The file path is set but the file does not exist.
                _Msg = _Unit.GetUnit("GrpImport").GetUnit("msgs").GetUnit("001").GetText
                MsgBox(_Msg, vbExclamation, G_MSG_TITLE)
            End If
        Else
            ' The import path box is empty.
            _Msg = _Unit.GetUnit("GrpImport").GetUnit("msgs").GetUnit("002").GetText
            MsgBox(_Msg, vbExclamation, G_MSG_TITLE)
        End If
    End Sub

    ''' <summary>
    ''' Auto login depends on remembered credentials, so unchecking Remember also turns auto login
    ''' off.
    ''' </summary>
    Private Sub ChkRememberPwd_CheckedChanged(sender As Object, e As EventArgs) Handles ChkRememberPwd.CheckedChanged
        If Not ChkRememberPwd.Checked Then
            ChkAutoLogin.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Auto login is accepted only when a user ID and password are both stored. It then forces
    ''' Remember on; otherwise the check is undone. Undoing it re-enters this handler with Checked
    ''' False, which does nothing.
    ''' </summary>
    Private Sub ChkAutoLogin_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAutoLogin.CheckedChanged
        If ChkAutoLogin.Checked Then
            If Not String.IsNullOrEmpty(G_Config.RememberUid) AndAlso Not String.IsNullOrEmpty(G_Config.RememberPwd) Then
                ChkRememberPwd.Checked = True
            Else
                ChkAutoLogin.Checked = False
            End If
        End If
    End Sub

    Private Sub BtnPresetAdd_Click(sender As Object, e As EventArgs) Handles BtnPresetAdd.Click
        CtlCustomPresets1.AddPreset()
    End Sub

    ''' <summary>
    ''' Removal runs only when a preset is selected (SelectedIndex of 0 or more).
    ''' </summary>
    Private Sub BtnPresetRemove_Click(sender As Object, e As EventArgs) Handles BtnPresetRemove.Click
        If CtlCustomPresets1.SelectedIndex >= 0 Then
            CtlCustomPresets1.RemovePreset()
        End If
    End Sub

End Class

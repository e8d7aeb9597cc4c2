Option Compare Text

Imports GSDBLib
Imports NorneTia

''' <summary>
''' Typed settings store over the dt_config table: the whole table is read into memory once, each
''' property reads or writes one name/value row there, and nothing reaches the database until
''' SaveConfig runs. Getters that find a row missing or empty write their default into the in-memory
''' table first, so reading a property can add rows that a later SaveConfig persists.
''' </summary>
Public Class ClsDBConfig


    ''' <summary>
    ''' In-memory copy of dt_config that every property, SaveConfig and BackupConfig work on. It is
    ''' set by LoadConfig and swapped for the restored table by RestoreConfig.
    ''' </summary>
    Private m_ConfigDT As DataTable

    ''' <summary>
    ''' Member names are used through ToString as column names, so they must spell the real
    ''' dt_config columns exactly.
    ''' </summary>
    Public Enum ConfigColumnsEnum
        config_name
        config_value
    End Enum

    ''' <summary>
    ''' Each member's ToString text is the key stored in config_name. Renaming a member changes the
    ''' key it looks up, so rows already saved under the old name would no longer be found. Some
    ''' members here have no property in this class.
    ''' </summary>
    Public Enum ConfigNameEnum
        LogFolder
        OSDLog
        LogTimeInterval
        PictureFolder
        PictureNameRule
        PictureFormat
        PictureQuality
        DiskEnabled
        Disks
        ICamPreview
        ICamPicFormat
        ICamPicQuality
        ICamPicN
        ICamGetBuff
        ICamSaveBuff
        RecordFolder
        RecordNameRule
        RecordSaveAs
        RecordFormat
        RecordMode
        RecordDuration
        RecordOverwrite
        RecordWarningSpace
        AutoLogin
        RememberUid
        RememberPwd
        AutoPreview
        LastPreview
        MonitorCount
        CurrentLangID
        BARLUSVersion
        LastUpgrade
        GPSEnabled
        GPSLog
        GPSCoord
        GPSPort
        GPSOSD
        AidIP
        PreViewQuality
        Preload
    End Enum

    ''' <summary>
    ''' The table is loaded during construction, so a database failure in LoadConfig surfaces as an
    ''' exception from New and no half-built instance is returned.
    ''' </summary>
    Public Sub New()
        Init()
    End Sub

    Private Sub Init()
        LoadConfig()

    End Sub

    ''' <summary>
    ''' Pulls every row of dt_config into m_ConfigDT and keys it by config_name. Properties only
    ''' work after this has succeeded.
    ''' </summary>
    Private Sub LoadConfig()
        Try
            Dim sqlSelect As String

            'Load dt_config' schema
            sqlSelect = "select * from dt_config"
            ' Only the first table of the returned DataSet is used. It is renamed to dt_config so
            ' that BackupConfig and RestoreConfig can use TableName as the file name and the table
            ' to replace.
            Dim dsTemp As DataSet = G_DBWorker.GetDataSet(sqlSelect)
            m_ConfigDT = dsTemp.Tables(0)
            m_ConfigDT.TableName = "dt_config"

            'Set PrimaryKey
            Dim pks(0) As DataColumn
            ' A single-column key on config_name makes the DataTable reject a second row with the
            ' same name, which keeps one value per setting.
            pks(0) = m_ConfigDT.Columns(ConfigColumnsEnum.config_name.ToString)
            m_ConfigDT.PrimaryKey = pks

        Catch ex As Exception
            ' The error is shown to the user first and then rethrown, so the constructor still
            ' fails after the message box closes.
            MsgBox(ex.Source & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, G_MSG_TITLE)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Finds the row whose config_name equals configName and returns its config_value. A name with
    ''' no row gives String.Empty, and every getter treats that the same as a stored empty value.
    ''' </summary>
    Private Function GetConfigValue(ByVal configName As String) As String
        ' Builds a DataTable filter expression; for LogFolder this reads config_name='LogFolder'.
        ' Only the first match is used.
        Dim rows() As DataRow = m_ConfigDT.Select(ConfigColumnsEnum.config_name.ToString & "='" & configName & "'")

        If rows.Count > 0 Then
            Return rows(0).Item(ConfigColumnsEnum.config_value.ToString)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Updates the value of an existing row, or adds a new row for an unknown name. Either way the
    ''' change stays in memory until SaveConfig.
    ''' </summary>
    Private Sub SetConfigValue(ByVal configName As String, ByVal configValue As String)
        Dim rows() As DataRow = m_ConfigDT.Select(ConfigColumnsEnum.config_name.ToString & "='" & configName & "'")

        Dim row As DataRow
        If rows.Count > 0 Then
            row = rows(0)
        Else
            ' A new row gets its name and is added to the table before the value is set. Because
            ' Select found no match, adding it cannot collide with the primary key.
            row = m_ConfigDT.NewRow
            row(ConfigColumnsEnum.config_name.ToString) = configName
            m_ConfigDT.Rows.Add(row)
        End If
        ' The value is assigned the same way for found and new rows, so a new setting ends up with
        ' both columns filled.
        row(ConfigColumnsEnum.config_value.ToString) = configValue
    End Sub

    ''' <summary>
    ''' Hands the whole in-memory table to G_DBWorker.UpdateTable, which receives every pending
    ''' added and changed row. Any exception is swallowed and reported only as False.
    ''' </summary>
    Public Function SaveConfig() As Boolean
        Try
            G_DBWorker.UpdateTable(m_ConfigDT)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Serializes the current in-memory table, including unsaved changes, to JSON. There is no Try
    ''' here, so a write failure propagates to the caller. When the method returns, the result is
    ''' always True.
    ''' </summary>
    Public Function BackupConfig(ByVal backDir As String) As Boolean
        Dim configData As String = ModDBLib.DataTableToJson(m_ConfigDT)
        ' The file is named after the table, for example backDir D:\Bak gives
        ' D:\Bak\dt_config.json.
        NorneTia.WriteToFile(backDir & "\" & m_ConfigDT.TableName & ".json", configData)

        Return True
    End Function

    ''' <summary>
    ''' Reads a JSON backup, replaces the stored table rows with it, and then makes that table the
    ''' in-memory one. Any failure in reading, parsing or replacing returns False and leaves
    ''' m_ConfigDT unchanged.
    ''' </summary>
    Public Function RestoreConfig(ByVal backFile As String) As Boolean
        Try
            Dim configData As String = NorneTia.ReadFromFile(backFile)
            Dim tempDT As DataTable = ModDBLib.JsonToDataTable(configData)
            ' The database replacement happens before the in-memory swap. If it throws, the old
            ' table stays current and memory and database still agree.
            ReplaceTableRows(m_ConfigDT.TableName, tempDT)

            ' From here on, properties and later backups use the restored table and its TableName,
            ' and LoadConfig is not run again.
            m_ConfigDT = tempDT

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Falls back to StartupPath\Data\Logs in two cases: when the stored value is empty, or when it
    ''' names a directory that does not exist. The getter returns the value read back from the table
    ''' after those corrections.
    ''' </summary>
    Public Property LogFolder() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.LogFolder.ToString)) Then
                SetConfigValue(ConfigNameEnum.LogFolder.ToString, Application.StartupPath & "\Data\Logs")
            End If
            ' After the first check the value is non-empty, so this check only catches stale
            ' paths. The fallback folder itself is not checked for existence.
            If NorneTia.ExistsDirectory(GetConfigValue(ConfigNameEnum.LogFolder.ToString)) = False Then
                SetConfigValue(ConfigNameEnum.LogFolder.ToString, Application.StartupPath & "\Data\Logs")
            End If
            Return GetConfigValue(ConfigNameEnum.LogFolder.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.LogFolder.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Same two-step fallback as LogFolder, using StartupPath\Data\Pictures.
    ''' </summary>
    Public Property PictureFolder() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.PictureFolder.ToString)) Then
                SetConfigValue(ConfigNameEnum.PictureFolder.ToString, Application.StartupPath & "\Data\Pictures")
            End If
            If NorneTia.ExistsDirectory(GetConfigValue(ConfigNameEnum.PictureFolder.ToString)) = False Then
                SetConfigValue(ConfigNameEnum.PictureFolder.ToString, Application.StartupPath & "\Data\Pictures")
            End If
            Return GetConfigValue(ConfigNameEnum.PictureFolder.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.PictureFolder.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' When no value is stored, the default is written into the table and then returned.
    ''' </summary>
    Public Property PictureNameRule() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.PictureNameRule.ToString)) Then
                SetConfigValue(ConfigNameEnum.PictureNameRule.ToString, "Image_,0")
            End If
            Return GetConfigValue(ConfigNameEnum.PictureNameRule.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.PictureNameRule.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' An empty value is replaced by JPG in the table before it is returned.
    ''' </summary>
    Public Property PictureFormat() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.PictureFormat.ToString)) Then
                SetConfigValue(ConfigNameEnum.PictureFormat.ToString, "JPG")
            End If
            Return GetConfigValue(ConfigNameEnum.PictureFormat.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.PictureFormat.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default BMP, written back on first read when nothing is stored.
    ''' </summary>
    Public Property ICamPicFormat() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.ICamPicFormat.ToString)) Then
                SetConfigValue(ConfigNameEnum.ICamPicFormat.ToString, "BMP")
            End If
            Return GetConfigValue(ConfigNameEnum.ICamPicFormat.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.ICamPicFormat.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' The stored text is converted implicitly to Integer on return, and the Integer setter value
    ''' implicitly to text. Stored text that is not numeric makes the getter throw.
    ''' </summary>
    Public Property PictureQuality() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.PictureQuality.ToString)) Then
                SetConfigValue(ConfigNameEnum.PictureQuality.ToString, "0")
            End If
            Return GetConfigValue(ConfigNameEnum.PictureQuality.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.PictureQuality.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Str(0) stores the number with a leading sign space. That default, like anything other than
    ''' exactly 1, reads back as False. The setter stores 1 or 0 through CStr.
    ''' </summary>
    Public Property DiskEnabled() As Boolean
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.DiskEnabled.ToString)) Then
                SetConfigValue(ConfigNameEnum.DiskEnabled.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.DiskEnabled.ToString) = CStr(1)
        End Get
        Set(ByVal Value As Boolean)
            SetConfigValue(ConfigNameEnum.DiskEnabled.ToString, IIf(Value, CStr(1), CStr(0)))
        End Set
    End Property

    ''' <summary>
    ''' Writing an empty string when the value is empty changes nothing in the value. It only
    ''' matters when the row is missing, because SetConfigValue then adds a row with an empty value.
    ''' </summary>
    Public Property Disks() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.Disks.ToString)) Then
                SetConfigValue(ConfigNameEnum.Disks.ToString, "")
            End If
            Return GetConfigValue(ConfigNameEnum.Disks.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.Disks.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' The comma-separated default is stored as a single string, and the getter returns it
    ''' unparsed.
    ''' </summary>
    Public Property ICamPicN() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.ICamPicN.ToString)) Then
                SetConfigValue(ConfigNameEnum.ICamPicN.ToString, "0,1,0,0,1000,0")
            End If
            Return GetConfigValue(ConfigNameEnum.ICamPicN.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.ICamPicN.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Numeric setting with default 0, converted implicitly between text and Integer.
    ''' </summary>
    Public Property ICamPicQuality() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.ICamPicQuality.ToString)) Then
                SetConfigValue(ConfigNameEnum.ICamPicQuality.ToString, "0")
            End If
            Return GetConfigValue(ConfigNameEnum.ICamPicQuality.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.ICamPicQuality.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default 500 when empty.
    ''' </summary>
    Public Property ICamGetBuff() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.ICamGetBuff.ToString)) Then
                SetConfigValue(ConfigNameEnum.ICamGetBuff.ToString, "500")
            End If
            Return GetConfigValue(ConfigNameEnum.ICamGetBuff.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.ICamGetBuff.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default 500 when empty, independent of ICamGetBuff.
    ''' </summary>
    Public Property ICamSaveBuff() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.ICamSaveBuff.ToString)) Then
                SetConfigValue(ConfigNameEnum.ICamSaveBuff.ToString, "500")
            End If
            Return GetConfigValue(ConfigNameEnum.ICamSaveBuff.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.ICamSaveBuff.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default 60 when empty.
    ''' </summary>
    Public Property ICamPreview() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.ICamPreview.ToString)) Then
                SetConfigValue(ConfigNameEnum.ICamPreview.ToString, "60")
            End If
            Return GetConfigValue(ConfigNameEnum.ICamPreview.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.ICamPreview.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Same fallback pattern as LogFolder, using StartupPath\Data\Records for both an empty value
    ''' and a missing directory.
    ''' </summary>
    Public Property RecordFolder() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordFolder.ToString)) Then
                SetConfigValue(ConfigNameEnum.RecordFolder.ToString, Application.StartupPath & "\Data\Records")
            End If
            If NorneTia.ExistsDirectory(GetConfigValue(ConfigNameEnum.RecordFolder.ToString)) = False Then
                SetConfigValue(ConfigNameEnum.RecordFolder.ToString, Application.StartupPath & "\Data\Records")
            End If
            Return GetConfigValue(ConfigNameEnum.RecordFolder.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.RecordFolder.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Comma-separated default, returned as a single string like PictureNameRule.
    ''' </summary>
    Public Property RecordNameRule() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordNameRule.ToString)) Then
                SetConfigValue(ConfigNameEnum.RecordNameRule.ToString, "Video_,0")
            End If
            Return GetConfigValue(ConfigNameEnum.RecordNameRule.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.RecordNameRule.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Shares the StartupPath\Data\Records fallback with RecordFolder. A missing or stale value in
    ''' either setting lands on that same folder.
    ''' </summary>
    Public Property RecordSaveAs() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordSaveAs.ToString)) Then
                SetConfigValue(ConfigNameEnum.RecordSaveAs.ToString, Application.StartupPath & "\Data\Records")
            End If
            If NorneTia.ExistsDirectory(GetConfigValue(ConfigNameEnum.RecordSaveAs.ToString)) = False Then
                SetConfigValue(ConfigNameEnum.RecordSaveAs.ToString, Application.StartupPath & "\Data\Records")
            End If
            Return GetConfigValue(ConfigNameEnum.RecordSaveAs.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.RecordSaveAs.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default MP4 when empty.
    ''' </summary>
    Public Property RecordFormat() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordFormat.ToString)) Then
                SetConfigValue(ConfigNameEnum.RecordFormat.ToString, "MP4")
            End If
            Return GetConfigValue(ConfigNameEnum.RecordFormat.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.RecordFormat.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' The Str(0) default is stored as space-zero, and the implicit Integer conversion reads that
    ''' back as 0. RecordDuration compares this value against RecordModeEnum.Size to choose its
    ''' units and limits.
    ''' </summary>
    Public Property RecordMode() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordMode.ToString)) Then
                SetConfigValue(ConfigNameEnum.RecordMode.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.RecordMode.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.RecordMode.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Normalizes the stored value according to RecordMode before returning it, and writes any
    ''' correction back to the table. The Size branch works in bytes; any other mode is capped at
    ''' 300.
    ''' </summary>
    Public Property RecordDuration() As Long
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordDuration.ToString)) Then
                ' For an empty value in Size mode the default is 800*1024*1024 = 838,860,800. In
                ' any other mode it is 300.
                If RecordMode = RecordModeEnum.Size Then
                    SetConfigValue(ConfigNameEnum.RecordDuration.ToString, Str(800 * 1024 * 1024))
                Else
                    SetConfigValue(ConfigNameEnum.RecordDuration.ToString, Str(300))
                End If
            Else
                ' Implicit conversion of the stored text to Long. Non-numeric text throws here.
                Dim nRecordDuration As Long = GetConfigValue(ConfigNameEnum.RecordDuration.ToString)
                If RecordMode = RecordModeEnum.Size Then
                    ' In Size mode, a value below 10*1024*1024 = 10,485,760 is replaced by
                    ' 200*1024*1024 = 209,715,200. For example, 300 left over from another mode
                    ' becomes 209,715,200.
                    If nRecordDuration < 10 * 1024 * 1024 Then
                        SetConfigValue(ConfigNameEnum.RecordDuration.ToString, Str(200 * 1024 * 1024))
                    End If
                Else
                    ' In other modes the value is only capped. For example, 838,860,800 left from
                    ' Size mode drops to 300, while 120 is kept.
                    If nRecordDuration > 300 Then
                        SetConfigValue(ConfigNameEnum.RecordDuration.ToString, Str(300))
                    End If
                End If
            End If
            ' The value is re-read after any correction, so the caller gets what is now stored,
            ' not the earlier local value.
            Return CLng(GetConfigValue(ConfigNameEnum.RecordDuration.ToString))
        End Get
        Set(ByVal Value As Long)
            SetConfigValue(ConfigNameEnum.RecordDuration.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' The default is passed as the Integer 1 and stored as the text 1 through implicit conversion.
    ''' </summary>
    Public Property RecordOverwrite() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordOverwrite.ToString)) Then
                SetConfigValue(ConfigNameEnum.RecordOverwrite.ToString, 1)
            End If
            Return GetConfigValue(ConfigNameEnum.RecordOverwrite.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.RecordOverwrite.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default 90 when empty.
    ''' </summary>
    Public Property RecordWarningSpace() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RecordWarningSpace.ToString)) Then
                SetConfigValue(ConfigNameEnum.RecordWarningSpace.ToString, 90)
            End If
            Return GetConfigValue(ConfigNameEnum.RecordWarningSpace.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.RecordWarningSpace.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default 2 when empty.
    ''' </summary>
    Public Property PreViewQuality() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.PreViewQuality.ToString)) Then
                SetConfigValue(ConfigNameEnum.PreViewQuality.ToString, "2")
            End If
            Return GetConfigValue(ConfigNameEnum.PreViewQuality.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.PreViewQuality.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean stored as 1 or 0. An empty value is defaulted with Str(0), which reads as False.
    ''' </summary>
    Public Property AutoLogin() As Boolean
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.AutoLogin.ToString)) Then
                SetConfigValue(ConfigNameEnum.AutoLogin.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.AutoLogin.ToString) = CStr(1)
        End Get
        Set(ByVal Value As Boolean)
            SetConfigValue(ConfigNameEnum.AutoLogin.ToString, IIf(Value, CStr(1), CStr(0)))
        End Set
    End Property

    ''' <summary>
    ''' The table holds the output of ClsUtility.StrToBase64, and the getter returns it passed back
    ''' through ClsUtility.Base64ToStr. An empty stored value is given a row first, then decoded.
    ''' </summary>
    Public Property RememberUid() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RememberUid.ToString)) Then
                SetConfigValue(ConfigNameEnum.RememberUid.ToString, "")
            End If
            Return ClsUtility.Base64ToStr(GetConfigValue(ConfigNameEnum.RememberUid.ToString))
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.RememberUid.ToString, ClsUtility.StrToBase64(Value))
        End Set
    End Property

    ''' <summary>
    ''' Stored and read through the same ClsUtility conversions as RememberUid.
    ''' </summary>
    Public Property RememberPwd() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.RememberPwd.ToString)) Then
                SetConfigValue(ConfigNameEnum.RememberPwd.ToString, "")
            End If
            Return ClsUtility.Base64ToStr(GetConfigValue(ConfigNameEnum.RememberPwd.ToString))
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.RememberPwd.ToString, ClsUtility.StrToBase64(Value))
        End Set
    End Property

    ''' <summary>
    ''' Read as True only when the stored text is exactly 1.
    ''' </summary>
    Public Property AutoPreview() As Boolean
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.AutoPreview.ToString)) Then
                SetConfigValue(ConfigNameEnum.AutoPreview.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.AutoPreview.ToString) = CStr(1)
        End Get
        Set(ByVal Value As Boolean)
            SetConfigValue(ConfigNameEnum.AutoPreview.ToString, IIf(Value, CStr(1), CStr(0)))
        End Set
    End Property

    ''' <summary>
    ''' Same 1/0 storage and Str(0) default as the other Boolean settings.
    ''' </summary>
    Public Property Preload() As Boolean
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.Preload.ToString)) Then
                SetConfigValue(ConfigNameEnum.Preload.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.Preload.ToString) = CStr(1)
        End Get
        Set(ByVal Value As Boolean)
            SetConfigValue(ConfigNameEnum.Preload.ToString, IIf(Value, CStr(1), CStr(0)))
        End Set
    End Property

    ''' <summary>
    ''' Default 4 when empty, passed as an Integer and stored as text.
    ''' </summary>
    Public Property MonitorCount() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.MonitorCount.ToString)) Then
                SetConfigValue(ConfigNameEnum.MonitorCount.ToString, 4)
            End If
            Return GetConfigValue(ConfigNameEnum.MonitorCount.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.MonitorCount.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' An empty value only causes a row to be created if missing, and an empty string is returned.
    ''' </summary>
    Public Property LastPreview() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.LastPreview.ToString)) Then
                SetConfigValue(ConfigNameEnum.LastPreview.ToString, "")
            End If
            Return GetConfigValue(ConfigNameEnum.LastPreview.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.LastPreview.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Default 0 when empty.
    ''' </summary>
    Public Property CurrentLangID() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.CurrentLangID.ToString)) Then
                SetConfigValue(ConfigNameEnum.CurrentLangID.ToString, "0")
            End If
            Return GetConfigValue(ConfigNameEnum.CurrentLangID.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.CurrentLangID.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean stored as 1 or 0, reading False unless exactly 1.
    ''' </summary>
    Public Property OSDLog() As Boolean
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.OSDLog.ToString)) Then
                SetConfigValue(ConfigNameEnum.OSDLog.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.OSDLog.ToString) = CStr(1)
        End Get
        Set(ByVal Value As Boolean)
            SetConfigValue(ConfigNameEnum.OSDLog.ToString, IIf(Value, CStr(1), CStr(0)))
        End Set
    End Property

    ''' <summary>
    ''' Boolean stored as 1 or 0, reading False unless exactly 1.
    ''' </summary>
    Public Property GPSEnabled() As Boolean
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.GPSEnabled.ToString)) Then
                SetConfigValue(ConfigNameEnum.GPSEnabled.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.GPSEnabled.ToString) = CStr(1)
        End Get
        Set(ByVal Value As Boolean)
            SetConfigValue(ConfigNameEnum.GPSEnabled.ToString, IIf(Value, CStr(1), CStr(0)))
        End Set
    End Property

    ''' <summary>
    ''' Free-form text returned exactly as stored, with no parsing.
    ''' </summary>
    Public Property GPSCoord() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.GPSCoord.ToString)) Then
                SetConfigValue(ConfigNameEnum.GPSCoord.ToString, "")
            End If
            Return GetConfigValue(ConfigNameEnum.GPSCoord.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.GPSCoord.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Boolean stored as 1 or 0, reading False unless exactly 1.
    ''' </summary>
    Public Property GPSLog() As Boolean
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.GPSLog.ToString)) Then
                SetConfigValue(ConfigNameEnum.GPSLog.ToString, Str(0))
            End If
            Return GetConfigValue(ConfigNameEnum.GPSLog.ToString) = CStr(1)
        End Get
        Set(ByVal Value As Boolean)
            SetConfigValue(ConfigNameEnum.GPSLog.ToString, IIf(Value, CStr(1), CStr(0)))
        End Set
    End Property

    ''' <summary>
    ''' Default 60, written through CStr so no leading space is stored.
    ''' </summary>
    Public Property LogTimeInterval() As Integer
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.LogTimeInterval.ToString)) Then
                SetConfigValue(ConfigNameEnum.LogTimeInterval.ToString, CStr(60))
            End If
            Return GetConfigValue(ConfigNameEnum.LogTimeInterval.ToString)
        End Get
        Set(ByVal Value As Integer)
            SetConfigValue(ConfigNameEnum.LogTimeInterval.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Text setting with an empty default. Reading it ensures a row exists.
    ''' </summary>
    Public Property GPSPort() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.GPSPort.ToString)) Then
                SetConfigValue(ConfigNameEnum.GPSPort.ToString, "")
            End If
            Return GetConfigValue(ConfigNameEnum.GPSPort.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.GPSPort.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Text setting with an empty default. Reading it ensures a row exists.
    ''' </summary>
    Public Property GPSOSD() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.GPSOSD.ToString)) Then
                SetConfigValue(ConfigNameEnum.GPSOSD.ToString, "")
            End If
            Return GetConfigValue(ConfigNameEnum.GPSOSD.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.GPSOSD.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' Text setting returned as stored, with no format check on read or write.
    ''' </summary>
    Public Property AidIP() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.AidIP.ToString)) Then
                SetConfigValue(ConfigNameEnum.AidIP.ToString, "")
            End If
            Return GetConfigValue(ConfigNameEnum.AidIP.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.AidIP.ToString, Value)
        End Set
    End Property

    Public Property BARLUSVersion() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.BARLUSVersion.ToString)) Then
                SetConfigValue(ConfigNameEnum.BARLUSVersion.ToString, "1.0.0.0")
            End If
            Return GetConfigValue(ConfigNameEnum.BARLUSVersion.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.BARLUSVersion.ToString, Value)
        End Set
    End Property

    ''' <summary>
    ''' When empty, the eight-character string 00000000 is written as the default.
    ''' </summary>
    Public Property LastUpgrade() As String
        Get
            If String.IsNullOrEmpty(GetConfigValue(ConfigNameEnum.LastUpgrade.ToString)) Then
                SetConfigValue(ConfigNameEnum.LastUpgrade.ToString, "00000000")
            End If
            Return GetConfigValue(ConfigNameEnum.LastUpgrade.ToString)
        End Get
        Set(ByVal Value As String)
            SetConfigValue(ConfigNameEnum.LastUpgrade.ToString, Value)
        End Set
    End Property
End Class

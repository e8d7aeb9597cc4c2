' Mirrors the dt_osds table in memory, keyed by device id and OSD token, and converts its rows
' into ClsOSD.OSDStructure values and back. The OSDs overloads and the default indexer read rows
' into new structures. Add and Remove change only the in-memory table, and Remove also copies the
' row into a same-schema delete table. SaveOSDs sends those copies to G_DBWorker.DeleteRow and
' then passes the main table to G_DBWorker.UpdateTable. BackupOSDs writes the table as JSON, and
' RestoreOSDs loads such a file into the database table and reloads, which discards unsaved
' changes.
Imports System.Collections.ObjectModel
Imports Emgu.CV.Features2D
Imports SysONVIF.MediaConf
Imports NorneTia


Public Class ClsDBOSDs
    Private m_OSDsDT As DataTable
    ''' <summary>
    ''' Holds copies of removed rows until SaveOSDs runs. Every LoadOSDs call rebuilds it empty.
    ''' </summary>
    Private m_OSDsDTDelete As DataTable

    ''' <summary>
    ''' Member names match the dt_osds column names, so ToString on a member gives the column name
    ''' used for each row access.
    ''' </summary>
    Enum OSDDataColumnsEnum
        device_id
        osd_token
        osd_type
        osd_pos_type
        osd_pos_x
        osd_pos_y
        osd_txt_type
        osd_txt_date_fmt
        osd_txt_time_fmt
        osd_txt_fsize
        osd_txt_fcolor_x
        osd_txt_fcolor_y
        osd_txt_fcolor_z
        osd_txt_bcolor_x
        osd_txt_bcolor_y
        osd_txt_bcolor_z
        osd_txt_plain
        osd_txt_ex_channel
        osd_img_path
    End Enum

    Sub New()
        Init()
    End Sub

    Private Sub Init()
        LoadOSDs()
    End Sub

    Private Sub LoadOSDs()
        ' pk(1) declares two elements, for device_id and osd_token.
        Dim pk(1) As DataColumn
        m_OSDsDT = G_DBWorker.GetDataSet(String.Format("select * from {0}", "dt_osds")).Tables(0)
        m_OSDsDT.TableName = "dt_osds"
        pk(0) = m_OSDsDT.Columns(OSDDataColumnsEnum.device_id.ToString)
        pk(1) = m_OSDsDT.Columns(OSDDataColumnsEnum.osd_token.ToString)
        ' With this key, Rows.Add of a second row with the same device and token throws. Add
        ' guards against this with ContainsOSD, and Remove guards the cloned delete table.
        m_OSDsDT.PrimaryKey = pk
        ' Clone copies the columns and primary key but no rows.
        m_OSDsDTDelete = m_OSDsDT.Clone()
    End Sub

    Public ReadOnly Property OSDs() As Collection(Of ClsOSD.OSDStructure)
        Get
            Dim colls As New Collection(Of ClsOSD.OSDStructure)

            For Each R As DataRow In m_OSDsDT.Rows
                ' Rows still holds deleted rows until the table is saved, and reading their fields
                ' would throw, so they are skipped here. Select in the other overloads already
                ' leaves them out.
                If R.RowState = DataRowState.Deleted Then Continue For
                ' CType on a DBNull field throws InvalidCastException, so a null numeric column in
                ' any row makes the whole getter fail.
                Dim deviceid As Integer = CType(R(OSDDataColumnsEnum.device_id.ToString), Integer)
                Dim token As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_token.ToString))
                Dim type As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_type.ToString))
                Dim postype As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_pos_type.ToString))
                Dim posx As Decimal = CType(R(OSDDataColumnsEnum.osd_pos_x.ToString), Decimal)
                Dim posy As Decimal = CType(R(OSDDataColumnsEnum.osd_pos_y.ToString), Decimal)
                Dim txttype As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_type.ToString))
                Dim dateformat As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_date_fmt.ToString))
                Dim timeformat As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_time_fmt.ToString))
                Dim fontsize As Integer = CType(R(OSDDataColumnsEnum.osd_txt_fsize.ToString), Integer)
                Dim fontcolorx As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_x.ToString), Decimal)
                Dim fontcolory As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_y.ToString), Decimal)
                Dim fontcolorz As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_z.ToString), Decimal)
                Dim bgcolorx As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_x.ToString), Decimal)
                Dim bgcolory As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_y.ToString), Decimal)
                Dim bgcolorz As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_z.ToString), Decimal)
                Dim plaintext As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_plain.ToString))
                Dim extchannel As Integer = CType(R(OSDDataColumnsEnum.osd_txt_ex_channel.ToString), Integer)
                Dim imgpath As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_img_path.ToString))
                Dim osd As New ClsOSD.OSDStructure()
                osd.Token = token
                osd.Type = type
                osd.Position.Type = postype
                osd.Position.Pos.x = posx
                osd.Position.Pos.y = posy
                osd.TextString.Type = txttype
                osd.TextString.DateFormat = dateformat
                osd.TextString.TimeFormat = timeformat
                osd.TextString.FontSize = fontsize
                osd.TextString.FontColor.X = fontcolorx
                osd.TextString.FontColor.Y = fontcolory
                osd.TextString.FontColor.Z = fontcolorz
                osd.TextString.BackgroundColor.X = bgcolorx
                osd.TextString.BackgroundColor.Y = bgcolory
                osd.TextString.BackgroundColor.Z = bgcolorz
                osd.TextString.PlainText = plaintext
                ' Only a stored 1 maps to True, so 0, 2 or any other value gives False. Add writes
                ' True back as 1 and False as 0.
                osd.TextString.Extension.ChannelName = IIf(extchannel = 1, True, False)
                colls.Add(osd)
            Next
            ' The collection is rebuilt on each read, so editing the returned structures does not
            ' change the table. Use Remove and Add for that.
            Return colls
        End Get
    End Property

    Public ReadOnly Property OSDs(ByVal deviceid As Integer) As Collection(Of ClsOSD.OSDStructure)
        Get
            Dim colls As New Collection(Of ClsOSD.OSDStructure)
            ' Matches only rows of the given device, and an unknown device gives an empty
            ' collection.
            Dim drs() As DataRow = m_OSDsDT.Select(String.Format("device_id={0}", deviceid))
            For Each R As DataRow In drs
                Dim rowDeviceID As Integer = CType(R(OSDDataColumnsEnum.device_id.ToString), Integer)
                Dim token As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_token.ToString))
                Dim type As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_type.ToString))
                Dim postype As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_pos_type.ToString))
                Dim posx As Decimal = CType(R(OSDDataColumnsEnum.osd_pos_x.ToString), Decimal)
                Dim posy As Decimal = CType(R(OSDDataColumnsEnum.osd_pos_y.ToString), Decimal)
                Dim txttype As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_type.ToString))
                Dim dateformat As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_date_fmt.ToString))
                Dim timeformat As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_time_fmt.ToString))
                Dim fontsize As Integer = CType(R(OSDDataColumnsEnum.osd_txt_fsize.ToString), Integer)
                Dim fontcolorx As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_x.ToString), Decimal)
                Dim fontcolory As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_y.ToString), Decimal)
                Dim fontcolorz As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_z.ToString), Decimal)
                Dim bgcolorx As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_x.ToString), Decimal)
                Dim bgcolory As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_y.ToString), Decimal)
                Dim bgcolorz As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_z.ToString), Decimal)
                Dim plaintext As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_plain.ToString))
                Dim extchannel As Integer = CType(R(OSDDataColumnsEnum.osd_txt_ex_channel.ToString), Integer)
                Dim imgpath As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_img_path.ToString))
                Dim osd As New ClsOSD.OSDStructure()
                osd.Token = token
                osd.Type = type
                osd.Position.Type = postype
                osd.Position.Pos.x = posx
                osd.Position.Pos.y = posy
                osd.TextString.Type = txttype
                osd.TextString.DateFormat = dateformat
                osd.TextString.TimeFormat = timeformat
                osd.TextString.FontSize = fontsize
                osd.TextString.FontColor.X = fontcolorx
                osd.TextString.FontColor.Y = fontcolory
                osd.TextString.FontColor.Z = fontcolorz
                osd.TextString.BackgroundColor.X = bgcolorx
                osd.TextString.BackgroundColor.Y = bgcolory
                osd.TextString.BackgroundColor.Z = bgcolorz
                osd.TextString.PlainText = plaintext
                osd.TextString.Extension.ChannelName = IIf(extchannel = 1, True, False)
                colls.Add(osd)
            Next
            Return colls
        End Get
    End Property

    ''' <summary>Default indexer: OSDs(deviceid).</summary>
    Default Public ReadOnly Property Item(deviceid As Integer) As Collection(Of ClsOSD.OSDStructure)
        Get
            Return OSDs(deviceid)
        End Get
    End Property

    Public ReadOnly Property OSDs(ByVal deviceid As Integer, ByVal osdToken As String) As ClsOSD.OSDStructure
        Get
            ' The token's single quotes are doubled for the filter literal, e.g. a'b becomes
            ' 'a''b'. Because device_id and osd_token form the key, at most one row matches, so
            ' drs(0) is the only hit.
            Dim drs() As DataRow = m_OSDsDT.Select(String.Format("device_id={0} and osd_token='{1}'", deviceid, Replace(osdToken, "'", "''")))
            If drs.Length > 0 Then
                Dim R As DataRow = drs(0)
                Dim rowDeviceID As Integer = CType(R(OSDDataColumnsEnum.device_id.ToString), Integer)
                Dim token As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_token.ToString))
                Dim type As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_type.ToString))
                Dim postype As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_pos_type.ToString))
                Dim posx As Decimal = CType(R(OSDDataColumnsEnum.osd_pos_x.ToString), Decimal)
                Dim posy As Decimal = CType(R(OSDDataColumnsEnum.osd_pos_y.ToString), Decimal)
                Dim txttype As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_type.ToString))
                Dim dateformat As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_date_fmt.ToString))
                Dim timeformat As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_time_fmt.ToString))
                Dim fontsize As Integer = CType(R(OSDDataColumnsEnum.osd_txt_fsize.ToString), Integer)
                Dim fontcolorx As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_x.ToString), Decimal)
                Dim fontcolory As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_y.ToString), Decimal)
                Dim fontcolorz As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_fcolor_z.ToString), Decimal)
                Dim bgcolorx As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_x.ToString), Decimal)
                Dim bgcolory As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_y.ToString), Decimal)
                Dim bgcolorz As Decimal = CType(R(OSDDataColumnsEnum.osd_txt_bcolor_z.ToString), Decimal)
                Dim plaintext As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_txt_plain.ToString))
                Dim extchannel As Integer = CType(R(OSDDataColumnsEnum.osd_txt_ex_channel.ToString), Integer)
                Dim imgpath As String = ClsUtility.DBStr2Disp(R(OSDDataColumnsEnum.osd_img_path.ToString))
                Dim osd As New ClsOSD.OSDStructure()
                osd.Token = token
                osd.Type = type
                osd.Position.Type = postype
                osd.Position.Pos.x = posx
                osd.Position.Pos.y = posy
                osd.TextString.Type = txttype
                osd.TextString.DateFormat = dateformat
                osd.TextString.TimeFormat = timeformat
                osd.TextString.FontSize = fontsize
                osd.TextString.FontColor.X = fontcolorx
                osd.TextString.FontColor.Y = fontcolory
                osd.TextString.FontColor.Z = fontcolorz
                osd.TextString.BackgroundColor.X = bgcolorx
                osd.TextString.BackgroundColor.Y = bgcolory
                osd.TextString.BackgroundColor.Z = bgcolorz
                osd.TextString.PlainText = plaintext
                osd.TextString.Extension.ChannelName = IIf(extchannel = 1, True, False)
                Return osd
            Else
                ' A miss returns a freshly constructed structure rather than Nothing, so a caller
                ' that must tell a miss apart should call ContainsOSD.
                Return New ClsOSD.OSDStructure()
            End If
        End Get
    End Property

    Public Function ContainsOSD(ByVal deviceid As Integer, ByVal osdToken As String) As Boolean
        Dim drs() As DataRow = m_OSDsDT.Select(String.Format("device_id={0} and osd_token='{1}'", deviceid, Replace(osdToken, "'", "''")))
        If drs.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns False and changes nothing if the device already has an OSD with this token.
    ''' Otherwise the row stays in memory only until SaveOSDs.
    ''' </summary>
    Public Function Add(ByVal deviceid As Integer, ByVal osd As ClsOSD.OSDStructure) As Boolean
        If ContainsOSD(deviceid, osd.Token) Then
            Return False
        Else
            Dim r As DataRow = m_OSDsDT.NewRow()
            r(OSDDataColumnsEnum.device_id.ToString) = deviceid
            r(OSDDataColumnsEnum.osd_token.ToString) = osd.Token
            r(OSDDataColumnsEnum.osd_type.ToString) = osd.Type
            r(OSDDataColumnsEnum.osd_pos_type.ToString) = osd.Position.Type
            r(OSDDataColumnsEnum.osd_pos_x.ToString) = osd.Position.Pos.x
            r(OSDDataColumnsEnum.osd_pos_y.ToString) = osd.Position.Pos.y
            r(OSDDataColumnsEnum.osd_txt_type.ToString) = osd.TextString.Type
            r(OSDDataColumnsEnum.osd_txt_date_fmt.ToString) = osd.TextString.DateFormat
            r(OSDDataColumnsEnum.osd_txt_time_fmt.ToString) = osd.TextString.TimeFormat
            r(OSDDataColumnsEnum.osd_txt_fsize.ToString) = osd.TextString.FontSize
            r(OSDDataColumnsEnum.osd_txt_fcolor_x.ToString) = osd.TextString.FontColor.X
            r(OSDDataColumnsEnum.osd_txt_fcolor_y.ToString) = osd.TextString.FontColor.Y
            r(OSDDataColumnsEnum.osd_txt_fcolor_z.ToString) = osd.TextString.FontColor.Z
            r(OSDDataColumnsEnum.osd_txt_bcolor_x.ToString) = osd.TextString.BackgroundColor.X
            r(OSDDataColumnsEnum.osd_txt_bcolor_y.ToString) = osd.TextString.BackgroundColor.Y
            r(OSDDataColumnsEnum.osd_txt_bcolor_z.ToString) = osd.TextString.BackgroundColor.Z
            r(OSDDataColumnsEnum.osd_txt_plain.ToString) = osd.TextString.PlainText
            ' Stored as 1 or 0 so the getters' extchannel = 1 test reads it back to the same
            ' Boolean.
            r(OSDDataColumnsEnum.osd_txt_ex_channel.ToString) = IIf(osd.TextString.Extension.ChannelName, 1, 0)
            ' The image path column is always written as an empty string, because nothing in the
            ' structure fills it.
            r(OSDDataColumnsEnum.osd_img_path.ToString) = ""
            m_OSDsDT.Rows.Add(r)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Does nothing when no row matches, and at most one row can match the key.
    ''' </summary>
    Public Sub Remove(ByVal deviceid As Integer, ByVal osd As ClsOSD.OSDStructure)
        Dim drs() As DataRow = m_OSDsDT.Select(String.Format("device_id={0} and osd_token='{1}'", deviceid, Replace(osd.Token, "'", "''")))
        If drs.Count > 0 Then
            ' The delete table carries the same primary key, so adding a second copy of the same
            ' device and token would throw. This check keeps one copy per key.
            If m_OSDsDTDelete.Select(String.Format("device_id={0} and osd_token='{1}'", deviceid, Replace(osd.Token, "'", "''"))).Count <= 0 Then
                m_OSDsDTDelete.Rows.Add(drs(0).ItemArray)
            End If
            ' Delete marks a loaded row as deleted and removes a row added since loading outright.
            ' Either way the getters stop returning it.
            drs(0).Delete()
        End If
    End Sub

    Public Function SaveOSDs() As Boolean
        Try
            ' The delete copies are processed before UpdateTable saves the main table.
            For Each r As DataRow In m_OSDsDTDelete.Rows
                G_DBWorker.DeleteRow(r)
            Next
            ' Reached only if no DeleteRow call threw. Otherwise the catch returns False and the
            ' copies stay for the next save.
            m_OSDsDTDelete.Rows.Clear()
            G_DBWorker.UpdateTable(m_OSDsDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' There is no Try block, so a failure in the JSON conversion or WriteToFile reaches the caller
    ''' instead of returning False. The file is named after the table, giving backDir\dt_osds.json.
    ''' </summary>
    Public Function BackupOSDs(ByVal backDir As String) As Boolean
        Dim s As String = GSDBLib.ModDBLib.DataTableToJson(m_OSDsDT)
        WriteToFile(backDir & "\" & m_OSDsDT.TableName & ".json", s)
        Return True
    End Function

    Public Function RestoreOSDs(ByVal backFile As String) As Boolean
        Try
            Dim s As String = ReadFromFile(backFile)
            Dim dt As DataTable = GSDBLib.ModDBLib.JsonToDataTable(s)
            ' ReplaceTableRows receives the database table name together with the rows parsed from
            ' the file.
            ReplaceTableRows(m_OSDsDT.TableName, dt)
            ' LoadOSDs reads the table again and rebuilds both in-memory tables, so adds, edits
            ' and removes made since the last SaveOSDs are lost.
            LoadOSDs()
            Return True
        Catch ex As Exception
            ' Any failure in reading, parsing or replacing returns False. If it happens before
            ' LoadOSDs, the in-memory tables keep their previous contents.
            Return False
        End Try
    End Function

End Class

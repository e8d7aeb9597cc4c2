' Keeps the devices table in memory in two linked forms: the dt_devices rows loaded through
' G_DBWorker into a DataTable keyed on device_id, and a dictionary of DBDeviceInfo objects keyed
' on the same id. Add and Remove change both forms at once. Removed rows are copied into a
' separate delete table until SaveDevices sends those deletions and then the updated table to the
' database. SaveDevices first copies every object's current property values back into its row, so
' edits made directly on DBDeviceInfo objects are stored only through that call. Usernames and
' passwords are kept in Base64 form in the table and as plain strings on the objects.
Option Compare Text

Imports GSDBLib.ModDBLib
Imports NorneTia.ModUtility
Imports NorneTia.ClsUtility

Public Class ClsDBDevices

#Region "Declaration"


#Region "Const values"
#End Region

#Region "Enums"
    ''' <summary>
    ''' Each member's ToString is used as the column name when indexing rows, so these names must
    ''' match the dt_devices columns exactly.
    ''' </summary>
    Private Enum DeviceDataColumnsEnum
        device_name
        device_id
        point_id
        device_ip
        device_port
        device_mac
        device_type
        device_sn
        username
        password
    End Enum

    Public Enum DeviceStatusEnum
        Offline
        Online
        Connected
        Busy
    End Enum

    ''' <summary>
    ''' Stored as an integer in device_type (IPC=0, ICAM=1, AID=2, CNICAM=3) by the CInt conversions
    ''' below, so reordering members changes the meaning of stored rows.
    ''' </summary>
    Public Enum DeviceTypeEnum
        IPC
        ICAM
        AID
        CNICAM
    End Enum

#End Region

#Region "Structure"
    ''' <summary>
    ''' Only the fields copied in SaveDevices reach the table; the login, channel, control and form
    ''' members hold state for the running program only.
    ''' </summary>
    Public Class DBDeviceInfo
        Public Structure OSDInfoStructure
            Public Property Token As String
            Public Property PlainText As String
            Public Property Checked As Boolean
            Public Property Left As Decimal
            Public Property Top As Decimal
        End Structure
#Region "OSDs"
        Private m_OSDs As OSDInfoStructure()
        Public Property OSDs As OSDInfoStructure()
            Get
                Return m_OSDs
            End Get
            Set(ByVal value As OSDInfoStructure())
                m_OSDs = value
            End Set
        End Property
#End Region
        Public Property ListNum As Integer

        Public Property LoginID As Integer
        'Device info
        Public Property DeviceID As Integer
        Public Property DeviceName As String
        Public Property DeviceIP As String
        Public Property DevicePort As Integer
        Public Property DeviceMAC As String
        Public Property DeviceStatus As DeviceStatusEnum
        Public Property Initialized As Integer
        Public Property DeviceType As DeviceTypeEnum
            Get
                Return m_DeviceType
            End Get
            Set(ByVal value As DeviceTypeEnum)
                m_DeviceType = value
                ' A new ClsICamCtrl replaces any existing one each time the type is set to ICAM or
                ' CNICAM; setting any other type leaves an existing ICam in place.
                If m_DeviceType = DeviceTypeEnum.ICAM OrElse m_DeviceType = DeviceTypeEnum.CNICAM Then
                    ICam = New ClsICamCtrl(Me)
                End If
            End Set
        End Property
        Private m_DeviceType As DeviceTypeEnum
        Public Property DeviceSN As String
        Public Property UserName As String
        Public Property Password As String
        Public Property TotalChannel As Integer

        'For AID only
        Public Property SerialID As Byte
        Public Property ServerIP As String
        Public Property ServerPort As Integer

        Public Property PointID As Integer
        Public Property Channel As Integer
        Public Property DeviceInfoV40 As ClsHCNet.NET_DVR_DEVICEINFO_V40
        Public Property ChannelInfo As ClsHCNet.NET_DVR_IPCHANINFO

        Public Property ONVIF As SysONVIF.ClsONVIF
        Public Property CGI As SysCGI.ClsCGI

        'ICAM
        Public Property ICam As ClsICamCtrl
        Public Property DisplayBufNum As Integer
        Public Property ICAMFeatureForm As FrmICamFeatures

        'Aids
        Public ReadOnly Property Aids As Dictionary(Of Integer, ClsDBAids.DBAidInfo).ValueCollection
            Get
                ' Looked up from G_Aids on every read using the current DeviceID, so changing
                ' DeviceID changes which aids are returned.
                Return G_Aids.GetAidsByDeviceID(DeviceID)
            End Get
        End Property
    End Class
#End Region

#End Region

#Region "DB Devices"
    ''' <summary>
    ''' Holds one object per current (not deleted) row of m_DevicesDT, under the same id.
    ''' </summary>
    Private m_Devices As Dictionary(Of Integer, DBDeviceInfo)
    Private m_DevicesDT As DataTable
    ''' <summary>
    ''' Same schema as m_DevicesDT, holding copies of rows removed since the last successful save;
    ''' ContainsDeviceID checks it so those ids are not handed out again before the deletion is
    ''' saved.
    ''' </summary>
    Private m_DevicesDTDelete As DataTable
#End Region

#Region "Event"
    Public Event RemovedDeviceEvent(device As DBDeviceInfo)
#End Region

#Region "Construction & Destruction"
    Public Sub New()
        Init()
    End Sub
#End Region

#Region "Init"
    Private Sub Init()
        'Load devices
        LoadDevices()

    End Sub


#Region "Devices"
    Private Sub LoadDevices()
        Dim primaryKeys(0) As DataColumn
        m_DevicesDT = G_DBWorker.GetDataSet("select * from dt_devices").Tables(0)
        m_DevicesDT.TableName = "dt_devices"
        ' With device_id as primary key, adding a second row with the same id to the table throws.
        primaryKeys(0) = m_DevicesDT.Columns(DeviceDataColumnsEnum.device_id.ToString)
        m_DevicesDT.PrimaryKey = primaryKeys
        ' Clone copies the schema only, so the delete table starts empty.
        m_DevicesDTDelete = m_DevicesDT.Clone
        m_Devices = New Dictionary(Of Integer, DBDeviceInfo)
        If m_DevicesDT IsNot Nothing Then
            For Each row As DataRow In m_DevicesDT.Rows
                Dim name As String = DBStr2Disp(row(DeviceDataColumnsEnum.device_name.ToString))
                Dim deviceid As String = DBNum2Disp(row(DeviceDataColumnsEnum.device_id.ToString))
                Dim pointid As String = DBNum2Disp(row(DeviceDataColumnsEnum.point_id.ToString))
                Dim deviceip As String = DBStr2Disp(row(DeviceDataColumnsEnum.device_ip.ToString))
                Dim devicePort As String = DBNum2Disp(row(DeviceDataColumnsEnum.device_port.ToString))
                Dim deviceMAC As String = DBStr2Disp(row(DeviceDataColumnsEnum.device_mac.ToString))
                Dim devicetype As String = DBNum2Disp(row(DeviceDataColumnsEnum.device_type.ToString))
                Dim devicesn As String = DBStr2Disp(row(DeviceDataColumnsEnum.device_sn.ToString))
                Dim username As String = DBStr2Disp(row(DeviceDataColumnsEnum.username.ToString))
                Dim password As String = DBStr2Disp(row(DeviceDataColumnsEnum.password.ToString))
                Dim newdevice As New DBDeviceInfo
                newdevice.DeviceName = name
                ' DBNum2Disp returns a string, which VB converts implicitly to the Integer
                ' property here and to the dictionary key below.
                newdevice.DeviceID = deviceid
                newdevice.PointID = pointid
                newdevice.DeviceIP = deviceip
                newdevice.DevicePort = devicePort
                newdevice.DeviceMAC = deviceMAC
                newdevice.DeviceType = CInt(devicetype)
                newdevice.DeviceSN = devicesn
                ' Stored in Base64 form; converted back here and converted again by StrToBase64 in
                ' Add and SaveDevices.
                newdevice.UserName = Base64ToStr(username)
                newdevice.Password = Base64ToStr(password)
                ' Every loaded device starts with LoginID and Channel at -1.
                newdevice.LoginID = -1
                newdevice.Channel = -1
                m_Devices.Add(deviceid, newdevice)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A live view of the dictionary; calling Add or Remove while enumerating it throws.
    ''' </summary>
    Public ReadOnly Property Devices As Dictionary(Of Integer, DBDeviceInfo).ValueCollection
        Get
            Return m_Devices.Values
        End Get
    End Property

    ''' <summary>
    ''' The getter returns Nothing for an unknown id. The setter adds or replaces only the
    ''' dictionary entry; SaveDevices later creates or updates the matching row.
    ''' </summary>
    Public Property Devices(deviceid As Integer) As DBDeviceInfo
        Get
            If m_Devices.ContainsKey(deviceid) Then
                Return m_Devices.Item(deviceid)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As DBDeviceInfo)
            m_Devices.Item(deviceid) = Value
        End Set
    End Property

    ''' <summary>Default indexer: Devices(deviceid).</summary>
    Default Public Property Item(deviceid As Integer) As DBDeviceInfo
        Get
            Return Devices(deviceid)
        End Get
        Set(ByVal value As DBDeviceInfo)
            Devices(deviceid) = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the table, not the object, so the name reflects the last Add or SaveDevices. Select
    ''' skips rows deleted by Remove.
    ''' </summary>
    Public ReadOnly Property DeviceName(deviceid As Integer) As String
        Get
            Dim rows As DataRow() = m_DevicesDT.Select("device_id=" & deviceid)
            If rows.Count > 0 Then
                Dim row As DataRow = rows(0)
                Return row(DeviceDataColumnsEnum.device_name.ToString)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Filters table rows, so PointID edits made on objects since the last save are not seen.
    ''' Dictionary lookup throws if a row has no object. The returned collection is a separate
    ''' snapshot.
    ''' </summary>
    Public Function GetDevices(pointid As Integer) As Dictionary(Of Integer, DBDeviceInfo).ValueCollection
        Dim results As New Dictionary(Of Integer, DBDeviceInfo)
        Dim rows As DataRow() = m_DevicesDT.Select("point_id=" & pointid)
        For Each row As DataRow In rows
            Dim deviceid As Integer = row("device_id")
            Dim deviceinfo As DBDeviceInfo = m_Devices.Item(deviceid)
            results.Add(deviceid, deviceinfo)
        Next
        Return results.Values
    End Function

    ''' <summary>
    ''' Returns False only when the id is already in the dictionary; ids waiting in the delete table
    ''' are not checked here.
    ''' </summary>
    Public Function Add(device As DBDeviceInfo) As Boolean
        If m_Devices.ContainsKey(device.DeviceID) Then
            Return False
        Else
            Dim row As DataRow = m_DevicesDT.NewRow
            row(DeviceDataColumnsEnum.device_id.ToString) = device.DeviceID
            ' The row joins the table before its other columns are filled; a key clash throws
            ' here, before the dictionary is changed.
            m_DevicesDT.Rows.Add(row)

            row(DeviceDataColumnsEnum.device_name.ToString) = device.DeviceName
            row(DeviceDataColumnsEnum.point_id.ToString) = device.PointID
            row(DeviceDataColumnsEnum.device_ip.ToString) = device.DeviceIP
            row(DeviceDataColumnsEnum.device_port.ToString) = device.DevicePort
            row(DeviceDataColumnsEnum.device_mac.ToString) = device.DeviceMAC
            row(DeviceDataColumnsEnum.device_type.ToString) = CInt(device.DeviceType)
            row(DeviceDataColumnsEnum.device_sn.ToString) = device.DeviceSN
            row(DeviceDataColumnsEnum.username.ToString) = StrToBase64(device.UserName)
            row(DeviceDataColumnsEnum.password.ToString) = StrToBase64(device.Password)

            m_Devices.Add(device.DeviceID, device)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Does nothing when no current row has this id.
    ''' </summary>
    Public Sub Remove(deviceid As Integer)
        Dim rows As DataRow() = m_DevicesDT.Select("device_id=" & deviceid)
        If rows.Count > 0 Then
            Dim removedDevice As DBDeviceInfo = Nothing
            If m_Devices.ContainsKey(deviceid) Then
                removedDevice = m_Devices.Item(deviceid)
                m_Devices.Remove(deviceid)
            End If
            ' Keeps one copy per id, since an id can be added again and removed again before a
            ' save.
            If m_DevicesDTDelete.Select("device_id=" & deviceid).Count <= 0 Then
                ' The values are copied before Delete because a row added since loading is dropped
                ' entirely by Delete, and a loaded row only keeps its values as the original
                ' version.
                m_DevicesDTDelete.Rows.Add(rows(0).ItemArray)
            End If
            rows(0).Delete()
            ' Raised after both collections are updated; the argument is Nothing if the row had no
            ' object.
            RaiseEvent RemovedDeviceEvent(removedDevice)
        End If
    End Sub

    ''' <summary>
    ''' Under Option Compare Text this comparison ignores case, so "Cam1" matches "CAM1".
    ''' </summary>
    Public Function ContainsDeviceName(devicename As String) As Boolean
        For Each deviceinfo As DBDeviceInfo In m_Devices.Values
            If deviceinfo.DeviceName = devicename Then Return True
        Next
        Return False
    End Function

    Public Function ContainsDeviceID(deviceid As Integer) As Boolean
        If m_DevicesDT.Select("device_id=" & deviceid).Count > 0 Then
            Return True
        Else
            If m_DevicesDTDelete.Select("device_id=" & deviceid).Count > 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the lowest id not in use or pending deletion, starting at 0. For example, with ids
    ''' 0, 1 and 3, the loop stops at 2.
    ''' </summary>
    Public Function GetNewDeviceID() As Integer
        Dim deviceid As Integer = 0
        Do While ContainsDeviceID(deviceid) = True
            deviceid = deviceid + 1
        Loop
        Return deviceid
    End Function

    Public Function SaveDevices() As Boolean
        ' Syncs every object into its row, creating the row when the object was placed only
        ' through the Devices setter.
        For Each deviceinfo As DBDeviceInfo In Devices
            Dim rows As DataRow() = m_DevicesDT.Select("device_id=" & deviceinfo.DeviceID)
            Dim row As DataRow
            If rows.Count > 0 Then
                row = rows(0)
            Else
                row = m_DevicesDT.NewRow
                row(DeviceDataColumnsEnum.device_id.ToString) = deviceinfo.DeviceID
                m_DevicesDT.Rows.Add(row)
            End If
            row(DeviceDataColumnsEnum.device_name.ToString) = deviceinfo.DeviceName
            row(DeviceDataColumnsEnum.point_id.ToString) = deviceinfo.PointID
            row(DeviceDataColumnsEnum.device_ip.ToString) = deviceinfo.DeviceIP
            row(DeviceDataColumnsEnum.device_port.ToString) = deviceinfo.DevicePort
            row(DeviceDataColumnsEnum.device_mac.ToString) = deviceinfo.DeviceMAC
            row(DeviceDataColumnsEnum.device_type.ToString) = CInt(deviceinfo.DeviceType)
            row(DeviceDataColumnsEnum.device_sn.ToString) = deviceinfo.DeviceSN
            row(DeviceDataColumnsEnum.username.ToString) = StrToBase64(deviceinfo.UserName)
            row(DeviceDataColumnsEnum.password.ToString) = StrToBase64(deviceinfo.Password)
        Next
        Try
            ' Each deletion goes through DeleteRow before UpdateTable writes the changed table.
            ' Any exception returns False. If the failure happens in UpdateTable, the delete list
            ' has already been cleared.
            For Each row As DataRow In m_DevicesDTDelete.Rows
                G_DBWorker.DeleteRow(row)
            Next
            m_DevicesDTDelete.Rows.Clear()
            G_DBWorker.UpdateTable(m_DevicesDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes backDir\dt_devices.json from the table as last synced, with credentials still in
    ''' Base64 form. File errors are not caught here.
    ''' </summary>
    Public Function BackupDevices(backDir As String) As Boolean
        Dim jsonstr As String = DataTableToJson(m_DevicesDT)
        WriteToFile(backDir & "\" & m_DevicesDT.TableName & ".json", jsonstr)
        Return True
    End Function

    Public Function RestoreDevices(backFile As String) As Boolean
        Try
            Dim jsonstr As String
            jsonstr = ReadFromFile(backFile)
            Dim newDT As DataTable = JsonToDataTable(jsonstr)
            ' The JSON rows go to ReplaceTableRows. LoadDevices then rebuilds the table, delete
            ' table and dictionary from the database, discarding unsaved edits and pending
            ' deletions.
            ReplaceTableRows(m_DevicesDT.TableName, newDT)
            LoadDevices()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#End Region

End Class

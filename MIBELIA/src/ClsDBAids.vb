Option Explicit On

Imports System.Collections.Generic
Imports NorneTia.ClsUtility
Imports NorneTia.ModUtility
Imports GSDBLib.modDBLib

''' <summary>
''' Keeps the aid records in two in-memory forms side by side: a DataTable that mirrors dt_aids,
''' used for filtering and for writing back, and a dictionary of DBAidInfo objects keyed by aid ID,
''' which is what callers receive. Edits stay in memory until SaveAids pushes them to the database.
''' </summary>
Public Class ClsDBAids
    ''' <summary>
    ''' One aid as callers see it. UserName and Password hold plain text here, while the table
    ''' stores them Base64-encoded.
    ''' </summary>
    Public Class DBAidInfo
        Public AidID As Integer
        Public DeviceID As Integer
        Public AidName As String
        Public AidIP As String
        Public AidPort As Integer
        Public AidMAC As String
        Public AidType As Integer
        Public UserName As String
        Public Password As String
        ''' <summary>
        ''' AidStatus and LastUpdatedTime have no column in the table; LoadAids sets them to 0 and a
        ''' fixed default, and nothing here writes them back.
        ''' </summary>
        Public AidStatus As Integer
        Public LastUpdatedTime As Date
    End Class
    ''' <summary>
    ''' Member names must equal the dt_aids column names, because every column lookup goes through
    ''' ToString on a member; renaming a member breaks those lookups.
    ''' </summary>
    Private Enum AidDataColumnsEnum
        aid_id
        device_id
        aid_name
        aid_ip
        aid_port
        aid_mac
        aid_type
        username
        password
    End Enum

    Public Event RemovedAidEvent(aid As DBAidInfo)
    ''' <summary>
    ''' Holds the same DBAidInfo objects that the properties hand out, so changing a returned object
    ''' changes the cached one.
    ''' </summary>
    Private m_Aids As Dictionary(Of Integer, DBAidInfo) '{AID_ID, DBAidInfo }
    Private m_AidsDT As DataTable
    ''' <summary>
    ''' Copies of rows removed since the last save, kept so SaveAids can delete them. ContainsAidID
    ''' also checks it, so a removed ID is not reused before saving.
    ''' </summary>
    Private m_AidsDTDelete As DataTable
    Public Sub New()
        Init()
    End Sub

    Private Sub Init()
        LoadAids()
    End Sub

    ''' <summary>
    ''' Reads the whole table, sets aid_id as its primary key and rebuilds the dictionary from
    ''' scratch. It also resets the pending-delete table to an empty clone, which drops any unsaved
    ''' removals.
    ''' </summary>
    Private Sub LoadAids()
        Dim primarykeyColums(0) As DataColumn
        m_AidsDT = G_DBWorker.GetDataSet("select * from dt_aids").Tables(0)
        m_AidsDT.TableName = "dt_aids"
        primarykeyColums(0) = m_AidsDT.Columns(AidDataColumnsEnum.aid_id.ToString)
        m_AidsDT.PrimaryKey = primarykeyColums
        m_AidsDTDelete = m_AidsDT.Clone
        m_Aids = New Dictionary(Of Integer, DBAidInfo)()
        For Each dr As DataRow In m_AidsDT.Rows
            Dim aid_name As String = DBStr2Disp(dr.Item(AidDataColumnsEnum.aid_name.ToString))
            ' The helpers return strings, which are converted to Integer implicitly on assignment
            ' and as the dictionary key; text that is not numeric would throw there.
            Dim aid_id As String = DBNum2Disp(dr.Item(AidDataColumnsEnum.aid_id.ToString))
            Dim device_id As String = DBNum2Disp(dr.Item(AidDataColumnsEnum.device_id.ToString))
            Dim aid_ip As String = DBStr2Disp(dr.Item(AidDataColumnsEnum.aid_ip.ToString))
            Dim aid_port As String = DBNum2Disp(dr.Item(AidDataColumnsEnum.aid_port.ToString))
            Dim aid_mac As String = DBStr2Disp(dr.Item(AidDataColumnsEnum.aid_mac.ToString))
            Dim aid_type As String = DBNum2Disp(dr.Item(AidDataColumnsEnum.aid_type.ToString))
            Dim username As String = DBStr2Disp(dr.Item(AidDataColumnsEnum.username.ToString))
            Dim password As String = DBStr2Disp(dr.Item(AidDataColumnsEnum.password.ToString))

            Dim dbai As New DBAidInfo
            With dbai
                .AidID = aid_id
                .AidName = aid_name
                .DeviceID = device_id
                .AidIP = aid_ip
                .AidPort = aid_port
                .AidMAC = aid_mac
                .AidType = aid_type
                .UserName = Base64ToStr(username)
                .Password = Base64ToStr(password)
                .AidStatus = 0
                .LastUpdatedTime = New Date(1900, 1, 1)
            End With
            m_Aids.Add(aid_id, dbai)
        Next
    End Sub

    ''' <summary>
    ''' A live view of the dictionary's values, so it reflects later Add and Remove calls; changing
    ''' the dictionary while enumerating it throws.
    ''' </summary>
    Public ReadOnly Property Aids As Dictionary(Of Integer, DBAidInfo).ValueCollection
        Get
            Return m_Aids.Values
        End Get
    End Property

    ''' <summary>
    ''' The getter answers from the dictionary only and returns Nothing for an unknown ID. The
    ''' setter copies the fields into the first matching row, re-encoding the credentials, then
    ''' stores the object; for an ID with no row only the dictionary changes.
    ''' </summary>
    Public Property Aids(ByVal aidid As Integer) As DBAidInfo
        Get
            Dim foundDrs() As DataRow = m_AidsDT.Select("aid_id=" & aidid)
            If m_Aids.ContainsKey(aidid) Then
                Return m_Aids.Item(aidid)
            End If
            Return Nothing
        End Get
        Set(value As DBAidInfo)
            Dim foundDrs() As DataRow = m_AidsDT.Select("aid_id=" & aidid)
            ' With no match, Length - 1 is -1, so this declares an empty array rather than
            ' failing.
            Dim drs(foundDrs.Length - 1) As DataRow
            If foundDrs.Count > 0 Then
                foundDrs.CopyTo(drs, 0)
                Dim dr As DataRow = drs(0)
                dr.Item(AidDataColumnsEnum.aid_name.ToString) = value.AidName
                dr.Item(AidDataColumnsEnum.device_id.ToString) = value.DeviceID
                dr.Item(AidDataColumnsEnum.aid_ip.ToString) = value.AidIP
                dr.Item(AidDataColumnsEnum.aid_port.ToString) = value.AidPort
                dr.Item(AidDataColumnsEnum.aid_mac.ToString) = value.AidMAC
                dr.Item(AidDataColumnsEnum.aid_type.ToString) = value.AidType
                dr.Item(AidDataColumnsEnum.username.ToString) = StrToBase64(value.UserName)
                dr.Item(AidDataColumnsEnum.password.ToString) = StrToBase64(value.Password)
                foundDrs(0) = dr
            End If
            m_Aids.Item(aidid) = value
        End Set
    End Property

    ''' <summary>Default indexer: Aids(aidid).</summary>
    Default Public Property Item(aidid As Integer) As DBAidInfo
        Get
            Return Aids(aidid)
        End Get
        Set(ByVal value As DBAidInfo)
            Aids(aidid) = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the name straight from the table row and returns an empty string for an unknown ID; a
    ''' DBNull name would make CStr throw.
    ''' </summary>
    Public ReadOnly Property AidName(aidid As Integer) As String
        Get
            Dim foundDrs() As DataRow = m_AidsDT.Select("aid_id=" & aidid)
            If foundDrs.Count > 0 Then
                Dim dr As DataRow = foundDrs(0)
                Return CStr(dr.Item(AidDataColumnsEnum.aid_name.ToString))
            End If
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Filters the table by device, then takes the matching objects from the dictionary. The result
    ''' comes from a new dictionary, so later adds or removals do not show in it.
    ''' </summary>
    Public Function GetAidsByDeviceID(deviceid As Integer) As Dictionary(Of Integer, DBAidInfo).ValueCollection
        Dim newDIC As New Dictionary(Of Integer, DBAidInfo)
        Dim foundDrs() As DataRow = m_AidsDT.Select("device_id=" & deviceid)
        For Each dr As DataRow In foundDrs
            ' The ID is read as a string and converted implicitly to Integer for the dictionary
            ' lookup.
            Dim myaid_id As String = DBStr2Disp(dr.Item(AidDataColumnsEnum.aid_id.ToString))
            If m_Aids.ContainsKey(myaid_id) Then
                newDIC.Add(myaid_id, m_Aids.Item(myaid_id))
            End If
        Next
        Return newDIC.Values
    End Function
    ''' <summary>
    ''' Returns Nothing, not an empty array, when no row matches, and grows the array by one slot
    ''' per matching row. For example, two matches give ReDim aids(0) and then ReDim Preserve
    ''' aids(1), for a length of 2.
    ''' </summary>
    Public Function GetAidsByMac(mac As String) As DBAidInfo()
        Dim aids() As DBAidInfo = Nothing
        ' Single quotes are doubled so that a value containing one does not break the filter
        ' expression.
        Dim foundDrs() As DataRow = m_AidsDT.Select("aid_mac='" & Replace(mac, "'", "''") & "'")
        Dim drs(foundDrs.Length - 1) As DataRow
        foundDrs.CopyTo(drs, 0)
        For Each dr As DataRow In drs
            If dr Is Nothing Then Continue For
            If aids Is Nothing Then
                ReDim aids(0)
            Else
                ReDim Preserve aids(aids.Length)
            End If
            Dim myaid_id As String = DBStr2Disp(dr.Item(AidDataColumnsEnum.aid_id.ToString))
            Dim myaid As New DBAidInfo
            If m_Aids.ContainsKey(myaid_id) Then
                aids(aids.Length - 1) = m_Aids.Item(myaid_id)
            End If

        Next
        Return aids
    End Function
    ''' <summary>
    ''' Returns False and changes nothing if the ID already has a row. Otherwise the row is added
    ''' holding only its key and filled in afterwards, with the credentials Base64-encoded, and then
    ''' the object is cached.
    ''' </summary>
    Public Function Add(aid As DBAidInfo) As Boolean
        Dim foundDrs() As DataRow = m_AidsDT.Select("aid_id=" & aid.AidID)
        If foundDrs.Count > 0 Then
            Return False
        End If
        Dim newDR As DataRow = m_AidsDT.NewRow
        newDR.Item(AidDataColumnsEnum.aid_id.ToString) = aid.AidID
        m_AidsDT.Rows.Add(newDR)

        newDR.Item(AidDataColumnsEnum.aid_name.ToString) = aid.AidName
        newDR.Item(AidDataColumnsEnum.device_id.ToString) = aid.DeviceID
        newDR.Item(AidDataColumnsEnum.aid_ip.ToString) = aid.AidIP
        newDR.Item(AidDataColumnsEnum.aid_port.ToString) = aid.AidPort
        newDR.Item(AidDataColumnsEnum.aid_mac.ToString) = aid.AidMAC
        newDR.Item(AidDataColumnsEnum.aid_type.ToString) = aid.AidType
        newDR.Item(AidDataColumnsEnum.username.ToString) = StrToBase64(aid.UserName)
        newDR.Item(AidDataColumnsEnum.password.ToString) = StrToBase64(aid.Password)
        m_Aids.Add(aid.AidID, aid)
        Return True
    End Function

    ''' <summary>
    ''' Does nothing for an unknown ID. The lookup for an existing copy stops an ID that is removed,
    ''' added again and removed a second time from being queued for deletion twice.
    ''' </summary>
    Public Sub Remove(aidid As Integer)
        Dim foundDrs() As DataRow = m_AidsDT.Select("aid_id=" & aidid)
        If foundDrs.Count > 0 Then
            Dim deleteFoundRows() As DataRow = m_AidsDTDelete.Select("aid_id=" & aidid)
            If deleteFoundRows.Count = 0 Then
                m_AidsDTDelete.Rows.Add(foundDrs(0).ItemArray)
            End If
            ' The object is fetched before it leaves the dictionary so that the event can pass it
            ' on.
            Dim removedAid As DBAidInfo = Aids(aidid)
            m_Aids.Remove(aidid)
            ' Delete marks the row for deletion, so later Select calls on this table no longer
            ' return it.
            foundDrs(0).Delete()
            ' Raised after both stores are updated, so handlers already see the aid as gone.
            RaiseEvent RemovedAidEvent(removedAid)
        End If
    End Sub

    Public Function ContainsAidName(deviceid As Integer, aidname As String) As Boolean
        Dim foundDrs() As DataRow = m_AidsDT.Select("device_id=" & deviceid & " and aid_name='" & Replace(aidname, "'", "''") & "'")
        If foundDrs.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' IDs that are waiting for deletion count as used.
    ''' </summary>
    Public Function ContainsAidID(aidid As Integer) As Boolean
        Dim foundDrs() As DataRow = m_AidsDT.Select("aid_id=" & aidid)
        If foundDrs.Count > 0 Then
            Return True
        End If
        Dim deleteFoundRows() As DataRow = m_AidsDTDelete.Select("aid_id=" & aidid)
        If deleteFoundRows.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    Public Function ContainsAidMac(deviceid As Integer, mac As String) As Boolean
        Dim foundDrs() As DataRow = m_AidsDT.Select("device_id=" & deviceid & " and aid_mac='" & Replace(mac, "'", "''") & "'")
        If foundDrs.Count > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Scans upward from 0 for the lowest unused ID. With IDs 0, 1 and 3 present, it returns 2. The
    ''' ID is not reserved, so two calls before Add return the same value.
    ''' </summary>
    Public Function GetNewAidID() As Integer
        Dim AidID As Integer = 0
        While (ContainsAidID(AidID))
            AidID = AidID + 1
        End While
        Return AidID
    End Function

    ''' <summary>
    ''' Issues the queued deletes first, clears the queue only after every one succeeds, then writes
    ''' inserts and edits. Any exception returns False and leaves the remaining changes in memory.
    ''' </summary>
    Public Function SaveAids() As Boolean
        Try
            For Each dr As DataRow In m_AidsDTDelete.Rows
                G_DBWorker.DeleteRow(dr)
            Next
            m_AidsDTDelete.Rows.Clear()
            G_DBWorker.UpdateTable(m_AidsDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the table as it stands in memory, unsaved edits included, to a file named after the
    ''' table, such as dt_aids.json, inside backDir.
    ''' </summary>
    Public Function BackupAids(backDir As String) As Boolean
        Dim jsonContent As String
        jsonContent = DataTableToJson(m_AidsDT)
        WriteToFile(backDir & "\" & m_AidsDT.TableName & ".json", jsonContent)
        Return True
    End Function

    ''' <summary>
    ''' Replaces the stored rows with the file's contents, then reloads, which discards unsaved
    ''' edits and pending deletes. Any exception along the way returns False.
    ''' </summary>
    Public Function RestoreAids(backFile As String) As Boolean
        Try
            Dim jsonContent As String
            jsonContent = ReadFromFile(backFile)
            Dim dt As DataTable
            dt = JsonToDataTable(jsonContent)
            ReplaceTableRows(m_AidsDT.TableName, dt)
            LoadAids()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

' Keeps the preset table in memory as a DataTable keyed on preset_id, and stages every edit until
' SavePresets writes it back. Callers read and write presets by name or ID as DBPresetInfo copies,
' and Add and Remove change the table's rows. Removed rows are also copied into a second table
' with the same schema, so SavePresets can delete them in the database before it pushes the rest
' of the table's changes. Backup and restore go through JSON, and a restore reloads everything
' from the database.
Imports System.Collections.ObjectModel
Imports GSDBLib.ModDBLib
Imports NorneTia.ModUtility
Public Class ClsDBPresets

    ''' <summary>
    ''' Working copy of dt_presets, loaded in preset_order. Rows added or edited since the last save
    ''' keep their row state, so the update can apply them.
    ''' </summary>
    Private m_PresetsDT As DataTable

    ''' <summary>
    ''' Copies of removed rows, waiting for SavePresets to delete them. It has the same columns as
    ''' m_PresetsDT and is emptied after each successful set of deletes.
    ''' </summary>
    Private m_PresetsDTDelete As DataTable

    Sub New()
        Init()
    End Sub

    Private Sub Init()
        LoadPresets()
    End Sub

    Private Sub LoadPresets()
        ' Making preset_id the primary key means adding a row whose ID is already in the table
        ' raises a constraint error.
        Dim keyColumns(0) As DataColumn
        m_PresetsDT = G_DBWorker.GetDataSet("select * from dt_presets order by preset_order asc").Tables(0)
        m_PresetsDT.TableName = "dt_Presets"
        keyColumns(0) = m_PresetsDT.Columns(PresetDataColumnsEnum.preset_id.ToString)
        m_PresetsDT.PrimaryKey = keyColumns

        ' Clone copies only the schema, so each load also throws away any removals still waiting
        ' to be saved.
        m_PresetsDTDelete = m_PresetsDT.Clone
    End Sub

    Public ReadOnly Property Presets() As Collection(Of DBPresetInfo)
        Get
            Dim PreRec As DBPresetInfo
            Dim _Rtn As New Collection(Of DBPresetInfo)
            For Each DRow As DataRow In m_PresetsDT.Rows
                ' Rows.Add appends rows, so new presets come after the loaded ones in the list.
                ' Reading a field from a row marked Deleted throws, so those rows are skipped.
                If DRow.RowState = DataRowState.Deleted Then Continue For

                Dim presetid As Integer = DRow.Item(PresetDataColumnsEnum.preset_id.ToString)
                Dim presetname As String = DRow.Item(PresetDataColumnsEnum.preset_name.ToString)
                Dim presetvalue As Integer = DRow.Item(PresetDataColumnsEnum.preset_value.ToString)
                Dim presettooltip As String = DRow.Item(PresetDataColumnsEnum.preset_tooltip.ToString)
                Dim presetimage As Integer = DRow.Item(PresetDataColumnsEnum.preset_image.ToString)
                Dim presetorder As Integer = DRow.Item(PresetDataColumnsEnum.preset_order.ToString)
                PreRec = New DBPresetInfo
                PreRec.PresetID = presetid
                PreRec.PresetName = presetname
                PreRec.PresetValue = presetvalue
                PreRec.PresetTooltip = presettooltip
                PreRec.PresetImage = presetimage
                PreRec.PresetOrder = presetorder
                _Rtn.Add(PreRec)
            Next
            Return _Rtn
        End Get
    End Property

    Public Property Presets(ByVal presetname As String) As DBPresetInfo
        Get
            ' Single quotes are doubled for the filter syntax, so the name O'Neil becomes
            ' 'O''Neil'. Select only returns rows that are not deleted, and the first match wins.
            Dim _DRows() As DataRow = m_PresetsDT.Select("preset_name='" & Replace(presetname, "'", "''") & "'")
            If _DRows.Length > 0 Then
                Dim presetid As Integer = _DRows(0).Item(PresetDataColumnsEnum.preset_id.ToString)
                Dim presetvalue As Integer = _DRows(0).Item(PresetDataColumnsEnum.preset_value.ToString)
                Dim presettooltip As String = _DRows(0).Item(PresetDataColumnsEnum.preset_tooltip.ToString)
                Dim presetimage As Integer = _DRows(0).Item(PresetDataColumnsEnum.preset_image.ToString)
                Dim presetorder As Integer = _DRows(0).Item(PresetDataColumnsEnum.preset_order.ToString)
                Dim PreRec As New DBPresetInfo
                PreRec.PresetID = presetid
                PreRec.PresetName = presetname
                PreRec.PresetValue = presetvalue
                PreRec.PresetTooltip = presettooltip
                PreRec.PresetImage = presetimage
                PreRec.PresetOrder = presetorder
                Return PreRec
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As DBPresetInfo)

            ' Overwrites every column of the matching row, including its ID and name. If no row
            ' has that name, nothing is added.
            Dim _DRows() As DataRow = m_PresetsDT.Select("preset_name='" & Replace(presetname, "'", "''") & "'")

            If _DRows.Length > 0 Then
                _DRows(0).Item(PresetDataColumnsEnum.preset_id.ToString) = value.PresetID
                _DRows(0).Item(PresetDataColumnsEnum.preset_name.ToString) = value.PresetName
                _DRows(0).Item(PresetDataColumnsEnum.preset_value.ToString) = value.PresetValue
                _DRows(0).Item(PresetDataColumnsEnum.preset_tooltip.ToString) = value.PresetTooltip
                _DRows(0).Item(PresetDataColumnsEnum.preset_image.ToString) = value.PresetImage
                _DRows(0).Item(PresetDataColumnsEnum.preset_order.ToString) = value.PresetOrder
            End If
        End Set
    End Property

    ''' <summary>Default indexer: Presets(presetname).</summary>
    Default Public Property Item(presetname As String) As DBPresetInfo
        Get
            Return Presets(presetname)
        End Get
        Set(ByVal value As DBPresetInfo)
            Presets(presetname) = value
        End Set
    End Property

    ''' <summary>
    ''' Get Preset name by ID
    ''' </summary>
    ''' <param name="presetid">Preset ID</param>
    ''' <returns>Preset name or Empty String if not found </returns>
    Public ReadOnly Property PresetName(ByVal presetid As Integer) As String
        Get
            ' name can be empty string e.g. speed preset
            Dim _DRows() As DataRow = m_PresetsDT.Select("preset_id=" & presetid)
            If _DRows.Count > 0 Then
                Dim _DRow As DataRow = _DRows(0)
                Return _DRow.Item(PresetDataColumnsEnum.preset_name.ToString)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Function ContainsPresetName(ByVal presetname As String) As Boolean
        Dim _DRows() As DataRow = m_PresetsDT.Select("preset_name='" & Replace(presetname, "'", "''") & "'")
        If _DRows.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ContainsPresetID(ByVal presetid As Integer) As Boolean
        ' Select skips rows already deleted, so the pending-delete table is checked too. A removed
        ' ID still counts as taken until SavePresets runs.
        Dim _DRows() As DataRow = m_PresetsDT.Select("preset_id=" & presetid)
        If _DRows.Count > 0 Then
            Return True
        Else
            Dim _DRowsD() As DataRow = m_PresetsDTDelete.Select("preset_id=" & presetid)
            If _DRowsD.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Function Add(ByVal preset As DBPresetInfo) As Boolean
        ' Only the name is checked for duplicates. A duplicate ID fails at Rows.Add because of the
        ' primary key, not by returning False.
        If ContainsPresetName(preset.PresetName) Then Return False

        Dim DRow As DataRow = m_PresetsDT.NewRow

        DRow.Item(PresetDataColumnsEnum.preset_id.ToString) = preset.PresetID
        DRow.Item(PresetDataColumnsEnum.preset_name.ToString) = preset.PresetName
        DRow.Item(PresetDataColumnsEnum.preset_value.ToString) = preset.PresetValue
        DRow.Item(PresetDataColumnsEnum.preset_tooltip.ToString) = preset.PresetTooltip
        DRow.Item(PresetDataColumnsEnum.preset_image.ToString) = preset.PresetImage
        DRow.Item(PresetDataColumnsEnum.preset_order.ToString) = preset.PresetOrder
        m_PresetsDT.Rows.Add(DRow)

        Return True
    End Function


    Public Sub Remove(ByVal presetname As String)
        ' The name has to exist, because the lookup returns Nothing for an unknown name.
        Dim presetid As Integer = Presets(presetname).PresetID

        Dim _DRows() As DataRow = m_PresetsDT.Select("preset_id=" & presetid)
        If _DRows.Count > 0 Then
            ' The row's values are copied before Delete, because a deleted row's values can no
            ' longer be read. The check keeps one copy per ID.
            If m_PresetsDTDelete.Select("preset_id=" & presetid).Count <= 0 Then
                m_PresetsDTDelete.Rows.Add(_DRows(0).ItemArray)
            End If
            ' A row that was only added and never saved is removed outright. A loaded row is
            ' marked Deleted for UpdateTable.
            _DRows(0).Delete()
        End If
    End Sub

    Public Function SavePresets() As Boolean
        Try
            ' Deletes come first, then the pending list is cleared, then the remaining inserts and
            ' edits are pushed. Any exception returns False, and the pending list is left as it
            ' was if a delete fails.
            For Each dr As DataRow In m_PresetsDTDelete.Rows
                G_DBWorker.DeleteRow(dr)
            Next
            m_PresetsDTDelete.Rows.Clear()
            G_DBWorker.UpdateTable(m_PresetsDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function BackupPresets(ByVal backDir As String) As Boolean
        Dim strJson As String = DataTableToJson(m_PresetsDT)
        ' The file name comes from the table name, giving backDir\dt_Presets.json.
        WriteToFile(backDir + "\" + m_PresetsDT.TableName + ".json", strJson)
        Return True
    End Function

    Public Function RestorePresets(ByVal backFile As String) As Boolean
        Try
            Dim strJson As String = ReadFromFile(backFile)
            Dim dt As DataTable = JsonToDataTable(strJson)
            ' Replaces the database rows, then reloads from the database, so any unsaved edits and
            ' pending removals are lost.
            ReplaceTableRows(m_PresetsDT.TableName, dt)
            LoadPresets()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Class DBPresetInfo
        Public PresetID As Integer

        Public PresetName As String

        Public PresetValue As Integer

        Public PresetTooltip As String

        Public PresetImage As Integer

        Public PresetOrder As Integer
    End Class

    Public Enum PresetDataColumnsEnum
        preset_id
        preset_name
        preset_value
        preset_tooltip
        preset_image
        preset_order
    End Enum

End Class

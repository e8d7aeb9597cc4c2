''' <summary>
''' Keeps favourite rows keyed by feature name, user id and device id in a DataTable, loaded once
''' from dt_icam_favorites when the object is built. Adds and removes change only that table, and
''' each removed row is also copied into a second table with the same schema. SaveICamFeatures
''' passes each copy to G_DBWorker.DeleteRow, empties the copy table and then calls
''' G_DBWorker.UpdateTable on the main table. Only the device-wide RemoveICamFavorite saves by
''' itself.
''' </summary>
Public Class ClsDBICamFeatures
    Private m_ICamFavoritesDT As DataTable
    Private m_ICamFavoritesDTDelete As DataTable

    Enum ICamFavoriteColumnsEnum
        feature_name
        user_id
        device_id
    End Enum

    Sub New()
        Init()
    End Sub

    Private Sub Init()
        LoadICamFavorites()
    End Sub

    Private Sub LoadICamFavorites()
        ' pk(2) declares three elements (upper bound 2), one per key column.
        Dim pk(2) As DataColumn
        m_ICamFavoritesDT = G_DBWorker.GetDataSet(String.Format("select * from {0}", "dt_icam_favorites")).Tables(0)
        m_ICamFavoritesDT.TableName = "dt_icam_favorites"
        pk(0) = m_ICamFavoritesDT.Columns(ICamFavoriteColumnsEnum.feature_name.ToString)
        pk(1) = m_ICamFavoritesDT.Columns(ICamFavoriteColumnsEnum.user_id.ToString)
        pk(2) = m_ICamFavoritesDT.Columns(ICamFavoriteColumnsEnum.device_id.ToString)
        ' With this composite key, Rows.Add throws on a second row with the same three values, so
        ' AddICamFavorite checks ContainsICamFavorite first.
        m_ICamFavoritesDT.PrimaryKey = pk
        m_ICamFavoritesDTDelete = m_ICamFavoritesDT.Clone()
    End Sub

    Public Function ICamFavorites(ByVal userID As Integer, ByVal deviceID As Integer) As DataRow()
        Return m_ICamFavoritesDT.Select(String.Format("user_id={0} and device_id={1}", userID, deviceID))
    End Function

    Public Function ContainsICamFavorite(ByVal featureName As String, ByVal userID As Integer, ByVal deviceID As Integer) As Boolean
        ' Single quotes in the name are doubled so the filter literal stays closed, e.g. O'Neil
        ' becomes 'O''Neil'. Select skips rows already marked deleted.
        Dim drs() As DataRow = m_ICamFavoritesDT.Select(String.Format("feature_name='{0}' and user_id={1} and device_id={2}", Replace(featureName, "'", "''"), userID, deviceID))
        If drs.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function AddICamFavorite(ByVal featureName As String, ByVal userID As Integer, ByVal deviceID As Integer) As Boolean
        If ContainsICamFavorite(featureName, userID, deviceID) Then
            Return False
        Else
            Dim r As DataRow = m_ICamFavoritesDT.NewRow()
            r(ICamFavoriteColumnsEnum.feature_name.ToString) = featureName
            r(ICamFavoriteColumnsEnum.user_id.ToString) = userID
            r(ICamFavoriteColumnsEnum.device_id.ToString) = deviceID
            m_ICamFavoritesDT.Rows.Add(r)
            Return True
        End If
    End Function

    Public Function RemoveICamFavorite(ByVal featureName As String, ByVal userID As Integer, ByVal deviceID As Integer) As Boolean
        If ContainsICamFavorite(featureName, userID, deviceID) Then
            Dim drs() As DataRow = m_ICamFavoritesDT.Select(String.Format("feature_name='{0}' and user_id={1} and device_id={2}", Replace(featureName, "'", "''"), userID, deviceID))
            For Each r In drs
                ' The values are copied before Delete because a deleted row's fields can no longer
                ' be read.
                m_ICamFavoritesDTDelete.Rows.Add(r.ItemArray)
                r.Delete()
            Next
            Return True
        Else
            Return False
        End If
    End Function
    Public Function RemoveICamFavorite(ByVal deviceID As Integer) As Boolean
        Dim drs() As DataRow = m_ICamFavoritesDT.Select(String.Format("device_id={0}", deviceID))
        For Each r In drs
            m_ICamFavoritesDTDelete.Rows.Add(r.ItemArray)
            r.Delete()
        Next
        ' Unlike the three-argument overload, this one writes to the database at once and returns
        ' the save result.
        Return SaveICamFeatures()
    End Function
    Public Function SaveICamFeatures() As Boolean
        Try
            For Each r As DataRow In m_ICamFavoritesDTDelete.Rows
                G_DBWorker.DeleteRow(r)
            Next
            ' Reached only if no DeleteRow call threw; otherwise the catch returns False and the
            ' copies stay for the next save.
            m_ICamFavoritesDTDelete.Rows.Clear()
            G_DBWorker.UpdateTable(m_ICamFavoritesDT)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


End Class

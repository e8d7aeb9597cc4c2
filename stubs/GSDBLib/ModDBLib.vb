' Stand-in for the maker's database library (GSDBLib): DataTable <-> JSON for the program's
' backups. The JSON keeps the table name, each column's name and type, the primary key and the
' rows' current values:
'   {"TableName":"dt_x","Columns":[{"Name":"a","Type":"System.Int32"},...],
'    "PrimaryKey":["a"],"Rows":[[1,"..."],...]}
Imports System.Globalization
Imports System.Web.Script.Serialization

Public Module ModDBLib

    Private Function NewSerializer() As JavaScriptSerializer
        Return New JavaScriptSerializer With {.MaxJsonLength = Integer.MaxValue}
    End Function

    Public Function DataTableToJson(dt As DataTable) As String
        Dim cols As New List(Of Object)
        For Each c As DataColumn In dt.Columns
            cols.Add(New Dictionary(Of String, Object) From {{"Name", c.ColumnName}, {"Type", c.DataType.FullName}})
        Next
        Dim rows As New List(Of Object)
        For Each dr As DataRow In dt.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            Dim values As New List(Of Object)
            For Each c As DataColumn In dt.Columns
                values.Add(If(dr(c) Is DBNull.Value, Nothing, dr(c)))
            Next
            rows.Add(values)
        Next
        Dim doc As New Dictionary(Of String, Object) From {
            {"TableName", dt.TableName},
            {"Columns", cols},
            {"PrimaryKey", dt.PrimaryKey.Select(Function(c) c.ColumnName).ToList()},
            {"Rows", rows}}
        Return NewSerializer().Serialize(doc)
    End Function

    ' The rows come back unchanged (AcceptChanges), as they were when saved.
    Public Function JsonToDataTable(json As String) As DataTable
        Dim doc = NewSerializer().Deserialize(Of Dictionary(Of String, Object))(json)
        Dim dt As New DataTable(CStr(doc("TableName")))
        For Each c As Dictionary(Of String, Object) In CType(doc("Columns"), IEnumerable)
            dt.Columns.Add(CStr(c("Name")), Type.GetType(CStr(c("Type")), True))
        Next
        Dim keys As New List(Of DataColumn)
        For Each k In CType(doc("PrimaryKey"), IEnumerable)
            keys.Add(dt.Columns(CStr(k)))
        Next
        dt.PrimaryKey = keys.ToArray()
        For Each r As IList In CType(doc("Rows"), IEnumerable)
            Dim dr As DataRow = dt.NewRow()
            For i As Integer = 0 To dt.Columns.Count - 1
                Dim v As Object = r(i)
                dr(i) = If(v Is Nothing, DBNull.Value, Convert.ChangeType(v, dt.Columns(i).DataType, CultureInfo.InvariantCulture))
            Next
            dt.Rows.Add(dr)
        Next
        dt.AcceptChanges()
        Return dt
    End Function

End Module

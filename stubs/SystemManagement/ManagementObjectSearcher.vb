' Stand-in for the framework's System.Management (WMI), whose searcher throws
' NotImplementedException under Mono: assembly SystemManagement, namespace System.Management, taken
' by the projects instead of the framework's assembly. Only what the program calls: ManagementObjectSearcher(query)
' and (scope, query) with Get(); the objects' Item(name) and GetPropertyValue(name);
' ManagementDateTimeConverter.ToDateTime; Dispose, with nothing to release. A query is WQL as the program writes it:
'   SELECT * | p1, p2... FROM Win32_Class [WHERE p op value [AND ...]]   op: = <> != < > <= >= LIKE
' in the namespace root\CIMV2, answered from what Linux shows (LinuxWmi.vb). As in WMI, names
' are case-insensitive, a property left out of the SELECT list is "Not found", and an unknown
' class, namespace or query form throws ManagementException when Get runs.
Imports System.Text
Imports System.Text.RegularExpressions

Public Class ManagementObjectSearcher
    Implements IDisposable
    Private ReadOnly m_Scope As String
    Private ReadOnly m_Query As String

    Public Sub New(ByVal queryString As String)
        Me.New("root\CIMV2", queryString)
    End Sub

    Public Sub New(ByVal scope As String, ByVal queryString As String)
        m_Scope = scope
        m_Query = queryString
    End Sub

    Public Function [Get]() As ManagementObjectCollection
        Dim scope As String = m_Scope.Replace("/", "\").TrimStart("\"c)
        If scope.StartsWith(".\", StringComparison.Ordinal) Then scope = scope.Substring(2)
        ' A scope naming another host, such as \\server\root\CIMV2, is rejected here as Invalid
        ' namespace, whereas the framework's searcher connects to that machine's WMI.
        If Not String.Equals(scope, "root\CIMV2", StringComparison.OrdinalIgnoreCase) Then Throw New ManagementException("Invalid namespace")

        Dim m As Match = Regex.Match(m_Query, "^\s*SELECT\s+(?<cols>.+?)\s+FROM\s+(?<cls>\w+)(?:\s+WHERE\s+(?<where>.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        ' The framework's Get returns immediately and reports a malformed query or unknown class
        ' only when the collection is enumerated; this stub throws those errors from Get itself.
        If Not m.Success Then Throw New ManagementException("Invalid query")
        Dim instances As List(Of Dictionary(Of String, Object)) = LinuxWmi.Instances(m.Groups("cls").Value)
        If instances Is Nothing Then Throw New ManagementException("Invalid class")
        Dim conditions As List(Of String()) = ParseWhere(m.Groups("where").Value)
        Dim columns As String() = Nothing
        If m.Groups("cols").Value.Trim() <> "*" Then columns = Array.ConvertAll(m.Groups("cols").Value.Split(","c), Function(c) c.Trim())

        Dim result As New List(Of ManagementBaseObject)
        For Each props As Dictionary(Of String, Object) In instances
            If conditions.TrueForAll(Function(c) Matches(props, c)) Then
                If columns IsNot Nothing Then
                    Dim selected As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For Each c As String In columns
                        If Not props.ContainsKey(c) Then Throw New ManagementException("Invalid query")
                        selected(c) = props(c)
                    Next
                    props = selected
                End If
                result.Add(New ManagementObject(props))
            End If
        Next
        Return New ManagementObjectCollection(result)
    End Function

    ' Each condition is {property, operator, literal, kind}: kind "s" for a quoted string, "v" else.
    Private Shared Function ParseWhere(ByVal where As String) As List(Of String())
        Dim conditions As New List(Of String())
        If String.IsNullOrWhiteSpace(where) Then Return conditions
        Dim cond As New Regex("\G\s*(?<p>\w+)\s*(?<op><>|!=|<=|>=|=|<|>|LIKE\b)\s*(?:'(?<s>(?:\\.|[^'\\])*)'|""(?<s>(?:\\.|[^""\\])*)""|(?<v>[^\s'""]+))\s*(?<and>AND\b|$)", RegexOptions.IgnoreCase)
        Dim at As Integer = 0
        Do
            Dim m As Match = cond.Match(where, at)
            If Not m.Success Then Throw New ManagementException("Invalid query")
            If m.Groups("s").Success Then
                conditions.Add({m.Groups("p").Value, m.Groups("op").Value.ToUpperInvariant(), Regex.Replace(m.Groups("s").Value, "\\(.)", "$1"), "s"})
            Else
                conditions.Add({m.Groups("p").Value, m.Groups("op").Value.ToUpperInvariant(), m.Groups("v").Value, "v"})
            End If
            at = m.Index + m.Length
            If m.Groups("and").Value = "" Then Exit Do
        Loop
        Return conditions
    End Function

    Private Shared Function Matches(ByVal props As Dictionary(Of String, Object), ByVal c As String()) As Boolean
        If Not props.ContainsKey(c(0)) Then Throw New ManagementException("Invalid query")
        Dim value As Object = props(c(0))
        If value Is Nothing Then Return False
        If c(1) = "LIKE" Then Return Regex.IsMatch(value.ToString(), LikeToRegex(c(2)), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim order As Integer
        Dim b As Boolean, left As Decimal, right As Decimal
        If TypeOf value Is Boolean AndAlso Boolean.TryParse(c(2), b) Then
            order = CBool(value).CompareTo(b)
        ElseIf c(3) = "v" AndAlso Decimal.TryParse(value.ToString(), left) AndAlso Decimal.TryParse(c(2), right) Then
            order = left.CompareTo(right)
        Else
            order = String.Compare(value.ToString(), c(2), StringComparison.OrdinalIgnoreCase)
        End If
        Select Case c(1)
            Case "=" : Return order = 0
            Case "<>", "!=" : Return order <> 0
            Case "<" : Return order < 0
            Case ">" : Return order > 0
            Case "<=" : Return order <= 0
            Case Else : Return order >= 0
        End Select
    End Function

    ' WQL LIKE: % any run, _ one character, [set] one of a set.
    Private Shared Function LikeToRegex(ByVal pattern As String) As String
        Dim sb As New StringBuilder("^")
        Dim i As Integer = 0
        While i < pattern.Length
            Dim ch As Char = pattern(i)
            If ch = "%"c Then
                sb.Append(".*")
            ElseIf ch = "_"c Then
                sb.Append(".")
            ElseIf ch = "["c AndAlso pattern.IndexOf("]"c, i + 1) > i Then
                Dim close As Integer = pattern.IndexOf("]"c, i + 1)
                Dim body As String = pattern.Substring(i + 1, close - i - 1)
                Dim negate As Boolean = body.StartsWith("^")
                If negate Then body = body.Substring(1)
                sb.Append("[").Append(If(negate, "^", "")).Append(Regex.Escape(body).Replace("\-", "-")).Append("]")
                i = close
            Else
                sb.Append(Regex.Escape(ch.ToString()))
            End If
            i += 1
        End While
        Return sb.Append("$").ToString()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class ManagementObjectCollection
    Implements IEnumerable, IDisposable

    Private ReadOnly m_Items As List(Of ManagementBaseObject)

    Friend Sub New(ByVal items As List(Of ManagementBaseObject))
        m_Items = items
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_Items.GetEnumerator()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class ManagementBaseObject
    Private ReadOnly m_Properties As Dictionary(Of String, Object)

    Friend Sub New(ByVal properties As Dictionary(Of String, Object))
        m_Properties = properties
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Return GetPropertyValue(propertyName)
        End Get
    End Property

    Public Function GetPropertyValue(ByVal propertyName As String) As Object
        If Not m_Properties.ContainsKey(propertyName) Then Throw New ManagementException("Not found")
        Return m_Properties(propertyName)
    End Function
End Class

Public Class ManagementObject
    Inherits ManagementBaseObject

    Friend Sub New(ByVal properties As Dictionary(Of String, Object))
        MyBase.New(properties)
    End Sub
End Class

Public Class ManagementException
    Inherits SystemException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

Public NotInheritable Class ManagementDateTimeConverter
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A DMTF date and time, yyyyMMddHHmmss.ffffff+UUU (UUU: minutes east of UTC), as local time.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' A DMTF field written as asterisks, which the framework's converter accepts as
        ' unspecified, fails this all-digit pattern and throws here.
        Dim m As Match = Regex.Match(If(dmtfDate, ""), "^(\d{4})(\d\d)(\d\d)(\d\d)(\d\d)(\d\d)\.(\d{6})([+-])(\d{3})$")
        If Not m.Success Then Throw New ArgumentOutOfRangeException("dmtfDate")
        Dim g As Func(Of Integer, Integer) = Function(n) Integer.Parse(m.Groups(n).Value)
        Dim offset As TimeSpan = TimeSpan.FromMinutes(If(m.Groups(8).Value = "-", -g(9), g(9)))
        Return New DateTimeOffset(g(1), g(2), g(3), g(4), g(5), g(6), offset).AddTicks(g(7) * 10L).LocalDateTime
    End Function

    Friend Shared Function ToDmtf(ByVal t As Date) As String
        Dim offset As Integer = CInt(TimeZoneInfo.Local.GetUtcOffset(t).TotalMinutes)
        Return t.ToString("yyyyMMddHHmmss.ffffff", Globalization.CultureInfo.InvariantCulture) & If(offset < 0, "-", "+") & Math.Abs(offset).ToString("000")
    End Function
End Class

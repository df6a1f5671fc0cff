' Stand-in for System.Management (WMI), which is a Windows service and throws
' NotImplementedException under Mono. It answers the WQL queries the library sends,
'   SELECT * | Prop[, Prop...] FROM Class [WHERE Prop = literal [AND Prop = literal ...]]
' from a plain XML instance file named by the environment variable WMI_STANDIN_FILE:
'   <wmi>
'     <Win32_BIOS SerialNumber="ABC123" />
'     <Win32_NetworkAdapterConfiguration IPEnabled="TRUE">
'       <IPAddress>127.0.0.1</IPAddress><IPAddress>::1</IPAddress>
'     </Win32_NetworkAdapterConfiguration>
'   </wmi>
' Each element under the root is one instance of the class it is named after. An attribute is
' a plain property (a String); child elements of one name make an array property (String()).
' WHERE literals are WQL strings ('...' or "...", with \ escapes) or bare words; comparison is
' by text, ignoring case, as WMI does for strings. A class with no instance gives no objects.
Imports System.Text.RegularExpressions

Namespace System.Management
    Public Class ManagementBaseObject
        Friend Props As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend Selected As String() ' Nothing for SELECT *

        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                If Selected IsNot Nothing AndAlso
                   Not Selected.Contains(propertyName, StringComparer.OrdinalIgnoreCase) Then
                    Throw New ArgumentException("Not found: " & propertyName & " was not selected.")
                End If
                Dim value As Object = Nothing
                Props.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementBaseObject)
    End Class

    Public Class ManagementObjectSearcher
        Public Const FileVariable As String = "WMI_STANDIN_FILE"
        Private ReadOnly query As String

        Private Shared ReadOnly QueryPattern As New Regex(
            "^\s*SELECT\s+(?<sel>.+?)\s+FROM\s+(?<cls>\w+)(\s+WHERE\s+(?<where>.+?))?\s*$",
            RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly CondPattern As New Regex(
            "^\s*(?<p>\w+)\s*=\s*(?:'(?<v>(?:[^'\\]|\\.)*)'|""(?<v>(?:[^""\\]|\\.)*)""|(?<v>[^\s']+))\s*(?:AND\s+|$)",
            RegexOptions.IgnoreCase)

        Public Sub New(queryString As String)
            query = queryString
        End Sub

        ' The scope (namespace path) is ignored: the instance file holds one namespace.
        Public Sub New(scope As String, queryString As String)
            query = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim m As Match = QueryPattern.Match(query)
            If Not m.Success Then Throw New ArgumentException("Unsupported WQL query: " & query)

            Dim selected As String() = Nothing
            Dim sel As String = m.Groups("sel").Value.Trim()
            If sel <> "*" Then selected = sel.Split(","c).Select(Function(s) s.Trim()).ToArray()

            ' Parse the WHERE clause into (property, value) pairs.
            Dim conds As New List(Of KeyValuePair(Of String, String))
            Dim where As String = m.Groups("where").Value
            Do While where.Length > 0
                Dim c As Match = CondPattern.Match(where)
                If Not c.Success Then Throw New ArgumentException("Unsupported WHERE clause: " & where)
                conds.Add(New KeyValuePair(Of String, String)(c.Groups("p").Value,
                    Regex.Replace(c.Groups("v").Value, "\\(.)", "$1")))
                where = where.Substring(c.Length)
            Loop

            Dim path As String = Environment.GetEnvironmentVariable(FileVariable)
            If String.IsNullOrEmpty(path) Then
                Throw New InvalidOperationException("Set " & FileVariable & " to a WMI instance XML file.")
            End If

            Dim result As New ManagementObjectCollection()
            For Each el As XElement In XDocument.Load(path).Root.Elements()
                If Not String.Equals(el.Name.LocalName, m.Groups("cls").Value, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim mo As New ManagementObject()
                For Each a As XAttribute In el.Attributes()
                    mo.Props(a.Name.LocalName) = a.Value
                Next
                For Each g In el.Elements().GroupBy(Function(e) e.Name.LocalName)
                    mo.Props(g.Key) = g.Select(Function(e) e.Value).ToArray()
                Next
                If conds.All(Function(kv) Matches(mo.Props, kv)) Then
                    mo.Selected = selected
                    result.Add(mo)
                End If
            Next
            Return result
        End Function

        Private Shared Function Matches(props As Dictionary(Of String, Object), cond As KeyValuePair(Of String, String)) As Boolean
            Dim value As Object = Nothing
            Return props.TryGetValue(cond.Key, value) AndAlso TypeOf value Is String AndAlso
                String.Equals(CStr(value), cond.Value, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class
End Namespace

' Stand-in for System.Management (WMI), which is a Windows service and throws
' NotImplementedException under Mono. Not finished: the WMI issue makes it answer WQL queries.
Namespace System.Management
    Public Class ManagementBaseObject
        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                Throw New NotImplementedException()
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
        Public Sub New(queryString As String)
        End Sub
        Public Sub New(scope As String, queryString As String)
        End Sub
        Public Function [Get]() As ManagementObjectCollection
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace

''' <summary>
''' Holds one caption item: five caption texts plus the form and object names it belongs to.
''' </summary>
Public Class LanguageCaption
    Public Property Caption1 As String
    Public Property Caption2 As String
    Public Property Caption3 As String
    Public Property Caption4 As String
    Public Property Caption5 As String
    Public Property FormName As String
    Public Property ObjectName As String
End Class

''' <summary>
''' Holds one message entry: its lookup key and five caption texts, filled by LoadMessage.
''' </summary>
Public Class LanguageMessage
    Public Property Caption1 As String
    Public Property Caption2 As String
    Public Property Caption3 As String
    Public Property Caption4 As String
    Public Property Caption5 As String
    Public Property StringKey As String
End Class

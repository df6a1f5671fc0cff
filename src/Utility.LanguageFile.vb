Partial Public Class Utility
    Private xmlLanguage As XDocument

    ''' <summary>
    ''' LanguagePathFile is the XML language file that LoadCaption and LoadMessage query.
    ''' </summary>
    Public Sub New(ByVal LanguagePathFile As String)
        xmlLanguage = XDocument.Load(LanguagePathFile)
    End Sub

End Class

' Reads captions and messages from the XML document that the constructor loads into xmlLanguage,
' so that constructor must have run first. Each lookup walks plant elements filtered by plantName,
' then form elements filtered by nameForm, then their item elements. Each item becomes a
' LanguageCaption or LanguageMessage, with texts taken from its child elements Caption1 to
' Caption5.
Partial Public Class Utility


#Region "Language"
    ''' <summary>
    ''' If several plants match, items under all their matching forms are joined in document order.
    ''' Each matched item needs all five Caption elements plus nameForm and nameObject attributes,
    ''' because Value is read directly. Example: plant "INV", form "frmMain" with two items gives a
    ''' list of two, and no match gives an empty list.
    ''' </summary>
    Public Function LoadCaption(ByVal FormName As String, plantName As String) As List(Of LanguageCaption)

        Dim list As List(Of LanguageCaption) = xmlLanguage.Descendants("plant").Where(Function(x) x.Attribute("plantName").Value = plantName).Descendants("form").Where(Function(x) x.Attribute("nameForm").Value = FormName).Descendants("item").[Select](Function(x) New LanguageCaption With { _
            .Caption1 = x.Element("Caption1").Value, .Caption2 = x.Element("Caption2").Value, .Caption3 = x.Element("Caption3").Value, .Caption4 = x.Element("Caption4").Value, .Caption5 = x.Element("Caption5").Value, _
            .FormName = x.Attribute("nameForm").Value, .ObjectName = x.Attribute("nameObject").Value}).ToList()

        Return list

    End Function

    ''' <summary>
    ''' Same query as the overload above, with the plant fixed to "INV".
    ''' </summary>
    Public Function LoadCaption(ByVal FormName As String) As List(Of LanguageCaption)

        Dim list As List(Of LanguageCaption) = xmlLanguage.Descendants("plant").Where(Function(x) x.Attribute("plantName").Value = "INV").Descendants("form").Where(Function(x) x.Attribute("nameForm").Value = FormName).Descendants("item").[Select](Function(x) New LanguageCaption With { _
            .Caption1 = x.Element("Caption1").Value, .Caption2 = x.Element("Caption2").Value, .Caption3 = x.Element("Caption3").Value, .Caption4 = x.Element("Caption4").Value, .Caption5 = x.Element("Caption5").Value, _
            .FormName = x.Attribute("nameForm").Value, .ObjectName = x.Attribute("nameObject").Value}).ToList()

        Return list

    End Function

    ''' <summary>
    ''' Searches only form "MESSAGE" of plant "MES" for items whose StringKey child equals
    ''' Stringkey; with duplicates, the first in document order is returned.
    ''' </summary>
    Public Function LoadMessage(ByVal Stringkey As String) As LanguageMessage
        Dim list = From x In xmlLanguage.Descendants("plant").Where(Function(x) x.Attribute("plantName").Value = "MES").Descendants("form").Where(Function(x) x.Attribute("nameForm").Value = "MESSAGE").Descendants("item") _
                Where x.Element("StringKey").Value = Stringkey _
                Select New LanguageMessage With { _
                    .StringKey = x.Element("StringKey").Value, _
                    .Caption1 = x.Element("Caption1").Value, _
                    .Caption2 = x.Element("Caption2").Value, _
                    .Caption3 = x.Element("Caption3").Value, _
                    .Caption4 = x.Element("Caption4").Value, _
                    .Caption5 = x.Element("Caption5").Value _
                }
        Return list(0)
    End Function
#End Region

End Class

Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraNavBar

''' <summary>
''' Builds a language XML file in temp and checks two things. Utility reads captions by form and
''' plant, and messages by key. ChangeCaptionTextLanguage applies a chosen caption number to a
''' form's controls, bar items, ribbon and nav bar. The file holds plants INV and POS with the same
''' forms, plus a MES plant of messages, so each caption's text shows which plant, object and
''' caption number it came from.
''' </summary>
Public Class LanguageTests
    ' Caption n of an object reads "<object>n", with "<plant>:" in front outside plant INV.
    Private Shared Function WriteLanguageFile(ParamArray objects As String()) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pu_language_" & Guid.NewGuid().ToString("N") & ".xml")
        Dim captions = Function(text As String) Enumerable.Range(1, 5).Select(Function(n) New XElement("Caption" & n, text & n))
        Dim plant = Function(name As String) New XElement("plant", New XAttribute("plantName", name),
            New XElement("form", New XAttribute("nameForm", "frmLang"), objects.Select(Function(o) New XElement("item",
                New XAttribute("nameForm", "frmLang"), New XAttribute("nameObject", o), captions(If(name = "INV", "", name & ":") & o)))))
        ' Message items carry a StringKey element instead of a nameObject attribute, under a form
        ' named MESSAGE.
        Dim messages = New XElement("plant", New XAttribute("plantName", "MES"), New XElement("form", New XAttribute("nameForm", "MESSAGE"),
            {"K1", "K2"}.Select(Function(k) New XElement("item", New XElement("StringKey", k), captions("msg" & k)))))
        Call New XDocument(New XElement("language", plant("INV"), plant("POS"), messages)).Save(path)
        Return path
    End Function

    <Fact>
    Public Sub LanguageFileGivesCaptionsAndMessages()
        Dim file = WriteLanguageFile("frmLang", "lblName")
        Try
            Dim util As New Utility(file)
            ' Without a plant argument LoadCaption reads plant INV, whose captions have no prefix.
            Dim inv = util.LoadCaption("frmLang")
            Assert.Equal({"frmLang/frmLang/frmLang1/frmLang5", "frmLang/lblName/lblName1/lblName5"}, inv.Select(Function(c) c.FormName & "/" & c.ObjectName & "/" & c.Caption1 & "/" & c.Caption5))
            Assert.Equal({"POS:frmLang2", "POS:lblName2"}, util.LoadCaption("frmLang", "POS").Select(Function(c) c.Caption2))
            ' A form missing from the file gives an empty result, not Nothing.
            Assert.Empty(util.LoadCaption("frmOther", "POS"))
            Dim msg = util.LoadMessage("K2")
            Assert.Equal({"K2", "msgK21", "msgK23", "msgK25"}, {msg.StringKey, msg.Caption1, msg.Caption3, msg.Caption5})
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub CaptionsApplyToFormControlsBarsRibbonAndNavBar()
        Dim file = WriteLanguageFile("frmLang", "lblName", "btnOk", "grpMain", "itmSale", "bbiPrint", "bsiMore", "pgHome", "grpTools", "rbiOpen")
        Dim util As New Utility(file)
        Using form As New Form With {.Name = "frmLang"}
            ' The button sits inside a panel to show captions reach nested controls.
            Dim panel As New Panel
            panel.Controls.Add(New Button With {.Name = "btnOk"})
            Dim nav As New NavBarControl With {.Name = "nav"}
            Dim group As New NavBarGroup With {.Name = "grpMain", .Caption = "Main"}
            Dim sale As New NavBarItem With {.Name = "itmSale", .Caption = "Sale"}
            nav.Groups.Add(group) : nav.Items.Add(sale) : group.ItemLinks.Add(sale)
            Dim print As New BarButtonItem With {.Name = "bbiPrint"}, more As New BarSubItem With {.Name = "bsiMore"}
            Dim bars As New BarManager, bar As New Bar
            bars.Bars.Add(bar) : bars.Items.AddRange({print, more}) : bar.AddItem(print) : bar.AddItem(more)
            Dim ribbon As New RibbonControl, page As New RibbonPage With {.Name = "pgHome", .Text = "Home"}
            Dim tools As New RibbonPageGroup With {.Name = "grpTools", .Text = "Tools"}, open As New BarButtonItem With {.Name = "rbiOpen", .Caption = "Open"}
            ' Reads the ribbon's items as a ToolStrip, skipping separators, so pages, groups and
            ' buttons come out as one text list.
            Dim ribbonTexts = Function() CType(ribbon, ToolStrip).Items.Cast(Of ToolStripItem)().Where(Function(i) TypeOf i IsNot ToolStripSeparator).Select(Function(i) i.Text)
            ribbon.Items.Add(open) : tools.ItemLinks.Add(open) : page.Groups.Add(tools) : ribbon.Pages.Add(page)
            ribbon.EndInit()
            form.Controls.AddRange({New Label With {.Name = "lblName"}, panel, nav, bar, ribbon})

            ' Caption number 2 with character set 222; passing the BarManager also renames bar
            ' items and sets the bar's font.
            ChangeCaptionTextLanguage(util.LoadCaption("frmLang"), form, "Tahoma", 222, 2, bars)
            Assert.Equal({"frmLang2", "lblName2", "btnOk2", "grpMain2", "itmSale2", "bbiPrint2", "bsiMore2"},
                         {form.Text, form.Controls(0).Text, panel.Controls(0).Text, nav.Nodes(0).Text, nav.Nodes(0).Nodes(0).Text, bar.Items(0).Text, bar.Items(1).Text})
            Assert.Equal(222, panel.Controls(0).Font.GdiCharSet)
            Assert.Equal(222, bar.Font.GdiCharSet)
            Assert.Equal({"Home", "Tools", "Open"}, ribbonTexts())   ' the ribbon waits for its own call

            ' Passing the ribbon and no BarManager renames its page, group and item with caption
            ' 4, and the form text follows too.
            ChangeCaptionTextLanguage(util.LoadCaption("frmLang"), form, "Tahoma", 222, 4, Nothing, ribbon)
            Assert.Equal({"pgHome4", "grpTools4", "rbiOpen4"}, ribbonTexts())
            Assert.Equal("frmLang4", form.Text)
            Assert.Equal(222, open.Appearance.Font.GdiCharSet)

            Dim messages As New List(Of LanguageMessage) From {util.LoadMessage("K1"), util.LoadMessage("K2")}
            Assert.Equal("msgK23", GetLanguageMessage(messages, "K2", 3))
            ' An unknown key gives an empty string, not Nothing.
            Assert.Equal("", GetLanguageMessage(messages, "K9", 3))
        End Using
        IO.File.Delete(file)
    End Sub
End Class

Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>
''' Exercises LoadDataTableFromExcel, SaveDataTableToExcel and SaveDataTableToCsv against workbooks
''' built or read back with NPOI, and the viewer's four export menu items. Input files go to fresh
''' temp folders, and the tests compare cell text through the Cells helper. The export test answers
''' the viewer and each save dialog through WhenShown. It keeps any exception raised in that
''' callback so it can be rethrown after the modal viewer returns.
''' </summary>
Public Class ExcelTests
    ''' <summary>
    ''' A new GUID-named folder per call keeps tests from sharing files.
    ''' </summary>
    Private Shared Function TempFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "ExcelTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Flattens each row to a string array with CStr, so tables compare as jagged arrays of text.
    ''' </summary>
    Private Shared Function Cells(table As DataTable) As String()()
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray.Select(Function(v) CStr(v)).ToArray()).ToArray()
    End Function

    <Fact>
    Public Sub LoadDataTableFromExcelReadsShownText()
        Dim file = Path.Combine(TempFolder(), "in.xlsx")
        Using book As New XSSFWorkbook()
            Dim first = book.CreateSheet("Stock")
            ' The 0% format makes 0.25 show as 25%, and the loader returns that shown text rather
            ' than the raw number.
            Dim percent = book.CreateCellStyle()
            percent.DataFormat = book.CreateDataFormat().GetFormat("0%")
            Dim header = first.CreateRow(0)
            ' Padded header text checks that column names are trimmed.
            header.CreateCell(0).SetCellValue(" Item ")
            header.CreateCell(1).SetCellValue("Rate")
            Dim data = first.CreateRow(1)
            data.CreateCell(0).SetCellValue("Tea")
            data.CreateCell(1).SetCellValue(0.25)
            data.GetCell(1).CellStyle = percent
            ' Cells at columns 0 and 2 only: without a header the loader names three columns
            ' Column1 to Column3 and fills the skipped cell with an empty string.
            Dim other = book.CreateSheet("Other").CreateRow(0)
            other.CreateCell(0).SetCellValue("x")
            other.CreateCell(2).SetCellValue(7)
            book.CreateSheet("Empty")
            ' Data from C2 on: the table starts there.
            Dim shifted = book.CreateSheet("Shifted")
            shifted.CreateRow(1).CreateCell(2).SetCellValue("Name")
            shifted.CreateRow(2).CreateCell(2).SetCellValue("Ann")
            Using stream = IO.File.Create(file)
                book.Write(stream)
            End Using
        End Using

        ' No sheet name reads the first sheet, Stock, taking its first row as header; every column
        ' comes back typed String.
        Dim table = LoadDataTableFromExcel(file, True)
        Assert.Equal({"Item", "Rate"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.True(table.Columns.Cast(Of DataColumn).All(Function(c) c.DataType Is GetType(String)))
        Assert.Equal({({"Tea", "25%"})}, Cells(table))

        table = LoadDataTableFromExcel(file, False, "Other")
        Assert.Equal({"Column1", "Column2", "Column3"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal({({"x", "", "7"})}, Cells(table))

        ' An unknown sheet name falls back to the first sheet, and with no header the header row
        ' becomes data.
        Assert.Equal({({"Item", "Rate"}), ({"Tea", "25%"})}, Cells(LoadDataTableFromExcel(file, False, "NoSuchSheet")))
        ' A sheet with no rows gives Nothing rather than an empty table.
        Assert.Null(LoadDataTableFromExcel(file, True, "Empty"))
        ' The table's origin follows the first used cell, so the row and columns above and left of
        ' C2 produce no empty columns or rows.
        table = LoadDataTableFromExcel(file, True, "Shifted")
        Assert.Equal({"Name"}, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal({({"Ann"})}, Cells(table))
        ' An empty path gives an empty table, while a path to a missing file throws
        ' FileNotFoundException.
        Dim none = LoadDataTableFromExcel("", True)
        Assert.Equal({0, 0}, {none.Columns.Count, none.Rows.Count})
        Assert.Throws(Of FileNotFoundException)(Function() LoadDataTableFromExcel(file & ".missing", True))
    End Sub

    <Fact>
    Public Sub SaveDataTableWritesXlsxAndCsv()
        Dim folder = TempFolder()
        Dim table As New DataTable
        table.Columns.Add("Item")
        table.Columns.Add("Price", GetType(Decimal))
        ' The comma inside this value checks CSV quoting.
        table.Rows.Add("Tea, green", 1.5D)
        table.Rows.Add("Cake", 3D)

        Dim xlsx = Path.Combine(folder, "out.xlsx")
        Assert.True(SaveDataTableToExcel(table, xlsx, "Sales"))
        Using book As New XSSFWorkbook(xlsx)
            Dim sheet = book.GetSheet("Sales")
            ' Every cell, the Decimal price included, is read as StringCellValue, so the saver
            ' writes values as text.
            Dim text = Enumerable.Range(0, sheet.LastRowNum + 1).Select(Function(r) Enumerable.Range(0, 2).Select(Function(c) sheet.GetRow(r).GetCell(c).StringCellValue).ToArray()).ToArray()
            ' Prices are compared through ToString under the current culture, as the saver formats
            ' them.
            Assert.Equal({({"Item", "Price"}), ({"Tea, green", 1.5D.ToString()}), ({"Cake", 3D.ToString()})}, text)
        End Using

        Dim csv = Path.Combine(folder, "out.csv")
        Assert.True(SaveDataTableToCsv(table, csv))
        Assert.Equal({"Item,Price", """Tea, green""," & 1.5D.ToString(), "Cake," & 3D.ToString()}, IO.File.ReadAllLines(csv))

        ' The subfolder does not exist, so neither file can be created; both savers report that
        ' with False instead of throwing.
        Dim unwritable = Path.Combine(folder, "missing", "out")
        Assert.False(SaveDataTableToExcel(table, unwritable & ".xlsx", "Sales"))
        Assert.False(SaveDataTableToCsv(table, unwritable & ".csv"))
    End Sub

    ''' <summary>Answers the next save dialog with file: types it into the name box and clicks Save.</summary>
    Private Shared Sub AnswerSaveDialog(dialog As SaveFileDialog, file As String)
        ' The fields are looked up on FileDialog, their declaring type, because GetField on
        ' SaveFileDialog does not return private fields declared in a base class.
        Const flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        WhenShown("DialogForm", Sub(form)
                                    CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = file
                                    CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                                End Sub)
    End Sub

    <Fact>
    Public Sub EventViewerExportsShownRows()
        Dim folder = TempFolder()
        Using log As New LogManager(folder)
            log.WriteLog(LogManager.LogLevel.Information, "Export check one", "Till", "Ann")
            log.WriteLog(LogManager.LogLevel.ErrorProcess, "Export check two")
        End Using
        ' Output paths follow the menu items below in order: Excel, HTML, PDF, text.
        Dim files = {"log.xls", "log.htm", "log.pdf", "log.txt"}.Select(Function(f) Path.Combine(folder, f)).ToArray()
        Dim days As String() = Nothing
        ' An exception raised in the timer callback is kept here and rethrown after
        ' ShowEventViewer returns, so it surfaces on the test's own thread.
        Dim failure As Exception = Nothing
        WhenShown("frmShowLog", Sub(viewer)
                                    Try
                                        Dim list = Field(Of CheckedListBox)(viewer, "CheckedListBox1")
                                        days = list.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
                                        list.SetItemChecked(0, True)
                                        Field(Of Button)(viewer, "btnShow").PerformClick()
                                        Dim items = {"mnuExportExcel", "mnuExportHTML", "mnuExportPDF", "mnuExportText"}
                                        For i = 0 To 3
                                            ' Each save dialog is modal, so its answer is
                                            ' registered before the menu click that opens it.
                                            AnswerSaveDialog(Field(Of SaveFileDialog)(viewer, "SaveFileDialog1"), files(i))
                                            Field(Of DevExpress.XtraBars.BarItem)(viewer, items(i)).PerformClick()
                                        Next
                                    Catch ex As Exception
                                        failure = ex
                                    Finally
                                        viewer.Close()
                                    End Try
                                End Sub)
        Using viewerLog As New LogManager(folder)
            viewerLog.ShowEventViewer()
        End Using
        If failure IsNot Nothing Then Throw failure
        Assert.Equal({GetNowYYYYMMDD().Insert(6, "-").Insert(4, "-")}, days)

        ' Columns are read by position: 0 is Level, 3 Description, 4 Category and 5 User, matching
        ' the viewer's column order.
        Dim xls = Cells(LoadDataTableFromExcel(files(0), True))
        Assert.Contains(xls, Function(r) r(0) = "Information" AndAlso r(3) = "Export check one" AndAlso r(4) = "Till" AndAlso r(5) = "Ann")
        Assert.Contains(xls, Function(r) r(0) = "Error" AndAlso r(3) = "Export check two")
        Dim html = IO.File.ReadAllText(files(1))
        Assert.Contains("<th>Description</th>", html)
        Assert.Contains("<td>Export check one</td>", html)
        ' PdfPig splits page text into words, so only single words are looked for.
        Using pdf = UglyToad.PdfPig.PdfDocument.Open(files(2))
            Dim words = pdf.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text).ToList()
            Assert.Contains("Description", words)
            Assert.Contains("Information", words)
            Assert.Contains("two", words)
        End Using
        ' The text export is tab-separated, with Level first and Description between two tabs.
        Assert.Contains(IO.File.ReadAllLines(files(3)), Function(l) l.StartsWith("Error" & vbTab) AndAlso l.Contains(vbTab & "Export check two" & vbTab))
    End Sub
End Class

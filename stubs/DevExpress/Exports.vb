' Stand-in for the file exports of DevExpress.XtraGrid (DevExpress WinForms grid, through its
' printing library): each writes a real file of its format with the visible columns' captions and
' the rows' shown text. .xlsx and .xls go through NPOI, .pdf through PdfPig; .csv, .txt and .htm
' are written directly.
Imports System.IO
Imports NPOI.SS.UserModel
Imports UglyToad.PdfPig.Core
Imports UglyToad.PdfPig.Writer

Namespace DevExpress.XtraGrid
    Partial Public Class GridControl
        Private ReadOnly Property ExportView As Views.Grid.GridView
            Get
                Return CType(MainView, Views.Grid.GridView)
            End Get
        End Property

        Public Sub ExportToXls(filePath As String)
            ExportView.WriteWorkbook(New NPOI.HSSF.UserModel.HSSFWorkbook(), "Sheet1", filePath)
        End Sub

        Public Sub ExportToHtml(filePath As String)
            Dim cell = Function(tag As String, text As String) "<" & tag & ">" & Net.WebUtility.HtmlEncode(text) & "</" & tag & ">"
            Dim rows = ExportView.ExportRows()
            Dim html As New Text.StringBuilder("<!DOCTYPE html>" & vbCrLf & "<html><head><meta charset=""utf-8""></head><body>" & vbCrLf & "<table border=""1"">" & vbCrLf)
            For i = 0 To rows.Count - 1
                Dim tag = If(i = 0, "th", "td")
                html.Append("<tr>").Append(String.Concat(rows(i).Select(Function(t) cell(tag, t)))).Append("</tr>" & vbCrLf)
            Next
            html.Append("</table>" & vbCrLf & "</body></html>" & vbCrLf)
            File.WriteAllText(filePath, html.ToString(), New Text.UTF8Encoding(False))
        End Sub

        ''' <summary>Landscape A4 pages in Helvetica; column widths follow the grid's (at most 300), scaled to the page.</summary>
        Public Sub ExportToPdf(filePath As String)
            Const Margin = 36.0, FontSize = 9.0, LineHeight = 13.0
            Dim rows = ExportView.ExportRows()
            Dim widths = ExportView.ExportColumns().Select(Function(c) CDbl(Math.Min(Math.Max(c.Width, 20), 300))).ToList()
            Using builder As New PdfDocumentBuilder()
                Dim regular = builder.AddStandard14Font(UglyToad.PdfPig.Fonts.Standard14Fonts.Standard14Font.Helvetica)
                Dim bold = builder.AddStandard14Font(UglyToad.PdfPig.Fonts.Standard14Fonts.Standard14Font.HelveticaBold)
                Dim page As PdfPageBuilder = Nothing
                Dim y = 0.0
                For i = 0 To rows.Count - 1
                    If page Is Nothing OrElse y < Margin Then
                        page = builder.AddPage(UglyToad.PdfPig.Content.PageSize.A4, False)
                        y = page.PageSize.Height - Margin - FontSize
                    End If
                    Dim scale = Math.Min(1.0, (page.PageSize.Width - 2 * Margin) / Math.Max(1.0, widths.Sum()))
                    Dim x = Margin
                    For c = 0 To widths.Count - 1
                        Dim font = If(i = 0, bold, regular)
                        Dim text = FitText(page, PdfText(rows(i)(c)), FontSize, font, widths(c) * scale - 4)
                        If text.Length > 0 Then page.AddText(text, FontSize, New PdfPoint(x, y), font)
                        x += widths(c) * scale
                    Next
                    y -= LineHeight
                Next
                File.WriteAllBytes(filePath, builder.Build())
            End Using
        End Sub

        ''' <summary>Text wider than its column is cut, as the grid cuts it.</summary>
        Private Shared Function FitText(page As PdfPageBuilder, text As String, size As Double, font As PdfDocumentBuilder.AddedFont, width As Double) As String
            Dim fit = page.MeasureText(text, size, New PdfPoint(0, 0), font).TakeWhile(Function(l) l.EndBaseLine.X <= width).Count()
            Return text.Substring(0, Math.Min(text.Length, fit))
        End Function

        ''' <summary>The standard fonts are written here for plain ASCII only; any other letter shows as "?".</summary>
        Private Shared Function PdfText(text As String) As String
            Return New String(text.Select(Function(ch) If(ch >= " "c AndAlso ch <= "~"c, ch, "?"c)).ToArray())
        End Function

        ''' <summary>Tab-separated text, the captions on the first line.</summary>
        Public Sub ExportToText(filePath As String)
            File.WriteAllLines(filePath, ExportView.ExportRows().Select(Function(r) String.Join(vbTab, r)), New Text.UTF8Encoding(False))
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Partial Public Class GridView
        Friend Function ExportColumns() As List(Of Columns.GridColumn)
            Return Columns.Where(Function(c) c.Visible).ToList()
        End Function

        ''' <summary>The captions of the visible columns, then each row's shown text in those columns.</summary>
        Friend Function ExportRows() As List(Of String())
            Dim cols = ExportColumns()
            Dim rows As New List(Of String()) From {cols.Select(Function(c) c.Caption).ToArray()}
            For row = 0 To RowCount - 1
                Dim r = row
                rows.Add(cols.Select(Function(c) GetRowCellDisplayText(r, c.FieldName)).ToArray())
            Next
            Return rows
        End Function

        ''' <summary>One sheet: bold captions, then the rows' text; column widths follow the grid's.</summary>
        Friend Sub WriteWorkbook(book As IWorkbook, sheetName As String, filePath As String)
            Using book
                Dim sheet = book.CreateSheet(sheetName)
                Dim boldFont = book.CreateFont()
                boldFont.IsBold = True
                Dim header = book.CreateCellStyle()
                header.SetFont(boldFont)
                Dim rows = ExportRows()
                For r = 0 To rows.Count - 1
                    Dim sheetRow = sheet.CreateRow(r)
                    For c = 0 To rows(r).Length - 1
                        Dim cell = sheetRow.CreateCell(c)
                        cell.SetCellValue(rows(r)(c))
                        If r = 0 Then cell.CellStyle = header
                    Next
                Next
                Dim cols = ExportColumns()
                For c = 0 To cols.Count - 1
                    ' Excel measures widths in 1/256 of a character, about 7 pixels.
                    sheet.SetColumnWidth(c, Math.Min(255 * 256, cols(c).Width * 256 \ 7))
                Next
                Using stream As New FileStream(filePath, FileMode.Create, FileAccess.Write)
                    book.Write(stream)
                End Using
            End Using
        End Sub

        Public Sub ExportToXlsx(filePath As String, options As DevExpress.XtraPrinting.XlsxExportOptions)
            Dim name = If(String.IsNullOrEmpty(options?.SheetName), "Sheet1", options.SheetName)
            WriteWorkbook(New NPOI.XSSF.UserModel.XSSFWorkbook(), name, filePath)
        End Sub

        ''' <summary>Comma-separated, a field quoted when it holds a comma, quote or line break.</summary>
        Public Sub ExportToCsv(filePath As String)
            Dim quote = Function(t As String) If(t.IndexOfAny({","c, """"c, ChrW(13), ChrW(10)}) >= 0, """" & t.Replace("""", """""") & """", t)
            File.WriteAllLines(filePath, ExportRows().Select(Function(r) String.Join(",", r.Select(quote))), New Text.UTF8Encoding(True))
        End Sub
    End Class
End Namespace

' Stand-in for DevExpress.Spreadsheet (DevExpress spreadsheet document library): a Workbook reads
' .xlsx and .xls files through NPOI, and each cell gives its text as Excel shows it.
Imports NPOI.SS.UserModel

Namespace DevExpress.Spreadsheet
    Public Class Workbook
        Implements IDisposable
        Private m_Book As IWorkbook
        Public Property Path As String = ""
        ''' <summary>
        ''' Empty until LoadDocument fills it, unlike DevExpress, whose new Workbook already holds
        ''' one worksheet.
        ''' </summary>
        Public ReadOnly Property Worksheets As New List(Of Worksheet)

        Public Sub LoadDocument(fileName As String)
            Dispose()
            Worksheets.Clear()
            If fileName = "" Then Return
            Using stream As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                m_Book = WorkbookFactory.Create(stream)
            End Using
            Dim formatter As New DataFormatter()
            Dim evaluator = m_Book.GetCreationHelper().CreateFormulaEvaluator()
            For i = 0 To m_Book.NumberOfSheets - 1
                Worksheets.Add(New Worksheet(m_Book.GetSheetAt(i), i, formatter, evaluator))
            Next
            Path = fileName
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_Book IsNot Nothing Then m_Book.Close()
            m_Book = Nothing
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly m_Sheet As ISheet
        Private ReadOnly m_Formatter As DataFormatter
        Private ReadOnly m_Evaluator As IFormulaEvaluator
        Public Property Name As String
        Public Property Index As Integer

        Friend Sub New(sheet As ISheet, index As Integer, formatter As DataFormatter, evaluator As IFormulaEvaluator)
            m_Sheet = sheet
            Name = sheet.SheetName
            Me.Index = index
            m_Formatter = formatter
            m_Evaluator = evaluator
        End Sub

        ''' <summary>The cell at a zero-based row and column; a cell never written shows "".</summary>
        Default Public ReadOnly Property Cells(row As Integer, column As Integer) As Cell
            Get
                Dim r = m_Sheet.GetRow(row)
                Dim c = If(r Is Nothing, Nothing, r.GetCell(column))
                Return New Cell With {.DisplayText = If(c Is Nothing, "", m_Formatter.FormatCellValue(c, m_Evaluator))}
            End Get
        End Property

        ''' <summary>From the first to the last row and column holding a cell; 0 by 0 for an empty sheet.</summary>
        Public Function GetUsedRange() As Range
            Dim rows = Enumerable.Range(m_Sheet.FirstRowNum, m_Sheet.LastRowNum - m_Sheet.FirstRowNum + 1).
                Select(Function(i) m_Sheet.GetRow(i)).Where(Function(r) r IsNot Nothing AndAlso r.LastCellNum > 0).ToList()
            If rows.Count = 0 Then Return New Range
            Dim firstCol = rows.Min(Function(r) CInt(r.FirstCellNum))
            Return New Range With {.TopRowIndex = rows.First.RowNum, .LeftColumnIndex = firstCol, .RowCount = rows.Last.RowNum - rows.First.RowNum + 1,
                .ColumnCount = rows.Max(Function(r) CInt(r.LastCellNum)) - firstCol}
        End Function
    End Class

    Public Class Range
        Public Property TopRowIndex As Integer
        Public Property LeftColumnIndex As Integer
        Public Property RowCount As Integer
        Public Property ColumnCount As Integer
    End Class

    Public Class Cell
        Public Property DisplayText As String
    End Class
End Namespace

Namespace DevExpress.XtraPrinting
    Public Class XlsxExportOptions
        Public Property SheetName As String
    End Class
End Namespace

' Stand-in for DevExpress.Spreadsheet and DevExpress.XtraPrinting (DevExpress document and export
' libraries). Not finished: the export issue makes them read and write real files.
Namespace DevExpress.Spreadsheet
    Public Class Workbook
        Implements IDisposable
        Public Property Path As String = ""
        Public ReadOnly Property Worksheets As New List(Of Worksheet)
        Public Sub LoadDocument(fileName As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Worksheet
        Public Property Name As String
        Public Property Index As Integer
        Default Public ReadOnly Property Cells(row As Integer, column As Integer) As Cell
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Function GetUsedRange() As Range
            Throw New NotImplementedException()
        End Function
    End Class

    Public Class Range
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

Namespace DevExpress.XtraGrid
    Partial Public Class GridControl
        Public Sub ExportToXls(filePath As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub ExportToHtml(filePath As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub ExportToPdf(filePath As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub ExportToText(filePath As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Partial Public Class GridView
        Public Sub ExportToXlsx(filePath As String, options As DevExpress.XtraPrinting.XlsxExportOptions)
            Throw New NotImplementedException()
        End Sub
        Public Sub ExportToCsv(filePath As String)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace

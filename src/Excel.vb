' Reads one worksheet's used range into a DataTable of trimmed display strings, and exports any
' grid data source to XLSX or CSV by binding it to a frmView grid that is never shown. Loading
' rethrows any failure to the caller. Both save functions swallow failures and report them only as
' False.
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraPrinting

Public Module Excel

    Public Function LoadDataTableFromExcel(SourceFile As String, FirstRowIsHeader As Boolean, Optional SheetName As String = "") As DataTable
        Dim dt As New DataTable
        Try
            Using wb As New DevExpress.Spreadsheet.Workbook
                wb.LoadDocument(SourceFile)
                If wb.Path.Trim.Length > 0 Then
                    Dim sheetToUse As Integer = 0 'Defaults to use first sheet only. If sheetname is set, will load sheet by name.
                    If SheetName.Trim.Length > 0 Then
                        ' A name that matches no sheet leaves sheetToUse at 0, so the first sheet
                        ' is read without any error.
                        Dim ws As Worksheet = wb.Worksheets.Where(Function(q) q.Name = SheetName).FirstOrDefault
                        If Not ws Is Nothing Then sheetToUse = ws.Index
                    End If
                    Dim rwCount As Integer = 0
                    Dim colCount As Integer = 0
                    Dim usedRange As Range = wb.Worksheets(sheetToUse).GetUsedRange
                    rwCount = usedRange.RowCount
                    colCount = usedRange.ColumnCount
                    ' The cells are read from the used range's first row and column, where the data begins.
                    Dim topRow As Integer = usedRange.TopRowIndex
                    Dim leftColumn As Integer = usedRange.LeftColumnIndex

                    ' An empty used range yields Nothing rather than an empty table, while an
                    ' empty workbook path falls through and returns an empty table, so callers may
                    ' see either.
                    If rwCount = 0 AndAlso colCount = 0 Then Return Nothing

                    If FirstRowIsHeader Then
                        For iCol As Integer = 0 To colCount - 1
                            ' Header names come from the range's top row; a repeated name makes
                            ' Columns.Add throw, which the Catch rethrows.
                            Dim ColName As String = wb.Worksheets(sheetToUse).Cells(topRow, leftColumn + iCol).DisplayText.Trim
                            dt.Columns.Add(ColName, GetType(String))
                        Next
                    Else
                        For iCol As Integer = 1 To colCount
                            Dim ColName As String = "Column" & iCol
                            dt.Columns.Add(ColName, GetType(String))
                        Next
                    End If

                    ' Skips the header row when one was read. Example: a used range B3:D7 gives
                    ' topRow 2, leftColumn 1, rwCount 5 and colCount 3; with a header, iRow runs 1
                    ' to 4, so sheet rows 4 to 7 become four data rows of three columns.
                    Dim iCnt As Integer = IIf(FirstRowIsHeader, 1, 0)
                    For iRow As Integer = iCnt To rwCount - 1
                        Dim dr As DataRow = dt.NewRow
                        For iCol As Integer = 0 To colCount - 1
                            ' Values are stored as the formatted text the cell shows, not its
                            ' underlying number or date.
                            dr(iCol) = wb.Worksheets(sheetToUse).Cells(topRow + iRow, leftColumn + iCol).DisplayText.Trim
                        Next
                        dt.Rows.Add(dr)
                    Next
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
        Return dt
    End Function

    Public Function SaveDataTableToExcel(DataSource As Object, FilePath As String, SheetName As String) As Boolean
        Try
            Using frm As New frmView
                frm.GridControl1.DataSource = DataSource
                ' Turning off auto width lets BestFitColumns size each column to its content, and
                ' those widths carry into the export.
                frm.GridView1.OptionsView.ColumnAutoWidth = False
                frm.GridView1.OptionsPrint.AutoWidth = False
                frm.GridView1.BestFitColumns()
                Dim options As XlsxExportOptions = New XlsxExportOptions()
                With options
                    .SheetName = SheetName
                End With
                frm.GridView1.ExportToXlsx(FilePath, options)
            End Using
        Catch ex As Exception
            ' Any binding or export failure is discarded; the caller learns of it only through
            ' False.
            Return False
        End Try
        Return True
    End Function

    Public Function SaveDataTableToCsv(DataSource As Object, FilePath As String) As Boolean
        Try
            Using frm As New frmView
                frm.GridControl1.DataSource = DataSource
                frm.GridView1.OptionsView.ColumnAutoWidth = False
                frm.GridView1.OptionsPrint.AutoWidth = False
                frm.GridView1.BestFitColumns()
                frm.GridView1.ExportToCsv(FilePath)
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
End Module

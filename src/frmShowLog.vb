''' <summary>
''' A form that lists the *.pcr event log files in one folder as dash-formatted names in
''' CheckedListBox1, loads the checked ones into GridControl1, and can delete them. The folder path
''' comes in through the constructor and is shared by listing, reading and deleting. Each of those
''' steps rebuilds a file name from a list entry by removing its dashes and adding ".pcr". Show
''' builds m_DataTableLog from the tab-separated lines of each checked file and binds it to the
''' grid. Delete removes the files, logs each outcome through LogManager, clears the grid and
''' relists the folder.
''' </summary>
Friend Class frmShowLog
    ''' <summary>
    ''' Folder path set once in the constructor; every file access joins it with "\" and a rebuilt
    ''' file name.
    ''' </summary>
    Private m_PathEventLog As String = ""
    ''' <summary>
    ''' Stays Nothing until the first Show click; Show replaces it and Delete sets it back to
    ''' Nothing.
    ''' </summary>
    Private m_DataTableLog As DataTable

    Sub New(ByVal PathEventLog As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Must be stored before the Load event, when GetAllLogFile first reads it.
        m_PathEventLog = PathEventLog
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub GetAllLogFile()
        Dim Di As New IO.DirectoryInfo(m_PathEventLog)
        ' Only *.pcr files directly inside the folder are listed, not those in subfolders.
        Dim Fls() As IO.FileInfo = Di.GetFiles("*.pcr")
        Dim FileName As ArrayList = New ArrayList
        Dim FilePart As String
        For Each Fl In Fls
            FilePart = Fl.Name
            ' Drops the four-character ".pcr" extension.
            FilePart = Fl.Name.Substring(0, FilePart.Length - 4)

            ' For "ABCDEFGH.pcr" the entry becomes "ABCD-EF-GH"; characters after the eighth are
            ' dropped, so removing the dashes gives back the file name only when the base name is
            ' exactly eight characters long.
            FilePart = FilePart.Substring(0, 4) & "-" & FilePart.Substring(4, 2) & "-" & FilePart.Substring(6, 2)
            FileName.Add(FilePart)
        Next

        ' Entries are added in reverse of the GetFiles order, so the last file returned is listed
        ' first.
        For i As Integer = FileName.Count - 1 To 0 Step -1
            CheckedListBox1.Items.Add(FileName(i))
        Next
    End Sub

    Private Sub frmShowLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetAllLogFile()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' The button caption itself holds the toggle state, so this test depends on the exact
        ' caption text.
        If btnSelect.Text = "Select &All" Then
            btnSelect.Text = "Clean &All"
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, True)
            Next
        Else
            btnSelect.Text = "Select &All"
            For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                CheckedListBox1.SetItemChecked(i, False)
            Next
        End If
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click

        Cursor = Cursors.WaitCursor

        ReadLogToDataTable()

        Cursor = Cursors.Default
    End Sub

    Private Sub ReadLogToDataTable()
        ' A fresh table on every Show, so rows from earlier loads are dropped and all checked
        ' files land in one table.
        m_DataTableLog = New DataTable("LogTable")

        ' These column names must match the GridView1.Columns lookups in AddEventLog.
        m_DataTableLog.Columns.AddRange(New DataColumn() { _
        New DataColumn("Level", GetType(System.String)), _
        New DataColumn("Date", GetType(System.String)), _
        New DataColumn("Time", GetType(System.String)), _
         New DataColumn("Description", GetType(System.String)), _
         New DataColumn("Category", GetType(System.String)), _
         New DataColumn("User", GetType(System.String))})


        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemChecked(i) Then
                ' Reverses the display format: "ABCD-EF-GH" becomes "ABCDEFGH.pcr".
                Dim LogFileName As String = CheckedListBox1.Items(i).ToString() + ".pcr"
                LogFileName = LogFileName.Replace("-", "")
                ' A failing file shows a warning and the loop goes on to the next checked file;
                ' any rows already added from the failing file stay in the table.
                Try
                    AddEventLog(m_PathEventLog + "\" + LogFileName)

                Catch ex As Exception
                    Dim StrMsg As String = "Unrecognized event log file format ' " + m_PathEventLog + "\" + LogFileName & "' "
                    PosUtilities.ShowMessageBox(StrMsg, _
                                                "Warning", IconInformation.Critical, MessageButtons.OK, True, False)

                End Try
            End If
        Next

    End Sub

    Private Sub AddEventLog(ByVal LogPathFileName As String)
        Dim LogContent As String

        LogContent = My.Computer.FileSystem.ReadAllText(LogPathFileName)
        ' Splitting on CR alone leaves a leading LF on following lines when the file uses CRLF
        ' endings; the Trim in the emptiness test below makes an LF-only piece count as blank.
        Dim srt() As String = LogContent.Split(vbCr)
        Dim i As Short
        Dim srtPart() As String

        For i = 0 To srt.Length - 1
            srtPart = srt(i).Split(vbTab)
            ' Blank lines are skipped; any other line must have at least six tab-separated fields.
            ' Fields 0 to 4 go through GetLogValue, while field 5 goes through RmDeCrypt and Trim.
            If srtPart(0).Trim().Length > 0 Then
                m_DataTableLog.Rows.Add(GetLogValue(srtPart(0)), _
                            GetLogValue(srtPart(1)), GetLogValue(srtPart(2)), _
                            GetLogValue(srtPart(3)), GetLogValue(srtPart(4)), _
                            RmDeCrypt(srtPart(5)).Trim())
            End If
            srtPart = Nothing
        Next
        ' Rebinding happens after each file, but it is always the same table, so the grid shows
        ' the rows from every file read so far.
        GridControl1.DataSource = m_DataTableLog

        ' Maps each stored Level text to a caption and an ImageList1 image; for example, "Error"
        ' is shown as "[Error]" with image 11.
        Dim rpicbImage As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
        With rpicbImage
            .SmallImages = ImageList1
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Completed", "[OK]", 12))
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Error", "[Error]", 11))
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Information", "[Info]", 9))
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Warning", "[Warning]", 10))
        End With

        ' The editor is created again and replaces the previous one each time a file is loaded.
        GridView1.Columns("Level").ColumnEdit = rpicbImage

        With GridView1
            ' Level, Date and Time get fixed widths the user cannot resize; the last three columns
            ' are fitted by BestFit to the rows present at this point.
            .Columns("Level").OptionsColumn.FixedWidth = True
            .Columns("Level").Width = 85
            .Columns("Level").OptionsColumn.AllowSize = False
            .Columns("Date").OptionsColumn.FixedWidth = True
            .Columns("Date").Width = 65
            .Columns("Date").OptionsColumn.AllowSize = False
            .Columns("Time").OptionsColumn.FixedWidth = True
            .Columns("Time").Width = 70
            .Columns("Time").OptionsColumn.AllowSize = False
            .Columns("Description").BestFit()
            .Columns("Category").BestFit()
            .Columns("User").BestFit()

            ' Grid lines start hidden, and btnShowCellMerge turns them back on only while cells are
            ' merged.
            .OptionsView.ShowHorizontalLines = False
            .OptionsView.ShowVerticalLines = False

        End With

    End Sub

    ''' <summary>
    ''' Returns the RmDeCrypt result without its last character; a five-character result yields its
    ''' first four.
    ''' </summary>
    Private Function GetLogValue(ByVal Value As String) As String
        Dim strIn As String
        strIn = RmDeCrypt(Value)
        GetLogValue = strIn.Substring(0, strIn.Length - 1)
    End Function

    Private Sub mnuExportExcel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportExcel.ItemClick
        ' All four export items share SaveFileDialog1 and reset its filter before showing it;
        ' nothing is written if the dialog is cancelled.
        SaveFileDialog1.Filter = "Excel files (*.xls)|*.xls"
        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            GridControl1.ExportToXls(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuExportHTML_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportHTML.ItemClick
        SaveFileDialog1.Filter = "HTML files (*.htm)|*.htm"
        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            GridControl1.ExportToHtml(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuExportPDF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportPDF.ItemClick
        SaveFileDialog1.Filter = "PDF files (*.pdf)|*.pdf"
        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            GridControl1.ExportToPdf(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub mnuExportText_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExportText.ItemClick
        SaveFileDialog1.Filter = "Text files (*.txt)|*.txt"
        If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            GridControl1.ExportToText(SaveFileDialog1.FileName)
            Cursor = Cursors.Default
        End If

    End Sub

    Private Sub mnuFilterPanel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFilterPanel.ItemClick
        ' Any mode other than ShowAlways, including the starting one, switches to ShowAlways; a
        ' second click switches to Never.
        If GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.ShowAlways Then
            GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Else
            GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.ShowAlways
        End If
    End Sub

    Private Sub mnuFilterRow_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFilterRow.ItemClick
        GridView1.OptionsView.ShowAutoFilterRow = Not (GridView1.OptionsView.ShowAutoFilterRow)
    End Sub

    Private Sub btnDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDelete.ItemClick

        ' With no entries checked, the click does nothing and no confirmation is shown.
        If CheckedListBox1.CheckedItems.Count > 0 Then
            ' Button2 (No) is the default, so pressing Enter does not delete.
            If System.Windows.Forms.MessageBox.Show("Do you want to delete select(s) log ?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, _
                           MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then


                For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                    If CheckedListBox1.GetItemChecked(i) Then
                        Dim LogFileName As String = CheckedListBox1.Items(i).ToString() + ".pcr"
                        LogFileName = LogFileName.Replace("-", "")
                        Try

                            ' Each file is deleted and logged on its own; a failure is logged
                            ' through the same kind of LogManager and the loop moves on to the
                            ' next file.
                            My.Computer.FileSystem.DeleteFile(m_PathEventLog + "\" + LogFileName)
                            Using LogMng As New LogManager(m_PathEventLog)
                                LogMng.WriteLog(LogManager.LogLevel.CompleteProcess, "Delete log file " & CheckedListBox1.Items(i).ToString() & " completed.", "Event Viewer", "Manual")
                            End Using

                        Catch ex As Exception
                            Using LogMng As New LogManager(m_PathEventLog)
                                LogMng.WriteLog(LogManager.LogLevel.ErrorProcess, "Can't Delete log file " & CheckedListBox1.Items(i).ToString() & " " & ex.Message, "Event Viewer", "Manual")
                            End Using

                        End Try
                    End If
                Next

                ' Whatever the outcome, the loaded rows and check marks are dropped and the list
                ' is rebuilt from what remains on disk.
                m_DataTableLog = Nothing
                GridControl1.DataSource = Nothing
                GridControl1.Refresh()
                CheckedListBox1.Items.Clear()
                GetAllLogFile()
            End If
        End If
    End Sub

    Private Sub btnShowCellMerge_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowCellMerge.CheckedChanged
        ' Grid lines are shown only while merging is on, which matches the hidden state that
        ' AddEventLog sets.
        GridView1.OptionsView.AllowCellMerge = btnShowCellMerge.Checked

        If GridView1.OptionsView.AllowCellMerge = False Then
            GridView1.OptionsView.ShowHorizontalLines = False
            GridView1.OptionsView.ShowVerticalLines = False
        Else
            GridView1.OptionsView.ShowHorizontalLines = True
            GridView1.OptionsView.ShowVerticalLines = True
        End If
    End Sub

    Private Sub btnCollapseAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCollapseAll.ItemClick
        ' Acts only when the view is grouped; ungrouped rows are not affected.
        GridView1.CollapseAllGroups()
    End Sub

    Private Sub btnExpandAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExpandAll.ItemClick
        GridView1.ExpandAllGroups()
    End Sub

    Private Sub btnClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnClose.ItemClick
        Close()
    End Sub
End Class

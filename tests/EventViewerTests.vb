''' <summary>
''' Drives the event viewer form that LogManager.ShowEventViewer opens modally, reaching its private
''' controls through the Dialogs reflection helpers. Each test registers a WhenShown callback before
''' the blocking ShowEventViewer call. The callback then runs from a timer once the form is visible,
''' and it must close the form or the call never returns. Results are copied into outer variables
''' inside the callback and mostly asserted after the viewer has closed. Each test works in its own
''' uniquely named temp folder.
''' </summary>
Public Class EventViewerTests
    <Fact>
    Public Sub EventViewerListsShowsFiltersAndDeletesDays()
        Dim folder = Path.Combine(Path.GetTempPath(), "pu_viewer_" & Guid.NewGuid().ToString("N"))
        Dim today = GetNowYYYYMMDD()
        ' Filled inside the viewer callback and asserted only after ShowEventViewer has returned.
        Dim days, rows, filtered, boxes, sales, afterDelete As New List(Of String)
        Dim borders As DataGridViewCellBorderStyle, filterRowShown, panelShown As Boolean
        Try
            Using log As New LogManager(folder)
                log.WriteLog(LogManager.LogLevel.CompleteProcess, "Sale 1", "Till", "anna")
                log.WriteLog(LogManager.LogLevel.Warning, "Low paper", "Printer", "ben")
            End Using
            ' Copying today's file under an older day name gives the viewer a second day to list,
            ' select, show twice and delete.
            File.Copy(folder & "\" & today & ".pcr", folder & "\20200102.pcr")

            WhenShown("frmShowLog",
                Sub(f)
                    Try
                        Dim list = Field(Of CheckedListBox)(f, "CheckedListBox1")
                        Dim gv = Field(Of Object)(f, "GridView1")
                        ' Reads each grid row as its Level display text, Description and User
                        ' joined by spaces; GridView1 is held as Object, so these calls bind late.
                        Dim cells = Function() Enumerable.Range(0, gv.RowCount).Select(Function(r) CStr(gv.GetRowCellDisplayText(r, "Level") & " " & gv.GetRowCellValue(r, "Description") & " " & gv.GetRowCellValue(r, "User"))).ToList()
                        days.AddRange(list.Items.Cast(Of String)())
                        ' btnSelect toggles: the first click checks every listed day, the second
                        ' clears them all.
                        Field(Of Button)(f, "btnSelect").PerformClick()
                        Assert.Equal(2, list.CheckedItems.Count)
                        Field(Of Button)(f, "btnSelect").PerformClick()
                        Assert.Empty(list.CheckedItems)
                        ' List items are dashed ISO day strings, not the YYYYMMDD file names.
                        list.SetItemChecked(list.Items.IndexOf("2020-01-02"), True)
                        Field(Of Button)(f, "btnShow").PerformClick()
                        rows.AddRange(cells())

                        ' Filter row, clicked on the ribbon's strip: typing in a column's box keeps the matching rows.
                        Field(Of ToolStrip)(f, "RibbonControl").Items.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Filter Row").PerformClick()
                        ' The filter row panel is a field of the grid view object, not of the
                        ' form.
                        Dim filterRow = Field(Of Panel)(gv, "m_FilterRow")
                        filterRowShown = filterRow.Visible
                        ' Typing lowercase text keeps the Warning row, so the filter match ignores
                        ' case.
                        filterRow.Controls.Cast(Of TextBox)().First(Function(b) b.Tag.FieldName = "Level").Text = "warn"
                        filtered.AddRange(cells())
                        Field(Of Object)(f, "mnuFilterPanel").PerformClick()
                        panelShown = Field(Of Label)(gv, "m_FilterPanel").Visible
                        Field(Of Object)(f, "btnShowCellMerge").PerformClick()
                        borders = Field(Of Object)(gv, "Grid").CellBorderStyle

                        ' Both days shown (the grid is bound once per day): a box over each column, Description filters too.
                        Field(Of Button)(f, "btnSelect").PerformClick()
                        ' With both days bound, the Sale row appears once per day, which is why
                        ' sales ends up holding it twice.
                        Field(Of Button)(f, "btnShow").PerformClick()
                        boxes.AddRange(filterRow.Controls.Cast(Of TextBox)().Where(Function(b) b.Visible).Select(Function(b) CStr(b.Tag.FieldName)))
                        filterRow.Controls.Cast(Of TextBox)().First(Function(b) b.Tag.FieldName = "Description").Text = "Sale"
                        sales.AddRange(cells())
                        Field(Of Button)(f, "btnSelect").PerformClick()
                        ' Only the older day is left checked, so only its file is deleted.
                        list.SetItemChecked(list.Items.IndexOf("2020-01-02"), True)

                        ' Mono shows System.Windows.Forms.MessageBox as its managed MessageBoxForm.
                        WhenShown("MessageBoxForm", Sub(m) m.DialogResult = DialogResult.Yes)
                        Field(Of Object)(f, "btnDelete").PerformClick()
                        afterDelete.AddRange(list.Items.Cast(Of String)())
                    Finally
                        ' Closing in Finally lets the modal ShowEventViewer call return even when
                        ' a step above throws.
                        Field(Of Object)(f, "btnClose").PerformClick()
                    End Try
                End Sub)
            Using log As New LogManager(folder)
                ' The parameterless overload uses the folder passed to the constructor and is
                ' answered by the long callback registered above.
                log.ShowEventViewer()
                WhenShown("frmShowLog", Sub(f) Field(Of Object)(f, "btnClose").PerformClick())
                ' The overload taking a folder opens the same form; this time it is only closed.
                log.ShowEventViewer(folder)
            End Using
            ' Inserting at 6 before 4 turns YYYYMMDD into YYYY-MM-DD; inserting at 4 first would
            ' shift the later position.
            Dim isoToday = today.Insert(6, "-").Insert(4, "-")
            Assert.Equal({"2020-01-02", isoToday}, days.OrderBy(Function(d) d))
            Assert.Equal({"Completed Sale 1 anna", "Warning Low paper ben"}, rows)
            Assert.Equal({"Warning Low paper ben"}, filtered)
            Assert.True(filterRowShown)
            Assert.Equal({"Level", "Date", "Time", "Description", "Category", "User"}, boxes)
            Assert.Equal({"Completed Sale 1 anna", "Completed Sale 1 anna"}, sales)
            Assert.True(panelShown)
            Assert.Equal(DataGridViewCellBorderStyle.Single, borders)
            Assert.Equal({isoToday}, afterDelete)
            Assert.False(File.Exists(folder & "\20200102.pcr"))
            Using log As New LogManager(folder)
                ' The deletion entry is the third row of today's file and names the day in its
                ' dashed list form, unlike DeleteLog, which takes the file name form.
                Assert.Equal("Delete log file 2020-01-02 completed.", log.GetEventLog(folder & "\" & today).Rows(2)("Description"))
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub EventViewerKeepsFixedWidthsWhenWidened()
        Dim folder = Path.Combine(Path.GetTempPath(), "pu_viewer_" & Guid.NewGuid().ToString("N"))
        Dim widths As New Dictionary(Of String, Integer), needed = 0
        Try
            Using log As New LogManager(folder)
                log.WriteLog(LogManager.LogLevel.Information, "Shift opened by manager", "Till", "anna")
                WhenShown("frmShowLog",
                    Sub(f)
                        Try
                            Field(Of CheckedListBox)(f, "CheckedListBox1").SetItemChecked(0, True)
                            Field(Of Button)(f, "btnShow").PerformClick()
                            ' Widening after binding checks that the three fixed columns keep
                            ' their widths while Description gets the extra room.
                            f.Width += 100
                            Dim grid = Field(Of DataGridView)(Field(Of Object)(f, "GridControl1"), "Grid")
                            ' Measured with the grid's own font so it compares with the
                            ' Description column width in the same units.
                            needed = TextRenderer.MeasureText("Shift opened by manager", grid.Font).Width
                            For Each c As DataGridViewColumn In grid.Columns : widths(c.Name) = c.Width : Next
                        Finally
                            f.Close()
                        End Try
                    End Sub)
                log.ShowEventViewer()
            End Using
            Assert.Equal({85, 65, 70}, {widths("Level"), widths("Date"), widths("Time")})
            Assert.InRange(widths("Description"), needed, 1000)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub MissingFolderAndUnreadableDayShowWarnings()
        Dim folder = Path.Combine(Path.GetTempPath(), "pu_viewer_" & Guid.NewGuid().ToString("N"))
        Dim shown As New List(Of String)
        Dim answer As Action(Of Form) = Sub(m)
                                            shown.Add(Field(Of Control)(m, "lblText").Text)
                                            Field(Of Button)(m, "btnOKcancel").PerformClick()
                                        End Sub
        Using log As New LogManager(folder)
            ' Removing the folder after the LogManager is built makes both overloads show the
            ' missing-folder message; WhenShown fires once, so it is registered for each call.
            Directory.Delete(folder)
            WhenShown("MessageBox", answer)
            log.ShowEventViewer()
            WhenShown("MessageBox", answer)
            log.ShowEventViewer(folder)
        End Using
        Assert.Equal({"Can't find event log folder.", "Can't find event log folder."}, shown)

        ' A day file that is not a log names the file that was tried.
        Directory.CreateDirectory(folder)
        ' Content that is not a log makes btnShow fail to read the only listed day.
        File.WriteAllText(folder & "\20200103.pcr", "not a log")
        WhenShown("frmShowLog", Sub(f)
                                    Field(Of CheckedListBox)(f, "CheckedListBox1").SetItemChecked(0, True)
                                    ' Registered inside the viewer callback because the message
                                    ' box appears during the btnShow click.
                                    WhenShown("MessageBox", answer)
                                    Field(Of Button)(f, "btnShow").PerformClick()
                                    Field(Of Object)(f, "btnClose").PerformClick()
                                End Sub)
        Using log As New LogManager(folder)
            log.ShowEventViewer(folder)
        End Using
        Directory.Delete(folder, True)
        ' The two missing-folder messages come first, so the format message is the third entry.
        Assert.Equal("Unrecognized event log file format ' " & folder & "\20200103.pcr' ", shown(2))
    End Sub
End Class

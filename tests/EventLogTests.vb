''' <summary>
''' Writes two entries through LogManager into a fresh temp folder and reads today's day file back
''' as a table. It then copies that file to an older day name and deletes that day, plus a day that
''' has no file. Each delete attempt appends its own entry to today's file, so the row count goes
''' from two to four. A removed day reads back as Nothing. The folder is deleted in Finally whether
''' or not the asserts pass.
''' </summary>
Public Class EventLogTests
    <Fact>
    Public Sub WriteLogReadsBackAndDeleteLogRemovesTheDay()
        Dim folder = Path.Combine(Path.GetTempPath(), "pu_eventlog_" & Guid.NewGuid().ToString("N"))
        ' Day files are named by the current day in YYYYMMDD form with a .pcr extension, joined to
        ' the folder with a backslash.
        Dim today = folder & "\" & GetNowYYYYMMDD() & ".pcr"
        Try
            Using log As New LogManager(folder)
                log.WriteLog(LogManager.LogLevel.Warning, "Drawer opened", "Till", "anna")
                log.WriteLog(LogManager.LogLevel.ErrorProcess, "Printer" & vbTab & "offline")
                Dim rows = log.GetEventLog(today).Rows
                Assert.Equal(2, rows.Count)
                Assert.Equal({"[Warning]", "Drawer opened", "Till", "anna"}, {rows(0)("Level"), rows(0)("Description"), rows(0)("Category"), rows(0)("User")})
                Assert.Equal({"[Error]", "Printer offline", "N/A", "N/A"}, {rows(1)("Level"), rows(1)("Description"), rows(1)("Category"), rows(1)("User")})
                Assert.Equal(Date.Now.ToShortDateString(), rows(0)("Date"))

                ' An older day is removed and the removal is logged to today's file.
                File.Copy(today, folder & "\20200101.pcr")
                log.DeleteLog("20200101")
                log.DeleteLog("20200102")
                Assert.False(File.Exists(folder & "\20200101.pcr"))
                rows = log.GetEventLog(today).Rows
                Assert.Equal(4, rows.Count)
                Assert.Equal({"[OK]", "Delete log file 20200101 completed.", "Log Manager", "System"}, {rows(2)("Level"), rows(2)("Description"), rows(2)("Category"), rows(2)("User")})
                Assert.Equal({"[Error]", "Can't find log file 20200102 for delete."}, {rows(3)("Level"), rows(3)("Description")})
                Assert.Null(log.GetEventLog(folder & "\20200101"))
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class

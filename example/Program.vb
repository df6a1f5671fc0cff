''' <summary>
''' A caller of PosUtilities: writes a day of event-log entries, prints them back, then opens the
''' event viewer on them. With a number of seconds as argument the viewer closes itself then.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "PosUtilitiesExample")
        Using log As New LogManager(folder)
            log.WriteLog(LogManager.LogLevel.Information, "Shift opened", "Till 1", "cashier")
            log.WriteLog(LogManager.LogLevel.CompleteProcess, "Sale 0001 paid: " & PosUtilities.PosUtilities.ThaiBaht(250.5), "Till 1", "cashier")
            log.WriteLog(LogManager.LogLevel.Warning, "Drawer left open", "Till 1", "cashier")
            For Each row As DataRow In log.GetEventLog(IO.Path.Combine(folder, PosUtilities.PosUtilities.GetNowYYYYMMDD())).Rows
                Console.WriteLine(String.Join(" | ", row.ItemArray))
            Next
            If args.Length > 0 Then
                Dim closer As New Timer With {.Interval = CInt(args(0)) * 1000}
                AddHandler closer.Tick, Sub()
                                            closer.Stop()
                                            For Each form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                form.Close()
                                            Next
                                        End Sub
                closer.Start()
            End If
            log.ShowEventViewer()
        End Using
    End Sub
End Module

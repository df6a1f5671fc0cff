Public Class PrintTests
    ''' <summary>J1: two lines printed on the default printer (the cups-pdf queue) come out in its PDF,
    ''' which cups-pdf writes to ~/PDF of the user who prints.</summary>
    <Fact>
    Public Sub PrintedLinesReachThePdf()
        Dim outDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim token = Guid.NewGuid().ToString("N").Substring(0, 10)
        Dim started = Date.Now.AddSeconds(-2)
        DocumentName = "PrintTest " & token
        FontName = "DejaVu Sans"
        FontSize = 12
        FontStyle = Drawing.FontStyle.Bold
        PrintLine("First line " & token)
        PrintLine("Second line " & token)
        StartPrint("")
        Dim text = ""
        ' Bounded wait: a minute at most for cups-pdf to write the PDF.
        For i = 1 To 60
            Threading.Thread.Sleep(1000)
            If Not Directory.Exists(outDir) Then Continue For
            For Each pdf In Directory.GetFiles(outDir, "*.pdf").Where(Function(f) File.GetLastWriteTime(f) >= started)
                Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim t = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If t.Contains(token) Then text = t
            Next
            If text.Contains("Second line " & token) Then Exit For
        Next
        Assert.Contains("First line " & token, text)
        Assert.Contains("Second line " & token, text)
    End Sub
End Class

Imports System.Text

Public Class UtilityTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own empty folder under the
    ''' temp path; the folders are not deleted afterwards.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "posutil-" & Guid.NewGuid().ToString("N"))).FullName

    Private Function NewFile(name As String, text As String) As String
        Dim file = Path.Combine(dir, name)
        IO.File.WriteAllText(file, text)
        Return file
    End Function

    <Fact>
    Public Sub PosSettingFileIsCreatedReadAndWritten()
        Dim file = Path.Combine(dir, "pos.xml")
        Assert.True(CreatePosSetting(file))
        ' The name is looked up without regard to case, and this name also matches "New name" in
        ' the next test, so the starter entry that CreatePosSetting writes reads back as "New
        ' value".
        Assert.Equal("New value", GetPosSetting("NEW NAME", file))
        AddPosSetting("Printer", "EPSON", "receipt printer", file)
        Assert.Equal("EPSON", GetPosSetting("printer", file))
        SetPosSetting("Printer", "STAR", "changed", file)
        ' SetPosSetting adds a name that is not yet in the file, as "Drawer" shows, as well as
        ' changing one that is.
        SetPosSetting("Drawer", "COM1", "added by set", file)
        Assert.Equal("STAR", GetPosSetting("Printer", file))
        Assert.Equal("COM1", GetPosSetting("Drawer", file))
        Assert.Null(GetPosSetting("Unknown", file))
        ' An unknown name gives Nothing, but a missing file gives a message starting with "File
        ' <path> Not Found" rather than Nothing, so callers cannot treat every non-Nothing result
        ' as a value.
        Assert.StartsWith("File " & Path.Combine(dir, "none.xml") & " Not Found", GetPosSetting("Printer", Path.Combine(dir, "none.xml")))
    End Sub

    <Fact>
    Public Sub PosSettingFileBesideTheProgramIsReadAndWritten()
        Dim name = "pos-" & Guid.NewGuid().ToString("N") & ".xml"
        ' BaseDirectory is joined by plain concatenation, which relies on it ending with a
        ' separator.
        Dim beside = AppDomain.CurrentDomain.BaseDirectory & name
        Dim folder = Environment.CurrentDirectory
        CreatePosSetting(beside)
        ' Once the current directory is the test folder, a bare file name must still resolve to
        ' the file beside the program; the check below proves nothing was created in the test
        ' folder.
        Environment.CurrentDirectory = dir
        Try
            Assert.Equal("New value", GetPosSetting("New name", name))
            SetPosSetting("New name", "set", "", name)
            AddPosSetting("Port", "9100", "", name)
            Assert.False(IO.File.Exists(Path.Combine(dir, name)))
        Finally
            ' The current directory is shared by the whole process, so it is restored even when an
            ' assert fails.
            Environment.CurrentDirectory = folder
        End Try
        Assert.Equal("set", GetPosSetting("New name", beside))
        Assert.Equal("9100", GetPosSetting("Port", beside))
        IO.File.Delete(beside)
    End Sub

    <Fact>
    Public Sub DateAndTimeTextIsPadded()
        ' Month, day, hour, minute and second each have one digit, so every part has to be
        ' zero-padded to two.
        Dim d As New Date(2024, 3, 7, 5, 4, 9)
        Assert.Equal("2024/03/07", StandardDate(d))
        Assert.Equal("05:04:09", StandardTime(d))
        Assert.Equal("2024/03/07 05:04:09", StandardDateTime(d))
        Assert.Equal(Now.ToString("yyyyMMdd"), GetNowYYYYMMDD())
        ' The clock moves between calls, so only the six-digit shape is checked.
        Assert.Matches("^\d{6}$", GetNowHHMMSS())
    End Sub

    <Fact>
    Public Sub LetterCipherGivesTheTextBack()
        Dim text = "Cash 1,250.00 THB", key = "PosKey"
        Dim secret = EnCrypt(text, key)
        Assert.Matches("^[a-p]+$", secret)
        ' The text has 17 characters and each becomes two letters from a to p, giving 34 letters.
        Assert.Equal(text.Length * 2, secret.Length)
        Assert.Equal(text, DeCrypt(secret, key))
        ' Decrypting with a different key must not give the text back.
        Assert.NotEqual(text, DeCrypt(secret, "OtherKey"))
    End Sub

    <Fact>
    Public Sub RijndaelTextGivesTheTextBack()
        ' The Thai letters check that text outside ASCII survives the round trip.
        Dim secret = RmEnCrypt("รหัส password 1234")
        Assert.NotEqual("รหัส password 1234", secret)
        Assert.Equal("รหัส password 1234", RmDeCrypt(secret))
        ' Input that is not Base64 gives Nothing rather than an exception.
        Assert.Null(RmDeCrypt("not base64!"))
    End Sub

    <Fact>
    Public Sub ChecksumsCompareFiles()
        Dim a = NewFile("a.txt", "abc"), b = NewFile("b.txt", "abc"), c = NewFile("c.txt", "abd")
        ' This is the standard MD5 digest of "abc", written as upper-case hex with no separators.
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", GetMD5code(a))
        Assert.True(CheckSum_MD5(a, b))
        Assert.False(CheckSum_MD5(a, c))
        Assert.Equal("", GetMD5code(Path.Combine(dir, "missing.txt")))
        ' The two missing-file cases differ: GetMD5code gives an empty string, while CheckSum_MD5
        ' throws.
        Assert.ThrowsAny(Of Exception)(Function() CheckSum_MD5(a, Path.Combine(dir, "missing.txt")))
    End Sub

    <Fact>
    Public Sub ZipAndUnZipWithPassword()
        Dim source = Directory.CreateDirectory(Path.Combine(dir, "src")).FullName
        Directory.CreateDirectory(Path.Combine(source, "sub"))
        IO.File.WriteAllText(Path.Combine(source, "sale.txt"), "sale 1")
        IO.File.WriteAllText(Path.Combine(source, "sub", "item.txt"), "item 2")
        Dim zipFile = Path.Combine(dir, "backup.zip")
        Assert.True(Zip(zipFile, source, True, "", "secret"))
        ' A wrong password makes UnZip return False instead of throwing.
        Assert.False(UnZip(zipFile, Path.Combine(dir, "bad"), "wrong"))
        Dim target = Path.Combine(dir, "out")
        Assert.True(UnZip(zipFile, target, "secret"))
        ' The file in the sub folder checks that the zip recurses into folders and keeps relative
        ' paths.
        Assert.Equal("item 2", IO.File.ReadAllText(Path.Combine(target, "sub", "item.txt")))
    End Sub

    <Fact>
    Public Sub ThaiBahtWords()
        Assert.Equal("ศูนย์บาทถ้วน", ThaiBaht(0))
        Assert.Equal("ยี่สิบเอ็ดบาทถ้วน", ThaiBaht(21))
        Assert.Equal("หนึ่งร้อยเอ็ดบาทห้าสิบสตางค์", ThaiBaht(101.5))
        Assert.Equal("ยี่สิบเอ็ดล้านสามแสนบาทถ้วน", ThaiBaht(21300000))
        ' The cases cover zero, a tens digit followed by one, a fraction in satang, millions, and
        ' an amount below one baht.
        Assert.Equal("เจ็ดสิบห้าสตางค์", ThaiBaht(0.75))
    End Sub

    <Fact>
    Public Sub TextIsCleaned()
        ' Each of the nine characters not allowed in Windows file names becomes "!".
        Assert.Equal("a!b!c!d!e!f!g!h!i!j", ChangePathFileWord("a\b/c:d*e?f""g<h>i|j"))
        ' Only the apostrophe is doubled; the spaces, percent sign and brackets stay as they are.
        Assert.Equal("it''s   5% [a_b]", ChangeSQLWord("it's   5% [a_b]"))
        ' A run of four commas collapses to a single one.
        Assert.Equal("a,b", CutDoubleChar("a,,,,b", ","c))
    End Sub

    <Fact>
    Public Sub StreamIsWrittenToFile()
        Dim file = NewFile("s.bin", "old")
        ' With False an existing file is left alone, yet the call still returns True.
        Assert.True(CreateFileFromStream(New MemoryStream(Encoding.UTF8.GetBytes("new")), file, False))
        Assert.Equal("old", IO.File.ReadAllText(file))
        Assert.True(CreateFileFromStream(New MemoryStream(Encoding.UTF8.GetBytes("new")), file))
        Assert.Equal("new", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub PlainLogIsAppendedAndRenamedWhenLarge()
        Dim file = Path.Combine(dir, "pos.log")
        WriteLog(file, "first")
        WriteLog(file, "second")
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal(2, lines.Length)
        ' Each line is "[yyyy-MM-dd HH:mm:ss]", a tab, and then the message.
        Assert.Matches("^\[\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\]" & vbTab & "second$", lines(1))
        ' One character over a million makes the next write rename the old log to
        ' pos.log_yyyyMMdd_*.log with its length intact and start a new file.
        IO.File.WriteAllText(file, New String("x"c, 1000001))
        WriteLog(file, "third")
        Assert.Equal(1000001, New FileInfo(Directory.GetFiles(dir, "pos.log_" & Now.ToString("yyyyMMdd") & "_*.log").Single()).Length)
        Assert.EndsWith("third" & vbCrLf, IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub FileBytesRoundTrip()
        Dim file = NewFile("f.bin", "bytes")
        Dim bytes = ConvertFileToBytes(file)
        SaveLinqBinaryToFile(Path.Combine(dir, "copy.bin"), New Data.Linq.Binary(bytes))
        Assert.Equal("bytes", IO.File.ReadAllText(Path.Combine(dir, "copy.bin")))
        ' Assert.Throws needs the exact type, so the failure must be a plain Exception.
        Assert.Throws(Of Exception)(Function() ConvertFileToBytes(Path.Combine(dir, "missing.bin")))
    End Sub
End Class

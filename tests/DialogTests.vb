Imports Microsoft.Win32

''' <summary>The library's dialogs, each answered from the test while it is open.</summary>
Public Class DialogTests
    ''' <summary>Answers the next shown form of that type: reads it with look, then clicks the named button.</summary>
    Private Shared Sub Answer(typeName As String, button As String, Optional look As Action(Of Form) = Nothing)
        ' Answer only registers the handler, so it must come before the call that opens the
        ' dialog, which waits until the clicked button closes it. The look runs before the click,
        ' so it reads the form as it was shown.
        WhenShown(typeName, Sub(f)
                                If look IsNot Nothing Then look(f)
                                Field(Of Button)(f, button).PerformClick()
                            End Sub)
    End Sub

    ''' <summary>
    ''' Any earlier directory is deleted first, so each run starts from an empty PosDlg_ folder in
    ''' the temp path and leftovers can't change a result.
    ''' </summary>
    Private Shared Function TempDir(name As String) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "PosDlg_" & name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    <Fact>
    Public Sub MessageBoxOverloadsGiveIconButtonsAndCaption()
        ' ImageList1's placeholder images carry one coloured pixel (8, 8) each: Information, Error, Question, Warning.
        Dim colours = {Color.Blue, Color.Red, Color.Lime, Color.Yellow}
        ' The look lambda fills these variables from inside the open dialog, and they are read
        ' after ShowMessageBox returns. Each Answer with a look overwrites them, so each group of
        ' asserts checks only the latest box.
        Dim pixel As Color, caption As String = Nothing, text As String = Nothing
        Dim look As Action(Of Form) = Sub(f)
                                          pixel = CType(Field(Of PictureBox)(f, "PictureBox1").Image, Bitmap).GetPixel(8, 8)
                                          caption = f.Text
                                          text = Field(Of Control)(f, "lblText").Text
                                      End Sub
        Answer("MessageBox", "btnNo", look)
        Assert.Equal(DialogResult.No, ShowMessageBox("Sure?", "Ask", IconInformation.Question, MessageButtons.YesNo))
        Assert.Equal(colours(2).ToArgb(), pixel.ToArgb())
        Assert.Equal("Ask", caption)
        Assert.Equal("Sure?", text)

        ' The same btnOKcancel gives Cancel on a YesNoCancel box but OK on the plain boxes below.
        ' Critical must pick the second image (Red).
        Answer("MessageBox", "btnOKcancel", look)
        Assert.Equal(DialogResult.Cancel, ShowMessageBox("t", "c", IconInformation.Critical, MessageButtons.YesNoCancel, False, True))
        Assert.Equal(colours(1).ToArgb(), pixel.ToArgb())

        ' No look here, so pixel and caption still hold the previous box's values; only the result
        ' is checked.
        Answer("MessageBox", "btnYes")
        Assert.Equal(DialogResult.Yes, ShowMessageBox("t", "c", IconInformation.Warning, MessageButtons.YesNoCancel))

        Answer("MessageBox", "btnOKcancel", look)
        Assert.Equal(DialogResult.OK, ShowMessageBox("t", "Warn", IconInformation.Warning))
        Assert.Equal(colours(3).ToArgb(), pixel.ToArgb())

        Answer("MessageBox", "btnOKcancel", look)
        ' With no icon argument the box must use the first image, the Information colour.
        Assert.Equal(DialogResult.OK, ShowMessageBox("t", "Plain"))
        Assert.Equal(colours(0).ToArgb(), pixel.ToArgb())
        Assert.Equal("Plain", caption)

        Answer("MessageBox", "btnOKcancel", look)
        Assert.Equal(DialogResult.OK, ShowMessageBox("only text"))
        ' With no caption argument the box is titled PosUtilities.
        Assert.Equal("PosUtilities", caption)
    End Sub

    Private Class InnerForm
        Inherits Form
    End Class

    <Fact>
    Public Sub BackdropReturnsTheWrappedFormsResult()
        Using inner As New InnerForm
            ' Retry is set on the inner form as it appears. The test passes only if ShowBGScreen
            ' hands back that form's result, not one of its own.
            WhenShown("InnerForm", Sub(f) f.DialogResult = DialogResult.Retry)
            Assert.Equal(DialogResult.Retry, ShowBGScreen(inner))
        End Using
    End Sub

    <Fact>
    Public Sub FormEffectsOpenMoveAndClose()
        ' A manual start position keeps Location as given, so the moves below start from a known
        ' point.
        Dim f As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Point(200, 150), .Size = New Size(300, 200)}
        OpenFormEffect(f)
        Assert.True(f.Visible)
        Assert.Equal(New Size(300, 200), f.Size)
        MoveFormTo(f, 50, 60)
        Assert.Equal(New Point(50, 60), f.Location)
        ' Two pixels away: a fifth of the distance is less than a pixel.
        MoveFormTo(f, 52, 20)
        ' In one call x moves 2 pixels and y moves 40, and both must end exactly on the target.
        ' Opacity must be back at 1.0 once the move is over.
        Assert.Equal(New Point(52, 20), f.Location)
        Assert.Equal(1.0, f.Opacity)
        CloseFormEffect(f)
        ' CloseFormEffect must dispose the form, not just hide it, so a new Form is made for the
        ' fade test.
        Assert.True(f.IsDisposed)

        f = New Form With {.Size = New Size(300, 200)}
        OpenFormFade(f)
        Assert.True(f.Visible)
        ' After OpenFormFade the form must be fully opaque and keep its size.
        Assert.Equal(1.0, f.Opacity)
        Assert.Equal(New Size(300, 200), f.Size)
        CloseFormFade(f)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub PosSettingDialogEditsTheFile()
        Dim file = Path.Combine(TempDir("pos"), "setting.xml")
        Dim rows As New List(Of String), banner As Boolean
        ' A missing file is created with the default row; Save and Close writes the grid's edit.
        Answer("frmPosSetting", "btnSaveClose", Sub(f)
                                                      Dim grid = Field(Of DataGridView)(f, "DataGridView1")
                                                      ' Rows with IsNewRow are left out, so the grid's
                                                      ' empty entry row doesn't add Nothing to the list.
                                                      rows.AddRange(grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                                                      banner = Field(Of Label)(f, "lblTextOnGlass").Visible
                                                      ' This edit to the first row's value happens before
                                                      ' Save and Close. GetPosSetting then reads "edited"
                                                      ' back from the file, so the click must have written
                                                      ' the grid out.
                                                      grid.Rows(0).Cells(1).Value = "edited"
                                                  End Sub)
        Using setting As New PosSetting(file)
            Assert.Equal(DialogResult.OK, setting.ShowDialog())
            Assert.Equal({"New name"}, rows)
            Assert.Equal("edited", GetPosSetting("New name", file))
            ' No glass here: the form shows its white banner instead.
            Assert.False(SupportAero())
            Assert.True(banner)

            ' Opened again, the same PosSetting lists the file's settings once each.
            AddPosSetting("Port", "9100", "printer", file)
            rows.Clear()
            Answer("frmPosSetting", "btnCancel", Sub(f) rows.AddRange(Field(Of DataGridView)(f, "DataGridView1").Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value))))
            setting.Show()
        End Using
        Assert.Equal({"New name", "Port"}, rows)

        ' Unclosed elements make the file unreadable XML. The dialog must warn and return None,
        ' not OK or Cancel.
        IO.File.WriteAllText(file, "<NewDataSet><Setting>")
        Dim warning As String = Nothing
        Answer("MessageBox", "btnOKcancel", Sub(f) warning = Field(Of Control)(f, "lblText").Text)
        Using setting As New PosSetting(file)
            Assert.Equal(DialogResult.None, setting.ShowDialog())
        End Using
        Assert.StartsWith("Setting file is wrong format.", warning)
    End Sub

    <Fact>
    Public Sub RegSettingDialogListsAndSavesTheKey()
        Const keyPath = "Software\PosDlgTest\Reg\1.0"
        ' The False argument keeps DeleteSubKeyTree from throwing when the key is absent, so this
        ' clears earlier runs whether or not they left the key.
        Registry.CurrentUser.DeleteSubKeyTree("Software\PosDlgTest", False)
        Using key = Registry.CurrentUser.CreateSubKey(keyPath)
            For Each pair In {"CreateDate=2024", "Mode=A", "Password=secret", "Hidden=h", "Skin=Blue"}
                key.SetValue(pair.Split("="c)(0), pair.Split("="c)(1))
            Next
        End Using
        ' 33 letters encrypt to 48 bytes, whose Base64 text has no "=".
        Dim connection = "Server=pos;Database=sales;User=me"
        ' Written with the last argument True and read back with True later on. The round trip
        ' must give the same plain text again.
        SetRegSetting("PosDlgTest", "Reg", "1.0", "Connection", connection, True)
        Dim names1 As New List(Of String), names2 As New List(Of String), skins As New List(Of String)
        Dim comboItems As String() = Nothing, masked As String = Nothing, picked As String = Nothing
        Answer("frmRegSetting", "btnSaveClose", Sub(f)
                                                      ' The grids sit one level down: GridControl1 and
                                                      ' GridControl2 each hold an object whose Grid field
                                                      ' is the DataGridView.
                                                      Dim grid1 = Field(Of DataGridView)(Field(Of Object)(f, "GridControl1"), "Grid")
                                                      Dim grid2 = Field(Of DataGridView)(Field(Of Object)(f, "GridControl2"), "Grid")
                                                      names1.AddRange(grid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Name").Value)))
                                                      names2.AddRange(grid2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Name").Value)))
                                                      ' Editing Mode's value opens the drop-down CreateCombo asked for.
                                                      grid1.CurrentCell = grid1.Rows(0).Cells("Value")
                                                      grid1.BeginEdit(True)
                                                      ' DoEvents lets BeginEdit's editing control appear
                                                      ' before it is cast to a ComboBox below.
                                                      Application.DoEvents()
                                                      ' TryCast leaves comboItems Nothing when the cell is
                                                      ' no combo cell, so the later assert fails instead
                                                      ' of this handler throwing.
                                                      Dim combo = TryCast(grid1.Rows(0).Cells("Value"), DataGridViewComboBoxCell)
                                                      If combo IsNot Nothing Then comboItems = combo.Items.Cast(Of String).ToArray()
                                                      CType(grid1.EditingControl, ComboBox).SelectedItem = "B"
                                                      grid1.EndEdit()
                                                      Dim password = grid2.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Name").Value) = "Password")
                                                      ' FormattedValue is what the grid displays: a secure
                                                      ' value must show as ****** rather than its stored
                                                      ' text.
                                                      masked = CStr(password.Cells("Value").FormattedValue)
                                                      ' A plain new value, which the key must later hold
                                                      ' as RmEnCrypt("newpass"), so saving encrypts secure
                                                      ' columns.
                                                      password.Cells("Value").Value = "newpass"
                                                      Dim list = Field(Of ListBox)(f, "ListBoxControl1")
                                                      skins.AddRange(list.Items.Cast(Of String))
                                                      ' Taken before the change: the list must start on
                                                      ' the key's Skin value, Blue.
                                                      picked = CStr(list.SelectedItem)
                                                      list.SelectedItem = "Black"
                                                  End Sub)
        ' With these settings, Mode is the only name in the first grid. Password and Connection go
        ' to the second grid. Hidden, Skin and CreateDate appear in neither.
        Dim setting As New RegSetting("PosDlgTest", "Reg", "1.0", True) With {.ColumnsSecure = "Password,Connection", .ColumnsHide = "Hidden"}
        setting.CreateCombo("Mode", {"A", "B"})
        Assert.Equal(DialogResult.OK, setting.ShowDialog())
        Assert.Equal({"Mode"}, names1)
        ' Sorted first, because the test doesn't fix the order of the second grid's rows.
        Assert.Equal({"Connection", "Password"}, names2.OrderBy(Function(n) n))
        Assert.Equal({"A", "B"}, comboItems)
        Assert.Equal("******", masked)
        Assert.Equal({"Default", "Blue", "Black", "Silver"}, skins)
        Assert.Equal("Blue", picked)
        Using key = Registry.CurrentUser.OpenSubKey(keyPath)
            Assert.Equal("B", key.GetValue("Mode"))
            Assert.Equal(RmEnCrypt("newpass"), key.GetValue("Password"))
            Assert.Equal("Black", key.GetValue("Skin"))
            ' Hidden still holds "h": a hidden value must survive Save and Close untouched.
            Assert.Equal("h", key.GetValue("Hidden"))
        End Using
        Assert.Equal(connection, GetRegSetting("PosDlgTest", "Reg", "1.0", "Connection", True))

        Dim warning As String = Nothing
        Answer("MessageBox", "btnOKcancel", Sub(f) warning = Field(Of Control)(f, "lblText").Text)
        ' No key exists for the Missing section, so the dialog must warn and return None.
        Assert.Equal(DialogResult.None, New RegSetting("PosDlgTest", "Missing", "1.0").ShowDialog())
        Assert.StartsWith("Can't open register.", warning)
        Registry.CurrentUser.DeleteSubKeyTree("Software\PosDlgTest", False)
    End Sub

    ''' <summary>Reads the progress dialog as it closes itself: bar maximum and value, animation frame.</summary>
    Private Shared Sub WatchZipDialog(seen As Integer())
        ' The handler reads the dialog in FormClosing, the last moment it is alive, after the work
        ' has finished. The results go into the array the test passed in.
        WhenShown("frmZip", Sub(f) AddHandler f.FormClosing, Sub()
                                                                 Dim bar = Field(Of ProgressBar)(f, "ProgressBar1")
                                                                 seen(0) = bar.Maximum
                                                                 seen(1) = bar.Value
                                                                 ' intIcon is a Short field, so it is read as Short
                                                                 ' and widened into the Integer array.
                                                                 seen(2) = Field(Of Short)(f, "intIcon")
                                                             End Sub)
    End Sub

    <Fact>
    Public Sub ZipAndUnZipWithProgressDialog()
        Dim dir = TempDir("zip")
        Dim source = Directory.CreateDirectory(Path.Combine(dir, "src")).FullName
        Directory.CreateDirectory(Path.Combine(source, "sub"))
        For Each name In {"a.txt", "b.txt", "sub/c.txt"}
            IO.File.WriteAllText(Path.Combine(source, name), name)
        Next
        Dim archive = Path.Combine(dir, "out.zip"), target = Path.Combine(dir, "dst")
        Dim seen(2) As Integer
        WatchZipDialog(seen)
        Assert.True(Zip(archive, source, True, "", "secret", True))
        Assert.True(IO.File.Exists(archive))
        ' Three files, so the bar must end with maximum 3 and value 3. A frame above 1 shows the
        ' animation moved more than once.
        Assert.Equal({3, 3}, seen.Take(2))
        Assert.True(seen(2) > 1)

        ' A wrong password must make UnZip return False.
        Assert.False(UnZip(archive, Path.Combine(dir, "wrong"), "wrong", True))
        WatchZipDialog(seen)
        Assert.True(UnZip(archive, target, "secret", True))
        ' Each file's text is its relative name, so this proves the sub folder was rebuilt and the
        ' right content landed in it.
        Assert.Equal("sub/c.txt", IO.File.ReadAllText(Path.Combine(target, "sub", "c.txt")))
        ' After UnZip the bar must be full and above zero.
        Assert.True(seen(1) > 0 AndAlso seen(1) = seen(0))

        Dim bad = Path.Combine(dir, "bad.zip")
        IO.File.WriteAllText(bad, "not a zip archive")
        ' A file that is not an archive must give False, not an exception.
        Assert.False(UnZip(bad, target, "", True))
        ' A file that can't be read fails the Zip.
        Using locked = IO.File.Open(Path.Combine(source, "a.txt"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.False(Zip(Path.Combine(dir, "locked.zip"), source, True, "", "", True))
        End Using
    End Sub
End Class

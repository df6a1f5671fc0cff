Imports Microsoft.Win32

Public Class RegistryTests
    ''' <summary>J5: settings of the current user in the registry (Mono keeps it under ~/.mono/registry).</summary>
    <Fact>
    Public Sub SettingsAreCreatedWrittenAndReadBack()
        ' The random suffix gives each run its own key, so the first assert starts from a key that
        ' does not exist yet and runs never share values.
        Dim publisher = "PosUtilitiesRegTest" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Try
            Assert.False(RegSettingExists(publisher, "Pos", "1.0"))
            CreateRegSetting(publisher, "Pos", "1.0")
            Assert.True(RegSettingExists(publisher, "Pos", "1.0"))

            SetRegSetting(publisher, "Pos", "1.0", "Plain", "Counter 1")
            Assert.Equal("Counter 1", GetRegSetting(publisher, "Pos", "1.0", "Plain"))

            ' With the trailing True the stored value differs from "pass word", so a plain read
            ' returns something else and only a read that also passes True gives the text back.
            SetRegSetting(publisher, "Pos", "1.0", "Secret", "pass word", True)
            Assert.NotEqual("pass word", GetRegSetting(publisher, "Pos", "1.0", "Secret"))
            Assert.Equal("pass word", GetRegSetting(publisher, "Pos", "1.0", "Secret", True))

            ' The values 0, 127, 128 and 255 cover both ends of a byte and the step from 127 to
            ' 128, so the blob must come back unchanged.
            Dim bytes As Byte() = {0, 1, 127, 128, 255}
            SetRegSetting(publisher, "Pos", "1.0", "Blob", bytes)
            Assert.Equal(bytes, CType(GetRegSetting(publisher, "Pos", "1.0", "Blob"), Byte()))
            Using key = Registry.CurrentUser.OpenSubKey("Software\" & publisher & "\Pos\1.0")
                Assert.Equal(RegistryValueKind.Binary, key.GetValueKind("Blob"))
            End Using
        Finally
            ' With False, DeleteSubKeyTree does not throw when the key is absent, so this cleanup
            ' also works when creation failed before anything was written.
            Registry.CurrentUser.DeleteSubKeyTree("Software\" & publisher, False)
        End Try
    End Sub
End Class

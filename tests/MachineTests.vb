''' <summary>
''' Checks the machine information functions against a fixed WMI instance file named by
''' WMI_STANDIN_FILE. It also checks the environment-variable getters by setting each variable and
''' restoring it afterwards. The file lists drives, disks and adapters out of order and pads the
''' BIOS serial. This shows how the functions pick, filter and trim values.
''' </summary>
Public Class MachineTests
    ''' <summary>Writes a WMI instance file for the stand-in and points WMI_STANDIN_FILE at it.</summary>
    Friend Shared Sub UseWmiFile()
        ' A fixed path shared with the network tests; each call rewrites the same content.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "posutil-wmi-C.xml")
        File.WriteAllText(path,
            "<wmi>
               <Win32_BIOS SerialNumber='  XB7Q2-0042 ' />
               <Win32_Processor ProcessorId='178BFBFF00A20F12' />
               <Win32_PhysicalMedia Tag='\\.\PHYSICALDRIVE1' SerialNumber='WD-SECOND' />
               <Win32_PhysicalMedia Tag='\\.\PHYSICALDRIVE0' SerialNumber='WD-FIRST' />
               <Win32_LogicalDisk Name='D:' VolumeSerialNumber='1111' />
               <Win32_LogicalDisk Name='C:' VolumeSerialNumber='2222' />
               <Win32_NetworkAdapterConfiguration IPEnabled='FALSE'><IPAddress>10.9.9.9</IPAddress></Win32_NetworkAdapterConfiguration>
               <Win32_NetworkAdapterConfiguration IPEnabled='TRUE'><IPAddress>127.0.0.1</IPAddress><IPAddress>::1</IPAddress></Win32_NetworkAdapterConfiguration>
               <Win32_PerfRawData_W3SVC_WebService CurrentConnections='3' />
             </wmi>")
        Environment.SetEnvironmentVariable("WMI_STANDIN_FILE", path)
    End Sub

    <Fact>
    Public Sub MachineInformationComesFromWmiAndEnvironment()
        UseWmiFile()
        ' The BIOS serial comes back with its surrounding spaces trimmed.
        Assert.Equal("XB7Q2-0042", GetBiosSerialNumber())
        Assert.Equal("178BFBFF00A20F12", GetCpuProcessorId())
        ' The index picks the drive whose Tag ends in that number, not the document order:
        ' PHYSICALDRIVE0 is listed second.
        Assert.Equal("WD-FIRST", GetHardDiskSerialNumber(0))
        ' No drive with that index gives Nothing.
        Assert.Null(GetHardDiskSerialNumber(5))
        Assert.Equal("2222", GetHardDiskVolumeNumber("C:"))
        ' Only the adapter with IPEnabled TRUE contributes, with all its addresses in their order.
        Assert.Equal({"127.0.0.1", "::1"}, GetIPAddress().Cast(Of String)())
        Assert.Equal(3S, GetLocalWebCurrentConnections())

        Dim vars = {"PROCESSOR_ARCHITECTURE", "ComSpec", "OS", "ProgramFiles", "SystemRoot", "Temp"}
        Dim calls As Func(Of String)() = {AddressOf GetArchitecture, AddressOf GetCommandPath, AddressOf GetOSName,
                                          AddressOf GetProgramFilesPath, AddressOf GetWindowsPath, AddressOf GetTempPath}
        Dim saved = vars.Select(Function(v) Environment.GetEnvironmentVariable(v)).ToArray()
        Try
            For i = 0 To vars.Length - 1
                ' A distinct value per index ties each getter to its own variable.
                Environment.SetEnvironmentVariable(vars(i), "value-C-" & i)
                Assert.Equal("value-C-" & i, calls(i)())
            Next
        Finally
            ' Restoring in Finally keeps the process environment unchanged for later tests.
            For i = 0 To vars.Length - 1
                Environment.SetEnvironmentVariable(vars(i), saved(i))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub MainBoardSerialNumberCarriesItsCheckNumber()
        UseWmiFile()
        Assert.Equal("97981", ChangeStringToNumberic("Ab1"))
        Dim serial = GetMainBoardSerialNumber()
        ' BIOS "XB7Q2" gives 12098..., CPU "178BF" gives 17898102...
        Assert.Matches("^1209-\d+-\d+-\d+-\d+-1789-\d+$", serial)
        Assert.True(IsMainBoardSerialNumber(serial))
        ' Adding one to the last group breaks the check number, so validation must fail.
        Dim cut = serial.LastIndexOf("-"c) + 1
        Assert.False(IsMainBoardSerialNumber(serial.Substring(0, cut) & (CInt(serial.Substring(cut)) + 1)))
    End Sub
End Class

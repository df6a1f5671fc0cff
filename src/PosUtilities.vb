Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Net
Imports System.Globalization

Public Module PosUtilities
    Private x1a0(7) As Integer
    Private cle(16) As Integer
    Private ax, bx, si, cx, dx, tmp, res, x1a2, inter, i As Integer
    Private c As Byte
    '@ -- Construct an RijndaelManged key.
    Private rgbKEY() As Byte = System.Text.Encoding.Unicode.GetBytes("PLACEHOLDER_KEY!")
    Private rgbIV() As Byte = Convert.FromBase64String("AAAAAAAAAAAAAAAAAAAAAA==")
#Region "Print Function not support UAC different user Admin-User"
    Private WithEvents m_prn1 As New System.Drawing.Printing.PrintDocument
    Private m_styFontStyle As System.Drawing.FontStyle
    Private m_draFormat As System.Drawing.StringFormat
    Private m_strDocName, m_strFontName As String
    Private m_intLeftMargin, m_intTopMargin As Short
    Private m_strMessage As String
    Private m_intFontSize As Short
#End Region
    ''' <summary>
    ''' Property Get and Set DocumentName
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property [DocumentName]() As String
        Get
            Return m_strDocName
        End Get
        Set(ByVal value As String)
            m_strDocName = value
        End Set
    End Property
    ''' <summary>
    ''' Property Get and Set DrawFormat from System.Drawing.StringFormat
    ''' </summary>
    ''' <value>StringFormat</value>
    ''' <returns>StringFormat</returns>
    ''' <remarks></remarks>
    Public Property [DrawFormat]() As System.Drawing.StringFormat
        Get
            Return m_draFormat
        End Get
        Set(ByVal value As System.Drawing.StringFormat)
            m_draFormat = value
        End Set
    End Property
    ''' <summary>
    ''' Property Get and Set FontName
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Property [FontName]() As String
        Get
            Return m_strFontName
        End Get
        Set(ByVal value As String)
            m_strFontName = value
        End Set
    End Property
    ''' <summary>
    ''' Property Get and Set FontSize
    ''' </summary>
    ''' <value>Short</value>
    ''' <returns>Short</returns>
    ''' <remarks></remarks>
    Public Property [FontSize]() As Short
        Get
            Return m_intFontSize
        End Get
        Set(ByVal value As Short)
            m_intFontSize = value
        End Set
    End Property
    ''' <summary>
    ''' Property Get and Set FontStyle from System.Drawing.FontStyle
    ''' </summary>
    ''' <value>FontStyle</value>
    ''' <returns>FontStyle</returns>
    ''' <remarks></remarks>
    Public Property [FontStyle]() As System.Drawing.FontStyle
        Get
            Return m_styFontStyle
        End Get
        Set(ByVal value As System.Drawing.FontStyle)
            m_styFontStyle = value
        End Set
    End Property
    ''' <summary>
    ''' Event in PrintDocument
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">New System.Drawing.Printing.PrintPageEventArgs</param>
    ''' <remarks></remarks>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles m_prn1.PrintPage
        e.Graphics.DrawString(m_strMessage, New System.Drawing.Font(m_strFontName, m_intFontSize, m_styFontStyle), New System.Drawing.SolidBrush(System.Drawing.Color.Black), m_intLeftMargin, m_intTopMargin)
        m_strMessage = Nothing
    End Sub
    ''' <summary>
    ''' Function PrintLine in PrintDocument
    ''' </summary>
    ''' <param name="message">String</param>
    ''' <remarks>Accept string message and display on Printer</remarks>
    Public Sub [PrintLine](ByVal [message] As String)
        If m_strMessage Is Nothing Then
            m_strMessage = [message]
        Else
            m_strMessage &= vbNewLine & [message]
        End If
    End Sub
    ''' <summary>
    ''' Send a raw string to the printer
    ''' </summary>
    ''' <param name="Text">String</param>
    ''' <param name="PrinterName">Name of printer, "Default Printer" uses the default printer</param>
    ''' <remarks></remarks>
    Public Sub [SendStringToPrinter](ByVal [Text] As String, Optional ByVal [PrinterName] As String = "Default Printer")
        If PrinterName = "Default Printer" Then
            PrinterName = ""
        End If
        RawPrinterHelper.SendStringToPrinter(Text, PrinterName)
    End Sub
    ''' <summary>
    ''' Function Print with Param(printerName,, leftMargin, topMargin)
    ''' </summary>
    ''' <param name="printerName">String</param>
    ''' <param name="leftMargin">Single</param>
    ''' <param name="topMargin">Single</param>
    ''' <remarks></remarks>
    Public Sub [StartPrint](Optional ByVal printerName As String = "", Optional ByVal leftMargin As Single = 10.0F, Optional ByVal topMargin As Single = 10.0F)
        If printerName.Length > 0 Then
            m_prn1.PrinterSettings.PrinterName = printerName
        End If

        m_prn1.DocumentName = [m_strDocName]
        m_intLeftMargin = leftMargin
        m_intTopMargin = topMargin
        m_prn1.Print()
    End Sub
#Region "SetPosSetting Function"
    ''' <summary>
    ''' Create PosSetting File with XML Format
    ''' </summary>
    ''' <param name="pathFile">String</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    Public Function [CreatePosSetting](ByVal [pathFile] As String) As Boolean
        Dim newXml As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " standalone=" & Chr(34) & "yes" & Chr(34) & "?>" & vbCrLf
        newXml &= "<NewDataSet>" & vbCrLf
        newXml &= vbTab & "<Setting>" & vbCrLf
        newXml &= vbTab & vbTab & "<Name>New name</Name>" & vbCrLf
        newXml &= vbTab & vbTab & "<Value>New value</Value>" & vbCrLf
        newXml &= vbTab & vbTab & "<Description>New descrition</Description>" & vbCrLf
        newXml &= vbTab & "</Setting>" & vbCrLf
        newXml &= "</NewDataSet>"
        Try
            My.Computer.FileSystem.WriteAllText(pathFile, newXml, False)
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Add setting to PosSetting the XML Format
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="value"></param>
    ''' <param name="description"></param>
    ''' <remarks>pathFileName is Location from file executed</remarks>
    Public Sub [AddPosSetting](ByVal name As String, ByVal value As String, ByVal description As String, ByVal pathFileName As String)
        Dim FilePath As String = pathFileName
        If Not My.Computer.FileSystem.FileExists(FilePath) Then
            FilePath = AppDomain.CurrentDomain.BaseDirectory + pathFileName
            If Not My.Computer.FileSystem.FileExists(FilePath) Then
                Try
                    CreatePosSetting(pathFileName)
                    FilePath = pathFileName
                Catch ex As Exception
                    ShowMessageBox("File " & pathFileName & " Not Found" & vbCrLf & "File " & FilePath & " Not Found", "Warning", PosUtilities.IconInformation.Critical, PosUtilities.MessageButtons.OK, True, False)
                    Exit Sub
                End Try
            End If
        End If
        Try
            Dim ds As New DataSet
            ds.ReadXml(FilePath)
            Dim dt As DataTable = ds.Tables("Setting")
            Dim maxRow As Short = dt.Rows.Count
            dt.Rows.Add()
            dt.Rows(maxRow)("Name") = name
            dt.Rows(maxRow)("Value") = value
            dt.Rows(maxRow)("Description") = description
            dt.AcceptChanges()
            ds.AcceptChanges()
            ds.WriteXml(FilePath)
        Catch ex As System.Exception
            ShowMessageBox(ex.Message, "Warning", PosUtilities.IconInformation.Critical, PosUtilities.MessageButtons.OK, True, False)
        End Try
    End Sub
    ''' <summary>
    ''' Get Setting in PosSetting the XML Format
    ''' </summary>
    ''' <param name="keyName"></param>
    ''' <param name="pathFileName">pathFileName is Location from file executed</param>
    ''' <returns>object</returns>
    ''' <remarks></remarks>
    Public Function [GetPosSetting](ByVal [keyName] As String, ByVal pathFileName As String) As Object
        Dim result As Object = Nothing
        Dim FilePath As String = pathFileName
        Dim name As String = keyName.ToLower
        If Not My.Computer.FileSystem.FileExists(FilePath) Then
            FilePath = System.AppDomain.CurrentDomain.BaseDirectory + pathFileName
            If Not My.Computer.FileSystem.FileExists(FilePath) Then
                result = "File " & pathFileName & " Not Found" & vbCrLf & "File " & FilePath & " Not Found"
                Return result
            End If
        End If
        Try
            Dim ds As New DataSet
            ds.ReadXml(FilePath)
            Dim dt As DataTable = ds.Tables("Setting")
            For i As Short = 0 To dt.Rows.Count - 1
                If dt.Rows(i)("Name").ToString.ToLower = name Then
                    Return dt.Rows(i)("Value").ToString
                End If
            Next
        Catch ex As System.Exception
            result = ex.Message
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Set user-defined setting from PosSetting(XML formate)
    ''' </summary>
    ''' <param name="keyName">setting to be changed</param>
    ''' <param name="value">value to be set</param>
    ''' <param name="description">What the setting</param>
    ''' <param name="pathFileName">pathFileName is Location from file executed</param>
    ''' <remarks></remarks>
    Public Sub SetPosSetting(ByVal [keyName] As String, ByVal [value] As String, ByVal [description] As String, ByVal [pathFileName] As String)
        Dim path As String = pathFileName
        Dim name As String = keyName.ToLower
        If Not My.Computer.FileSystem.FileExists(path) Then
            path = System.AppDomain.CurrentDomain.BaseDirectory + pathFileName
            If Not My.Computer.FileSystem.FileExists(path) Then
                Try
                    CreatePosSetting(pathFileName)
                    path = pathFileName
                Catch ex As Exception
                    ShowMessageBox("File " & pathFileName & " Not Found" & vbCrLf & "File " & path & " Not Found", "Warning", PosUtilities.IconInformation.Critical, PosUtilities.MessageButtons.OK, True, False)
                    Exit Sub
                End Try
            End If
        End If
        Try
            Dim ds As New DataSet
            ds.ReadXml(path)
            Dim dt As DataTable = ds.Tables("Setting")
            For i As Short = 0 To dt.Rows.Count - 1
                If dt.Rows(i)("Name").ToString.ToLower = name Then
                    dt.Rows(i)("Value") = value
                    dt.Rows(i)("Description") = description
                    dt.AcceptChanges()
                    ds.AcceptChanges()
                    ds.WriteXml(path)
                    Exit Sub
                End If
            Next

            AddPosSetting(keyName, [value], description, pathFileName)
        Catch ex As System.Exception
            ShowMessageBox(ex.Message, "Warning", PosUtilities.IconInformation.Critical, PosUtilities.MessageButtons.OK, True, False)
        End Try
    End Sub
#End Region
#Region "Set Setting to Resgistry Function"
    ''' <summary>
    ''' Create Setting once in Registry
    ''' </summary>
    ''' <param name="PublisherName"></param>
    ''' <param name="ProductName"></param>
    ''' <remarks></remarks>
    Public Sub [CreateRegSetting](ByVal PublisherName As String, ByVal ProductName As String, ByVal Version As String)
        Dim keyMain As String = String.Format("Software\{0}\{1}\{2}", PublisherName, ProductName, Version)
        My.Computer.Registry.CurrentUser.CreateSubKey(keyMain)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyMain, "CreateDate", Now.Date.ToShortDateString)
    End Sub
    ''' <summary>
    ''' Check Setting exists in Registry
    ''' </summary>
    ''' <param name="PublisherName"></param>
    ''' <param name="ProductName"></param>
    ''' <param name="Version"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function [RegSettingExists](ByVal PublisherName As String, ByVal ProductName As String, ByVal Version As String) As Boolean
        Dim keyMain As String = String.Format("Software\{0}\{1}\{2}", PublisherName, ProductName, Version)
        Dim CreateDate As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyMain, "CreateDate", Nothing)
        If CreateDate Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Read Registry Setting for Current User
    ''' </summary>
    ''' <param name="PublisherName">Only Letter a-z A-Z 0-9</param>
    ''' <param name="ProductName">Only Letter a-z A-Z 0-9</param>
    ''' <param name="Version">Only Letter a-z A-Z 0-9 and period (.)</param>
    ''' <param name="KeyName">String</param>
    ''' <param name="IsEnCryptKey"> Key value read and decrypt string type</param>
    ''' <returns>String or Byte</returns>
    ''' <remarks></remarks>
    Public Function [GetRegSetting](ByVal PublisherName As String, ByVal ProductName As String, ByVal Version As String, ByVal KeyName As String, Optional ByVal IsEnCryptKey As Boolean = False) As Object
        Dim keyMain As String = String.Format("Software\{0}\{1}\{2}", PublisherName, ProductName, Version)
        Dim readData As Object
        readData = Nothing
        If IsEnCryptKey Then
            readData = PosUtilities.RmDeCrypt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyMain, KeyName, Nothing))
        Else
            readData = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & keyMain, KeyName, Nothing)
        End If
        Return readData
    End Function
    ''' <summary>
    ''' Write Registry Setting for Current User
    ''' </summary>
    ''' <param name="PublisherName">Only Letter a-z A-Z 0-9</param>
    ''' <param name="ProductName">Only Letter a-z A-Z 0-9</param>
    ''' <param name="Version">Only Letter a-z A-Z 0-9 and period (.)</param>
    ''' <param name="KeyName">String</param>
    ''' <param name="Value">String</param>
    ''' <param name="IsEnCryptKey">EnCrypt Value to text then write string format to Registry</param>
    ''' <remarks></remarks>
    Public Sub [SetRegSetting](ByVal PublisherName As String, ByVal ProductName As String, ByVal Version As String, ByVal KeyName As String, ByVal Value As String, Optional ByVal IsEnCryptKey As Boolean = False)
        Dim keyMain As String = String.Format("Software\{0}\{1}\{2}", PublisherName, ProductName, Version)
        If IsEnCryptKey Then
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyMain, KeyName, PosUtilities.RmEnCrypt(Value))
        Else
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyMain, KeyName, Value)
        End If
    End Sub
    ''' <summary>
    ''' Write Registry Setting for Current User
    ''' </summary>
    ''' <param name="PublisherName">Only Letter a-z A-Z 0-9</param>
    ''' <param name="ProductName">Only Letter a-z A-Z 0-9</param>
    ''' <param name="Version">Only Letter a-z A-Z 0-9 and period (.)</param>
    ''' <param name="KeyName">String</param>
    ''' <param name="Value">Byte()</param>
    ''' <remarks></remarks>
    Public Sub [SetRegSetting](ByVal PublisherName As String, ByVal ProductName As String, ByVal Version As String, ByVal KeyName As String, ByVal Value() As Byte)
        Dim keyMain As String = String.Format("Software\{0}\{1}\{2}", PublisherName, ProductName, Version)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & keyMain, KeyName, Value, Microsoft.Win32.RegistryValueKind.Binary)
    End Sub
#End Region
#Region "Read Hardware and Software Information Function"
    ''' <summary>
    ''' Get processor architecture
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetArchitecture]() As String
        Return Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
    End Function
    ''' <summary>
    ''' Get Bios Serial Number
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetBiosSerialNumber]() As String
        Dim mos As New System.Management.ManagementObjectSearcher("SELECT SerialNumber FROM Win32_BIOS")

        Dim mojs As System.Management.ManagementObjectCollection = mos.Get

        For Each mo As System.Management.ManagementObject In mojs
            If Not (mo("SerialNumber") Is Nothing) Then
                Return mo("SerialNumber").ToString().Trim()
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns an array containing the command-line arguments for the
    '''     currently active Windows Forms application.
    ''' </summary>
    ''' <returns>System.Array</returns>
    ''' <remarks></remarks>
    Public Function [GetCommandLineArgs]() As System.Array
        Return System.Environment.GetCommandLineArgs()
    End Function
    ''' <summary>
    ''' Get command path
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetCommandPath]() As String
        Return System.Environment.GetEnvironmentVariable("ComSpec")
    End Function
    ''' <summary>
    ''' Get CPU or Processor ID
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetCpuProcessorId]() As String
        Dim mos As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_Processor")
        Dim mojc As System.Management.ManagementObjectCollection = mos.Get()
        For Each mo As System.Management.ManagementObject In mojc
            Return CStr(mo.Item("ProcessorId"))
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Get a Harddisk Serial Number
    ''' </summary>
    ''' <param name="DriveNumber"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetHardDiskSerialNumber](ByVal [DriveNumber] As Short) As String
        Dim mos As New System.Management.ManagementObjectSearcher("SELECT SerialNumber FROM Win32_PhysicalMedia  WHERE Tag = '\\\\.\\PHYSICALDRIVE" & DriveNumber & "' ")

        Dim mojs As System.Management.ManagementObjectCollection = mos.Get
        For Each mo As System.Management.ManagementObject In mojs
            If Not (mo("SerialNumber") Is Nothing) Then
                Return mo("SerialNumber").ToString
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Get Harddisk Volume Number
    ''' </summary>
    ''' <param name="DriveLetter"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetHardDiskVolumeNumber](ByVal [DriveLetter] As String) As String
        Dim mos As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_LogicalDisk WHERE Name = '" & Replace(Replace(DriveLetter, "\", "\\"), "'", "\'") & "' ")

        Dim mojc As System.Management.ManagementObjectCollection = mos.Get
        For Each mo As System.Management.ManagementObject In mojc
            Return CStr(mo.Item("VolumeSerialNumber"))
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Get the ip address of the local system.
    ''' </summary>
    ''' <returns>System.Collections.ArrayList</returns>
    ''' <remarks></remarks>
    Public Function [GetIPAddress]() As System.Collections.ArrayList
        Dim ipAddresses As New System.Collections.ArrayList
        Dim mos As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = 'TRUE'")
        Dim mojc As System.Management.ManagementObjectCollection = mos.Get
        For Each mo As System.Management.ManagementObject In mojc
            Dim ipAddressesValue As String() = DirectCast(mo("IPAddress"), String())

            For Each ipAddressValue As String In ipAddressesValue
                ipAddresses.Add(ipAddressValue)
            Next
        Next

        Return ipAddresses
    End Function
    ''' <summary>
    ''' Get Current Connections from LocalRunned Web Server
    ''' </summary>
    ''' <returns>Short CurrentConnections</returns>
    ''' <remarks></remarks>
    Public Function [GetLocalWebCurrentConnections]() As Short
        Dim ms As System.Management.ManagementObjectSearcher
        Try
            ms = New System.Management.ManagementObjectSearcher("\\.\ROOT\cimv2", "SELECT * FROM Win32_PerfRawData_W3SVC_WebService")
            For Each result As System.Management.ManagementBaseObject In ms.Get
                Return CType(result("CurrentConnections"), Short)
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Get the macaddresses of the local system.
    ''' </summary>
    ''' <returns>System.Collections.ArrayList</returns>
    ''' <remarks></remarks>
    Public Function [GetMacAddress]() As System.Collections.ArrayList
        Dim macAddresses As New System.Collections.ArrayList
        Dim nics() As System.Net.NetworkInformation.NetworkInterface = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

        For Each nic As System.Net.NetworkInformation.NetworkInterface In nics
            If (nic.GetPhysicalAddress.ToString.Length = 12) Then
                macAddresses.Add(AddMacAddressSymbol(nic.GetPhysicalAddress.ToString()))
            End If
        Next

        Return macAddresses
    End Function
    ''' <summary>
    ''' Add Mac addresses format.
    ''' </summary>
    ''' <param name="MacAddress"></param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Private Function [AddMacAddressSymbol](ByVal [MacAddress] As String) As String
        Return MacAddress.Substring(0, 2) & ":" & MacAddress.Substring(2, 2) & ":" & MacAddress.Substring(4, 2) & ":" & MacAddress.Substring(6, 2) & ":" & MacAddress.Substring(8, 2) & ":" & MacAddress.Substring(10, 2)
    End Function
    ''' <summary>
    ''' Get Main-Board Serial Number
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetMainBoardSerialNumber]() As String
        Dim MbSerialNumber As String = ""

        Dim BiosSerialNumber As String = GetBiosSerialNumber.Substring(0, 5)
        Dim ProcessorId As String = GetCpuProcessorId.Substring(0, 5)
        Dim MacID As String = GetMacAddress(0).ToString
        Dim ArrayMACaddress() As String = MacID.Split(":")
        MbSerialNumber = CInt("&H" & ArrayMACaddress(2)) + 6 & "-"
        MbSerialNumber &= CInt("&H" & ArrayMACaddress(5)) + 8 & "-"
        MbSerialNumber &= CInt("&H" & ArrayMACaddress(3)) + 3 & "-"
        MbSerialNumber &= CInt("&H" & ArrayMACaddress(0)) + 5

        MbSerialNumber = ChangeStringToNumberic(BiosSerialNumber).Substring(0, 4) & "-" & MbSerialNumber & "-" & ChangeStringToNumberic(ProcessorId).Substring(0, 4)

        Dim SumCode As Short = 0
        Dim arrayString() As String = MbSerialNumber.Split("-")
        For i As Short = 0 To arrayString.Count - 1
            Dim VlText As String = arrayString(i)
            Dim Vl As Short = CInt(VlText.Substring(VlText.Length - 1, 1))
            SumCode += Vl
        Next
        MbSerialNumber &= "-" & CStr(SumCode + 7)
        Return MbSerialNumber
    End Function
    ''' <summary>
    ''' Change String to Numberic
    ''' </summary>
    ''' <param name="Code">String</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [ChangeStringToNumberic](ByVal [Code] As String) As String
        Dim result As String = ""
        Dim bk As String
        For i As Short = 0 To Code.Length - 1
            bk = Code.Substring(i, 1).ToLower
            If IsNumeric(bk) Then
                result &= bk
            Else
                result &= Asc(bk)
            End If
        Next
        Return result
    End Function
    Public Function [GetMyDocumentsPath]() As String
        Return New DirectoryInfo(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)).FullName
    End Function
    ''' <summary>
    ''' Get OS full name
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetOSName]() As String
        Return Environment.GetEnvironmentVariable("OS")
    End Function
    ''' <summary>
    ''' Get common program files path
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetProgramFilesPath]() As String
        Return Environment.GetEnvironmentVariable("ProgramFiles")
    End Function
    ''' <summary>
    ''' Gets the fully qualified path of the current Windows directory
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetWindowsPath]() As String
        Return Environment.GetEnvironmentVariable("SystemRoot")
    End Function
    Public Function [GetWindowsSystemPath]() As String
        Return New DirectoryInfo(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)).FullName
    End Function
    ''' <summary>
    ''' Get temp path
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetTempPath]() As String
        Return Environment.GetEnvironmentVariable("Temp")
    End Function
    ''' <summary>
    ''' Check sum MainBoard-S/N
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function [IsMainBoardSerialNumber](ByVal [MainBoardSerialNumber] As String) As Boolean
        Try
            Dim ArrayCode() As String = MainBoardSerialNumber.Split("-")
            Dim SumCheckCode As Short = ArrayCode(ArrayCode.Length - 1)
            Dim SumCode As Short = 0
            For i As Short = 0 To ArrayCode.Count - 2
                Dim VlText As String = ArrayCode(i)
                Dim Vl As Short = CInt(VlText.Substring(VlText.Length - 1, 1))
                SumCode += Vl
            Next
            If Not (SumCheckCode = SumCode + 7) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region "Function Date-Time"
    ''' <summary>
    ''' Represents a date in standard format in Christian format
    ''' </summary>
    ''' <param name="clientDateTime">Date</param>
    ''' <returns>String type yyyy/MM/dd</returns>
    ''' <remarks></remarks>
    Public Function [StandardDate](ByVal [clientDateTime] As Date) As String
        Dim y, M, d As String
        y = clientDateTime.Year.ToString("0000", New CultureInfo("en-US"))
        M = clientDateTime.Month.ToString("00")
        d = clientDateTime.Day.ToString("00")
        Return y & "/" & M & "/" & d
    End Function
    ''' <summary>
    ''' Represents a time in standard format
    ''' </summary>
    ''' <param name="clientDateTime">Date</param>
    ''' <returns>String type HH:mm:ss</returns>
    ''' <remarks></remarks>
    Public Function [StandardTime](ByVal [clientDateTime] As Date) As String
        Dim h, m, s As String
        h = clientDateTime.Hour.ToString("00")
        m = clientDateTime.Minute.ToString("00")
        s = clientDateTime.Second.ToString("00")
        Return h & ":" & m & ":" & s
    End Function
    ''' <summary>
    ''' Represents the date and time in standard format
    ''' </summary>
    ''' <param name="clientDateTime">Date</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function [StandardDateTime](ByVal [clientDateTime] As Date) As String
        Return StandardDate(clientDateTime) & " " & StandardTime(clientDateTime)
    End Function
    ''' <summary>
    ''' Get Computer Time, #Format: HHMMSS
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetNowHHMMSS]() As String
        Return Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00")
    End Function
    ''' <summary>
    ''' Get Computer Date, #Format: YYYYMMDD
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function [GetNowYYYYMMDD]() As String
        Return Now.Year.ToString("0000") & Now.Month.ToString("00") & Now.Day.ToString("00")
    End Function
#End Region
#Region "Case2D Create Effect Windows Forms Runtime"
    ''' <summary>
    ''' Close Form with effect
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub [CloseFormEffect](ByVal [form] As Form)
        While [form].Height > 36
            Dim tNewHeight As Short = [form].Height - 50
            If tNewHeight < 36 Then
                Exit While
            Else
                'Case2D Animation - Change Height
                [form].Height -= 50
                [form].Refresh()
                Thread.Sleep(20)
            End If
        End While

        [form].Opacity = 0.5

        Thread.Sleep(100)
        [form].Close()
    End Sub
    ''' <summary>
    ''' Close Form with Fade Fffect
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub [CloseFormFade](ByVal [form] As Form)
        For tOpacity As Short = 90 To 10 Step -10
            'Case2D Animation - Opacity Change
            [form].Opacity = tOpacity / 100
            [form].Refresh()
            Thread.Sleep(20)
        Next

        [form].Close()
    End Sub
    ''' <summary>
    ''' Move a form to the coordinate you want with gradual effect
    ''' </summary>
    ''' <param name="form">Form</param>
    ''' <param name="left">Single value</param>
    ''' <param name="top">Single value</param>
    ''' <remarks>Coordinate of the form is the upper left corner of the form</remarks>
    Public Sub [MoveFormTo](ByVal form As Form, ByVal left As Single, ByVal top As Single)
        form.Opacity = 0.5
        Dim dx As Single = Math.Max(1.0F, Math.Abs(form.Left - left) / 5.0F)
        Dim dy As Single = Math.Abs(form.Top - top) / 5.0F

        If form.Left > left Then
            While form.Left > left

                form.Left -= dx

                If form.Top > top Then
                    form.Top -= dy
                Else
                    form.Top += dy
                End If

                'Case2D Animation - Change Left and Top
                form.Refresh()
                Thread.Sleep(30)
            End While
        Else
            While form.Left < left

                form.Left += dx

                If form.Top > top Then
                    form.Top -= dy
                Else
                    form.Top += dy
                End If

                'Case2D Animation - Change Left and Top
                form.Refresh()
                Thread.Sleep(30)
            End While
        End If
        form.Left = left
        form.Top = top

        form.Opacity = 1
    End Sub
    ''' <summary>
    ''' Open Form with effect
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub [OpenFormEffect](ByVal form As Form)
        form.Visible = False
        Dim tWidth As Single = form.Width
        Dim tHeight As Single = form.Height
        form.Width = 0
        form.Height = 0
        form.Visible = True
        form.Show()

        While form.Width < tWidth
            'Case2D Animation - Change Width
            form.Width += 50
            form.Refresh()
            Thread.Sleep(20)
        End While

        Thread.Sleep(100)

        While form.Height < tHeight
            'Case2D Animation - Change Height
            form.Height += 40
            form.Refresh()
            Thread.Sleep(20)
        End While
        ' The steps start from the smallest size the window allows, so the last one can overshoot.
        form.Size = New Size(tWidth, tHeight)
    End Sub
    ''' <summary>
    ''' Open Form with Fade effect
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub [OpenFormFade](ByVal form As Form)
        form.Opacity = 0
        form.Show()

        For temp As Single = 10 To 90 Step 10
            'Case2D Animation - Opacity Change
            form.Opacity = (temp / 100) + 0.09
            form.Refresh()
            Thread.Sleep(10)
        Next
        form.Opacity = 1
    End Sub
#End Region
#Region "EnCrypt and DeCrypt Function"
    ' Runs the eight rounds of the keystream generator over the key words in cle()
    ' and leaves the combined result in inter; i is reset to 0 afterwards
    Private Sub Assemble()

        x1a0(0) = (cle(1) * 256 + cle(2)) Mod 65536
        Code()
        inter = res
        x1a0(1) = x1a0(0) Xor (cle(3) * 256 + cle(4))
        Code()
        inter = inter Xor res
        x1a0(2) = x1a0(1) Xor (cle(5) * 256 + cle(6))
        Code()
        inter = inter Xor res
        x1a0(3) = x1a0(2) Xor (cle(7) * 256 + cle(8))
        Code()
        inter = inter Xor res
        x1a0(4) = x1a0(3) Xor (cle(9) * 256 + cle(10))
        Code()
        inter = inter Xor res
        x1a0(5) = x1a0(4) Xor (cle(11) * 256 + cle(12))
        Code()
        inter = inter Xor res
        x1a0(6) = x1a0(5) Xor (cle(13) * 256 + cle(14))
        Code()
        inter = inter Xor res
        x1a0(7) = x1a0(6) Xor (cle(15) * 256 + cle(16))
        Code()
        inter = inter Xor res
        i = 0

    End Sub

    ' One round: updates x1a0(i), x1a2 and si, and sets res
    Private Sub Code()

        dx = (x1a2 + i) Mod 65536
        ax = x1a0(i)
        cx = 346
        bx = 20021
        tmp = ax
        ax = si
        si = tmp
        tmp = ax
        ax = dx
        dx = tmp
        If ax <> 0 Then
            ax = (ax * bx) Mod 65536
        End If
        tmp = ax
        ax = cx
        cx = tmp
        If ax <> 0 Then
            ax = (ax * si) Mod 65536
            cx = (ax + cx) Mod 65536
        End If
        tmp = ax
        ax = si
        si = tmp
        ax = (ax * bx) Mod 65536
        dx = (cx + dx) Mod 65536
        ax = ax + 1
        x1a2 = dx
        x1a0(i) = ax

        res = ax Xor dx            ' save the result 
        i = i + 1            'and point to the next WORD
    End Sub

    ' Decrypts a string produced by EnCrypt: each pair of letters "a".."p" holds one byte,
    ' which is XORed with the keystream derived from the key
    Public Function [DeCrypt](ByRef word As String, ByRef key As String) As String

        Dim num As Double                                       ' left byte of the WORD
        Dim a2 As Integer                                       ' right byte of the WORD
        Dim d1 As Integer                                       ' four first bits of the byte
        Dim d2 As Integer                                       ' four last bits of the byte
        Dim j As Integer
        Dim chaine As String

        chaine = ""

        ' reset the global state used by Assemble()
        si = 0
        x1a2 = 0
        i = 0

        ' clear the key table
        For j = 1 To 16
            cle(j) = 0
        Next j

        ' load the key characters into cle()
        For j = 1 To key.Length
            cle(j) = Asc(Mid(key, j, 1))
        Next

        ' decode two letters into one byte and decrypt it
        For j = 1 To word.Length

            d1 = Asc(Mid(word, j, 1))

            If d1 - 97 >= 0 Then
                d1 = d1 - 97
                If d1 >= 0 And d1 <= 15 Then
                    d1 = d1 * 16
                End If
            End If

            If j <> word.Length Then j = j + 1

            d2 = Asc(Mid(word, j, 1))

            If d2 - 97 >= 0 Then
                d2 = d2 - 97
                If d2 >= 0 And d2 <= 15 Then
                    c = d1 + d2
                End If
            End If

            Assemble()
            If inter > 65535 Then inter = inter - 65536    ' can't be higher than a WORD
            num = (inter / 256 * 256 - inter Mod 256) / 256
            a2 = inter Mod 256

            c = c Xor (num Xor a2)

            For k = 1 To 16
                cle(k) = cle(k) Xor c
            Next k

            ' adds the decoded character to the result
            chaine = chaine & Chr(c)

        Next j
        Return chaine
    End Function

    ' Encrypts a string with the key; each byte of the result is written as two letters "a".."p"
    Public Function [EnCrypt](ByRef word As String, ByRef key As String) As String

        Dim num As Double                                       ' left byte of the WORD
        Dim a2 As Integer                                       ' right byte of the WORD
        Dim da As Double                                        ' high four bits of the byte
        Dim d1 As Integer                                       ' low four bits of the byte
        Dim j As Integer
        Dim chaine As String

        chaine = ""

        ' reset the global state used by Assemble()
        si = 0
        x1a2 = 0
        i = 0

        ' clear the key table
        For j = 1 To 16 : cle(j) = 0 : Next j

        ' load the key characters into cle()
        For j = 1 To key.Length
            cle(j) = Asc(Mid(key, j, 1))
        Next

        ' encrypt each character of the word
        For j = 1 To word.Length

            c = Asc(Mid(word, j, 1))

            Assemble()
            If inter > 65535 Then inter = inter - 65536    ' can't be higher than a WORD
            num = (inter / 256 * 256 - inter Mod 256) / 256
            a2 = inter Mod 256

            For k = 1 To 16
                cle(k) = cle(k) Xor c
            Next k

            c = c Xor (num Xor a2)

            da = (c / 16 * 16 - c Mod 16) / 16
            d1 = c Mod 16

            ' adds the encrypted byte as two letters to the result
            chaine = chaine & Chr(97 + da)
            chaine = chaine & Chr(97 + d1)

        Next j
        Return chaine
    End Function

    ''' <summary>
    ''' Function decode string is encrypted by the Rijndaele method
    ''' </summary>
    ''' <param name="encryptText">String is encrypted</param>
    ''' <returns>String or Nothing</returns>
    ''' <remarks></remarks>
    Public Function [RmDeCrypt](ByVal encryptText As String) As String
        Try
            'Create Byte for Decrypt
            Dim abyte As Byte() = Convert.FromBase64String(encryptText)
            Dim ms As New IO.MemoryStream(abyte, 0, abyte.Length)
            'Set variables for Decrypt
            Dim encStream As New CryptoStream(ms, (New RijndaelManaged).CreateDecryptor(rgbKEY, rgbIV), CryptoStreamMode.Read)
            'Read Stream
            Dim sr As New StreamReader(encStream)

            Return sr.ReadToEnd()

        Catch ex As System.Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Function encrypt information by simple Rijndaele method
    ''' </summary>
    ''' <param name="word">String is not encrypted</param>
    ''' <returns>String or Nothing</returns>
    ''' <remarks></remarks>
    Public Function [RmEnCrypt](ByVal word As String) As String
        Try
            'Convert word to Byte
            Dim converter As New Text.UTF8Encoding
            Dim abyte As Byte() = converter.GetBytes(word)
            'Set variables for Encrypt
            Dim ms As New IO.MemoryStream
            Dim encStream As New CryptoStream(ms, (New RijndaelManaged).CreateEncryptor(rgbKEY, rgbIV), CryptoStreamMode.Write)
            '@ -- Encrypt word
            encStream.Write(abyte, 0, abyte.Length)
            encStream.FlushFinalBlock()

            Return Convert.ToBase64String(ms.GetBuffer, 0, CInt(ms.Length))
        Catch ex As System.Exception
            Return Nothing
        End Try
    End Function
#End Region
#Region "CheckSum and zip Function"
    ' Function CheckSum MD5 use to validate two files 
    Public Function [CheckSum_MD5](ByVal [sourceFileName] As String, ByVal [destinationFileName] As String) As Boolean
        'Get Source MD5 Code
        Dim SourceMd5 As String = ""
        Try
            Using stream = System.IO.File.OpenRead(sourceFileName)
                Dim md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create
                Dim hash = md5.ComputeHash(stream)
                SourceMd5 = BitConverter.ToString(hash).Replace("-", String.Empty)
            End Using
        Catch ex As Exception
            SourceMd5 = "ErrSource"
            Throw ex
        End Try
        'Get Destination MD5 Code
        Dim DestinationMd5 As String = ""
        Try
            Using stream = System.IO.File.OpenRead(destinationFileName)
                Dim md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create
                Dim hash = md5.ComputeHash(stream)
                DestinationMd5 = BitConverter.ToString(hash).Replace("-", String.Empty)
            End Using
        Catch ex As Exception
            DestinationMd5 = "ErrDestination"
            Throw ex
        End Try
        'Compare
        If SourceMd5 = DestinationMd5 Then
            Return True
        Else
            Return False
        End If
    End Function
    ' Function GetMD5Code Return string MD5 code
    Public Function [GetMD5code](ByVal [sourceFileName] As String) As String
        Dim SourceMd5 As String = ""
        Try
            Using stream = System.IO.File.OpenRead(sourceFileName)
                Dim md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create
                Dim hash = md5.ComputeHash(stream)
                SourceMd5 = BitConverter.ToString(hash).Replace("-", String.Empty)
            End Using
        Catch ex As Exception
            SourceMd5 = ""
        End Try
        Return SourceMd5
    End Function
    ''' <summary>
    ''' Extract zip file
    ''' </summary>
    ''' <param name="zipFileName">Source path file name have full path and extension</param>
    ''' <param name="targetDirectory">Target path</param>
    ''' <param name="password">Password to unzip</param>
    ''' <param name="showDialog">Show progress-bar dialog form</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    Public Function [UnZip](ByVal [zipFileName] As String, ByVal [targetDirectory] As String, ByVal [password] As String, Optional ByVal [showDialog] As Boolean = False) As Boolean
        If showDialog Then
            Dim objFrmZip As New frmZip
            objFrmZip.Text = "Extracting..."
            objFrmZip.ZipFilename = zipFileName
            objFrmZip.TargetDirectory = targetDirectory
            objFrmZip.Password = password
            objFrmZip.Action = frmZip.Method.Unzip

            objFrmZip.ShowDialog()
            Return objFrmZip.Result
        Else
            Dim objFastZip As New ICSharpCode.SharpZipLib.Zip.FastZip
            objFastZip.CreateEmptyDirectories = True
            objFastZip.Password = password
            Try
                objFastZip.ExtractZip(zipFileName, targetDirectory, "")
                Return True
            Catch ex As System.Exception
                Return False
            End Try
        End If
    End Function
    ''' <summary>
    ''' Compress file to  zip file
    ''' </summary>
    ''' <param name="zipFileName">Target path file name have full path and extension</param>
    ''' <param name="sourceDirectory">Source path directory</param>
    ''' <param name="subDirectory">Support sub-directory</param>
    ''' <param name="fileFilter">System.Text.Reqular in string format for filter file</param>
    ''' <param name="password">Password to zip files</param>
    ''' <param name="showDialog">Show progress-bar dialog form</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    Public Function [Zip](ByVal [zipFileName] As String, ByVal [sourceDirectory] As String, ByVal [subDirectory] As Boolean, ByVal [fileFilter] As String, ByVal [password] As String, Optional ByVal [showDialog] As Boolean = False) As Boolean
        If showDialog Then
            Dim objFrmZip As New frmZip
            objFrmZip.Text = "Compressing..."
            objFrmZip.ZipFilename = zipFileName
            objFrmZip.SourceDirectory = sourceDirectory
            objFrmZip.SubDirectory = subDirectory
            objFrmZip.Password = password
            objFrmZip.Action = frmZip.Method.Zip
            objFrmZip.FileFilter = fileFilter

            objFrmZip.ShowDialog()
            Return objFrmZip.Result
        Else
            Dim objFastZip As New ICSharpCode.SharpZipLib.Zip.FastZip()
            objFastZip.CreateEmptyDirectories = True
            objFastZip.Password = password
            Try
                objFastZip.CreateZip(zipFileName, sourceDirectory, subDirectory, fileFilter, "")
                Return True
            Catch ex As System.Exception
                Return False
            End Try
        End If
    End Function
#End Region
#Region "WaitingScreen Function"
    Public Sub [CloseWaitingScreen]()
        If DevExpress.XtraSplashScreen.SplashScreenManager.Default IsNot Nothing Then
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        End If
    End Sub
    Public Sub [SetWaitingScreen](ByVal [Caption] As String, ByVal [Description] As String)
        If DevExpress.XtraSplashScreen.SplashScreenManager.Default Is Nothing Then
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(WaitForm1))
        End If
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption(Caption)
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription(Description)
    End Sub
    Public Sub [ShowWaitingScreen]()
        If DevExpress.XtraSplashScreen.SplashScreenManager.Default Is Nothing Then
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(WaitForm1))
        End If
    End Sub
#End Region
#Region "SetAeroForm Function Case2D 2"
    ''' <summary>
    ''' Enable Aero Forms
    ''' </summary>
    ''' <param name="hWnd">Handle of Windows Form that enable Aero</param>
    ''' <param name="glassMargins">Margins of windows form</param>
    ''' <remarks></remarks>
    Public Sub [EnableAero](ByVal [hWnd] As IntPtr, ByVal [glassMargins] As DWM.Win32_API.MARGINS)
        DWM.Win32_API.DwmExtendFrameIntoClientArea(hWnd, glassMargins)
    End Sub
    ''' <summary>
    ''' Enable Aero Theme
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="form">Handle of Windows Form that enable Aero</param>
    ''' <param name="glassMargins">Margins of windows form</param>
    ''' <remarks></remarks>
    Public Sub [Form_WndProc](ByRef [msg] As Message, ByVal [form] As Form, ByRef [glassMargins] As DWM.Win32_API.MARGINS)
        If SupportAero() Then
            Select Case msg.Msg
                Case &H84
                    If 1 = msg.Result.ToInt32 Then
                        'handle mouse movement over form margin
                        Dim point As New Point()
                        point.X = msg.LParam.ToInt32() And &HFFFF
                        point.Y = msg.LParam.ToInt32() >> 16
                        point = form.PointToClient(point)
                        If (Not glassMargins Is Nothing) AndAlso ((glassMargins.cyTopHeight < 1 Or glassMargins.cyTopHeight > point.Y)) Then
                            msg.Result = New IntPtr(2)
                        End If
                    End If
                Case &H31E
                    If Not DWM.Win32_API.DwmIsCompositionEnabled() Then
                        glassMargins = Nothing
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Paint form of Aero Theme
    ''' </summary>
    ''' <param name="hWnd">Handle of Windows Form that enable Aero</param>
    ''' <param name="text">Text of label form</param>
    ''' <param name="font">Font of text label</param>
    ''' <param name="ctlRectangle">Rectangle of control</param>
    ''' <param name="glowSize">Size of glow font</param>
    ''' <param name="glassClientRectangle">Calculated client rectangle without glass margin</param>
    ''' <param name="e">System.Windows.Forms.PaintEventArgs</param>
    ''' <remarks></remarks>
    Public Sub [PaintForm](ByVal [hWnd] As IntPtr, ByVal [text] As String, ByVal [font] As Font, ByVal [ctlRectangle] As Rectangle, ByVal [glowSize] As Integer, ByVal [glassClientRectangle] As Rectangle, ByVal [e] As PaintEventArgs)
        If SupportAero() Then
            Dim tg As New DWM.TextOnGlass()
            tg.DrawTextOnGlass(hWnd, text, font, ctlRectangle, glowSize)
            tg.FillBlackRegion(e.Graphics, glassClientRectangle)
        End If
    End Sub
    ''' <summary>
    ''' Check Aero support
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function [SupportAero]() As Boolean
        ' check if OS is Vista or newer, and if Aero is enabled
        If Environment.OSVersion.Version.Major > 5 Then
            If DWM.Win32_API.DwmIsCompositionEnabled() Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function
#End Region
#Region "Keyboard Function"
    Private Const SW_SHOWNORMAL As Int16 = 1
    Private ReadOnly HWND_TOPMOST As New IntPtr(-1)
    Private ReadOnly HWND_NOTOPMOST As New IntPtr(-2)

    <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Private Function ShowWindow(ByVal hwnd As IntPtr, ByVal nCmdShow As Int32) As Boolean

    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll", SetLastError:=True)> _
    Private Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal Left As Int32, ByVal Top As Int32, ByVal Width As Int32, ByVal Height As Int32, ByVal uFlags As UInt32) As Boolean

    End Function

    Public Sub [ShowWindowsKeyboard](ByVal [Left] As Integer, ByVal [Top] As Integer, ByVal [Width] As Integer, ByVal [Height] As Integer)
        Dim hWnd As IntPtr = FindWindow(Nothing, "On-Screen Keyboard")
        Try
            If hWnd.ToInt32() = 0 Then
                Dim proc As New Process
                proc.StartInfo.FileName = "osk.exe"
                proc.Start()
                hWnd = proc.MainWindowHandle
            Else
                ShowWindow(hWnd, SW_SHOWNORMAL)
            End If

            ' Waits up to five seconds for the keyboard's window to appear.
            Dim waited As Integer = 0
            Do While hWnd.ToInt32() <= 0 AndAlso waited < 5000
                Thread.Sleep(100)
                waited += 100
                hWnd = FindWindow(Nothing, "On-Screen Keyboard")
            Loop

            SetWindowPos(hWnd, HWND_TOPMOST, [Left], [Top], [Width], [Height], 0)
        Catch ex As System.Exception
            ShowMessageBox(ex.Message, "Alert", PosUtilities.IconInformation.Warning, PosUtilities.MessageButtons.OK, False, False)
        End Try
    End Sub
    Public Sub [CloseWindowsKeyboard]()
        Dim processes() As Process = System.Diagnostics.Process.GetProcesses()
        For Each proc As Process In processes
            If proc.MainWindowTitle.Contains("On-Screen Keyboard") Then
                proc.CloseMainWindow()
                Exit Sub
            End If
        Next
    End Sub
#End Region
#Region "MessageBox Function"
    Public Enum IconInformation
        Information = 0
        Critical = 1
        Question = 2
        Warning = 3
    End Enum
    Public Enum MessageButtons
        OK = 0
        YesNo = 1
        YesNoCancel = 2
    End Enum
    Public Enum Windows
        Message = 0
        TopMost = 1
    End Enum
    ''' <summary>
    ''' Show message box result by showDialog
    ''' </summary>
    ''' <param name="text">String</param>
    ''' <param name="caption">String</param>
    ''' <param name="icon">Enum IconInformation</param>
    ''' <param name="buttons">Enum MessageButtons</param>
    ''' <param name="EnableFormSkins">Enable windows skins</param>
    ''' <param name="TopMost">Setting form TopMost</param>
    ''' <returns>DialogResult</returns>
    ''' <remarks></remarks>
    Public Function [ShowMessageBox](ByVal [text] As String, ByVal [caption] As String, ByVal [icon] As IconInformation, ByVal [buttons] As MessageButtons, Optional ByVal [EnableFormSkins] As Boolean = False, Optional ByVal [TopMost] As Boolean = False) As System.Windows.Forms.DialogResult
        CloseWaitingScreen()
        Dim frmMessage As New MessageBox(EnableFormSkins)
        frmMessage.ShowInTaskbar = False
        frmMessage.TextString = text
        frmMessage.CaptionString = caption
        frmMessage.IconSelect = icon
        frmMessage.IsButton = buttons
        frmMessage.TopMost = TopMost
        Return frmMessage.ShowDialog()
    End Function
    ''' <summary>
    ''' Show message box result by showDialog
    ''' </summary>
    ''' <param name="text">String</param>
    ''' <param name="caption">String</param>
    ''' <param name="icon">Enum IconInformation</param>
    ''' <param name="EnableFormSkins">Enable windows skins</param>
    ''' <returns>DialogResult</returns>
    ''' <remarks></remarks>
    Public Function [ShowMessageBox](ByVal [text] As String, ByVal [caption] As String, ByVal [icon] As IconInformation, Optional ByVal [EnableFormSkins] As Boolean = False) As System.Windows.Forms.DialogResult
        CloseWaitingScreen()
        Dim frmMessage As New MessageBox(EnableFormSkins)
        frmMessage.ShowInTaskbar = False
        frmMessage.TextString = text
        frmMessage.CaptionString = caption
        frmMessage.IconSelect = icon
        Return frmMessage.ShowDialog()
    End Function
    ''' <summary>
    ''' Show message box result by showDialog
    ''' </summary>
    ''' <param name="text">String</param>
    ''' <param name="caption">String</param>
    ''' <param name="EnableFormSkins">Enable windows skins</param>
    ''' <returns>DialogResult</returns>
    ''' <remarks></remarks>
    Public Function [ShowMessageBox](ByVal [text] As String, ByVal [caption] As String, Optional ByVal [EnableFormSkins] As Boolean = False) As System.Windows.Forms.DialogResult
        CloseWaitingScreen()
        Dim frmMessage As New MessageBox(EnableFormSkins)
        frmMessage.ShowInTaskbar = False
        frmMessage.TextString = text
        frmMessage.CaptionString = caption
        Return frmMessage.ShowDialog()
    End Function
    ''' <summary>
    ''' Show message box result by showDialog
    ''' </summary>
    ''' <param name="text">String</param>
    ''' <param name="EnableFormSkins">Enable windows skins</param>
    ''' <returns>DialogResult</returns>
    ''' <remarks></remarks>
    Public Function [ShowMessageBox](ByVal [text] As String, Optional ByVal [EnableFormSkins] As Boolean = False) As System.Windows.Forms.DialogResult
        CloseWaitingScreen()
        Dim frmMessage As New MessageBox(EnableFormSkins)
        frmMessage.ShowInTaskbar = False
        frmMessage.TextString = text
        Return frmMessage.ShowDialog()
    End Function
#End Region
#Region "Convert ThaiBaht"
    Public Function [ThaiBaht](ByVal [pAmount] As Double) As String
        Dim afterPoint, beforePoint, formatLen, fstring As String
        If pAmount = 0 Then
            Return "ศูนย์บาทถ้วน"
        End If
        formatLen = Format(pAmount, "####.00")
        afterPoint = Mid(formatLen, Len(formatLen) - 1, 2)
        formatLen = Mid(formatLen, 1, Len(formatLen) - 3)
        If formatLen = "" Then Return NumberToThaiText(CDbl(afterPoint)) & "สตางค์"
        beforePoint = NumberToThaiText(CDbl(formatLen))
        If CDbl(afterPoint) <> 0 Then
            fstring = NumberToThaiText(CDbl(afterPoint))
        Else
            fstring = ""
        End If
        If fstring.Trim = "" Then
            beforePoint = beforePoint & "บาทถ้วน"
        Else
            beforePoint = beforePoint & "บาท" & fstring & "สตางค์"
        End If
        Return beforePoint
    End Function
    Private Function [NumberToThaiText](ByVal [pAmount] As Double) As String
        Dim NumBaht As String() = New String() {"", "หนึ่ง", "สอง", "สาม", "สี่", "ห้า", "หก", "เจ็ด", "แปด", "เก้า", "สิบ"}
        Dim NumRoot As String() = New String() {"", "สิบ", "ร้อย", "พัน", "หมื่น", "แสน", "ล้าน"}
        Dim tpos As Integer
        Dim tnum, tstr, tmpstr, strAmount As String
        Dim tlen, i As Integer
        tstr = ""
        strAmount = pAmount.ToString
        tlen = Len(strAmount)
        For i = 0 To tlen - 1
            tpos = i - 6 * ((i - 1) \ 6)
            tnum = Mid(strAmount, Len(strAmount) - i, 1)
            tmpstr = ""
            Select Case tpos
                Case 0
                    If ((tnum = "1") And (tlen > 1)) Then
                        tmpstr = "เอ็ด"
                    ElseIf (tnum <> "0") Then
                        tmpstr = NumBaht(CInt(tnum))
                    End If
                Case 1
                    If (tnum = "1") Then
                        tmpstr = NumRoot(tpos)
                    ElseIf (tnum = "2") Then
                        tmpstr = "ยี่" & NumRoot(tpos)
                    ElseIf (tnum <> "0") Then
                        tmpstr = NumBaht(CInt(tnum)) & NumRoot(tpos)
                    End If
                Case 2, 3, 4, 5
                    If (tnum <> "0") Then
                        tmpstr = NumBaht(CInt(tnum)) & NumRoot(tpos)
                    End If
                Case 6
                    If (tnum = "0") Then
                        tmpstr = "ล้าน"
                    ElseIf ((tnum = "1") And ((tlen - 1) > i)) Then
                        tmpstr = "เอ็ดล้าน"
                    Else
                        tmpstr = NumBaht(CInt(tnum)) & NumRoot(tpos)
                    End If
            End Select
            tstr = tmpstr & tstr
        Next
        Return tstr
    End Function
#End Region
#Region "Replace word for accept File Name"
    Public Function [ChangePathFileWord](ByVal [strName] As String) As String
        ' Change word "\" or "/"
        strName = strName.Replace("\", "!")
        strName = strName.Replace("/", "!")
        strName = strName.Replace(":", "!")
        strName = strName.Replace("*", "!")
        strName = strName.Replace("?", "!")
        strName = strName.Replace("""", "!")
        strName = strName.Replace("<", "!")
        strName = strName.Replace(">", "!")
        strName = strName.Replace("|", "!")
        Return strName
    End Function
#End Region
#Region "Replace word for SQL insert string"
    Public Function [ChangeSQLWord](ByVal [text] As String) As String
        Dim result As String = ""
        ' Change word "'"; the rest is stored as it is written.
        For i As Short = 1 To text.Length
            Dim word As String = Mid(text, i, 1)
            If word = Chr(39) Then
                result &= "''"
            Else
                result &= Mid(text, i, 1)
            End If
        Next
        Return result
    End Function
#End Region
#Region "Create File"
    Public Function [CreateFileFromStream](ByVal [Stream] As IO.Stream, ByVal [file] As String, Optional ByVal [overWrite] As Boolean = True) As Boolean
        Try
            If My.Computer.FileSystem.FileExists(file) Then
                If overWrite = True Then
                    IO.File.Delete(file)
                Else
                    Return True
                End If
            End If

            Using fs As New IO.FileStream(file, FileMode.CreateNew, FileAccess.Write)
                Dim R As New IO.BinaryReader(Stream)
                Dim w As New IO.BinaryWriter(fs)

                For i As Integer = 0 To R.BaseStream.Length - 1
                    Dim b As Byte = R.ReadByte
                    w.Write(b)
                Next

                R.Close()
                w.Close()
            End Using

            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function
#End Region
#Region "Cut some chars of the message By KeyWord"
    ''' <summary>
    ''' Remove char from message that has two chars
    ''' </summary>
    ''' <param name="message"></param>
    ''' <param name="cutChar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function [CutDoubleChar](ByVal message As String, ByVal cutChar As Char) As String
        Dim strChars() As Char = {cutChar, cutChar}
        Dim Count1, Count2 As Short
        Do
            Count1 = message.Split(strChars).Length
            message = message.Replace(New String(strChars), cutChar)
            Count2 = message.Split(strChars).Length
            If Count1 = Count2 Then
                Exit Do
            End If
        Loop
        Return message
    End Function
#End Region

#Region "Web Function"
    ''' <summary>
    ''' Delete file in FTP Server
    ''' </summary>
    ''' <param name="address">Remove file address path</param>
    ''' <param name="userName">Username for foreign server</param>
    ''' <param name="password">Password for permission</param>
    ''' <returns>Returns boolean status value</returns>
    ''' <remarks></remarks>
    Public Function [ftpDeleteFile](ByVal address As String, ByVal userName As String, ByVal password As String, Optional ByVal connectionTimeout As Integer = 100000) As Boolean
        Try
            ' Get the object used to communicate with the server.
            Dim request As FtpWebRequest = WebRequest.Create(address)
            request.Credentials = New NetworkCredential(userName, password)
            request.KeepAlive = False
            request.Timeout = connectionTimeout
            request.Method = WebRequestMethods.Ftp.DeleteFile
            Using response As FtpWebResponse = request.GetResponse()
                If response.StatusCode = FtpStatusCode.FileActionOK Then
                    Return True
                End If
                Return False
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Http Post Method
    ''' </summary>
    ''' <param name="address">Url Post address</param>
    ''' <param name="postMessage">Message XmlPost</param>
    ''' <returns>return result from URL Target</returns>
    ''' <remarks></remarks>
    Public Function [GetWebResponse](ByVal [address] As String, ByVal [postMessage] As String) As String
        Dim request As WebRequest = WebRequest.Create(address)
        ' Set request method, entity body, and content type.
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postMessage)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"
        request.ContentLength = byteArray.Length
        ' Set the entity body of the request.
        Dim dataStream As Stream = request.GetRequestStream()
        dataStream.Write(byteArray, 0, byteArray.Length)
        dataStream.Close()
        ' Send the request and get a response.
        Dim response As WebResponse
        Try
            response = request.GetResponse()
            Using sr As New StreamReader(response.GetResponseStream())
                Return sr.ReadToEnd()
            End Using
        Catch ex As System.Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Twice of GetWebResponse
    ''' </summary>
    ''' <param name="address"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function [GetWebResponse](ByVal [address] As String) As String
        Dim result As String
        Try
            result = ""
            ' Get HTML file from webserver and copy to String
            If InStr(address, "http://") > 0 Then
                Dim uriAddress As New Uri(address)
                Dim objWebRequest As HttpWebRequest = WebRequest.Create(uriAddress)

                Using response As WebResponse = objWebRequest.GetResponse
                    ' A page sent in chunks has no length (-1) and is read too.
                    If response.ContentLength <> 0 Then
                        Dim myData As New IO.StreamReader(response.GetResponseStream)
                        result = myData.ReadToEnd()
                        myData.Close()
                    End If
                End Using
            End If
            Return result

        Catch ex As WebException
            Return ""
        End Try
    End Function
#End Region
#Region "Show BG Screen"
    Public Function [ShowBGScreen](ByVal [Form] As Form, Optional ByVal [FormOpacity] As Double = 75.0) As System.Windows.Forms.DialogResult
        Using frmBGScreen As New FormBGScreen([Form], [FormOpacity])
            Return frmBGScreen.ShowDialog
        End Using
    End Function
#End Region
#Region "WriteLog Function"
    Public Sub [WriteLog](ByVal [LogPathFile] As String, ByVal [LogMessage] As String)
        LogMessage = String.Format("[{0}]" & vbTab & "{1}" & vbCrLf, Now.ToString("yyyy-MM-dd HH:mm:ss"), LogMessage)
        Try
            'Rename the log file when it grows larger than maxFileSize
            'The time in the new name lets this happen more than once a day
            If My.Computer.FileSystem.FileExists(LogPathFile) Then
                Dim maxFileSize As Integer = 1000000
                Dim myFileInfo = My.Computer.FileSystem.GetFileInfo(LogPathFile)
                If myFileInfo.Length > maxFileSize Then
                    My.Computer.FileSystem.RenameFile(LogPathFile, myFileInfo.Name & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".log")
                End If
            End If

            'Write message to file log
            My.Computer.FileSystem.WriteAllText(LogPathFile, LogMessage, True)
        Catch ex As System.Exception

        End Try
    End Sub
#End Region
#Region "Convert Binary and File Function"
    Public Function [ConvertFileToBytes](ByVal [PathFileName] As String) As Byte()
        Try
            Using fStream As New IO.FileStream(PathFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                Dim reader As New IO.BinaryReader(fStream)
                Return reader.ReadBytes(Convert.ToInt32(fStream.Length))
            End Using
        Catch ex As Exception
            Throw New Exception("Convert File to Bytes Error: " + ex.Message)
        End Try
    End Function
    Public Sub SaveLinqBinaryToFile(ByVal [PathFileName] As String, ByVal [ByteData] As System.Data.Linq.Binary)
        Try
            System.IO.File.WriteAllBytes(PathFileName, ByteData.ToArray())
        Catch ex As Exception
            Throw New Exception("Write Bytes to File Error: " + ex.Message)
        End Try
    End Sub
#End Region
#Region "Change caption language text"
    ''' <summary>
    ''' Apply all caption form support List of LanguageCaption is data-based
    ''' </summary>
    ''' <param name="languageCaptions">List of LanguageCaption</param>
    ''' <param name="form">Form of windows</param>
    ''' <param name="fontName">Name of font</param>
    ''' <param name="fontGDI">Font GDI code</param>
    ''' <param name="captionNumber">Caption number 1-5</param>
    ''' <param name="barManager">DevExpress.XtraBars.BarManager</param>
    ''' <param name="ribManager">DevExpress.XtraBars.Ribbon.RibbonControl</param>
    ''' <remarks></remarks>
    Public Sub [ChangeCaptionTextLanguage](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [form] As Form, ByVal [fontName] As String, ByVal [fontGDI] As Short, ByVal [captionNumber] As Short, Optional ByVal [barManager] As DevExpress.XtraBars.BarManager = Nothing, Optional ByVal [ribManager] As DevExpress.XtraBars.Ribbon.RibbonControl = Nothing)
        Dim caption As LanguageCaption = (From p In languageCaptions Where p.FormName = form.Name And p.ObjectName = form.Name).FirstOrDefault
        If caption IsNot Nothing Then
            Select Case captionNumber
                Case 1 : form.Text = caption.Caption1
                Case 2 : form.Text = caption.Caption2
                Case 3 : form.Text = caption.Caption3
                Case 4 : form.Text = caption.Caption4
                Case 5 : form.Text = caption.Caption5
            End Select
        End If

        For Each ctl As Control In form.Controls
            ApplyBasicControl_Text(languageCaptions, form.Name, ctl, fontName, fontGDI, captionNumber)
        Next
        'Barmanager Dev-v13.2
        If barManager IsNot Nothing Then
            ApplyDevBarManager_Caption(languageCaptions, form.Name, fontName, fontGDI, captionNumber, barManager, Nothing)
        ElseIf ribManager IsNot Nothing Then
            ApplyDevBarManager_Caption(languageCaptions, form.Name, fontName, fontGDI, captionNumber, Nothing, ribManager)
        End If

    End Sub
    Private Sub [ApplyBasicControl_Text](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [formName] As String, ByVal [ctl] As Control, ByVal [fontName] As String, ByVal [fontGDI] As Short, ByVal [CaptionNumber] As Short)
        ChangeControl_Text(languageCaptions, formName, ctl, fontName, fontGDI, CaptionNumber)
        If TypeOf (ctl) Is DevExpress.XtraNavBar.NavBarControl Then
            ctl.Font = New Font(fontName, ctl.Font.Size, ctl.Font.Style, ctl.Font.Unit, fontGDI)
            For Each itm As DevExpress.XtraNavBar.NavBarGroup In CType(ctl, DevExpress.XtraNavBar.NavBarControl).Groups
                ChangeNavBar_Caption(languageCaptions, formName, itm, CaptionNumber)
            Next
            For Each itm As DevExpress.XtraNavBar.NavBarItem In CType(ctl, DevExpress.XtraNavBar.NavBarControl).Items
                ChangeNavBar_Caption(languageCaptions, formName, itm, CaptionNumber)
            Next
        Else
            For Each subCtl As Control In ctl.Controls
                ApplyBasicControl_Text(languageCaptions, formName, subCtl, fontName, fontGDI, CaptionNumber)
            Next
        End If
    End Sub
    Private Sub [ChangeNavBar_Caption](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [formName] As String, ByVal [nbaItem] As Object, ByVal [captionNumber] As Short)
        Dim caption As LanguageCaption = (From p In languageCaptions Where p.FormName = formName And p.ObjectName = nbaItem.Name).FirstOrDefault
        If caption IsNot Nothing Then
            Select Case captionNumber
                Case 1 : nbaItem.Caption = caption.Caption1
                Case 2 : nbaItem.Caption = caption.Caption2
                Case 3 : nbaItem.Caption = caption.Caption3
                Case 4 : nbaItem.Caption = caption.Caption4
                Case 5 : nbaItem.Caption = caption.Caption5
            End Select
        End If
    End Sub
    Private Sub [ChangeControl_Text](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [formName] As String, ByVal [ctl] As Control, ByVal [fontName] As String, ByVal [fontGDI] As Short, ByVal [captionNumber] As Short)
        Dim caption As LanguageCaption = (From p In languageCaptions Where p.FormName = formName And p.ObjectName = ctl.Name).FirstOrDefault
        ctl.Font = New Font(fontName, ctl.Font.Size, ctl.Font.Style, ctl.Font.Unit, fontGDI)
        If caption IsNot Nothing Then
            Select Case captionNumber
                Case 1 : ctl.Text = caption.Caption1
                Case 2 : ctl.Text = caption.Caption2
                Case 3 : ctl.Text = caption.Caption3
                Case 4 : ctl.Text = caption.Caption4
                Case 5 : ctl.Text = caption.Caption5
            End Select
        End If
    End Sub
    Private Sub [ApplyDevBarManager_Caption](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [formName] As String, ByVal [fontName] As String, ByVal [fontGDI] As Short, ByVal [captionNumber] As Short, Optional ByVal [barManager] As DevExpress.XtraBars.BarManager = Nothing, Optional ByVal [ribManager] As DevExpress.XtraBars.Ribbon.RibbonControl = Nothing)
        Dim caption As LanguageCaption = Nothing
        'Change Caption for Bar and Ribbon-Bar Item
        If barManager IsNot Nothing Then
            'Customize Font All Bar
            For Each bars As DevExpress.XtraBars.Bar In barManager.Bars
                bars.Appearance.Font = New Font(fontName, bars.Appearance.Font.Size, bars.Appearance.Font.Style, bars.Appearance.Font.Unit, fontGDI)
            Next
            For Each barItem In barManager.Items
                If TypeOf (barItem) Is DevExpress.XtraBars.BarSubItem Then
                    Dim barSub As DevExpress.XtraBars.BarSubItem = barItem
                    ChangeBarSubItemLink_Caption(languageCaptions, formName, barSub, fontName, fontGDI, captionNumber)
                Else
                    ChangeBarItem_Caption(languageCaptions, formName, barItem, captionNumber)
                End If
            Next
        ElseIf ribManager IsNot Nothing Then

            'Customize Font All Bar
            For Each barItem As DevExpress.XtraBars.BarItem In ribManager.Items
                If Not TypeOf (barItem) Is DevExpress.XtraBars.InternalItems.RibbonExpandCollapseItem Then
                    'Customize Font All Bar
                    barItem.Appearance.Font = New Font(fontName, barItem.Appearance.Font.Size, barItem.Appearance.Font.Style, barItem.Appearance.Font.Unit, fontGDI)
                    'Change Caption
                    ChangeBarItem_Caption(languageCaptions, formName, barItem, captionNumber)
                End If
            Next
            For Each pag As DevExpress.XtraBars.Ribbon.RibbonPage In ribManager.Pages
                'Change Caption
                ChangeBarItem_Text(languageCaptions, formName, pag, captionNumber)
                For Each pagGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup In pag.Groups
                    ChangeBarItem_Text(languageCaptions, formName, pagGroup, captionNumber)
                Next
            Next
        End If
    End Sub
    Private Sub [ChangeBarSubItemLink_Caption](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [formName] As String, ByVal [barSubItem] As DevExpress.XtraBars.BarSubItem, ByVal [fontName] As String, ByVal [fontGDI] As Short, ByVal [captionNumber] As Short)
        'Customize Font MenuAppearance
        barSubItem.MenuAppearance.Menu.Font = New Font(fontName, barSubItem.MenuAppearance.Menu.Font.Size, barSubItem.MenuAppearance.Menu.Font.Style, barSubItem.MenuAppearance.Menu.Font.Unit, fontGDI)
        'Change Caption
        ChangeBarItem_Caption(languageCaptions, formName, barSubItem, captionNumber)
    End Sub
    Private Sub [ChangeBarItem_Caption](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [formName] As String, ByVal [barItem] As Object, ByVal [captionNumber] As Short)
        Dim caption As LanguageCaption = (From p In languageCaptions Where p.FormName = formName And p.ObjectName = barItem.Name).FirstOrDefault
        If caption IsNot Nothing Then
            Select Case captionNumber
                Case 1 : barItem.Caption = caption.Caption1
                Case 2 : barItem.Caption = caption.Caption2
                Case 3 : barItem.Caption = caption.Caption3
                Case 4 : barItem.Caption = caption.Caption4
                Case 5 : barItem.Caption = caption.Caption5
            End Select
        End If
    End Sub
    Private Sub [ChangeBarItem_Text](ByVal [languageCaptions] As List(Of LanguageCaption), ByVal [formName] As String, ByVal [barItem] As Object, ByVal [captionNumber] As Short)
        Dim caption As LanguageCaption = (From p In languageCaptions Where p.FormName = formName And p.ObjectName = barItem.Name).FirstOrDefault
        If caption IsNot Nothing Then
            Select Case captionNumber
                Case 1 : barItem.Text = caption.Caption1
                Case 2 : barItem.Text = caption.Caption2
                Case 3 : barItem.Text = caption.Caption3
                Case 4 : barItem.Text = caption.Caption4
                Case 5 : barItem.Text = caption.Caption5
            End Select
        End If
    End Sub
#End Region
#Region "Get caption language text"
    ''' <summary>
    ''' Get Language Message Text by language table
    ''' </summary>
    ''' <param name="languageStrings"></param>
    ''' <param name="stringKey"></param>
    ''' <param name="CaptionNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function [GetLanguageMessage](ByVal [languageStrings] As List(Of LanguageMessage), ByVal [stringKey] As String, ByVal [CaptionNumber] As String) As String
        Dim result As String = Nothing
        Dim caption As LanguageMessage = (From p In languageStrings Where p.StringKey = stringKey).FirstOrDefault
        If caption IsNot Nothing Then
            Select Case CaptionNumber
                Case 1 : result = caption.Caption1
                Case 2 : result = caption.Caption2
                Case 3 : result = caption.Caption3
                Case 4 : result = caption.Caption4
                Case 5 : result = caption.Caption5
            End Select
        Else
            result = ""
        End If
        Return result
    End Function
#End Region
End Module

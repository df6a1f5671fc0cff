' Writes a dated, append-only event log into a hidden folder and reads it back into a table for
' display. The constructors settle the folder once, in strLogPath, and CheckPath creates it.
' WriteLog flattens the six fields and passes each one through RmEnCrypt. It joins them with tabs
' and appends the line, through m_WriteLog, to a file named by GetNowYYYYMMDD with ".pcr".
' GetEventLog reverses this layout, and ShowEventViewer hands a folder to frmShowLog.
Imports PosUtilities.PosUtilities

Public Class LogManager
    Implements IDisposable

    ''' <summary>
    ''' Levels are numbered 0 to 3, and StringLogLevel turns each one into the bracketed tag that is
    ''' stored as the first field of a line.
    ''' </summary>
    Public Enum LogLevel
        CompleteProcess = 0
        ErrorProcess
        Information
        Warning
    End Enum

    ''' <summary>
    ''' Every constructor runs CheckPath after this value is set, so the folder always exists by the
    ''' time any log method runs.
    ''' </summary>
    Private strLogPath As String = System.AppDomain.CurrentDomain.BaseDirectory & "EventLog"

    Sub New()
        'Indicators for dispose status.
        disposedValue = False

        'Path of Log Folder 
        CheckPath()
    End Sub

    Sub New(ByVal LogPath As String)
        'Indicators for dispose status.
        disposedValue = False

        'Path of Log Folder 
        strLogPath = LogPath
        CheckPath()
    End Sub


    Private Sub CheckPath()
        If Not My.Computer.FileSystem.DirectoryExists(strLogPath) Then
            My.Computer.FileSystem.CreateDirectory(strLogPath)
        End If

        'Hide Folder
        Dim attrFolder As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strLogPath)
        ' Or keeps the folder's existing attributes and adds System and Hidden on each
        ' construction, even when the folder already existed.
        attrFolder.Attributes = attrFolder.Attributes Or System.IO.FileAttributes.System Or System.IO.FileAttributes.Hidden

    End Sub

#Region "Delete Log"
    ''' <summary>
    ''' Delete log file
    ''' </summary>
    ''' <param name="LogFile_YYYYMMDD">YYYYMMDD </param>
    Public Sub DeleteLog(ByVal LogFile_YYYYMMDD As String)
        'Check log file
        If My.Computer.FileSystem.FileExists(strLogPath & "\" & LogFile_YYYYMMDD & ".pcr") Then
            ' DeleteLog logs its own outcome through WriteLog. If the name deleted is today's,
            ' that entry creates a fresh file under the same name.
            Try
                My.Computer.FileSystem.DeleteFile(strLogPath & "\" & LogFile_YYYYMMDD & ".pcr")
                WriteLog(LogLevel.CompleteProcess, "Delete log file " & LogFile_YYYYMMDD & " completed.", "Log Manager", "System")
            Catch ex As Exception
                WriteLog(LogLevel.ErrorProcess, "Can't Delete log file " & LogFile_YYYYMMDD & " " & ex.Message, "Log Manager", "System")
            End Try
        Else 'Can't find log file
            WriteLog(LogLevel.ErrorProcess, "Can't find log file " & LogFile_YYYYMMDD & " for delete.", "Log Manager", "System")
        End If
    End Sub
#End Region

#Region "Write Log"
    Public Sub WriteLog(ByVal Level As LogLevel, ByVal Description As String, Optional ByVal Category As String = "N/A", Optional ByVal User As String = "N/A")
        Dim strLogFormat As String
        Dim strDate As String = Date.Now.ToShortDateString
        Dim strTime As String = Date.Now.ToLongTimeString

        ' Tabs and CRLFs are the field and line separators, so they are replaced in every field;
        ' otherwise GetEventLog would split one entry into misaligned columns.
        Category = Category.Replace(vbCrLf, " ")
        Category = Category.Replace(vbTab, " ")

        Description = Description.Replace(vbCrLf, " ")
        Description = Description.Replace(vbTab, " ")

        User = User.Replace(vbCrLf, " ")
        User = User.Replace(vbTab, " ")


        ' Each field except User carries a trailing comma before RmEnCrypt. For example,
        ' WriteLog(Warning, "Disk low", "POS") stores "[Warning],", date+",", time+",", "Disk
        ' low,", "POS," and "N/A", tab-joined and ending in CRLF.
        strLogFormat = RmEnCrypt(StringLogLevel(Level) & ",") & vbTab & RmEnCrypt(strDate & ",") & vbTab & RmEnCrypt(strTime & ",") & vbTab & RmEnCrypt(Description & ",") & vbTab & RmEnCrypt(Category & ",") & vbTab & RmEnCrypt(User) & vbCrLf
        m_WriteLog(strLogFormat)
    End Sub

    Private Function StringLogLevel(ByVal lgType As LogLevel) As String
        ' An undefined enum value matches no Case and yields an empty tag.
        Dim strLogType As String = ""
        Select Case lgType
            Case LogLevel.CompleteProcess
                strLogType = "[OK]"
            Case LogLevel.ErrorProcess
                strLogType = "[Error]"
            Case LogLevel.Information
                strLogType = "[Info]"
            Case LogLevel.Warning
                strLogType = "[Warning]"
        End Select
        Return strLogType
    End Function

    Private Sub m_WriteLog(ByVal strLog As String)
        ' The file name comes from GetNowYYYYMMDD, while the stored date comes from a separate
        ' Date.Now call, so one day's entries share one file.
        Dim strLogPathFile As String = strLogPath & "\" & GetNowYYYYMMDD() & ".pcr"
        Try

            ' Appending creates the file on the first write of the day; the Hidden and System bits
            ' are then added again after every write.
            My.Computer.FileSystem.WriteAllText(strLogPathFile, strLog, True)

            Dim attrFile As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(strLogPathFile)
            attrFile.Attributes = attrFile.Attributes Or System.IO.FileAttributes.System Or System.IO.FileAttributes.Hidden
        Catch ex As Exception
            ' If writing or setting attributes fails, the exception text goes to a "_LogError.pcr"
            ' file in the same folder. That write has no handler, so a failure here reaches the
            ' caller.
            strLogPathFile = strLogPath & "\" & GetNowYYYYMMDD() & "_LogError.pcr"
            Dim error_msg As String = Date.Now.ToShortDateString & vbTab & Date.Now.ToLongTimeString & vbTab & ex.Message & vbCrLf
            My.Computer.FileSystem.WriteAllText(strLogPathFile, error_msg, True) ' Append text
        End Try
    End Sub
#End Region


#Region "Get Event Log"
    ''' <summary>
    ''' The argument is a full path, not a name inside strLogPath. A missing file returns Nothing
    ''' rather than an empty table.
    ''' </summary>
    Public Function GetEventLog(ByVal LogPathFileName As String) As DataTable
        Dim LogFile As String = LogPathFileName
        ' Names shorter than four characters make Substring throw. The compare ignores case, so
        ' ".PCR" is taken as the extension too.
        If String.Compare(LogFile.Substring(LogFile.Length - 4, 4), ".pcr", True) <> 0 Then
            LogFile &= ".pcr" 'Append .pcr
        End If
        If My.Computer.FileSystem.FileExists(LogFile) = False Then
            Return Nothing
        End If
        'Create Datatable for result
        Dim MyDatatable As DataTable = New DataTable("LogTable")
        With MyDatatable.Columns
            .AddRange(New DataColumn() {New DataColumn("Level", GetType(String)), New DataColumn("Date", GetType(String)), New DataColumn("Time", GetType(String)), New DataColumn("Description", GetType(String)), New DataColumn("Category", GetType(String)), New DataColumn("User", GetType(String))})
        End With

        ''Load Log File
        Dim myLogs() As String = My.Computer.FileSystem.ReadAllText(LogFile).Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim myLine() As String
        Dim iRow As Integer
        For iRow = 0 To myLogs.Length - 1
            myLine = myLogs(iRow).Split(vbTab)
            ' The text after the final CRLF is empty, so this test skips it. Any non-blank line
            ' must hold at least six tab-separated fields for the indexes below.
            If myLine(0).Trim.Length > 0 Then
                ' The first five fields go through GetLogValue to drop the trailing comma added by
                ' WriteLog; User was written without one, so it is only decoded and trimmed.
                MyDatatable.Rows.Add(New Object() {GetLogValue(myLine(0)), GetLogValue(myLine(1)), GetLogValue(myLine(2)),
                                                   GetLogValue(myLine(3)), GetLogValue(myLine(4)),
                                                   RmDeCrypt(myLine(5)).Trim()})
            End If
            myLine = Nothing
        Next
        Return MyDatatable
    End Function

    Private Function GetLogValue(ByVal Value As String) As String
        Dim myValue As String = RmDeCrypt(Value).Trim
        ' This removes the last character after decoding and trimming, so "[Warning]," becomes
        ' "[Warning]".
        myValue = myValue.Substring(0, myValue.Length - 1)
        Return myValue
    End Function


    Public Sub ShowEventViewer(Optional ByVal WindowsState As FormWindowState = FormWindowState.Normal)
        If My.Computer.FileSystem.DirectoryExists(strLogPath) = False Then
            ShowMessageBox("Can't find event log folder.", "Warning", IconInformation.Critical, MessageButtons.OK, True, False)
            Exit Sub
        End If
        ' This overload opens the viewer on this instance's folder and lets the caller choose the
        ' window state; the dialog blocks until closed.
        Dim ShowEventBrowser As New frmShowLog(strLogPath) With {.WindowState = WindowsState}
        ShowEventBrowser.ShowDialog()
        ShowEventBrowser = Nothing
    End Sub

    ''' <summary>
    ''' This overload accepts any folder and always opens the window in its default state.
    ''' </summary>
    Public Sub ShowEventViewer(ByVal PathEventLog As String)
        If My.Computer.FileSystem.DirectoryExists(PathEventLog) = False Then
            ShowMessageBox("Can't find event log folder.", "Warning", IconInformation.Critical, MessageButtons.OK, True, False)
            Exit Sub
        End If
        Dim ShowEventBrowser As New frmShowLog(PathEventLog)
        ShowEventBrowser.ShowDialog()
        ShowEventBrowser = Nothing
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' No resources are held, so disposing only sets the flag.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

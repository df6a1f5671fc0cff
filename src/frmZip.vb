' Shows a progress dialog that either zips a folder or extracts an archive with SharpZipLib's
' FastZip, as chosen by Action. The caller sets the properties before showing the form. Load
' starts the wait animation and tmrStart, whose single tick does the whole job on the UI thread.
' ProcessFile advances the bar for each file and pumps messages so the dialog keeps repainting.
' When the job ends, Result and lblStatus hold the outcome and tmrClose closes the form on its
' next tick.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Partial Friend Class frmZip
    Private m_fileFilter As String
    Private m_Password As String
    Private m_SourceDirectory As String
    Private m_SubDirectory As Boolean
    Private m_ZipFileName As String
    Private m_TargetDirectory As String
    ''' <summary>
    ''' Defaults to Zip, the enum's first value, when the caller never sets Action.
    ''' </summary>
    Private m_Action As Method
    ''' <summary>
    ''' Stays False unless the chosen operation finishes without an exception, so closing through
    ''' Cancel before the work starts leaves it False.
    ''' </summary>
    Private m_Result As Boolean = False
    ''' <summary>
    ''' Number of the next animation frame; it cycles from 1 to 14.
    ''' </summary>
    Private intIcon As Int16 = 1
    ''' <summary>
    ''' Running total for FolderContentsCount; the recursion adds to this field instead of summing
    ''' return values.
    ''' </summary>
    Private m_fileCounts As Integer = 0

    Public Enum Method
        Zip
        Unzip
    End Enum

    Public Property FileFilter() As String
        Get
            Return m_fileFilter
        End Get
        Set(ByVal value As String)
            m_fileFilter = value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return m_Password
        End Get
        Set(ByVal value As String)
            m_Password = value
        End Set
    End Property
    Public Property SourceDirectory() As String
        Get
            Return m_SourceDirectory
        End Get
        Set(ByVal value As String)
            m_SourceDirectory = value
        End Set
    End Property
    Public Property SubDirectory() As Boolean
        Get
            Return m_SubDirectory
        End Get
        Set(ByVal value As Boolean)
            m_SubDirectory = value
        End Set
    End Property
    Public Property ZipFilename() As String
        Get
            Return m_ZipFileName
        End Get
        Set(ByVal value As String)
            m_ZipFileName = value
        End Set
    End Property

    Public Property TargetDirectory() As String
        Get
            Return m_TargetDirectory
        End Get
        Set(ByVal value As String)
            m_TargetDirectory = value
        End Set
    End Property


    Public Property Action() As Method
        Get
            Return m_Action
        End Get
        Set(ByVal value As Method)
            m_Action = value
        End Set
    End Property
    Public Property Result() As Boolean
        Get
            Return m_Result
        End Get
        Set(ByVal value As Boolean)
            m_Result = value
        End Set
    End Property

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub tmrImgWait_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrImgWait.Tick
        ' Loads resources named "_1" through "_14" in turn; after "_14" is shown, intIcon reaches
        ' 15 and wraps back to 1.
        imgWait.Image = My.Resources.ResourceManager.GetObject("_" & intIcon)
        intIcon = intIcon + 1
        If (intIcon >= 15) Then
            intIcon = 1
        End If
    End Sub

    Private Sub frmZip_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        tmrImgWait.Enabled = True
        ProgressBar1.Value = 0
        ' The work is deferred to tmrStart so that Load can finish and the form appears before the
        ' synchronous zip or extract begins.
        tmrStart.Enabled = True
    End Sub

    Private Sub tmrStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStart.Tick
        ' Disabled first, so the job runs only once even though the timer would keep firing.
        tmrStart.Enabled = False

        Select Case m_Action
            Case Method.Zip
                ' The bar's maximum is the file count of the whole tree, counted recursively even
                ' when SubDirectory is False.
                Dim fileCount As Integer = FolderContentsCount(m_SourceDirectory)
                If (fileCount < 0) Then
                    fileCount = 0
                End If
                ProgressBar1.Maximum = fileCount

                Dim fastZipEvent As New ICSharpCode.SharpZipLib.Zip.FastZipEvents
                fastZipEvent.ProcessFile = AddressOf Me.ProcessFile
                ' Rethrowing stops the whole CreateZip at the first failed file, so the failure
                ' reaches the Catch below.
                fastZipEvent.FileFailure = Sub(source, failure) Throw failure.Exception
                Dim objFastZip As ICSharpCode.SharpZipLib.Zip.FastZip = New ICSharpCode.SharpZipLib.Zip.FastZip(fastZipEvent)

                objFastZip.CreateEmptyDirectories = True
                objFastZip.Password = m_Password
                Try
                    ' Files come from m_SourceDirectory, recursing into subfolders only when
                    ' SubDirectory is True, and are selected by FileFilter.
                    objFastZip.CreateZip(m_ZipFileName, m_SourceDirectory, m_SubDirectory, m_fileFilter, "")
                    m_Result = True
                    lblStatus.Text = "Compress Succeeded."
                Catch ex As Exception
                    m_Result = False
                    lblStatus.Text = "Compress Error."
                End Try
                ' Enabled after either outcome, so the dialog closes itself after setting the
                ' status.
                tmrClose.Enabled = True

            Case Method.Unzip
                ' The Try starts before the count, so an unreadable archive also ends in "Extract Error.".
                Try
                Dim fileCount = 0
                Using zip As New ZipFile(m_ZipFileName)
                    ' The maximum is the entry count minus 2, floored at 0: an archive with 5
                    ' entries gives 3, and one with 1 entry gives 0.
                    fileCount = zip.Count - 2
                    If (fileCount < 0) Then
                        fileCount = 0
                    End If
                End Using
                ProgressBar1.Maximum = fileCount

                Dim fastZipEvent As New ICSharpCode.SharpZipLib.Zip.FastZipEvents
                fastZipEvent.ProcessFile = AddressOf Me.ProcessFile
                fastZipEvent.FileFailure = Sub(source, failure) Throw failure.Exception
                Dim objFastZip As ICSharpCode.SharpZipLib.Zip.FastZip = New ICSharpCode.SharpZipLib.Zip.FastZip(fastZipEvent)

                objFastZip.CreateEmptyDirectories = True
                objFastZip.Password = m_Password
                    ' Entries that pass FileFilter are extracted into m_TargetDirectory, using the
                    ' password set above.
                    objFastZip.ExtractZip(m_ZipFileName, m_TargetDirectory, m_fileFilter)
                    m_Result = True
                    lblStatus.Text = "Extract Succeeded."
                Catch ex As Exception
                    m_Result = False
                    lblStatus.Text = "Extract Error."
                End Try
                tmrClose.Enabled = True
        End Select

    End Sub
    ''' <summary>
    ''' FastZip calls this once per file it processes, on the same thread that runs tmrStart_Tick.
    ''' </summary>
    Public Sub ProcessFile(ByVal sender As Object, ByVal e As ICSharpCode.SharpZipLib.Core.ScanEventArgs)
        lblStatus.Text = e.Name
        ' The cap keeps Value within Maximum, since a ProgressBar rejects a larger Value; with
        ' Maximum 3, the fourth and later files leave the bar full.
        If (ProgressBar1.Value < ProgressBar1.Maximum) Then
            ProgressBar1.Value = ProgressBar1.Value + 1
        End If
        ' Lets the form repaint and handle input while the zip call still holds the UI thread.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' return total files count in targetdir and its subdirs
    ''' </summary>
    ''' <param name="targetdir"></param>
    ''' <returns>return Files counts in targetdir and downstairs</returns>
    ''' <remarks>total files count is kept in a variable defined at the Class head</remarks>
    Friend Function FolderContentsCount(ByVal targetdir As [String]) As Integer
        ' A missing or unreadable folder makes this level return 0; for a subfolder, files already
        ' added to m_fileCounts stay counted.
        Try
            Dim fd As [String]() = Directory.GetFiles(targetdir)
            m_fileCounts += fd.Length

            Dim dirs As [String]() = Directory.GetDirectories(targetdir)
            For Each dirc As [String] In dirs
                ' The return value is ignored, because each nested call has already added its
                ' files to m_fileCounts.
                FolderContentsCount(dirc)
            Next dirc
            ' Returns the field's running total, so the result also includes files counted by
            ' earlier calls on the same instance.
            Return m_fileCounts

        Catch e As Exception
            Return 0
        End Try
    End Function

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' Closes the form once the operation has set Result and lblStatus.
        Me.Close()
    End Sub
End Class

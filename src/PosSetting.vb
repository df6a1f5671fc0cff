''' <summary>
''' Loads a settings XML file into a DataSet and opens the frmPosSetting form bound to it, either
''' through Show or ShowDialog. Both entry points first call CheckDataSource. It builds a new
''' m_dtSet on every call, and if the file does not exist it creates the file with CreatePosSetting
''' before reading it. If loading fails, a warning is shown and no form opens, and ShowDialog then
''' returns DialogResult.None. Dispose holds no resources and only records that it ran.
''' </summary>
Public Class PosSetting
    Implements IDisposable

    Private m_PathFile As String
    Private m_dtSet As DataSet
    ''' <summary>
    ''' Returns False only after a warning has been shown, so callers just skip opening the form.
    ''' </summary>
    Private Function CheckDataSource(ByVal strPathFile As String) As Boolean
        m_dtSet = New DataSet()
        If My.Computer.FileSystem.FileExists(strPathFile) = True Then
            Try
                m_dtSet.ReadXml(strPathFile)
                Return True
            Catch ex As Exception
                ShowMessageBox("Setting file is wrong format." & vbNewLine & ex.Message, "Warning", IconInformation.Warning, MessageButtons.OK, True, False)
                Return False
            End Try
        Else
            ' Creating or reading a new file can fail, and the warning then names the path instead
            ' of the exception text.
            Try
                CreatePosSetting(strPathFile)
                m_dtSet.ReadXml(strPathFile)
                Return True
            Catch ex As Exception
                ShowMessageBox("Can't open Setting file." & vbNewLine & strPathFile, "Warning", IconInformation.Warning, MessageButtons.OK, True, False)
                Return False
            End Try
        End If
    End Function
    Public Sub New(ByVal pathFile As String)
        m_PathFile = pathFile
    End Sub
    Public Sub [Show]()
        If CheckDataSource(m_PathFile) Then
            Dim frmUC As New frmPosSetting
            With frmUC
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                ' The form gets the same DataSet instance that was just loaded, together with the
                ' path.
                .SettingDataSet = m_dtSet
                .FilePath = m_PathFile
                .ControlBox = True
                .MinimizeBox = False
                .MaximizeBox = False
                ShowBGScreen(frmUC, 75.0)
            End With
        End If

    End Sub
    Public Function [ShowDialog]() As DialogResult
        If CheckDataSource(m_PathFile) Then
            Dim frmUC As New frmPosSetting
            With frmUC
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                .SettingDataSet = m_dtSet
                .FilePath = m_PathFile
                .ControlBox = True
                .MinimizeBox = False
                .MaximizeBox = False
                Return ShowBGScreen(frmUC, 75.0)
            End With
        Else
            ' None means the file could not be loaded, before any form was shown.
            Return System.Windows.Forms.DialogResult.None
        End If
    End Function
    'Cách triển khai Dispose dùng cho Visual Basic 

    Private disposedValue As Boolean = False        ' Để tìm nhiều lệnh gọi trùng lặp


    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing branch is empty, so repeat calls change nothing beyond setting the flag
        ' again.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Không thay đổi mã này. Đặt mã thực thi dọn dẹp vào Dispose(bool disposing) ở trên. 
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class

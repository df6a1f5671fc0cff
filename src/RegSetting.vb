''' <summary>
''' Reads every value under the current user's Software\publisher\product\version key once, when
''' constructed, into a list of name, value and kind entries, and hands that snapshot to
''' frmRegSetting through Show or ShowDialog. The combos added with CreateCombo and the
''' ColumnsSecure and ColumnsHide strings are passed to the form only when a display method runs, so
''' they must be set before that call to reach it. If the key can't be read, a warning is shown and
''' both display methods return without opening the form.
''' </summary>
Public Class RegSetting
    Implements IDisposable

#Region " IDisposable Support "
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Private ListOfRegisterEntry As New List(Of RegisterEntry)
    Private m_lstRegCombo As New List(Of RegCombo)
    ''' <summary>
    ''' Set to True only after every value name was read, and it is the only gate Show and
    ''' ShowDialog check before building the form.
    ''' </summary>
    Private canOpenDialog As Boolean = False
    Private m_showSkinCombo As Boolean
    Private m_strRegKey As String
    Public Property ColumnsSecure As String = ""
    Public Property ColumnsHide As String = ""
    Public Sub New(ByVal PublisherName As String, ByVal ProductName As String, ByVal Version As String, Optional ShowSkinCombo As Boolean = False)
        Dim lstregEntry() As String
        ' For example "Pub", "App" and "1.0" give Software\Pub\App\1.0, which is then opened under
        ' HKEY_CURRENT_USER.
        m_strRegKey = String.Format("Software\{0}\{1}\{2}", PublisherName, ProductName, Version)
        m_showSkinCombo = ShowSkinCombo
        Try
            ' OpenSubKey returns Nothing when the key doesn't exist, so GetValueNames on the next
            ' line throws and control goes to the Catch with the warning.
            Using key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(m_strRegKey)
                lstregEntry = key.GetValueNames()
                For i As Int16 = 0 To lstregEntry.Length - 1
                    Dim RegEntry As New RegisterEntry
                    RegEntry.Name = lstregEntry(i)
                    ' The value is fetched again by its full HKEY_CURRENT_USER path rather than
                    ' through key, with Nothing as the default if the name is not found.
                    RegEntry.Value = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & m_strRegKey, lstregEntry(i), Nothing)
                    RegEntry.Type = key.GetValueKind(lstregEntry(i))
                    ListOfRegisterEntry.Add(RegEntry)
                Next
            End Using
            canOpenDialog = True
        Catch ex As Exception
            ' The constructor does not rethrow, so callers learn of the failure only through this
            ' message and through Show or ShowDialog doing nothing.
            ShowMessageBox("Can't open register." & vbCrLf & ex.Message, "Warning", IconInformation.Warning, MessageButtons.OK, True, False)
            canOpenDialog = False
        End Try
    End Sub
    Public Sub Show()
        If Not canOpenDialog Then
            Return
        End If
        Using frm As New frmRegSetting(ListOfRegisterEntry, m_strRegKey, m_showSkinCombo)
            frm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            frm.ControlBox = True
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            ' The form receives this same list instance, and only when at least one combo was
            ' added, so otherwise it keeps its own value.
            If m_lstRegCombo.Count > 0 Then frm.listOfRegCombo = m_lstRegCombo
            ' Blank or whitespace-only settings are not passed on, which leaves the form's own
            ' values in place.
            If ColumnsSecure.Trim.Length > 0 Then frm.ColumnsSecure = ColumnsSecure.Trim()
            If ColumnsHide.Trim.Length > 0 Then frm.ColumnsHide = ColumnsHide.Trim()
            ShowBGScreen(frm, 75)
        End Using
    End Sub
    Public Function ShowDialog() As DialogResult
        If Not canOpenDialog Then
            ' None tells the caller the form was never shown because the registry read failed.
            Return DialogResult.None
        End If
        Using frm As New frmRegSetting(ListOfRegisterEntry, m_strRegKey, m_showSkinCombo)
            frm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            frm.ControlBox = True
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            If m_lstRegCombo.Count > 0 Then frm.listOfRegCombo = m_lstRegCombo
            If ColumnsSecure.Trim.Length > 0 Then frm.ColumnsSecure = ColumnsSecure.Trim()
            If ColumnsHide.Trim.Length > 0 Then frm.ColumnsHide = ColumnsHide.Trim()
            ' The Using block disposes the form after ShowBGScreen returns, so its result is taken
            ' before the form is released.
            Return ShowBGScreen(frm, 75)
        End Using
    End Function
    Public Sub CreateCombo(ByVal RegKey As String, ByVal Combo() As String)
        ' Entries are appended without checking for a repeated RegKey.
        m_lstRegCombo.Add(New RegCombo With {.RegKey = RegKey, .Combo = Combo})
    End Sub
End Class
Class RegisterEntry
    Private m_Type As Microsoft.Win32.RegistryValueKind
    Private m_Name As String
    Private m_Value As Object
    Public Property Type() As Microsoft.Win32.RegistryValueKind
        Get
            Return m_Type
        End Get
        Set(ByVal value As Microsoft.Win32.RegistryValueKind)
            m_Type = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property Value() As Object
        Get
            Return m_Value
        End Get
        Set(ByVal value As Object)
            m_Value = value
        End Set
    End Property
End Class
Class RegCombo
    Public Property RegKey As String
    Public Property Combo As String()
End Class

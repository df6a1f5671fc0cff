' Edits a set of registry values under a current-user key in a dialog. Values go into a normal
' grid, a masked grid for secure names, and an optional skin picker. The constructor filters the
' incoming entries, and the Load handler sorts them using the comma-separated ColumnsHide and
' ColumnsSecure lists, so those properties and listOfRegCombo must be set before the form is
' shown. Saving writes the edited rows back, encrypting secure values first, and stores the chosen
' skin name.
Imports System.ComponentModel
Imports DevExpress.Skins
Imports PosUtilities.DWM.Win32_API

Friend Class frmRegSetting
    ''' <summary>
    ''' Holds the entries kept by the constructor. Load splits them between the two lists below;
    ''' names in ColumnsHide land in neither, so they are never shown or saved.
    ''' </summary>
    Dim ListOfRegisterEntry As List(Of RegisterEntry) = New List(Of RegisterEntry)
    Dim ListOfRegisterEntryOnlyPassword As List(Of RegisterEntry) = New List(Of RegisterEntry)
    Dim ListOfRegisterEntryWithOutPassword As List(Of RegisterEntry) = New List(Of RegisterEntry)
    Dim m_showSkin As Boolean
    Dim m_strRegKey As String
    Dim m_strSelectSkin As String
    ''' <summary>
    ''' Takes comma-separated names, matched without regard to case. Any non-empty value makes the
    ''' secure tab appear.
    ''' </summary>
    Public Property ColumnsSecure As String = ""
    Public Property ColumnsHide As String = ""
    ''' <summary>
    ''' Lists the entry names that get a drop-down editor in the main grid instead of free text.
    ''' </summary>
    Public listOfRegCombo As List(Of RegCombo) = New List(Of RegCombo)

    Private m_glassMargins As MARGINS
    Private m_SupportAero As Boolean = False
    ''' <summary>
    ''' With Aero, the glass margin covers picGlassArea's height. Without it, the fallback label,
    ''' icon and line are shown on white instead of being painted.
    ''' </summary>
    Private Sub LoadAeroGlass()
        If SupportAero() Then
            m_SupportAero = True
            m_glassMargins = New MARGINS(0, Me.picGlassArea.Height, 0, 0)
            EnableAero(Me.Handle, m_glassMargins)
        Else
            m_SupportAero = False
            Me.lblTextOnGlass.BackColor = Color.White
            Me.picGlassIcon.BackColor = Color.White
            Me.lblTextOnGlass.Visible = True
            Me.picGlassArea.Visible = True
            Me.lblLine.Visible = True
        End If
    End Sub

    Private Sub Form_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        If m_SupportAero Then
            PaintForm(Me.Handle, Me.lblTextOnGlass.Text, Me.lblTextOnGlass.Font, Me.lblTextOnGlass.Bounds, 10, picGlassArea.ClientRectangle, e)
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef msg As System.Windows.Forms.Message)
        ' Base processing runs first, then the shared helper handles the message with the same
        ' margins given to EnableAero.
        MyBase.WndProc(msg)
        Form_WndProc(msg, Me, m_glassMargins)
    End Sub

    Sub New(ListOfRegisterEntry As List(Of RegisterEntry), RegisterKey As String, Optional ShowSkinCombo As Boolean = False)
        InitializeComponent()
        LoadAeroGlass()
        m_strRegKey = RegisterKey
        m_showSkin = ShowSkinCombo
        tabSkin.PageVisible = m_showSkin

        ' "createdate" is always dropped. The "skin" entry is dropped only when the skin tab is
        ' shown, and its value is kept to preselect the list; with the tab hidden it stays as an
        ' ordinary row.
        For Each itm In ListOfRegisterEntry
            If itm.Name.ToLower <> "createdate" Then
                If m_showSkin Then
                    If itm.Name.ToLower <> "skin" Then
                        Me.ListOfRegisterEntry.Add(itm)
                    Else
                        m_strSelectSkin = itm.Value
                    End If
                Else
                    Me.ListOfRegisterEntry.Add(itm)
                End If
            End If
        Next
    End Sub

    Private Sub frmRegSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strArr1() As String = ColumnsHide.Split(New Char() {","c})

        Dim strArr2() As String = ColumnsSecure.Split(New Char() {","c})

        ' Example: ColumnsHide "Port", ColumnsSecure "Pwd" and entries Port, Pwd, Server give
        ' Server in the first grid, Pwd in the secure grid and Port in neither.
        For Each itm In Me.ListOfRegisterEntry
            Dim arrCount1 = (From s In strArr1 Where s.ToLower = itm.Name.ToLower).Count
            If arrCount1 = 0 Then
                Dim arrCount2 = (From s In strArr2 Where s.ToLower = itm.Name.ToLower).Count
                If arrCount2 = 0 Then
                    Me.ListOfRegisterEntryWithOutPassword.Add(itm)
                Else
                    Me.ListOfRegisterEntryOnlyPassword.Add(itm)
                End If
            End If

        Next

        Me.GridControl1.DataSource = Me.ListOfRegisterEntryWithOutPassword
        ' Hides Type and makes Name read-only, so Value is the only column the user can edit.
        Me.GridView1.Columns("Type").Visible = False
        Me.GridView1.Columns("Name").OptionsColumn.AllowEdit = False
        Me.GridView1.Columns("Name").Width = 180

        If ColumnsSecure.Length > 0 Then
            Me.GridControl2.DataSource = Me.ListOfRegisterEntryOnlyPassword
            Me.GridView2.Columns("Type").Visible = False
            Me.GridView2.Columns("Name").OptionsColumn.AllowEdit = False
            Me.GridView2.Columns("Name").Width = 30

            Dim txtPassword = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
            txtPassword.PasswordChar = "*"c
            ' Masks the value column so secure values show as asterisks, even while being edited.
            Me.GridView2.Columns("Value").ColumnEdit = txtPassword
            Me.tabSecure.PageVisible = True
        Else
            Me.tabSecure.PageVisible = False
        End If

        If m_showSkin Then
            Me.ListBoxControl1.Items.Clear()
            ' Lists every registered skin and selects the one equal to the stored name, which also
            ' fires the preview handler below.
            For Each sknContain As SkinContainer In SkinManager.Default.Skins
                Me.ListBoxControl1.Items.Add(sknContain.SkinName)
                If sknContain.SkinName = m_strSelectSkin Then
                    Me.ListBoxControl1.SelectedItem = m_strSelectSkin
                End If
            Next
        End If
    End Sub

    Private Sub btnSaveClose_Click(sender As Object, e As EventArgs) Handles btnSaveClose.Click
        Try
            ' If the key does not exist, OpenSubKey returns Nothing and GetValueNames throws, so the
            ' Catch reports it before any value is written.
            Using key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(m_strRegKey)
                Dim keys = key.GetValueNames()
            End Using

            ' Writes only String-kind entries; rows of any other kind are left unchanged in the
            ' registry.
            For Each itm In ListOfRegisterEntryWithOutPassword
                If itm.Type = Microsoft.Win32.RegistryValueKind.String Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & m_strRegKey, itm.Name, itm.Value)
                End If
            Next

            If ColumnsSecure.Length > 0 Then
                For Each itm In ListOfRegisterEntryOnlyPassword
                    If itm.Type = Microsoft.Win32.RegistryValueKind.String Then
                        Dim pass As String = itm.Value.ToString.Trim
                        ' A value that RmDeCrypt reads back is taken as already encrypted and is
                        ' left as stored. Any other value is encrypted with RmEnCrypt before it is
                        ' written.
                        If RmDeCrypt(pass) IsNot Nothing Then
                            'pass is encrypt
                        Else
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & m_strRegKey, itm.Name, RmEnCrypt(pass))
                        End If

                    End If
                Next
            End If

            If m_showSkin Then
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\" & m_strRegKey, "Skin", Me.ListBoxControl1.Text)
            End If
        Catch ex As Exception
            ' A failure partway through still leaves the values written before it in place.
            Dim msg = "Can't update Registry Setting." & vbNewLine & ex.Message
            ShowMessageBox(msg, "Warning", IconInformation.Warning, MessageButtons.OK, True, False)
        End Try

    End Sub

    Private Sub ListBoxControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxControl1.SelectedIndexChanged
        ' Applies the selection to this form at once as a preview; nothing is stored until Save
        ' and Close.
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.SkinName = Me.ListBoxControl1.Text
    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridView1.ShowingEditor
        ' A match sets a drop-down of that entry's choices, which allows no typed text, and stops
        ' the loop. Each earlier non-match resets the column to the default editor. With an empty
        ' list, the column keeps whatever editor it had before.
        For Each regcombo In listOfRegCombo
            If regcombo.RegKey = Me.GridView1.GetRowCellValue(Me.GridView1.FocusedRowHandle, "Name") Then
                Dim com = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
                com.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                For i As Int16 = 0 To regcombo.Combo.Count - 1
                    com.Items.Add(regcombo.Combo(i))
                Next
                Me.GridView1.Columns("Value").ColumnEdit = com
                Exit For
            Else
                Me.GridView1.Columns("Value").ColumnEdit = Nothing
            End If
        Next
    End Sub

    Private Sub picGlassIcon_Click(sender As Object, e As EventArgs) Handles picGlassIcon.Click
        ' Closes the form without writing anything to the registry.
        Me.Close()
    End Sub
End Class

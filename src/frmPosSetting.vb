' Shows the "Setting" table of a caller-supplied DataSet in a grid and writes it back as XML to
' FilePath on save. The caller must set SettingDataSet before the form loads and FilePath before
' saving. The constructor chooses once between a glass header and a plain white one. The flag it
' stores decides whether Paint draws the header text onto the glass.
Partial Friend Class frmPosSetting
    Dim m_glassMargins As Global.PosUtilities.DWM.Win32_API.MARGINS
    Dim m_SupportAero As Boolean

    ''' <summary>
    ''' Runs after InitializeComponent because it reads picGlassArea and the window handle. The top
    ''' margin equals picGlassArea's height, so the glass covers that strip of the form.
    ''' </summary>
    Private Sub LoadAeroGlass()
        If SupportAero() Then
            m_SupportAero = True
            m_glassMargins = New Global.PosUtilities.DWM.Win32_API.MARGINS(0, Me.picGlassArea.Height, 0, 0)
            EnableAero(Me.Handle, m_glassMargins)
        Else
            ' Without glass, the header label, icon, area and line are shown on a white background
            ' instead of being painted.
            m_SupportAero = False
            Me.lblTextOnGlass.BackColor = Color.White
            Me.picGlassIcon.BackColor = Color.White
            Me.lblTextOnGlass.Visible = True
            Me.picGlassArea.Visible = True
            Me.lblLine.Visible = True
        End If
    End Sub

    Private Sub Form_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If m_SupportAero Then
            ' Draws the label's text at the label's bounds, so the label itself is not what
            ' appears on the glass.
            PaintForm(Me.Handle, Me.lblTextOnGlass.Text, Me.lblTextOnGlass.Font, Me.lblTextOnGlass.Bounds, 10, Me.picGlassArea.ClientRectangle, e)
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef msg As System.Windows.Forms.Message)
        MyBase.WndProc(msg)
        ' Runs after the base handler and gets the same margins that were set up in LoadAeroGlass.
        Form_WndProc(msg, Me, m_glassMargins)
    End Sub

    Dim _SettingDataSet As DataSet
    Public Property SettingDataSet() As DataSet
        Get
            Return _SettingDataSet
        End Get
        Set(ByVal Value As DataSet)
            _SettingDataSet = Value
        End Set
    End Property

    Dim _FilePath As String
    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal Value As String)
            _FilePath = Value
        End Set
    End Property

    Public Sub New()
        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadAeroGlass()

    End Sub
    Private Sub frmPosSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DataGridView1.DataSource = SettingDataSet.Tables("Setting")
        Me.DataGridView1.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' The table needs at least three columns. Columns 0 and 1 size to their content, and
        ' column 2 takes the remaining width.
        Me.DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub


    Private Sub btnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveClose.Click
        Try
            ' The button's DialogResult is OK, so a modal dialog closes after this handler once the
            ' file is written.
            SettingDataSet.Tables("Setting").WriteXml(FilePath)
        Catch ex As Exception
            Dim msg As String = "Can't update Setting file. (" & FilePath & ")" & vbCrLf & ex.Message
            ShowMessageBox(msg, "Warning", IconInformation.Warning, MessageButtons.OK, True, False)
            ' A failed write keeps the dialog open.
            Me.DialogResult = DialogResult.None
        End Try
    End Sub

    Private Sub picGlassIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGlassIcon.Click
        ' Closes the form without writing the file.
        Me.Close()
    End Sub
End Class

' A skinned message dialog that is configured through write-only properties before it is shown and
' applies them all in its Load handler. The caption falls back to the application's product name.
' The icon is picked by index from ImageList1. A button code decides which of the Yes, No and
' shared OK/Cancel buttons appear.
Imports DevExpress.Skins

Class MessageBox
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Set Text Property"
    Private m_strText As String = ""
    Private m_strCaption As String = ""
    ''' <summary>
    ''' Index into ImageList1, read on Load; the default 0 shows the first image.
    ''' </summary>
    Private m_intIcon As Short = 0
    Private m_intButtons As Short = 0
    ''' <summary>
    '''  提示文字
    ''' </summary>
    Public WriteOnly Property TextString() As String
        Set(ByVal _value As String)
            m_strText = _value
        End Set
    End Property
    ''' <summary>
    ''' Caption
    ''' </summary>
    Public WriteOnly Property CaptionString() As String
        Set(ByVal _value As String)
            m_strCaption = _value
        End Set
    End Property
    ''' <summary>
    ''' Icon
    ''' </summary>
    Public WriteOnly Property IconSelect() As Short
        Set(ByVal _value As Short)
            m_intIcon = _value
        End Set
    End Property

    ''' <summary>
    ''' Buttons
    ''' </summary>
    Public WriteOnly Property IsButton() As Short
        Set(ByVal _value As Short)
            m_intButtons = _value
        End Set
    End Property
#End Region

    Public Sub New(ByVal EnableFormSkins As Boolean)
        MyBase.New()
        InitializeComponent()
        If EnableFormSkins Then
            ' SkinManager.EnableFormSkins is a shared call, so its effect is not confined to this
            ' dialog.
            SkinManager.EnableFormSkins()
        End If
    End Sub

    Private Sub MessageBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblText.Text = m_strText
        If m_strCaption = "" Then
            Me.Text = My.Application.Info.ProductName
        Else
            Me.Text = m_strCaption
        End If
        PictureBox1.Image = ImageList1.Images(m_intIcon)

        ' Matching the form background to the label's lets the text area blend with the window.
        Me.Appearance.BackColor = lblText.BackColor
        ' Any value outside MessageButtons shows no button.
        Select Case m_intButtons
            Case MessageButtons.OK
                btnOKcancel.Image = ImageList2.Images(0)
                btnOKcancel.Visible = True
                ' Here btnOKcancel acts as OK, closing the dialog with that result when clicked.
                btnOKcancel.DialogResult = System.Windows.Forms.DialogResult.OK
            Case MessageButtons.YesNo
                btnNo.Visible = True
                btnYes.Visible = True
            Case MessageButtons.YesNoCancel
                btnNo.Visible = True
                btnYes.Visible = True
                ' The same button is relabelled and given the second image so it serves as Cancel.
                btnOKcancel.Text = "&Cancel"
                btnOKcancel.Image = ImageList2.Images(1)
                btnOKcancel.Visible = True
                btnOKcancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select
    End Sub

End Class

' Shows a given form modally from this form's Load event, after setting that form's opacity, and
' takes over its dialog result as its own.
Partial Class FormBGScreen
    Dim m_Form As Form = Nothing

    Public Sub New(Form As Form, FormOpacity As Double)
        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        InitializeComponent()
        m_Form = Form
        m_Form.Opacity = FormOpacity
    End Sub

    Private Sub FormBGScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Form.ShowDialog()
        Me.DialogResult = m_Form.DialogResult
    End Sub

End Class

' Stand-in for DevExpress.XtraWaitForm and DevExpress.XtraSplashScreen (DevExpress WinForms wait
' forms). Not finished: the waiting-screen issue makes them show and close the wait form.
Imports DevExpress.Utils

Namespace DevExpress.XtraWaitForm
    Public Class WaitForm
        Inherits DevExpress.XtraEditors.XtraForm
        Public Overridable Sub SetCaption(caption As String)
        End Sub
        Public Overridable Sub SetDescription(description As String)
        End Sub
        Public Overridable Sub ProcessCommand(cmd As System.Enum, arg As Object)
        End Sub
    End Class

    Public Class ProgressPanel
        Inherits Panel
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
        Public ReadOnly Property AppearanceDescription As New AppearanceObject
        Public Property ImageHorzOffset As Integer
        Public Property Caption As String
        Public Property Description As String
        Public Property AutoHeight As Boolean
    End Class
End Namespace

Namespace DevExpress.XtraSplashScreen
    Public Class SplashScreenManager
        Public Shared Property [Default] As SplashScreenManager
        Public Shared Sub ShowForm(formType As Type)
        End Sub
        Public Shared Sub CloseForm()
        End Sub
        Public Sub SetWaitFormCaption(caption As String)
        End Sub
        Public Sub SetWaitFormDescription(description As String)
        End Sub
    End Class
End Namespace

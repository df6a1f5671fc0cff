' Stand-in for DevExpress.XtraNavBar (DevExpress WinForms navigation bar). Not finished: the
' event-viewer issue shows it as a Windows Forms control.
Namespace DevExpress.XtraNavBar
    Public Class NavBarGroup
        Inherits Component
        Public Property Name As String
        Public Property Caption As String
    End Class

    Public Class NavBarItem
        Inherits Component
        Public Property Name As String
        Public Property Caption As String
    End Class

    Public Class NavBarControl
        Inherits Control
        Public ReadOnly Property Groups As New List(Of NavBarGroup)
        Public ReadOnly Property Items As New List(Of NavBarItem)
    End Class
End Namespace

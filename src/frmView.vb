''' <summary>
''' Empty form class that adds no members or behavior of its own.
''' </summary>
Public Class frmView

End Class

' Shows a progress panel whose caption and description follow what this wait form is given.
' Pressing the left button on the form, on progressPanel1 or on tableLayoutPanel1 lets the user
' drag the form, and a double-click closes it. The three mouse handlers share MoveForm and
' MoveForm_MousePosition, so the form moves only between a left-button press and release.
Imports DevExpress.XtraWaitForm
Friend Class WaitForm1
    Inherits WaitForm

    ''' <summary>
    ''' Use this class to send commands from your form to your waitform.
    ''' To send a command, call WaitForm.SendCommand method passing the appropriate command.
    ''' </summary>
    Public Enum WaitFormCommand
        SomeCommandId
    End Enum


    Public Sub New()
        Me.InitializeComponent()
        Me.progressPanel1.AutoHeight = True
    End Sub
    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        ' The base call runs first, then the panel text is updated to the same caption.
        Me.progressPanel1.Caption = caption
    End Sub
    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        Me.progressPanel1.Description = description
    End Sub
    Public Overrides Sub ProcessCommand(ByVal cmd As System.Enum, ByVal arg As Object)
        MyBase.ProcessCommand(cmd, arg)
    End Sub
    Private MoveForm As Boolean
    Private MoveForm_MousePosition As Point
    Public Sub MoveForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, progressPanel1.MouseDown, tableLayoutPanel1.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            MoveForm = True
            MoveForm_MousePosition = e.Location
        End If
    End Sub
    Public Sub MoveForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, progressPanel1.MouseMove, tableLayoutPanel1.MouseMove
        If MoveForm Then
            ' e.Location is relative to the control under the cursor, so pressing at (10,10) and
            ' moving to (15,12) shifts the form by (5,2); the cursor then sits near the anchor
            ' again, so each move applies only the newest offset.
            Me.Location = Me.Location + (e.Location - MoveForm_MousePosition)
        End If
    End Sub
    Public Sub MoveForm_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, progressPanel1.MouseUp, tableLayoutPanel1.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            MoveForm = False
        End If
    End Sub

    Private Sub progressPanel1_DoubleClick(sender As Object, e As EventArgs) Handles progressPanel1.DoubleClick, tableLayoutPanel1.MouseDoubleClick
        ' The form is closed through SplashScreenManager rather than by closing this instance
        ' directly.
        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
    End Sub
End Class

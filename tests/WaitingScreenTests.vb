Imports System.Reflection
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraWaitForm

Public Class WaitingScreenTests
    Private Shared Function WaitForms() As Form()
        ' The wait form is found by the name of its type among all open forms of the application.
        Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "WaitForm1").ToArray()
    End Function

    ''' <summary>Raises an event on a control as the window system would, through its protected On... method.</summary>
    Private Shared Sub Raise(target As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Private Shared Function Mouse(button As MouseButtons, x As Integer, y As Integer) As MouseEventArgs
        ' The click count is 1 and the wheel delta is 0.
        Return New MouseEventArgs(button, 1, x, y, 0)
    End Function

    ''' <summary>Dark pixels the panel draws right of its indicator in the rows top to bottom.</summary>
    Private Shared Function Ink(panel As ProgressPanel, top As Integer, bottom As Integer) As Integer
        Using bmp As New Bitmap(panel.Width, panel.Height)
            panel.DrawToBitmap(bmp, New Rectangle(Point.Empty, panel.Size))
            ' Pixels with brightness below 0.4 are counted from 30 pixels past ImageHorzOffset to
            ' the right edge, in rows top through bottom - 1.
            Return Enumerable.Range(top, bottom - top).Sum(Function(y) Enumerable.Range(panel.ImageHorzOffset + 30, bmp.Width - panel.ImageHorzOffset - 30).Count(Function(x) bmp.GetPixel(x, y).GetBrightness() < 0.4))
        End Using
    End Function

    ''' <summary>J16: shown once, caption and description drawn on its panel, closed.</summary>
    <Fact>
    Public Sub WaitingScreenShowsOnceDrawsItsTextAndCloses()
        ShowWaitingScreen()
        ' A second call must not open another form.
        ShowWaitingScreen()
        Dim form = Assert.Single(WaitForms())
        Assert.True(form.Visible)
        SetWaitingScreen("Saving bill", "Bill 42 of 50")
        ' Setting the text reuses the form that is already shown.
        Assert.Same(form, Assert.Single(WaitForms()))
        Dim panel = Field(Of ProgressPanel)(form, "progressPanel1")
        Assert.Equal("Saving bill", panel.Caption)
        Assert.Equal("Bill 42 of 50", panel.Description)
        Dim captionHeight = panel.AppearanceCaption.Font.Height
        ' Caption and description are taken to sit together in the vertical middle, so top is half
        ' the spare height: a panel 66 high with fonts 16 and 14 gives 18.
        Dim top = (panel.Height - captionHeight - panel.AppearanceDescription.Font.Height) \ 2
        ' Enough dark pixels in each band prove the text was drawn and not just assigned.
        Assert.InRange(Ink(panel, top, top + captionHeight), 50, Integer.MaxValue)
        Assert.InRange(Ink(panel, top + captionHeight, panel.Height), 30, Integer.MaxValue)
        CloseWaitingScreen()
        Assert.Null(SplashScreenManager.Default)
        Assert.Empty(WaitForms())
    End Sub

    ''' <summary>J16: ShowMessageBox closes the waiting screen before its box shows (needs MessageBox's resources, J19).</summary>
    <Fact>
    Public Sub MessageBoxClosesTheWaitingScreenFirst()
        SetWaitingScreen("Printing", "")
        ' Starting at -1 makes the assert fail if the box never appears.
        Dim openWhenAsked = -1
        WhenShown("MessageBox", Sub(box)
                                    openWhenAsked = WaitForms().Length
                                    ' Closing the box from the callback lets ShowMessageBox
                                    ' return.
                                    box.Close()
                                End Sub)
        ShowMessageBox("Done")
        Assert.Equal(0, openWhenAsked)
        Assert.Null(SplashScreenManager.Default)
    End Sub

    ''' <summary>J16: only a left-button drag moves the wait form; a double-click on its panel closes it.</summary>
    <Fact>
    Public Sub LeftDragMovesAndDoubleClickCloses()
        ShowWaitingScreen()
        Dim form = Assert.Single(WaitForms())
        Dim panel = Field(Of ProgressPanel)(form, "progressPanel1")
        Dim start = form.Location
        Raise(panel, "OnMouseDown", Mouse(MouseButtons.Right, 10, 5))
        Raise(panel, "OnMouseMove", Mouse(MouseButtons.Right, 30, 30))
        Raise(panel, "OnMouseUp", Mouse(MouseButtons.Right, 30, 30))
        ' A right-button drag must leave the form where it was.
        Assert.Equal(start, form.Location)
        Raise(panel, "OnMouseDown", Mouse(MouseButtons.Left, 10, 5))
        Raise(panel, "OnMouseMove", Mouse(MouseButtons.Left, 14, 8))
        Raise(panel, "OnMouseUp", Mouse(MouseButtons.Left, 14, 8))
        Raise(panel, "OnMouseMove", Mouse(MouseButtons.None, 40, 40))
        ' The left drag moves the form by the pointer offset from (10,5) to (14,8), and moving
        ' after the button is released adds nothing.
        Assert.Equal(start + New Size(4, 3), form.Location)
        Raise(panel, "OnDoubleClick", EventArgs.Empty)
        Assert.Null(SplashScreenManager.Default)
        Assert.Empty(WaitForms())
        ' A double-click closes the form, disposes it and clears SplashScreenManager.Default.
        Assert.True(form.IsDisposed)
    End Sub
End Class

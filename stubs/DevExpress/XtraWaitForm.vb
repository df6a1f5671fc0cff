' Stand-in for DevExpress.XtraWaitForm and DevExpress.XtraSplashScreen (DevExpress WinForms wait
' forms): a borderless Windows Forms form, shown without blocking on the caller's (UI) thread, whose
' panel draws a turning indicator with a caption and a description.
Imports DevExpress.Utils

Namespace DevExpress.XtraWaitForm
    ''' <summary>A borderless, centred form that SplashScreenManager shows while work goes on.</summary>
    Public Class WaitForm
        Inherits DevExpress.XtraEditors.XtraForm
        Public Sub New()
            FormBorderStyle = FormBorderStyle.None
            StartPosition = FormStartPosition.CenterScreen
            ShowInTaskbar = False
        End Sub
        ''' <summary>The form keeps the caption as its text.</summary>
        Public Overridable Sub SetCaption(caption As String)
            Text = caption
        End Sub
        Public Overridable Sub SetDescription(description As String)
        End Sub
        Public Overridable Sub ProcessCommand(cmd As System.Enum, arg As Object)
        End Sub
    End Class

    ''' <summary>Draws a turning ring of dots at ImageHorzOffset and, beside it, Caption over Description.</summary>
    Public Class ProgressPanel
        Inherits Panel
        Private Const IndicatorSize As Integer = 24, Gap As Integer = 10, Dots As Integer = 8
        Private ReadOnly m_Timer As New Timer With {.Interval = 100}
        Private m_Step As Integer
        Private m_Caption As String = "Please Wait"
        Private m_Description As String = "Loading ..."
        Private m_AutoHeight As Boolean
        Public ReadOnly Property Appearance As AppearanceObject
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
        Public ReadOnly Property AppearanceDescription As New AppearanceObject
        Public Property ImageHorzOffset As Integer

        Public Sub New()
            Appearance = New AppearanceObject(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            AddHandler m_Timer.Tick, Sub()
                                         m_Step = (m_Step + 1) Mod Dots
                                         Invalidate(IndicatorBounds())
                                     End Sub
        End Sub

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                Relayout()
            End Set
        End Property
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(value As String)
                m_Description = value
                Relayout()
            End Set
        End Property
        ''' <summary>True: the panel's preferred height is what the caption and description need.</summary>
        Public Property AutoHeight As Boolean
            Get
                Return m_AutoHeight
            End Get
            Set(value As Boolean)
                m_AutoHeight = value
                Relayout()
            End Set
        End Property

        Private Sub Relayout()
            If m_AutoHeight Then Height = GetPreferredSize(Size.Empty).Height
            Parent?.PerformLayout(Me, "Bounds")
            Invalidate()
        End Sub

        Private Function TextHeight() As Integer
            Return AppearanceCaption.Font.Height + If(String.IsNullOrEmpty(m_Description), 0, AppearanceDescription.Font.Height)
        End Function

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            If Not m_AutoHeight Then Return MyBase.GetPreferredSize(proposedSize)
            Dim textWidth = Math.Max(TextRenderer.MeasureText(If(m_Caption, ""), AppearanceCaption.Font).Width,
                                     TextRenderer.MeasureText(If(m_Description, ""), AppearanceDescription.Font).Width)
            Return New Size(ImageHorzOffset + IndicatorSize + Gap + textWidth + Padding.Horizontal,
                            Math.Max(IndicatorSize, TextHeight()) + Padding.Vertical)
        End Function

        Private Function IndicatorBounds() As Rectangle
            Return New Rectangle(ImageHorzOffset, (Height - IndicatorSize) \ 2, IndicatorSize, IndicatorSize)
        End Function

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            m_Timer.Enabled = Visible
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim box = IndicatorBounds()
            Dim r = IndicatorSize / 2.0F, dot = IndicatorSize / 5.0F
            For i = 0 To Dots - 1
                Dim angle = 2 * Math.PI * i / Dots
                Dim alpha = 255 - ((i - m_Step + Dots) Mod Dots) * 25
                Using b As New SolidBrush(Color.FromArgb(alpha, ForeColor))
                    g.FillEllipse(b, CSng(box.X + r + (r - dot / 2) * Math.Cos(angle) - dot / 2),
                                  CSng(box.Y + r + (r - dot / 2) * Math.Sin(angle) - dot / 2), dot, dot)
                End Using
            Next
            Dim x = box.Right + Gap, y = (Height - TextHeight()) \ 2
            TextRenderer.DrawText(g, m_Caption, AppearanceCaption.Font, New Point(x, y), ForeColor)
            TextRenderer.DrawText(g, m_Description, AppearanceDescription.Font, New Point(x, y + AppearanceCaption.Font.Height), ForeColor)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_Timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraSplashScreen
    ''' <summary>Shows one wait form at a time; Default is its manager while it is open.</summary>
    Public Class SplashScreenManager
        Private Shared s_Default As SplashScreenManager
        Private ReadOnly m_Form As DevExpress.XtraWaitForm.WaitForm

        Private Sub New(form As DevExpress.XtraWaitForm.WaitForm)
            m_Form = form
        End Sub

        Public Shared ReadOnly Property [Default] As SplashScreenManager
            Get
                Return s_Default
            End Get
        End Property

        ''' <summary>Creates the form of the given type and shows it without blocking the caller.</summary>
        Public Shared Sub ShowForm(formType As Type)
            ' DevExpress builds and runs the wait form on a thread of its own, so it keeps drawing
            ' while the caller works. Here Show and Update run on the caller's thread. The form
            ' paints once, and ProgressPanel's Windows Forms timer only turns the indicator while
            ' the caller pumps messages.
            Dim form = CType(Activator.CreateInstance(formType), DevExpress.XtraWaitForm.WaitForm)
            ' A second ShowForm only replaces s_Default, and the earlier form stays open.
            ' CloseForm then closes just the newest form.
            s_Default = New SplashScreenManager(form)
            form.Show()
            form.Update()
        End Sub

        Public Shared Sub CloseForm()
            Dim manager = s_Default
            If manager Is Nothing Then Return
            s_Default = Nothing
            manager.m_Form.Close()
        End Sub

        Public Sub SetWaitFormCaption(caption As String)
            m_Form.SetCaption(caption)
        End Sub
        Public Sub SetWaitFormDescription(description As String)
            m_Form.SetDescription(description)
        End Sub
    End Class
End Namespace

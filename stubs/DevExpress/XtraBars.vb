' Stand-in for DevExpress.XtraBars and DevExpress.XtraBars.Ribbon (DevExpress WinForms bars and
' ribbon). Not finished: the event-viewer issue shows them as Windows Forms tool strips.
Imports DevExpress.Utils

Namespace DevExpress.XtraBars
    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class BarItem
        Inherits Component
        Public Property Caption As String
        Public Property Name As String
        Public Property Id As Integer
        Public Property Glyph As Image
        Public Property LargeGlyph As Image
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Event ItemClick As ItemClickEventHandler
        Public Sub PerformClick()
            OnClick()
        End Sub
        Protected Overridable Sub OnClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarCheckItem
        Inherits BarItem
        Private m_Checked As Boolean
        Public Event CheckedChanged As ItemClickEventHandler
        Public Property Checked As Boolean
            Get
                Return m_Checked
            End Get
            Set(value As Boolean)
                If m_Checked = value Then Return
                m_Checked = value
                RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
            End Set
        End Property
        Protected Overrides Sub OnClick()
            Checked = Not Checked
            MyBase.OnClick()
        End Sub
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public ReadOnly Property MenuAppearance As New MenuAppearances
        Public Class MenuAppearances
            Public ReadOnly Property Menu As New AppearanceObject
        End Class
    End Class

    Public Class Bar
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class BarManager
        Inherits Component
        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property Items As New List(Of BarItem)
    End Class
End Namespace

Namespace DevExpress.XtraBars.InternalItems
    Public Class RibbonExpandCollapseItem
        Inherits BarItem
    End Class
End Namespace

Namespace DevExpress.XtraBars.Ribbon
    Public Enum RibbonControlStyle
        [Default]
        Office2007
        Office2010
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Above
        Below
        Hidden
    End Enum

    Public Class RibbonPageGroup
        Public Property Name As String
        Public Property Text As String
        Public Property ShowCaptionButton As Boolean = True
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
    End Class

    Public Class BarItemLinkCollection
        Inherits List(Of BarItem)
        Public Overloads Sub Add(item As BarItem, beginGroup As Boolean)
            Add(item)
        End Sub
    End Class

    Public Class RibbonPage
        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)
    End Class

    Public Class RibbonControl
        Inherits ToolStrip
        Implements ISupportInitialize
        Public Property ApplicationButtonText As String
        Public ReadOnly Property ExpandCollapseItem As New InternalItems.RibbonExpandCollapseItem
        Public Shadows ReadOnly Property Items As New List(Of BarItem)
        Public Property MaxItemId As Integer
        Public ReadOnly Property Pages As New List(Of RibbonPage)
        Public Property RibbonStyle As RibbonControlStyle
        Public Property ShowApplicationButton As DefaultBoolean
        Public Property StatusBar As RibbonStatusBar
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RibbonStatusBar
        Inherits StatusStrip
        Public Property Ribbon As RibbonControl
    End Class

    Public Class RibbonForm
        Inherits DevExpress.XtraEditors.XtraForm
        Public Property Ribbon As RibbonControl
        Public Property StatusBar As RibbonStatusBar
    End Class
End Namespace

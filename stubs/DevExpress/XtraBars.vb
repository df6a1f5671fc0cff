' Stand-in for DevExpress.XtraBars and DevExpress.XtraBars.Ribbon (DevExpress WinForms bars and
' ribbon), which no package registry serves. A ribbon and a bar are Windows Forms tool strips: each
' item is a strip button (a sub-item a drop-down, a check item a checked button) that raises
' ItemClick, and a changed Caption or Text shows on the strip.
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
        Private m_Caption As String
        ''' <summary>The strip items that show this item; each shows the caption.</summary>
        Friend ReadOnly Links As New List(Of ToolStripItem)
        Public Property Name As String
        Public Property Id As Integer
        Public Property Glyph As Image
        Public Property LargeGlyph As Image
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                For Each link In Links
                    link.Text = value
                Next
            End Set
        End Property

        Public Sub PerformClick()
            OnClick()
        End Sub
        Protected Overridable Sub OnClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        ''' <summary>A new strip item for this item: a menu entry inside a drop-down, else a button.</summary>
        Friend Overridable Function NewLink(inMenu As Boolean) As ToolStripItem
            Dim link As ToolStripItem = If(inMenu, New ToolStripMenuItem(), New ToolStripButton())
            link.Text = Caption
            ' One image serves every size, LargeGlyph when set and Glyph otherwise, unlike
            ' DevExpress, which chooses the glyph by the size the link is shown at.
            link.Image = If(LargeGlyph, Glyph)
            link.Name = Name
            AddHandler link.Click, Sub() PerformClick()
            Links.Add(link)
            Return link
        End Function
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
                For Each link In Links
                    CObj(link).Checked = value
                Next
                RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
            End Set
        End Property
        Protected Overrides Sub OnClick()
            Checked = Not Checked
            MyBase.OnClick()
        End Sub
        Friend Overrides Function NewLink(inMenu As Boolean) As ToolStripItem
            Dim link = MyBase.NewLink(inMenu)
            CObj(link).Checked = Checked
            Return link
        End Function
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    ''' <summary>A drop-down whose entries are the items of LinksPersistInfo.</summary>
    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public ReadOnly Property MenuAppearance As New MenuAppearances
        Public Class MenuAppearances
            Public ReadOnly Property Menu As New AppearanceObject
        End Class

        Friend Overrides Function NewLink(inMenu As Boolean) As ToolStripItem
            Dim link As ToolStripDropDownItem = If(inMenu, New ToolStripMenuItem(), New ToolStripDropDownButton())
            link.Text = Caption
            link.Image = If(LargeGlyph, Glyph)
            link.Name = Name
            For Each info In LinksPersistInfo
                link.DropDownItems.Add(info.Item.NewLink(True))
            Next
            Links.Add(link)
            Return link
        End Function
    End Class

    ''' <summary>A tool bar: a tool strip showing the items added to it.</summary>
    Public Class Bar
        Inherits ToolStrip
        Public ReadOnly Property Appearance As AppearanceObject
        Public Sub New()
            MyBase.New()
            Appearance = New AppearanceObject(Me)
        End Sub
        Public Sub AddItem(item As BarItem)
            MyBase.Items.Add(item.NewLink(False))
        End Sub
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

    ''' <summary>A labelled run of items on the ribbon's strip.</summary>
    Public Class RibbonPageGroup
        Friend ReadOnly Label As New ToolStripLabel With {.ForeColor = SystemColors.GrayText}
        Public Property Name As String
        Public Property ShowCaptionButton As Boolean = True
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Text As String
            Get
                Return Label.Text
            End Get
            Set(value As String)
                Label.Text = value
            End Set
        End Property
    End Class

    Public Class BarItemLinkCollection
        Inherits List(Of BarItem)
        ''' <summary>Items that start a new run, after a separator.</summary>
        Friend ReadOnly BeginGroups As New HashSet(Of BarItem)
        Public Overloads Sub Add(item As BarItem, beginGroup As Boolean)
            Add(item)
            If beginGroup Then BeginGroups.Add(item)
        End Sub
    End Class

    ''' <summary>A page: its title in bold on the strip, then its groups.</summary>
    Public Class RibbonPage
        Friend ReadOnly Label As New ToolStripLabel
        Public Property Name As String
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)
        Public Sub New()
            Label.Font = New Font(Label.Font, FontStyle.Bold)
        End Sub
        Public Property Text As String
            Get
                Return Label.Text
            End Get
            Set(value As String)
                Label.Text = value
            End Set
        End Property
    End Class

    ''' <summary>The ribbon as one tool strip; EndInit lays out its pages, groups and items.</summary>
    Public Class RibbonControl
        Inherits ToolStrip
        Implements ISupportInitialize
        ''' <summary>
        ''' ApplicationButtonText, RibbonStyle, ShowApplicationButton, StatusBar and ToolbarLocation
        ''' are only stored and nothing here reads them, whereas DevExpress draws the ribbon by
        ''' them.
        ''' </summary>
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
            LayoutStyle = ToolStripLayoutStyle.Flow
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        ''' <summary>
        ''' Pages, groups and items reach the strip only here, as they stand at this call, so
        ''' anything added afterwards never shows, unlike the DevExpress ribbon, which shows pages
        ''' added at run time.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each page In Pages
                MyBase.Items.Add(page.Label)
                For Each group In page.Groups
                    MyBase.Items.Add(New ToolStripSeparator)
                    MyBase.Items.Add(group.Label)
                    For Each item In group.ItemLinks
                        If group.ItemLinks.BeginGroups.Contains(item) Then MyBase.Items.Add(New ToolStripSeparator)
                        MyBase.Items.Add(item.NewLink(False))
                    Next
                Next
            Next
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

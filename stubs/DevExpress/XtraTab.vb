' Stand-in for DevExpress.XtraTab (DevExpress WinForms tab control) on a Windows Forms TabControl:
' a page whose PageVisible is False is taken off the strip and put back in its place when shown.
Imports DevExpress.Utils

Namespace DevExpress.XtraTab
    ''' <summary>
    ''' In DevExpress the header appearance styles only the tab headers, but EndInit here copies
    ''' that font to the whole TabControl, so the pages and their child controls take it too.
    ''' </summary>
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Public ReadOnly Property AppearancePage As New PageAppearance
        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection

        Public Sub New()
            TabPages = New XtraTabPageCollection(Me)
            ImageList = New ImageList()
        End Sub

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If MyBase.TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        Friend Sub ShowPages()
            Dim selected = SelectedTab
            MyBase.TabPages.Clear()
            For Each page In TabPages.Where(Function(p) p.PageVisible)
                MyBase.TabPages.Add(page)
            Next
            If selected IsNot Nothing AndAlso MyBase.TabPages.Contains(selected) Then SelectedTab = selected
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Font = If(AppearancePage.Header.Options.UseFont, AppearancePage.Header.Font, Font)
        End Sub

        Public Class PageAppearance
            Public ReadOnly Property Header As New AppearanceObject
        End Class
    End Class

    Public Class XtraTabPageCollection
        Inherits List(Of XtraTabPage)
        Private ReadOnly m_Owner As XtraTabControl
        Friend Sub New(owner As XtraTabControl)
            m_Owner = owner
        End Sub
        Public Shadows Sub AddRange(pages As XtraTabPage())
            For Each page In pages
                page.Owner = m_Owner
                Add(page)
            Next
            m_Owner.ShowPages()
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage
        Private m_PageVisible As Boolean = True
        Private m_Image As Image
        Friend Owner As XtraTabControl

        Public Property PageVisible As Boolean
            Get
                Return m_PageVisible
            End Get
            Set(value As Boolean)
                m_PageVisible = value
                If Owner IsNot Nothing Then Owner.ShowPages()
            End Set
        End Property

        ''' <summary>
        ''' An Image set before AddRange gives the page its Owner is stored but never shown. Each
        ''' later set appends another copy to the ImageList; DevExpress shows the page image without
        ''' any of this.
        ''' </summary>
        Public Property Image As Image
            Get
                Return m_Image
            End Get
            Set(value As Image)
                m_Image = value
                If Owner IsNot Nothing AndAlso value IsNot Nothing Then
                    Owner.ImageList.Images.Add(value)
                    ImageIndex = Owner.ImageList.Images.Count - 1
                End If
            End Set
        End Property
    End Class
End Namespace

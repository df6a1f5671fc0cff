' Stand-in for DevExpress.XtraNavBar (DevExpress WinForms navigation bar), which no package
' registry serves. The bar is a Windows Forms TreeView: each group a top node, each item linked to a
' group a node under it; a changed Caption shows on its nodes.
Namespace DevExpress.XtraNavBar
    Public Class NavBarGroup
        Inherits Component
        Friend ReadOnly Node As New TreeNode
        Public Property Name As String
        Public ReadOnly Property ItemLinks As New NavItemLinkCollection(Me)
        Public Property Caption As String
            Get
                Return Node.Text
            End Get
            Set(value As String)
                Node.Text = value
            End Set
        End Property
    End Class

    ''' <summary>The items shown under a group.</summary>
    Public Class NavItemLinkCollection
        Inherits ObjectModel.Collection(Of NavBarItem)
        Private ReadOnly m_Group As NavBarGroup
        Friend Sub New(group As NavBarGroup)
            m_Group = group
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As NavBarItem)
            MyBase.InsertItem(index, item)
            Dim node As New TreeNode(item.Caption)
            item.Nodes.Add(node)
            m_Group.Node.Nodes.Insert(index, node)
        End Sub
    End Class

    Public Class NavBarItem
        Inherits Component
        Private m_Caption As String
        Friend ReadOnly Nodes As New List(Of TreeNode)
        Public Property Name As String
        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                For Each node In Nodes
                    node.Text = value
                Next
            End Set
        End Property
    End Class

    Public Class NavGroupCollection
        Inherits ObjectModel.Collection(Of NavBarGroup)
        Private ReadOnly m_Owner As NavBarControl
        Friend Sub New(owner As NavBarControl)
            m_Owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, group As NavBarGroup)
            MyBase.InsertItem(index, group)
            m_Owner.Nodes.Insert(index, group.Node)
            group.Node.Expand()
        End Sub
    End Class

    Public Class NavBarControl
        Inherits TreeView
        Public ReadOnly Property Groups As NavGroupCollection
        Public ReadOnly Property Items As New List(Of NavBarItem)
        Public Sub New()
            Groups = New NavGroupCollection(Me)
        End Sub
    End Class
End Namespace

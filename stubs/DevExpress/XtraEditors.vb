' Stand-in for DevExpress.XtraEditors (DevExpress WinForms editors): each editor is the nearest
' Windows Forms control doing the same work.
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors
    Public Class XtraForm
        Inherits Form
        Public ReadOnly Property Appearance As AppearanceObject
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Public Sub New()
            Appearance = New AppearanceObject(Me)
            LookAndFeel = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button
        Public ReadOnly Property Appearance As AppearanceObject
        Public Sub New()
            Appearance = New AppearanceObject(Me)
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SplitContainerControl
        Inherits SplitContainer
        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(value As Integer)
                SplitterDistance = value
            End Set
        End Property
    End Class

    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As AppearanceObject
        Public Sub New()
            Appearance = New AppearanceObject(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A multi-line text box whose EditValue is its text.</summary>
    Public Class MemoEdit
        Inherits TextBox
        Public ReadOnly Property Properties As Repository.RepositoryItemMemoEdit
        Public Property UseOptimizedRendering As Boolean
        Public Sub New()
            Multiline = True
            ScrollBars = ScrollBars.Vertical
            Properties = New Repository.RepositoryItemMemoEdit(Me)
        End Sub
        ''' <summary>
        ''' EditValue reads back the Text, so an EditValue set to Nothing reads back as an empty
        ''' string. In DevExpress, EditValue keeps Nothing.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Class ImageComboBoxItem
        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>An in-place editor's settings, given to a grid column as its ColumnEdit.</summary>
    Public Class RepositoryItem
        Inherits Component
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Property PasswordChar As Char
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemTextEdit
        Public Property TextEditStyle As Controls.TextEditStyles
        Public ReadOnly Property Items As New List(Of Object)
    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemTextEdit
        Public Property SmallImages As Object
        Public ReadOnly Property Items As New List(Of Controls.ImageComboBoxItem)
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
        Implements ISupportInitialize
        Private ReadOnly m_Owner As TextBox
        Public ReadOnly Property Appearance As AppearanceObject
        Friend Sub New(owner As TextBox)
            m_Owner = owner
            Appearance = New AppearanceObject(owner)
        End Sub
        Public Property [ReadOnly] As Boolean
            Get
                Return m_Owner.ReadOnly
            End Get
            Set(value As Boolean)
                m_Owner.ReadOnly = value
            End Set
        End Property
        ''' <summary>
        ''' Only NoBorder survives. Every other style is shown as a Fixed3D border and reads back as
        ''' Default, whereas DevExpress keeps the style that was set.
        ''' </summary>
        Public Property BorderStyle As Controls.BorderStyles
            Get
                Return If(m_Owner.BorderStyle = Windows.Forms.BorderStyle.None, Controls.BorderStyles.NoBorder, Controls.BorderStyles.Default)
            End Get
            Set(value As Controls.BorderStyles)
                m_Owner.BorderStyle = If(value = Controls.BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.Fixed3D)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

' Stand-in for DevExpress.XtraGrid (DevExpress WinForms grid): GridControl hosts a Windows Forms
' DataGridView, and GridView builds its columns from the bound list, so a grid never shown still
' knows its columns and rows.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraGrid
    Partial Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize
        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
        Private m_MainView As Views.Base.BaseView
        Private m_DataSource As Object
        Public ReadOnly Property ViewCollection As New List(Of Views.Base.BaseView)
        Public ReadOnly Property EmbeddedNavigator As New ControlNavigator
        ''' <summary>
        ''' This is stored only. No navigator is shown, and the Append and Remove buttons change
        ''' nothing, whereas in DevExpress true shows the embedded navigator under the grid.
        ''' </summary>
        Public Property UseEmbeddedNavigator As Boolean

        Public Sub New()
            Controls.Add(Grid)
        End Sub

        Public Property MainView As Views.Base.BaseView
            Get
                Return m_MainView
            End Get
            Set(value As Views.Base.BaseView)
                m_MainView = value
                If value IsNot Nothing Then value.GridControl = Me
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                Dim view = TryCast(m_MainView, Views.Grid.GridView)
                ' Columns and rows are built only when MainView is already a GridView. A
                ' DataSource set before the view is never bound to it, whereas DevExpress shows
                ' the data once the view is assigned.
                If view IsNot Nothing Then view.Bind(value)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Class ControlNavigator
            Public ReadOnly Property Buttons As New NavigatorButtons
        End Class
        Public Class NavigatorButtons
            Public ReadOnly Property Append As New NavigatorButton
            Public ReadOnly Property Remove As New NavigatorButton
        End Class
        Public Class NavigatorButton
            Public Property Visible As Boolean = True
        End Class
    End Class

    Namespace Columns
        Public Class OptionsColumn
            Private ReadOnly m_Column As GridColumn
            Friend Sub New(column As GridColumn)
                m_Column = column
            End Sub
            Public Property AllowEdit As Boolean
                Get
                    Return Not m_Column.GridColumn.ReadOnly
                End Get
                Set(value As Boolean)
                    m_Column.GridColumn.ReadOnly = Not value
                End Set
            End Property
            Public Property FixedWidth As Boolean
                Get
                    Return m_Column.GridColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                End Get
                Set(value As Boolean)
                    m_Column.GridColumn.AutoSizeMode = If(value, DataGridViewAutoSizeColumnMode.None, DataGridViewAutoSizeColumnMode.NotSet)
                End Set
            End Property
            Public Property AllowSize As Boolean
                Get
                    Return m_Column.GridColumn.Resizable <> DataGridViewTriState.False
                End Get
                Set(value As Boolean)
                    m_Column.GridColumn.Resizable = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
                End Set
            End Property
        End Class

        ''' <summary>One field of the bound rows, shown as one DataGridView column.</summary>
        Public Class GridColumn
            Friend ReadOnly GridColumn As DataGridViewColumn
            Friend ReadOnly Descriptor As PropertyDescriptor
            Public ReadOnly Property OptionsColumn As OptionsColumn
            Public Property ColumnEdit As RepositoryItem

            Friend Sub New(descriptor As PropertyDescriptor)
                Me.Descriptor = descriptor
                GridColumn = New DataGridViewTextBoxColumn With {.Name = descriptor.Name, .DataPropertyName = descriptor.Name,
                    .HeaderText = descriptor.DisplayName, .ReadOnly = descriptor.IsReadOnly}
                OptionsColumn = New OptionsColumn(Me)
            End Sub

            Public ReadOnly Property FieldName As String
                Get
                    Return Descriptor.Name
                End Get
            End Property
            Public ReadOnly Property Caption As String
                Get
                    Return GridColumn.HeaderText
                End Get
            End Property
            Public Property Visible As Boolean
                Get
                    Return GridColumn.Visible
                End Get
                Set(value As Boolean)
                    GridColumn.Visible = value
                End Set
            End Property
            Public Property Width As Integer
                Get
                    Return GridColumn.Width
                End Get
                Set(value As Integer)
                    GridColumn.Width = value
                End Set
            End Property

            ''' <summary>Widens the column to its longest shown text or its caption.</summary>
            Public Sub BestFit()
                Dim font = If(GridColumn.DataGridView IsNot Nothing, GridColumn.DataGridView.Font, Control.DefaultFont)
                Dim widest = TextRenderer.MeasureText(Caption, font).Width
                Dim view = TryCast(GridColumn.Tag, Views.Grid.GridView)
                If view IsNot Nothing Then
                    For row = 0 To view.RowCount - 1
                        widest = Math.Max(widest, TextRenderer.MeasureText(view.GetRowCellDisplayText(row, FieldName), font).Width)
                    Next
                End If
                GridColumn.Width = widest + 12
                GridColumn.FillWeight = widest + 12
            End Sub
        End Class

        Public Class GridColumnCollection
            Inherits List(Of GridColumn)
            Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
                Get
                    Return Me.FirstOrDefault(Function(c) c.FieldName = fieldName)
                End Get
            End Property
        End Class
    End Namespace

    Namespace Views.Base
        Public Enum ShowFilterPanelMode
            [Default]
            ShowAlways
            Never
        End Enum

        Public Class BaseView
            Inherits Component
            Implements ISupportInitialize
            Public Property Name As String
            Public Overridable Property GridControl As GridControl
            Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            End Sub
            Public Sub EndInit() Implements ISupportInitialize.EndInit
            End Sub
        End Class
    End Namespace

    Namespace Views.Grid
        ''' <summary>
        ''' AutoWidth is stored only, since this stub prints nothing.
        ''' </summary>
        Public Class GridOptionsPrint
            Public Property AutoWidth As Boolean = True
        End Class
        Public Class GridOptionsBehavior
            Public Property Editable As Boolean = True
        End Class
        ''' <summary>
        ''' Both settings are stored only, and the DataGridView keeps its own focus and selection
        ''' colours. In DevExpress they change how the focused cell and the selection of an
        ''' unfocused grid are drawn.
        ''' </summary>
        Public Class GridOptionsSelection
            Public Property EnableAppearanceFocusedCell As Boolean = True
            Public Property EnableAppearanceHideSelection As Boolean = True
        End Class
        ''' <summary>
        ''' FocusedRow is never applied to the DataGridView, so its settings change nothing on
        ''' screen.
        ''' </summary>
        Public Class GridViewAppearances
            Public ReadOnly Property FocusedRow As New AppearanceObject
        End Class

        ''' <summary>The rows and columns of the bound list, shown in the GridControl's DataGridView.</summary>
        Partial Public Class GridView
            Inherits Base.BaseView
            Private m_List As IList
            Public ReadOnly Property Columns As New Columns.GridColumnCollection
            Public ReadOnly Property OptionsView As New GridOptionsView(Me)
            Public ReadOnly Property OptionsPrint As New GridOptionsPrint
            Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
            Public ReadOnly Property OptionsSelection As New GridOptionsSelection
            Public ReadOnly Property Appearance As New GridViewAppearances
            Public Event ShowingEditor As CancelEventHandler

            Private ReadOnly Property Grid As DataGridView
                Get
                    Return GridControl.Grid
                End Get
            End Property

            Public Overrides Property GridControl As GridControl
                Get
                    Return MyBase.GridControl
                End Get
                Set(value As GridControl)
                    If MyBase.GridControl Is value Then Return
                    MyBase.GridControl = value
                    AddHandler value.Grid.CellBeginEdit, AddressOf Grid_CellBeginEdit
                    AddHandler value.Grid.CellFormatting, AddressOf Grid_CellFormatting
                    AddHandler value.Grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
                    AttachViewOptions(value)
                End Set
            End Property

            Friend Sub Bind(source As Object)
                ResetFilterRow()
                ' Each bind drops the previous columns along with their visibility, width and
                ' ColumnEdit. DevExpress keeps a view's existing columns when the data source
                ' changes.
                Columns.Clear()
                Grid.Columns.Clear()
                Grid.DataSource = Nothing
                m_List = If(source Is Nothing, Nothing, ListBindingHelper.GetList(source))
                If source Is Nothing Then Return
                For Each descriptor As PropertyDescriptor In ListBindingHelper.GetListItemProperties(source)
                    Dim column As New Columns.GridColumn(descriptor)
                    column.GridColumn.Tag = Me
                    ' Editable is read only here, when the columns are built. Changing it after
                    ' binding leaves the columns as they are, whereas DevExpress applies it at
                    ' once.
                    If Not OptionsBehavior.Editable Then column.GridColumn.ReadOnly = True
                    Columns.Add(column)
                    Grid.Columns.Add(column.GridColumn)
                Next
                Grid.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                Grid.DataSource = source
            End Sub

            Public ReadOnly Property RowCount As Integer
                Get
                    Return If(m_List Is Nothing, 0, m_List.Count)
                End Get
            End Property

            ''' <summary>
            ''' This is the DataGridView row index, or -1 when there is no current cell, where
            ''' DevExpress gives GridControl.InvalidRowHandle.
            ''' </summary>
            Public ReadOnly Property FocusedRowHandle As Integer
                Get
                    Return If(Grid.CurrentCell Is Nothing, -1, Grid.CurrentCell.RowIndex)
                End Get
            End Property

            Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
                Dim column = Columns(fieldName)
                If column Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= RowCount Then Return Nothing
                Return column.Descriptor.GetValue(m_List(rowHandle))
            End Function

            ''' <summary>The cell's text as the grid shows it: an image combo shows its caption, a password stars.</summary>
            Public Function GetRowCellDisplayText(rowHandle As Integer, fieldName As String) As String
                Dim value = GetRowCellValue(rowHandle, fieldName)
                Return DisplayText(Columns(fieldName), value)
            End Function

            Private Function DisplayText(column As Columns.GridColumn, value As Object) As String
                Dim text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString())
                Dim imageCombo = TryCast(column.ColumnEdit, RepositoryItemImageComboBox)
                If imageCombo IsNot Nothing Then
                    Dim item = imageCombo.Items.FirstOrDefault(Function(i) Object.Equals(i.Value, value))
                    If item IsNot Nothing Then Return item.Description
                End If
                Dim textEdit = TryCast(column.ColumnEdit, RepositoryItemTextEdit)
                If textEdit IsNot Nothing AndAlso textEdit.PasswordChar <> Nothing Then Return New String(textEdit.PasswordChar, text.Length)
                Return text
            End Function

            Public Sub BestFitColumns()
                For Each column In Columns.Where(Function(c) c.Visible)
                    column.BestFit()
                Next
            End Sub

            Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
                Dim args As New CancelEventArgs
                RaiseEvent ShowingEditor(Me, args)
                If args.Cancel Then e.Cancel = True : Return
                ' A combo editor put on the column for this row turns the cell into a drop-down list.
                Dim column = Columns.FirstOrDefault(Function(c) c.GridColumn.Index = e.ColumnIndex)
                Dim combo = TryCast(column?.ColumnEdit, RepositoryItemComboBox)
                Dim cell = Grid.Rows(e.RowIndex).Cells(e.ColumnIndex)
                ' TextEditStyle is ignored, so the cell always becomes a drop-down list that takes
                ' no typed text. In DevExpress the Standard style lets the user type a value.
                If combo IsNot Nothing AndAlso TypeOf cell IsNot DataGridViewComboBoxCell Then
                    e.Cancel = True
                    Dim comboCell As New DataGridViewComboBoxCell
                    comboCell.Items.AddRange(combo.Items.Select(Function(i) i.ToString()).ToArray())
                    Dim value = cell.Value
                    If value IsNot Nothing AndAlso Not comboCell.Items.Contains(value.ToString()) Then comboCell.Items.Add(value.ToString())
                    Grid.BeginInvoke(Sub()
                                         Grid.Rows(e.RowIndex).Cells(e.ColumnIndex) = comboCell
                                         Grid.CurrentCell = comboCell
                                         Grid.BeginEdit(True)
                                     End Sub)
                ElseIf combo Is Nothing AndAlso TypeOf cell Is DataGridViewComboBoxCell Then
                    e.Cancel = True
                    Grid.BeginInvoke(Sub()
                                         Dim textCell As New DataGridViewTextBoxCell
                                         Grid.Rows(e.RowIndex).Cells(e.ColumnIndex) = textCell
                                         Grid.CurrentCell = textCell
                                         Grid.BeginEdit(True)
                                     End Sub)
                End If
            End Sub

            Private Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
                Dim column = Columns.FirstOrDefault(Function(c) c.GridColumn.Index = e.ColumnIndex)
                If column Is Nothing OrElse column.ColumnEdit Is Nothing OrElse TypeOf column.ColumnEdit Is RepositoryItemComboBox AndAlso TypeOf column.ColumnEdit IsNot RepositoryItemImageComboBox Then Return
                e.Value = DisplayText(column, e.Value)
                e.FormattingApplied = True
            End Sub

            Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)
                Dim column = Columns.FirstOrDefault(Function(c) c.GridColumn.Index = Grid.CurrentCell.ColumnIndex)
                Dim box = TryCast(e.Control, TextBox)
                If box Is Nothing Then Return
                Dim textEdit = TryCast(column?.ColumnEdit, RepositoryItemTextEdit)
                box.PasswordChar = If(textEdit Is Nothing, Nothing, textEdit.PasswordChar)
            End Sub
        End Class
    End Namespace
End Namespace

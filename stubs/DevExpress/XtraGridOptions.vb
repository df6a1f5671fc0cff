' Stand-in for the view options of DevExpress.XtraGrid (DevExpress WinForms grid): each option acts on
' the GridControl's DataGridView. Grid lines are its cell borders; the auto filter row is a row of
' text boxes over the columns that filters the bound list; the filter panel is a bar under the grid
' showing the filter; merged cells hide the text and the line of a cell equal to the one above;
' an image combo cell shows its item's image before the caption.
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class GridOptionsView
        Private ReadOnly m_View As GridView
        Private m_ShowFilterPanelMode As Base.ShowFilterPanelMode
        Private m_ShowAutoFilterRow, m_AllowCellMerge As Boolean
        Private m_ShowHorizontalLines, m_ShowVerticalLines As Boolean
        ''' <summary>
        ''' This is stored only, so no group panel is shown. In DevExpress the default of true shows
        ''' one above the column headers.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        ''' <summary>
        ''' This is read only when the view binds, so changing it afterwards does not resize the
        ''' columns. DevExpress applies it at once.
        ''' </summary>
        Public Property ColumnAutoWidth As Boolean = True

        Friend Sub New(view As GridView)
            m_View = view
            m_ShowHorizontalLines = True
            m_ShowVerticalLines = True
        End Sub

        Private Sub [Set](Of T)(ByRef field As T, value As T)
            field = value
            m_View.ApplyViewOptions()
        End Sub

        Public Property ShowFilterPanelMode As Base.ShowFilterPanelMode
            Get
                Return m_ShowFilterPanelMode
            End Get
            Set(value As Base.ShowFilterPanelMode)
                [Set](m_ShowFilterPanelMode, value)
            End Set
        End Property
        Public Property ShowAutoFilterRow As Boolean
            Get
                Return m_ShowAutoFilterRow
            End Get
            Set(value As Boolean)
                [Set](m_ShowAutoFilterRow, value)
            End Set
        End Property
        Public Property AllowCellMerge As Boolean
            Get
                Return m_AllowCellMerge
            End Get
            Set(value As Boolean)
                [Set](m_AllowCellMerge, value)
            End Set
        End Property
        Public Property ShowHorizontalLines As Boolean
            Get
                Return m_ShowHorizontalLines
            End Get
            Set(value As Boolean)
                [Set](m_ShowHorizontalLines, value)
            End Set
        End Property
        Public Property ShowVerticalLines As Boolean
            Get
                Return m_ShowVerticalLines
            End Get
            Set(value As Boolean)
                [Set](m_ShowVerticalLines, value)
            End Set
        End Property
    End Class

    Partial Public Class GridView
        Private ReadOnly m_FilterRow As New Panel With {.Dock = DockStyle.Top, .Height = 22, .Visible = False}
        Private ReadOnly m_FilterPanel As New Label With {.Dock = DockStyle.Bottom, .Height = 20, .Visible = False,
            .BorderStyle = BorderStyle.FixedSingle, .TextAlign = ContentAlignment.MiddleLeft}

        Private Sub AttachViewOptions(control As GridControl)
            control.Controls.Add(m_FilterRow)
            control.Controls.Add(m_FilterPanel)
            AddHandler control.Grid.CellPainting, AddressOf Grid_CellPainting
            AddHandler control.Grid.DataBindingComplete, Sub() LayoutFilterRow()
            AddHandler control.Grid.ColumnWidthChanged, Sub() LayoutFilterRow()
            AddHandler control.Grid.Scroll, Sub() LayoutFilterRow()
            AddHandler control.Grid.SizeChanged, Sub() LayoutFilterRow()
            ApplyViewOptions()
        End Sub

        Friend Sub ApplyViewOptions()
            If GridControl Is Nothing Then Return
            With OptionsView
                Grid.CellBorderStyle = If(.ShowHorizontalLines, If(.ShowVerticalLines, DataGridViewCellBorderStyle.Single, DataGridViewCellBorderStyle.SingleHorizontal),
                                          If(.ShowVerticalLines, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.None))
                m_FilterRow.Visible = .ShowAutoFilterRow
                m_FilterPanel.Visible = .ShowFilterPanelMode = Base.ShowFilterPanelMode.ShowAlways OrElse
                    .ShowFilterPanelMode = Base.ShowFilterPanelMode.Default AndAlso m_FilterPanel.Text <> ""
            End With
            LayoutFilterRow()
            Grid.Invalidate()
        End Sub

        Private Sub ResetFilterRow()
            m_FilterRow.Controls.Clear()
            m_FilterPanel.Text = ""
        End Sub

        ''' <summary>One filter box over each shown column.</summary>
        Private Sub LayoutFilterRow()
            If m_FilterRow.Controls.Count <> Columns.Count Then
                m_FilterRow.Controls.Clear()
                For Each column In Columns
                    Dim box As New TextBox With {.Tag = column}
                    AddHandler box.TextChanged, AddressOf ApplyFilter
                    m_FilterRow.Controls.Add(box)
                Next
            End If
            For Each box As TextBox In m_FilterRow.Controls
                Dim column = CType(box.Tag, Columns.GridColumn)
                Dim cell = Grid.GetColumnDisplayRectangle(column.GridColumn.Index, False)
                box.Visible = column.Visible AndAlso cell.Width > 0
                box.SetBounds(cell.X, 0, cell.Width, m_FilterRow.Height)
            Next
        End Sub

        ''' <summary>Keeps the rows whose value begins with the box's text (for an image combo, whose caption does).</summary>
        Private Sub ApplyFilter(sender As Object, e As EventArgs)
            Dim terms As New List(Of String)
            For Each box As TextBox In m_FilterRow.Controls
                If box.Text = "" Then Continue For
                Dim column = CType(box.Tag, Columns.GridColumn)
                Dim field = "[" & column.FieldName.Replace("\", "\\").Replace("]", "\]") & "]"
                Dim combo = TryCast(column.ColumnEdit, RepositoryItemImageComboBox)
                If combo Is Nothing Then
                    terms.Add("Convert(" & field & ", 'System.String') LIKE '" & Regex.Replace(box.Text, "[*%\[\]]", "[$0]").Replace("'", "''") & "*'")
                Else
                    Dim values = combo.Items.Where(Function(i) i.Description.StartsWith(box.Text, StringComparison.CurrentCultureIgnoreCase)).
                        Select(Function(i) field & " = '" & i.Value.ToString().Replace("'", "''") & "'").ToList()
                    terms.Add("(" & If(values.Count = 0, "1 = 0", String.Join(" OR ", values)) & ")")
                End If
            Next
            Dim list = TryCast(m_List, IBindingListView)
            ' Filtering works only on a list that implements IBindingListView and supports
            ' filtering. For any other list the boxes do nothing, whereas DevExpress filters any
            ' bound list itself.
            If list Is Nothing OrElse Not list.SupportsFiltering Then Return
            Grid.CurrentCell = Nothing
            list.Filter = String.Join(" AND ", terms)
            m_FilterPanel.Text = list.Filter
            ApplyViewOptions()
        End Sub

        Private Function SameAsAbove(row As Integer, column As Integer) As Boolean
            Return row > 0 AndAlso row < Grid.RowCount AndAlso
                Object.Equals(Grid.Rows(row).Cells(column).FormattedValue, Grid.Rows(row - 1).Cells(column).FormattedValue)
        End Function

        Private Sub Grid_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim parts = e.PaintParts
            If OptionsView.AllowCellMerge Then
                ' A run of equal cells is drawn as one: the text once, no line inside the run.
                If SameAsAbove(e.RowIndex + 1, e.ColumnIndex) Then e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                If SameAsAbove(e.RowIndex, e.ColumnIndex) Then parts = parts And Not DataGridViewPaintParts.ContentForeground
            End If
            Dim column = Columns.FirstOrDefault(Function(c) c.GridColumn.Index = e.ColumnIndex)
            Dim combo = TryCast(column?.ColumnEdit, RepositoryItemImageComboBox)
            Dim item = combo?.Items.FirstOrDefault(Function(i) Object.Equals(i.Value, e.Value))
            Dim images = TryCast(combo?.SmallImages, ImageList)
            If item Is Nothing OrElse images Is Nothing OrElse item.ImageIndex < 0 OrElse item.ImageIndex >= images.Images.Count OrElse
                (parts And DataGridViewPaintParts.ContentForeground) = 0 Then
                If parts = e.PaintParts Then Return
                e.Paint(e.ClipBounds, parts)
            Else
                e.Paint(e.ClipBounds, parts And Not DataGridViewPaintParts.ContentForeground)
                Dim image = images.Images(item.ImageIndex)
                Dim bounds = e.CellBounds
                e.Graphics.DrawImage(image, bounds.X + 2, bounds.Y + (bounds.Height - image.Height) \ 2, image.Width, image.Height)
                bounds = New Rectangle(bounds.X + image.Width + 4, bounds.Y, Math.Max(0, bounds.Width - image.Width - 4), bounds.Height)
                Dim selected = (e.State And DataGridViewElementStates.Selected) <> 0
                TextRenderer.DrawText(e.Graphics, item.Description, e.CellStyle.Font, bounds, If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor),
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End If
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Rows are grouped only by a grouped column, and no column is grouped here, so there are no
        ''' group rows to collapse or expand.
        ''' </summary>
        Public Sub CollapseAllGroups()
        End Sub
        Public Sub ExpandAllGroups()
        End Sub
    End Class
End Namespace

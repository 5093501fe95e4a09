' Stand-in for the PureComponents EntrySet LightGrid: a DataGridView in virtual mode over a DataView.
Imports PureComponents.EntrySet

Namespace PureComponents.EntrySet.Lists

    Public Enum LightGridSelectionMode
        Row
        MultiRow
        FullSelect
        FullRowSelect
        FullRowsSelectable
        Unrestricted
    End Enum
    Public Enum LightGridStatusRowMode
        Text
        [Static]
        ShowRowHeaderStatus
        ShowAlways
        Separate
        QuickInfo
        ItemNumeration
    End Enum
    Public Enum LightGridTrackingMode
        None
        Row
        Cell
    End Enum
    Public Enum LightGridColumnDataType
        [String]
        Numeric
        [Date]
        [Boolean]
        [Object]
    End Enum
    Public Enum SortDirection
        Ascending
        Descending
    End Enum

    Public Class LightGridBackgroundStyle : Inherits StyleBase : End Class
    Public Class LightGridBandStyle : Inherits StyleBase : End Class
    Public Class LightGridColumnHeaderStyle : Inherits StyleBase : End Class
    Public Class LightGridFilterStyle : Inherits StyleBase : End Class
    Public Class LightGridHeaderStyle : Inherits StyleBase : End Class
    Public Class LightGridListNavigatorStyle : Inherits StyleBase : End Class
    Public Class LightGridRowHeaderStyle : Inherits StyleBase : End Class
    Public Class LightGridStatusRowStyle : Inherits StyleBase : End Class
    Public Class LightGridColumnStyle : Inherits StyleBase : End Class
    Public Class LightGridCellStyle : Inherits StyleBase : End Class
    Public Class LightGridProgressBarStyle : Inherits StyleBase : End Class
    Public Class LightGridFxRowStyle
        Inherits StyleBase
        Public Property FxForeColor As Color
    End Class
    Public Class LightGridInsertStyle
        Inherits StyleBase
        Public Property LineColor As Color
    End Class
    Public Class LightGridTotalRowStyle
        Inherits StyleBase
        Public Property Width As Integer
    End Class
    Public Class LightGridListStyle
        Inherits StyleBase
        Public Property TrackingMode As LightGridTrackingMode
        Public Property AlternatingRowBackColor As Color
        Public Property RowHeight As Integer
    End Class
    Public Class LightGridStyle
        Public Property BackgroundStyle As New LightGridBackgroundStyle
        Public Property BandStyle As New LightGridBandStyle
        Public Property ColumnHeaderStyle As New LightGridColumnHeaderStyle
        Public Property FilterStyle As New LightGridFilterStyle
        Public Property FxRowStyle As New LightGridFxRowStyle
        Public Property GridHeaderStyle As New LightGridHeaderStyle
        Public Property InsertStyle As New LightGridInsertStyle
        Public Property ListNavigatorStyle As New LightGridListNavigatorStyle
        Public Property ListStyle As New LightGridListStyle
        Public Property RowHeaderStyle As New LightGridRowHeaderStyle
        Public Property StatusRowStyle As New LightGridStatusRowStyle
        Public Property TotalRowStyle As New LightGridTotalRowStyle
    End Class

    Public Class LightGridImageResources : End Class
    Public Class LightGridLocalizationEditorValidation : End Class
    Public Class LightGridLocalizationFilterRow : End Class
    Public Class LightGridLocalizationListNavigatorRow : End Class
    Public Class LightGridLocalizationTotalRow : End Class
    Public Class LightGridLocalizationFilterMenu
        Public Property FxRow As String
    End Class
    Public Class LightGridLocalization
        Public Property EditorValidation As New LightGridLocalizationEditorValidation
        Public Property FilterMenu As New LightGridLocalizationFilterMenu
        Public Property FilterRow As New LightGridLocalizationFilterRow
        Public Property ListNavigatorRow As New LightGridLocalizationListNavigatorRow
        Public Property TotalRow As New LightGridLocalizationTotalRow
    End Class
    Public Class LightGridFlag : End Class
    Public Class LightGridHighlight : End Class
    Public Class LightGridListBoxBinding : End Class

    Public Class LightGridColumnBinding
        Public Property DisplayMember As String
        Public Property ValueMember As String
        Public Property Parent As LightGrid
    End Class

    ''' <summary>A grid column; Width and Visible follow the shown column, BandVerticalIndex is its display position.</summary>
    Public Class LightGridColumn
        Friend Grid As LightGrid
        Private _width As Integer = 100, _visible As Boolean = True, _text As String = ""
        Public Property Name As String
        Public Property ColumnBinding As New LightGridColumnBinding
        Public Property ListBoxBinding As LightGridListBoxBinding
        Public Property ProgressBar As LightGridProgressBarStyle
        Public Property Style As New LightGridColumnStyle
        Public Property DataType As LightGridColumnDataType
        Public Property AllowFilterMenu As Boolean = True
        Public Property Filter As String = ""
        Public Property ImageIndex As Integer = -1
        Public Property IsSorted As Boolean
        Public Property LastSortState As SortDirection
        Public Property [ReadOnly] As Boolean
        Public Property TextAlignment As ContentAlignment
        Public Property TextCellAlignment As ContentAlignment
        Public Property Format As String
        Public Property BandHorizontalIndex As Integer
        Public Property Parent As LightGrid
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name : _text = name
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return If(Grid Is Nothing, -1, Grid.Columns.IndexOf(Me))
            End Get
        End Property
        Friend ReadOnly Property View As DataGridViewColumn
            Get
                Dim i = If(Grid Is Nothing, -1, Grid.DisplayOrder.IndexOf(Me))
                Return If(i < 0 OrElse i >= Grid.View.Columns.Count, Nothing, Grid.View.Columns(i))
            End Get
        End Property
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If View IsNot Nothing Then View.HeaderText = value
            End Set
        End Property
        Public Property Width As Integer
            Get
                If View IsNot Nothing Then _width = View.Width
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                If View IsNot Nothing Then Apply()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If View IsNot Nothing Then Apply()
            End Set
        End Property
        Public Property BandVerticalIndex As Integer
            Get
                Return If(Grid Is Nothing, -1, Grid.DisplayOrder.IndexOf(Me))
            End Get
            Set(value As Integer)
                If Grid Is Nothing Then Return
                Grid.DisplayOrder.Remove(Me)
                Grid.DisplayOrder.Insert(Math.Max(0, Math.Min(value, Grid.DisplayOrder.Count)), Me)
                Grid.Layout_()
            End Set
        End Property
        Friend Sub Apply()
            View.Width = Math.Max(_width, 2) : View.Visible = _visible AndAlso _width > 0
        End Sub
        Friend ReadOnly Property Member As String
            Get
                Return If(ColumnBinding.DisplayMember, If(ColumnBinding.ValueMember, Name))
            End Get
        End Property
    End Class

    Public Class LightGridColumnCollection
        Inherits ObjectModel.Collection(Of LightGridColumn)
        Private ReadOnly _grid As LightGrid
        Friend Sub New(g As LightGrid)
            _grid = g
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As LightGridColumn
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(c.Member, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Sub AddRange(cols As IEnumerable(Of LightGridColumn))
            For Each c In cols
                Add(c)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As LightGridColumn)
            item.Grid = _grid
            MyBase.InsertItem(index, item)
            _grid.Layout_()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _grid.Layout_()
        End Sub
    End Class

    ''' <summary>A cell; its value is read from the row's bound record unless the cell holds its own.</summary>
    Public Class LightGridCell
        Private _value As Object, _own As Boolean
        Public Property Row As LightGridRow
        Public Property Flag As LightGridFlag
        Public Property Highlight As LightGridHighlight
        Public Property Mark As Mark
        Public Property ProgressBar As LightGridProgressBarStyle
        Public Property Style As New LightGridCellStyle
        Public Property UseLocalStyle As Boolean
        Public Property ImageIndex As Integer = -1
        Public Property Parent As LightGrid
        Friend ColumnIndex As Integer
        Public ReadOnly Property Column As LightGridColumn
            Get
                Return Row.Grid.Columns(ColumnIndex)
            End Get
        End Property
        Public Property Value As Object
            Get
                Dim drv = TryCast(Row?.Value, DataRowView)
                If _own OrElse drv Is Nothing OrElse Row.Grid Is Nothing Then Return _value
                Dim m = Column.Member
                Return If(m IsNot Nothing AndAlso drv.Row.Table.Columns.Contains(m), drv(m), Nothing)
            End Get
            Set(value As Object)
                _value = value : _own = True
            End Set
        End Property
        Public Property Text As String
            Get
                Dim v = Value
                If v Is Nothing OrElse IsDBNull(v) Then Return ""
                Dim f = If(Row?.Grid Is Nothing, Nothing, Column.Format)
                If f <> "" AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(f, Nothing)
                Return v.ToString
            End Get
            Set(value As String)
                Me.Value = value
            End Set
        End Property
        Public Property Selected As Boolean
            Get
                Dim g = Row.Grid
                Return g IsNot Nothing AndAlso Row.Index >= 0 AndAlso g.View.Rows(Row.Index).Cells(g.DisplayOrder.IndexOf(Column)).Selected
            End Get
            Set(value As Boolean)
                Dim g = Row.Grid
                If g Is Nothing OrElse Row.Index < 0 Then Return
                Dim c = g.View.Rows(Row.Index).Cells(g.DisplayOrder.IndexOf(Column))
                If value AndAlso c.Visible Then g.View.CurrentCell = c
                c.Selected = value
            End Set
        End Property
    End Class

    Public Class LightGridCellCollection
        Inherits List(Of LightGridCell)
    End Class

    Public Class LightGridRow
        Friend Grid As LightGrid
        Public Property Value As Object
        Public Property Parent As LightGrid
        Public ReadOnly Property Cells As New LightGridCellCollection
        Public ReadOnly Property Index As Integer
            Get
                Return If(Grid Is Nothing, -1, Grid.Rows.IndexOf(Me))
            End Get
        End Property
        Public Property Selected As Boolean
            Get
                Return Index >= 0 AndAlso Grid.View.Rows(Index).Selected
            End Get
            Set(value As Boolean)
                If Index >= 0 Then Grid.View.Rows(Index).Selected = value
            End Set
        End Property
    End Class

    Public Class LightGridRowCollection
        Inherits List(Of LightGridRow)
        Private ReadOnly _grid As LightGrid
        Friend Sub New(g As LightGrid)
            _grid = g
        End Sub
        Public ReadOnly Property SelectedIndicies As List(Of Integer)
            Get
                Return (From r As DataGridViewRow In _grid.View.SelectedRows Select r.Index Order By Index).ToList
            End Get
        End Property
        Public Sub ClearSelection()
            _grid.View.ClearSelection()
        End Sub
        Public Shadows Sub RemoveAt(index As Integer)
            MyBase.RemoveAt(index) : _grid.View.RowCount = Count
        End Sub
        Public Shadows Sub AddRange(rows As IEnumerable(Of LightGridRow))
            For Each r In rows
                r.Grid = _grid
                For k = 0 To r.Cells.Count - 1
                    r.Cells(k).Row = r : r.Cells(k).ColumnIndex = k
                Next
                Add(r)
            Next
            _grid.View.RowCount = Count
        End Sub
    End Class

    ''' <summary>Grid that shows a DataTable or DataView through its Columns' bindings.</summary>
    Public Class LightGrid
        Inherits UserControl
        Implements ISupportInitialize
        Friend WithEvents View As New DataGridView
        Friend ReadOnly DisplayOrder As New List(Of LightGridColumn)
        Private ReadOnly _head As New System.Windows.Forms.Label With {.Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft, .BackColor = SystemColors.ControlDark, .ForeColor = Color.White}
        Private ReadOnly _status As New System.Windows.Forms.Label With {.Dock = DockStyle.Bottom, .Height = 18, .Visible = False}
        Private WithEvents _dv As DataView
        Private _src As Object, _autoCols As Boolean, _lastRow As Integer = -1, _binding, _loading As Boolean, _selMode As LightGridSelectionMode
        Public ReadOnly Property Columns As LightGridColumnCollection
        Public ReadOnly Property Rows As LightGridRowCollection
        Public Property AutoBinding As Boolean
        Public Property AllowAutomaticColumnResizing As Boolean
        Public Property AllowBanding As Boolean
        Public Property AllowCellMerge As Boolean
        Public Property AllowDataItem As Boolean
        Public Property AllowDeleting As Boolean
        Public Property AllowFixedColumnChange As Boolean
        Public Property AllowSorting As Boolean = True
        Public Property CellWordWrap As Boolean
        Public Property ImageList As ImageList
        Public Property ImageResources As New LightGridImageResources
        Public Property Localization As New LightGridLocalization
        Public Property ShowAlternateRows As Boolean
        Public Property ShowFilterRow As Boolean
        Public Property ShowFxRow As Boolean
        Public Property ShowFxText As Boolean
        Public Property ShowInsertRow As Boolean
        Public Property ShowListNavigator As Boolean
        Public Property ShowSelectedCellBorder As Boolean
        Public Property ShowTotalRow As Boolean
        Public Property StatusRowMode As LightGridStatusRowMode
        Public Property Style As New LightGridStyle

        Public Class CellClickEventArgs
            Inherits EventArgs
            Public ReadOnly Property Cell As LightGridCell
            Public Sub New(cell As LightGridCell)
                Me.Cell = cell
            End Sub
        End Class
        Public Class CellDoubleClickEventArgs
            Inherits CellClickEventArgs
            Public Sub New(cell As LightGridCell)
                MyBase.New(cell)
            End Sub
        End Class
        Public Class RowSelectedEventArgs
            Inherits CellClickEventArgs
            Public Sub New(cell As LightGridCell)
                MyBase.New(cell)
            End Sub
        End Class
        Public Class RowSelectingEventArgs
            Inherits CancelEventArgs
            Public ReadOnly Property Row As LightGridRow
            Public Sub New(row As LightGridRow)
                Me.Row = row
            End Sub
        End Class
        Public Class ChangeEventArgs
            Inherits EventArgs
            Public ReadOnly Property Row As LightGridRow
            Public Sub New(row As LightGridRow)
                Me.Row = row
            End Sub
        End Class
        Public Class ColumnBoundEventArgs
            Inherits EventArgs
            Public ReadOnly Property Column As LightGridColumn
            Public Sub New(col As LightGridColumn)
                Column = col
            End Sub
        End Class

        Public Event CellClick(source As Object, e As CellClickEventArgs)
        Public Event CellDoubleClick(source As Object, e As CellDoubleClickEventArgs)
        Public Event RowSelected(sender As Object, e As RowSelectedEventArgs)
        Public Event RowSelecting(sender As Object, e As RowSelectingEventArgs)
        Public Event RowsChange(source As Object, e As ChangeEventArgs)
        Public Event ColumnBound(sender As Object, e As ColumnBoundEventArgs)

        Public Sub New()
            Columns = New LightGridColumnCollection(Me)
            Rows = New LightGridRowCollection(Me)
            With View
                .Dock = DockStyle.Fill : .VirtualMode = True : .ReadOnly = True
                .AllowUserToAddRows = False : .AllowUserToDeleteRows = False : .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .BackgroundColor = SystemColors.Window
            End With
            Controls.Add(View) : Controls.Add(_status) : Controls.Add(_head)
        End Sub

        Public Property HeaderText As String
            Get
                Return _head.Text
            End Get
            Set(value As String)
                _head.Text = value
            End Set
        End Property
        Public Property ShowGridHeader As Boolean
            Get
                Return _head.Visible
            End Get
            Set(value As Boolean)
                _head.Visible = value
            End Set
        End Property
        Public Property StatusRowText As String
            Get
                Return _status.Text
            End Get
            Set(value As String)
                _status.Text = value
            End Set
        End Property
        Public Property ShowStatusRow As Boolean
            Get
                Return _status.Visible
            End Get
            Set(value As Boolean)
                _status.Visible = value
            End Set
        End Property
        Public Property SelectionMode As LightGridSelectionMode
            Get
                Return _selMode
            End Get
            Set(value As LightGridSelectionMode)
                _selMode = value : View.MultiSelect = value <> LightGridSelectionMode.Row
            End Set
        End Property
        Public Property ShowColumnHeader As Boolean
            Get
                Return View.ColumnHeadersVisible
            End Get
            Set(value As Boolean)
                View.ColumnHeadersVisible = value
            End Set
        End Property
        Public Property ShowRowHeader As Boolean
            Get
                Return View.RowHeadersVisible
            End Get
            Set(value As Boolean)
                View.RowHeadersVisible = value
            End Set
        End Property
        Public Property AllowEditing As Boolean
            Get
                Return Not View.ReadOnly
            End Get
            Set(value As Boolean)
                View.ReadOnly = Not value
            End Set
        End Property
        Public Property AllowColumnWidthChange As Boolean
            Get
                Return View.AllowUserToResizeColumns
            End Get
            Set(value As Boolean)
                View.AllowUserToResizeColumns = value
            End Set
        End Property
        Public Property AllowRowHeightChange As Boolean
            Get
                Return View.AllowUserToResizeRows
            End Get
            Set(value As Boolean)
                View.AllowUserToResizeRows = value
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _src
            End Get
            Set(value As Object)
                _src = value
                DataBind()
            End Set
        End Property

        ''' <summary>Builds the rows from the data source; with AutoBinding (or no columns) the columns come from the table.</summary>
        Public Sub DataBind()
            _dv = If(TryCast(_src, DataView), TryCast(_src, DataTable)?.DefaultView)
            If _dv IsNot Nothing AndAlso (AutoBinding OrElse _autoCols OrElse Columns.Count = 0) Then
                _binding = True
                Columns.Clear()
                For Each dc As DataColumn In _dv.Table.Columns
                    Dim c As New LightGridColumn(dc.ColumnName)
                    c.ColumnBinding.DisplayMember = dc.ColumnName : c.ColumnBinding.ValueMember = dc.ColumnName
                    c.DataType = If(dc.DataType Is GetType(String), LightGridColumnDataType.String, If(dc.DataType Is GetType(Date), LightGridColumnDataType.Date, If(dc.DataType Is GetType(Boolean), LightGridColumnDataType.Boolean, If(dc.DataType.IsPrimitive OrElse dc.DataType Is GetType(Decimal), LightGridColumnDataType.Numeric, LightGridColumnDataType.Object))))
                    Columns.Add(c)
                Next
                _binding = False
                _autoCols = True
                Layout_()
                For Each c In Columns
                    RaiseEvent ColumnBound(Me, New ColumnBoundEventArgs(c))
                Next
            End If
            Dim s = Columns.FirstOrDefault(Function(c) c.IsSorted)
            If _dv IsNot Nothing AndAlso s IsNot Nothing AndAlso _dv.Table.Columns.Contains(s.Member) Then _dv.Sort = "[" & s.Member & "]" & If(s.LastSortState = SortDirection.Descending, " DESC", "")
            LoadRows()
        End Sub

        Private Sub LoadRows()
            Rows.Clear()
            If _dv IsNot Nothing Then
                For Each drv As DataRowView In _dv
                    Rows.Add(NewRow(drv))
                Next
            End If
            If Style.ListStyle.RowHeight > 0 Then View.RowTemplate.Height = Style.ListStyle.RowHeight
            SetRowCount()
        End Sub

        ''' <summary>Refills the shown rows and keeps the current row without raising selection events.</summary>
        Private Sub SetRowCount()
            Dim r = If(View.CurrentCell Is Nothing, -1, View.CurrentCell.RowIndex), c = If(View.CurrentCell Is Nothing, -1, View.CurrentCell.ColumnIndex), top = View.FirstDisplayedScrollingRowIndex
            _loading = True
            Try
                View.RowCount = 0
                View.RowCount = Rows.Count
                If r >= 0 AndAlso r < Rows.Count AndAlso c >= 0 AndAlso c < View.ColumnCount AndAlso View.Columns(c).Visible Then
                    View.CurrentCell = View(c, r)
                    If top >= 0 AndAlso top < Rows.Count Then View.FirstDisplayedScrollingRowIndex = top
                ElseIf Rows.Count > 0 Then
                    View.ClearSelection()
                End If
            Finally
                _loading = False
            End Try
            _lastRow = If(View.CurrentCell Is Nothing, -1, View.CurrentCell.RowIndex)
            View.Invalidate()
        End Sub

        Private Function NewRow(value As Object) As LightGridRow
            Dim r As New LightGridRow With {.Grid = Me, .Value = value}
            For i = 0 To Columns.Count - 1
                r.Cells.Add(New LightGridCell With {.Row = r, .ColumnIndex = i})
            Next
            Return r
        End Function

        ''' <summary>Creates the shown columns from Columns.</summary>
        Friend Sub Layout_()
            If _binding Then Return
            _loading = True
            View.RowCount = 0
            View.Columns.Clear()
            DisplayOrder.RemoveAll(Function(c) Not Columns.Contains(c))
            DisplayOrder.AddRange(Columns.Except(DisplayOrder).ToList)
            For Each c In DisplayOrder
                Dim v As New DataGridViewTextBoxColumn With {.HeaderText = c.Text, .Name = c.Name, .MinimumWidth = 2, .SortMode = DataGridViewColumnSortMode.Programmatic}
                View.Columns.Add(v)
                c.Apply()
            Next
            For Each r In Rows
                While r.Cells.Count < Columns.Count
                    r.Cells.Add(New LightGridCell With {.Row = r, .ColumnIndex = r.Cells.Count})
                End While
            Next
            _loading = False
            SetRowCount()
        End Sub

        Public ReadOnly Property SelectedRow As LightGridRow
            Get
                Dim i = If(View.CurrentCell Is Nothing, -1, View.CurrentCell.RowIndex)
                Return If(i >= 0 AndAlso i < Rows.Count, Rows(i), Nothing)
            End Get
        End Property
        Public ReadOnly Property SelectedRows As List(Of LightGridRow)
            Get
                Return Rows.SelectedIndicies.Select(Function(i) Rows(i)).ToList
            End Get
        End Property

        Public Sub ScrollToRow(index As Integer)
            If index >= 0 AndAlso index < View.RowCount AndAlso Not View.Rows(index).Displayed Then View.FirstDisplayedScrollingRowIndex = index
        End Sub

        Private Sub _dv_ListChanged(sender As Object, e As ListChangedEventArgs) Handles _dv.ListChanged
            If InvokeRequired Then
                BeginInvoke(New Action(Sub() _dv_ListChanged(sender, e)))
                Return
            End If
            If e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ListChangedType.PropertyDescriptorDeleted Then Return
            If e.ListChangedType = ListChangedType.ItemChanged Then View.Invalidate() Else LoadRows()
            Dim i = e.NewIndex
            RaiseEvent RowsChange(Me, New ChangeEventArgs(If(i >= 0 AndAlso i < Rows.Count, Rows(i), Nothing)))
        End Sub

        Private Sub View_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles View.CellValueNeeded
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If c IsNot Nothing Then e.Value = c.Text
        End Sub

        Private Sub View_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles View.CellFormatting
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If c Is Nothing Then Return
            Dim col = c.Column
            Dim ls = Style.ListStyle
            If ShowAlternateRows AndAlso e.RowIndex Mod 2 = 1 AndAlso Not ls.AlternatingRowBackColor.IsEmpty Then e.CellStyle.BackColor = ls.AlternatingRowBackColor
            If ls.Font IsNot Nothing Then e.CellStyle.Font = ls.Font
            If Not c.Style.BackColor.IsEmpty Then e.CellStyle.BackColor = c.Style.BackColor
            If Not c.Style.ForeColor.IsEmpty Then e.CellStyle.ForeColor = c.Style.ForeColor
            If col.TextCellAlignment <> 0 Then e.CellStyle.Alignment = CType(CInt(col.TextCellAlignment), DataGridViewContentAlignment)
            e.CellStyle.WrapMode = If(CellWordWrap, DataGridViewTriState.True, DataGridViewTriState.False)
        End Sub

        Private Sub View_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles View.CellPainting
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If ImageList Is Nothing OrElse c Is Nothing Then Return
            Dim i = c.ImageIndex
            If i < 0 OrElse i >= ImageList.Images.Count Then Return
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            e.Graphics.DrawImage(ImageList.Images(i), e.CellBounds.X + 2, e.CellBounds.Y + (e.CellBounds.Height - ImageList.ImageSize.Height) \ 2)
            e.Graphics.DrawString(CStr(e.FormattedValue), e.CellStyle.Font, Brushes.Black, e.CellBounds.X + ImageList.ImageSize.Width + 4, e.CellBounds.Y + 2)
            e.Handled = True
        End Sub

        ''' <summary>Cell of a shown row and shown column.</summary>
        Private Function CellAt(r As Integer, v As Integer) As LightGridCell
            If r < 0 OrElse r >= Rows.Count OrElse v < 0 OrElse v >= DisplayOrder.Count Then Return Nothing
            Dim c = Columns.IndexOf(DisplayOrder(v))
            Return If(c >= 0 AndAlso c < Rows(r).Cells.Count, Rows(r).Cells(c), Nothing)
        End Function

        Private Sub View_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles View.CellClick
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If c IsNot Nothing Then RaiseEvent CellClick(Me, New CellClickEventArgs(c))
        End Sub

        Private Sub View_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles View.CellDoubleClick
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If c IsNot Nothing Then RaiseEvent CellDoubleClick(Me, New CellDoubleClickEventArgs(c))
        End Sub

        Private Sub View_SelectionChanged(sender As Object, e As EventArgs) Handles View.SelectionChanged
            Dim cc = View.CurrentCell
            If cc Is Nothing OrElse _loading Then Return
            RaiseEvent RowSelecting(Me, New RowSelectingEventArgs(If(cc.RowIndex < Rows.Count, Rows(cc.RowIndex), Nothing)))
            If cc.RowIndex <> _lastRow Then
                _lastRow = cc.RowIndex
                Dim c = CellAt(cc.RowIndex, cc.ColumnIndex)
                If c IsNot Nothing Then RaiseEvent RowSelected(Me, New RowSelectedEventArgs(c))
            End If
        End Sub

        Private Sub View_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles View.ColumnHeaderMouseClick
            If Not AllowSorting OrElse _dv Is Nothing Then Return
            Dim col = DisplayOrder(e.ColumnIndex)
            If Not _dv.Table.Columns.Contains(col.Member) Then Return
            col.LastSortState = If(col.IsSorted AndAlso col.LastSortState = SortDirection.Ascending, SortDirection.Descending, SortDirection.Ascending)
            For Each c In Columns
                c.IsSorted = c Is col
            Next
            _dv.Sort = "[" & col.Member & "]" & If(col.LastSortState = SortDirection.Descending, " DESC", "")
        End Sub

        Private Sub View_MouseWheel(sender As Object, e As MouseEventArgs) Handles View.MouseWheel
            OnMouseWheel(e)
        End Sub
        Private Sub View_DoubleClick(sender As Object, e As EventArgs) Handles View.DoubleClick
            OnDoubleClick(e)
        End Sub
        Private Sub View_Click(sender As Object, e As EventArgs) Handles View.Click
            OnClick(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

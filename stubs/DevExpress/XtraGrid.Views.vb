' Stand-in for DevExpress (XtraGrid.Views): written on System.Windows.Forms from the calls of this project's code.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevExpress.XtraGrid.Views.Base

    ''' A way of showing the rows of a GridControl; only its control's MainView is shown.
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize

        ''' <summary>
        ''' Imitates XtraGrid views on one Windows Forms DataGridView owned by the GridControl. A
        ''' ColumnView keeps a list of DataTable row indexes as its row handles, rebuilds the grid's
        ''' columns from the shown GridColumns, and fills cells on demand through CellValueNeeded. A
        ''' refresh or column rebuild asked for during initialisation, an open update or a cell
        ''' write is only flagged. It then runs from EndInit's Bind, from the EndUpdate that closes
        ''' the last update, or after CellValueChanged. Unlike the DevExpress views, there is no
        ''' sorting, grouping, format rules or card layout, and many option properties are only
        ''' stored.
        ''' </summary>
        Private fGridControl As GridControl
        Private fInit As Boolean
        Protected fUpdates As Integer

        Public Property Name As String = ""
        Public Event MouseDown As MouseEventHandler
        Public Event MouseMove As MouseEventHandler

        Public Property GridControl As GridControl
            Get
                Return fGridControl
            End Get
            Set(value As GridControl)
                If value Is fGridControl Then Return
                fGridControl = value
                Bind()
            End Set
        End Property

        ''' True while the designer initialises the view or its control, or an update is open.
        Friend ReadOnly Property IsInitializing As Boolean
            Get
                Return fInit OrElse (fGridControl IsNot Nothing AndAlso fGridControl.Initializing)
            End Get
        End Property

        ''' The DataGridView that shows this view while it is its control's MainView.
        Friend ReadOnly Property Grid As DataGridView
            Get
                If fGridControl IsNot Nothing AndAlso fGridControl.MainView Is Me Then Return fGridControl.Grid
                Return Nothing
            End Get
        End Property

        ''' Takes the control's data source and columns again.
        Friend Overridable Sub Bind()
        End Sub

        Protected Overridable Sub UpdateEnded()
        End Sub

        Public Overridable Sub RefreshData()
        End Sub

        Public Sub BeginUpdate()
            fUpdates += 1
        End Sub

        Public Sub EndUpdate()
            If fUpdates = 0 Then Return
            fUpdates -= 1
            If fUpdates = 0 Then UpdateEnded()
        End Sub

        Friend Sub RaiseMouseDown(e As MouseEventArgs)
            RaiseEvent MouseDown(Me, e)
        End Sub

        Friend Sub RaiseMouseMove(e As MouseEventArgs)
            RaiseEvent MouseMove(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            fInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            fInit = False
            Bind()
        End Sub
    End Class

    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)
    Public Delegate Sub RowFilterEventHandler(sender As Object, e As RowFilterEventArgs)

    Public Class CellValueChangedEventArgs
        Inherits EventArgs

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object

        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.Value = value
        End Sub
    End Class

    ''' Asks whether the source row ListSourceRow is shown: Visible counts only with Handled.
    Public Class RowFilterEventArgs
        Inherits EventArgs

        Public ReadOnly Property ListSourceRow As Integer
        Public Property Visible As Boolean = True
        Public Property Handled As Boolean

        Public Sub New(listSourceRow As Integer)
            Me.ListSourceRow = listSourceRow
        End Sub
    End Class

    Public Enum ShowFilterPanelMode
        [Default]
        Never
    End Enum

    ''' The filter texts typed in the auto filter row.
    Public Class ViewFilter
        Private ReadOnly fView As ColumnView

        Friend Sub New(view As ColumnView)
            fView = view
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return fView.Filters.Values.Where(Function(s) s <> "").Count()
            End Get
        End Property
    End Class

    ''' A view of rows and columns. Row handles are the positions of the shown rows; each stands
    ''' for one row of the bound DataTable.
    Public Class ColumnView
        Inherits BaseView

        Private fTable As DataTable
        Private fRows As New List(Of Integer)
        Private fDirty, fColsDirty, fPushing As Boolean
        Friend ReadOnly Filters As New Dictionary(Of GridColumn, String)

        Public ReadOnly Property Columns As GridColumnCollection
        ''' <summary>
        ''' Always empty in this stub and nothing adds to it, since the grid cannot be sorted here,
        ''' unlike the DevExpress view, which lists the columns it sorts by.
        ''' </summary>
        Public ReadOnly Property SortedColumns As New GridColumnReadOnlyCollection(New List(Of GridColumn))
        Public ReadOnly Property ActiveFilter As ViewFilter

        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CustomRowFilter As RowFilterEventHandler

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            ActiveFilter = New ViewFilter(Me)
        End Sub

        Protected Overridable Function IsEditable() As Boolean
            Return True
        End Function

        Protected Overridable Function IsMultiSelect() As Boolean
            Return False
        End Function

        Protected Overridable Function ShowsFilterRow() As Boolean
            Return False
        End Function

        ''' Sets the look of the cells of a shown row.
        Protected Overridable Sub StyleRow(rowHandle As Integer, style As DataGridViewCellStyle)
        End Sub

        ''' Sets what a grid shows that the columns do not say.
        Protected Overridable Sub StyleGrid(g As DataGridView)
        End Sub

#Region "Data"

        Friend Overrides Sub Bind()
            Dim t = If(Grid IsNot Nothing, GridControl.SourceTable(), Nothing)
            If t IsNot fTable Then
                If fTable IsNot Nothing Then
                    RemoveHandler fTable.RowChanged, AddressOf TableRowChanged
                    RemoveHandler fTable.RowDeleted, AddressOf TableRowChanged
                    RemoveHandler fTable.TableCleared, AddressOf TableCleared
                End If
                fTable = t
                If t IsNot Nothing Then
                    AddHandler t.RowChanged, AddressOf TableRowChanged
                    AddHandler t.RowDeleted, AddressOf TableRowChanged
                    AddHandler t.TableCleared, AddressOf TableCleared
                End If
            End If
            SyncColumns()
            RefreshData()
        End Sub

        Private Sub TableRowChanged(sender As Object, e As DataRowChangeEventArgs)
            RefreshData()
        End Sub

        Private Sub TableCleared(sender As Object, e As DataTableClearEventArgs)
            RefreshData()
        End Sub

        Protected Overrides Sub UpdateEnded()
            If fColsDirty Then SyncColumns()
            If fDirty Then RefreshData()
        End Sub

        ''' Filters the source rows again: CustomRowFilter first, then the auto filter row.
        Public Overrides Sub RefreshData()
            If IsInitializing OrElse fUpdates > 0 OrElse fPushing Then
                fDirty = True
                Return
            End If
            fDirty = False
            Dim list As New List(Of Integer)
            If fTable IsNot Nothing Then
                For i = 0 To fTable.Rows.Count - 1
                    Dim r = fTable.Rows(i)
                    If r.RowState = DataRowState.Deleted OrElse r.RowState = DataRowState.Detached Then Continue For
                    Dim e As New RowFilterEventArgs(i)
                    RaiseEvent CustomRowFilter(Me, e)
                    If If(e.Handled, e.Visible, PassesFilterRow(r)) Then list.Add(i)
                Next
            End If
            Dim same = list.SequenceEqual(fRows)
            fRows = list
            Dim g = Grid
            If g Is Nothing OrElse g.Columns.Count = 0 Then Return
            If Not same Then
                If g.IsCurrentCellInEditMode Then g.CancelEdit()
                EndComboEdit(False)
            End If
            If g.RowCount <> fRows.Count Then g.RowCount = fRows.Count
            If Not same Then g.ClearSelection()
            g.Invalidate()
        End Sub

        Private Function PassesFilterRow(r As DataRow) As Boolean
            If Not ShowsFilterRow() Then Return True
            For Each kv In Filters
                If kv.Value = "" OrElse Not r.Table.Columns.Contains(kv.Key.FieldName) Then Continue For
                Dim s = Convert.ToString(r(kv.Key.FieldName))
                If s.IndexOf(kv.Value, StringComparison.CurrentCultureIgnoreCase) < 0 Then Return False
            Next
            Return True
        End Function

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return fRows.Count
            End Get
        End Property

        Public Function IsDataRow(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < fRows.Count
        End Function

        Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
            Return If(IsDataRow(rowHandle), fRows(rowHandle), -1)
        End Function

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Dim i = GetDataSourceRowIndex(rowHandle)
            If fTable Is Nothing OrElse i < 0 OrElse i >= fTable.Rows.Count Then Return Nothing
            Return fTable.Rows(i)
        End Function

        Public Function GetRow(rowHandle As Integer) As Object
            ' Returns the DataRow itself, whereas DevExpress GetRow gives a DataRowView for a
            ' DataTable source, so a cast that works here can fail against the library.
            Return GetDataRow(rowHandle)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Return GetRowCellValue(rowHandle, column.FieldName)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim r = GetDataRow(rowHandle)
            If r Is Nothing OrElse r.RowState = DataRowState.Deleted OrElse Not r.Table.Columns.Contains(fieldName) Then Return Nothing
            Return r(fieldName)
        End Function

#End Region

#Region "Selection"

        ''' The selected row handles in order; without MultiSelect, the focused row.
        Public Function GetSelectedRows() As Integer()
            Dim g = Grid
            Dim s As New SortedSet(Of Integer)
            If g IsNot Nothing Then
                If IsMultiSelect() Then
                    For Each r As DataGridViewRow In g.SelectedRows
                        s.Add(r.Index)
                    Next
                    For Each c As DataGridViewCell In g.SelectedCells
                        s.Add(c.RowIndex)
                    Next
                ElseIf g.CurrentCell IsNot Nothing Then
                    s.Add(g.CurrentCell.RowIndex)
                End If
            End If
            s.RemoveWhere(Function(i) Not IsDataRow(i))
            Return s.ToArray()
        End Function

        Public Property FocusedRowHandle As Integer
            Get
                Dim g = Grid
                If g Is Nothing OrElse g.CurrentCell Is Nothing Then Return -1
                Return g.CurrentCell.RowIndex
            End Get
            Set(value As Integer)
                Dim g = Grid
                If g Is Nothing OrElse Not IsDataRow(value) OrElse g.Columns.Count = 0 Then Return
                g.CurrentCell = g.Rows(value).Cells(If(g.CurrentCell Is Nothing, 0, g.CurrentCell.ColumnIndex))
            End Set
        End Property

        Public Sub SelectRow(rowHandle As Integer)
            If Grid IsNot Nothing AndAlso IsDataRow(rowHandle) AndAlso Grid.Columns.Count > 0 Then Grid.Rows(rowHandle).Selected = True
        End Sub

        Public Sub ClearSelection()
            If Grid IsNot Nothing Then Grid.ClearSelection()
        End Sub

#End Region

#Region "Columns"

        Friend Sub ColumnAdded(c As GridColumn)
            If c.fVisibleIndex >= 0 AndAlso Not IsInitializing Then MoveColumn(c, c.fVisibleIndex) Else SyncColumns()
        End Sub

        ''' Moves a column to a place among the shown ones (-1 hides it), then numbers them again.
        Friend Sub MoveColumn(c As GridColumn, index As Integer)
            Dim order = ShownColumns()
            If c IsNot Nothing Then
                order.Remove(c)
                c.fVisibleIndex = -1
                If index >= 0 Then order.Insert(Math.Min(index, order.Count), c)
            End If
            For i = 0 To order.Count - 1
                order(i).fVisibleIndex = i
            Next
            SyncColumns()
        End Sub

        Private Function ShownColumns() As List(Of GridColumn)
            Return Columns.Where(Function(c) c.fVisibleIndex >= 0).OrderBy(Function(c) c.fVisibleIndex).ToList()
        End Function

        Private Function ColumnAt(index As Integer) As GridColumn
            Dim g = Grid
            If g Is Nothing OrElse index < 0 OrElse index >= g.Columns.Count Then Return Nothing
            Return TryCast(g.Columns(index).Tag, GridColumn)
        End Function

        Friend Sub ColumnHeaderChanged(c As GridColumn)
            Dim g = Grid
            If g Is Nothing Then Return
            For Each dc As DataGridViewColumn In g.Columns
                If dc.Tag Is c Then
                    dc.HeaderText = c.HeaderText
                    dc.Width = Math.Max(dc.MinimumWidth, c.Width)
                End If
            Next
        End Sub

        ''' Builds the grid's columns from the shown columns, in their order.
        Friend Sub SyncColumns()
            If IsInitializing OrElse fUpdates > 0 Then
                fColsDirty = True
                Return
            End If
            fColsDirty = False
            Dim order = ShownColumns()
            For i = 0 To order.Count - 1
                order(i).fVisibleIndex = i
            Next
            Dim g = Grid
            If g Is Nothing Then Return
            Dim fr = GridControl.FilterRow
            If g.IsCurrentCellInEditMode Then g.CancelEdit()
            EndComboEdit(False)
            g.Rows.Clear()
            g.Columns.Clear()
            fr.Rows.Clear()
            fr.Columns.Clear()
            Dim editable = IsEditable()
            g.ReadOnly = Not editable
            g.MultiSelect = IsMultiSelect()
            g.SelectionMode = If(editable, DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.FullRowSelect)
            StyleGrid(g)
            For Each c In order
                Dim dcol = If(fTable IsNot Nothing AndAlso fTable.Columns.Contains(c.FieldName), fTable.Columns(c.FieldName), Nothing)
                Dim col As DataGridViewColumn
                If dcol IsNot Nothing AndAlso dcol.DataType Is GetType(Boolean) Then
                    col = New DataGridViewCheckBoxColumn
                Else
                    col = New DataGridViewTextBoxColumn
                End If
                col.Tag = c
                col.Name = c.Name
                col.HeaderText = c.HeaderText
                ' Headers cannot be clicked to sort here, while a DevExpress grid column sorts on
                ' a header click by default.
                col.SortMode = DataGridViewColumnSortMode.NotSortable
                col.MinimumWidth = Math.Max(2, c.MinWidth)
                col.Width = Math.Max(col.MinimumWidth, c.Width)
                ' A combo cell is edited by StartComboEdit, not by the grid.
                col.ReadOnly = Not CellEditable(c) OrElse TypeOf c.ColumnEdit Is RepositoryItemComboBox
                col.Frozen = c.Fixed = FixedStyle.Left
                ' Only the text alignment and font of the column appearances are applied; colours
                ' set on AppearanceCell or AppearanceHeader are ignored, unlike DevExpress.
                If c.AppearanceCell.Options.UseTextOptions Then col.DefaultCellStyle.Alignment = Alignment(c.AppearanceCell.TextOptions.HAlignment)
                If c.AppearanceHeader.Options.UseTextOptions Then col.HeaderCell.Style.Alignment = Alignment(c.AppearanceHeader.TextOptions.HAlignment)
                If c.AppearanceCell.Options.UseFont AndAlso c.AppearanceCell.Font IsNot Nothing Then col.DefaultCellStyle.Font = c.AppearanceCell.Font
                g.Columns.Add(col)
                fr.Columns.Add(New DataGridViewTextBoxColumn With {.Tag = c, .Width = col.Width, .SortMode = DataGridViewColumnSortMode.NotSortable})
            Next
            fr.Visible = ShowsFilterRow() AndAlso order.Count > 0
            If fr.Visible Then
                fr.Rows.Add()
                For i = 0 To order.Count - 1
                    Dim s As String = Nothing
                    If Filters.TryGetValue(order(i), s) Then fr.Rows(0).Cells(i).Value = s
                Next
                fr.Height = fr.Rows(0).Height + 2
            End If
            If g.Columns.Count > 0 Then g.RowCount = fRows.Count
        End Sub

        Private Function CellEditable(c As GridColumn) As Boolean
            Return IsEditable() AndAlso c.OptionsColumn.AllowEdit AndAlso c.OptionsColumn.AllowFocus
        End Function

        Private Shared Function Alignment(h As HorzAlignment) As DataGridViewContentAlignment
            Select Case h
                Case HorzAlignment.Near : Return DataGridViewContentAlignment.MiddleLeft
                Case HorzAlignment.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case HorzAlignment.Far : Return DataGridViewContentAlignment.MiddleRight
                Case Else : Return DataGridViewContentAlignment.NotSet
            End Select
        End Function

#End Region

#Region "Grid events (from the GridControl)"

        Friend Sub OnCellValueNeeded(e As DataGridViewCellValueEventArgs)
            Dim c = ColumnAt(e.ColumnIndex)
            If c Is Nothing Then Return
            e.Value = GetRowCellValue(e.RowIndex, c)
        End Sub

        ''' An editable combo cell that is clicked (or F2) is edited in the control's own combo box,
        ''' over the cell: it offers the combo's items and the cell's value.
        Friend Sub StartComboEdit(rowIndex As Integer, columnIndex As Integer)
            Dim c = ColumnAt(columnIndex)
            Dim ri = TryCast(c?.ColumnEdit, RepositoryItemComboBox)
            If ri Is Nothing OrElse Not IsDataRow(rowIndex) OrElse Not CellEditable(c) Then Return
            Dim e As New DataGridViewCellEventArgs(columnIndex, rowIndex)
            Dim cbx = GridControl.ComboEditor
            cbx.Items.Clear()
            For Each o In ri.Items
                cbx.Items.Add(o)
            Next
            Dim v = GetRowCellValue(e.RowIndex, c)
            If v IsNot Nothing AndAlso v IsNot DBNull.Value AndAlso Not cbx.Items.Contains(v) Then cbx.Items.Add(v)
            cbx.DropDownStyle = If(ri.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            cbx.SelectedItem = v
            cbx.Tag = New Integer() {e.RowIndex, e.ColumnIndex}
            cbx.Bounds = Grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            cbx.Visible = True
            cbx.Focus()
        End Sub

        ''' Takes the combo box's value (commit) or not, then hides it.
        Friend Sub EndComboEdit(commit As Boolean)
            Dim cbx = GridControl.ComboEditor
            Dim cell = TryCast(cbx.Tag, Integer())
            cbx.Tag = Nothing
            If cell Is Nothing Then Return
            Dim v As Object = If(cbx.SelectedItem, CObj(cbx.Text))
            cbx.Visible = False
            cbx.Items.Clear()
            If commit Then PushValue(cell(0), ColumnAt(cell(1)), v)
            Grid.InvalidateCell(cell(1), cell(0))
        End Sub

        Friend Sub OnCellValuePushed(e As DataGridViewCellValueEventArgs)
            PushValue(e.RowIndex, ColumnAt(e.ColumnIndex), e.Value)
        End Sub

        ''' Writes a user's edit to the source row, then raises CellValueChanged. A text that does
        ''' not fit the field's type is not taken; a spin editor's limits are applied.
        Private Sub PushValue(rowHandle As Integer, c As GridColumn, value As Object)
            Dim row = GetDataRow(rowHandle)
            If c Is Nothing OrElse row Is Nothing OrElse Not row.Table.Columns.Contains(c.FieldName) Then Return
            Dim dcol = row.Table.Columns(c.FieldName)
            Dim spin = TryCast(c.ColumnEdit, RepositoryItemSpinEdit)
            Dim v As Object = value
            Try
                If v Is Nothing OrElse v Is DBNull.Value OrElse (TypeOf v Is String AndAlso CStr(v).Trim() = "" AndAlso dcol.DataType IsNot GetType(String)) Then
                    If spin IsNot Nothing Then Return
                    v = If(dcol.DataType Is GetType(String), CObj(""), DBNull.Value)
                Else
                    If spin IsNot Nothing Then v = spin.CheckValue(Convert.ToDecimal(v, Globalization.CultureInfo.CurrentCulture))
                    If dcol.DataType IsNot GetType(Object) Then v = Convert.ChangeType(v, dcol.DataType, Globalization.CultureInfo.CurrentCulture)
                End If
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return
            End Try
            If Object.Equals(row(dcol), v) Then Return
            fPushing = True
            Try
                row(dcol) = v
            Finally
                fPushing = False
            End Try
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, c, v))
            If fDirty Then RefreshData()
        End Sub

        Friend Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            If IsDataRow(e.RowIndex) Then StyleRow(e.RowIndex, e.CellStyle)
        End Sub

        Friend Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
            Dim c = TryCast(e.Column.Tag, GridColumn)
            If c Is Nothing Then Return
            c.fWidth = e.Column.Width
            Dim fr = GridControl.FilterRow
            If e.Column.Index < fr.Columns.Count Then fr.Columns(e.Column.Index).Width = e.Column.Width
        End Sub

        Friend Sub OnFilterChanged(e As DataGridViewCellEventArgs)
            Dim fr = GridControl.FilterRow
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim c = TryCast(fr.Columns(e.ColumnIndex).Tag, GridColumn)
            If c Is Nothing Then Return
            Filters(c) = Convert.ToString(fr.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            RefreshData()
        End Sub

#End Region

        Public Sub SaveLayoutToStream(stream As IO.Stream)
            Using w As New IO.StreamWriter(stream, New Text.UTF8Encoding(False), 1024, True)
                w.Write("<XtraSerializer version=""1.0"" application=""View"">")
                For Each c In Columns
                    ' Writes only the field, visible index and width of each column in a short XML
                    ' of its own, far less than the layout DevExpress saves, and
                    ' RestoreLayoutFromXml never reads it back.
                    w.Write("<property name=""Column"" field=""" & Security.SecurityElement.Escape(c.FieldName) & """ index=""" & c.VisibleIndex & """ width=""" & c.Width & """ />")
                Next
                w.Write("</XtraSerializer>")
            End Using
        End Sub

        Public Sub RestoreLayoutFromXml(path As String)
            ' Restores nothing: a missing file throws, and an existing one is not read, so the
            ' layout stays as it is, unlike DevExpress, which applies the saved layout.
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException(path)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Card

    ''' <summary>
    ''' No card layout: a CardView is shown as the same table of rows and columns as a ColumnView,
    ''' with that base's defaults of editable, single selection and no filter row.
    ''' </summary>
    Public Class CardView
        Inherits Base.ColumnView
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    Public Class RowStyleEventArgs
        Inherits EventArgs

        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject

        Public Sub New(rowHandle As Integer, appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Appearance = appearance
        End Sub
    End Class

    ''' The grid's rows and columns as a table.
    Public Class GridView
        Inherits Base.ColumnView

        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior(Me)
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection(Me)
        Public ReadOnly Property OptionsView As New GridOptionsView(Me)
        Public ReadOnly Property OptionsLayout As New GridOptionsLayout
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public ReadOnly Property GroupSummary As New GridGroupSummaryItemCollection
        Public ReadOnly Property GroupedColumns As New GridColumnReadOnlyCollection(New List(Of GridColumn))
        ''' <summary>
        ''' Rules added here are kept but never applied to cells, unlike DevExpress format rules.
        ''' </summary>
        Public ReadOnly Property FormatRules As New FormatRuleCollection
        ''' <summary>
        ''' DetailHeight and the GroupSummary above are only stored, because no detail or group rows
        ''' exist in this stub.
        ''' </summary>
        Public Property DetailHeight As Integer = 350
        Public Property ColumnPanelRowHeight As Integer = -1
        Public Property BestFitMaxRowCount As Integer = -1

        ''' Raised for each shown row when it is drawn; its Appearance colours the row.
        Public Event RowStyle As RowStyleEventHandler

        Protected Overrides Function IsEditable() As Boolean
            Return OptionsBehavior.Editable
        End Function

        Protected Overrides Function IsMultiSelect() As Boolean
            Return OptionsSelection.MultiSelect
        End Function

        Protected Overrides Function ShowsFilterRow() As Boolean
            Return OptionsView.ShowAutoFilterRow
        End Function

        Protected Overrides Sub StyleRow(rowHandle As Integer, style As DataGridViewCellStyle)
            ' Raised from cell formatting, so it fires once per painted cell rather than once per
            ' row as in DevExpress, and each call gets a new empty AppearanceObject.
            Dim e As New RowStyleEventArgs(rowHandle, New AppearanceObject)
            RaiseEvent RowStyle(Me, e)
            If e.Appearance.BackColor <> Color.Empty Then style.BackColor = e.Appearance.BackColor
            If e.Appearance.ForeColor <> Color.Empty Then style.ForeColor = e.Appearance.ForeColor
            If e.Appearance.Font IsNot Nothing Then style.Font = e.Appearance.Font
        End Sub

        Protected Overrides Sub StyleGrid(g As DataGridView)
            g.RowHeadersVisible = OptionsView.ShowIndicator
            g.ColumnHeadersDefaultCellStyle.WrapMode = If(Appearance.HeaderPanel.TextOptions.WordWrap = WordWrap.Wrap, DataGridViewTriState.True, DataGridViewTriState.NotSet)
            If ColumnPanelRowHeight > 0 Then
                g.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                g.ColumnHeadersHeight = ColumnPanelRowHeight
            End If
        End Sub

        ''' Widens the columns to their contents.
        Public Sub BestFitColumns()
            Dim g = Grid
            If g Is Nothing OrElse g.Columns.Count = 0 Then Return
            g.AutoResizeColumns(If(BestFitMaxRowCount > 0 AndAlso g.RowCount > BestFitMaxRowCount, DataGridViewAutoSizeColumnsMode.DisplayedCells, DataGridViewAutoSizeColumnsMode.AllCells))
        End Sub

        Public Sub MakeRowVisible(rowHandle As Integer, invalidate As Boolean)
            Dim g = Grid
            If g Is Nothing OrElse Not IsDataRow(rowHandle) Then Return
            Try
                ' Scrolls the row to the top even when it is already in view, and the invalidate
                ' argument is ignored, whereas DevExpress scrolls only as far as needed.
                g.FirstDisplayedScrollingRowIndex = rowHandle
            Catch ex As InvalidOperationException
            End Try
        End Sub

        ''' What is at a point of the grid control.
        Public Function CalcHitInfo(pt As Point) As GridHitInfo
            Dim g = Grid
            If g Is Nothing Then Return New GridHitInfo(pt, -1, False)
            Dim ht = g.HitTest(pt.X - g.Left, pt.Y - g.Top)
            Return New GridHitInfo(pt, ht.RowIndex, ht.Type = DataGridViewHitTestType.Cell AndAlso IsDataRow(ht.RowIndex))
        End Function
    End Class

    Public Class GridOptionsBehavior
        Private ReadOnly fView As GridView
        Private fEditable As Boolean = True

        Friend Sub New(view As GridView)
            fView = view
        End Sub

        Public Property AllowIncrementalSearch As Boolean

        Public Property Editable As Boolean
            Get
                Return fEditable
            End Get
            Set(value As Boolean)
                fEditable = value
                fView.SyncColumns()
            End Set
        End Property
    End Class

    Public Class GridOptionsSelection
        Private ReadOnly fView As GridView
        Private fMultiSelect As Boolean

        Friend Sub New(view As GridView)
            fView = view
        End Sub

        Public Property MultiSelect As Boolean
            Get
                Return fMultiSelect
            End Get
            Set(value As Boolean)
                fMultiSelect = value
                fView.SyncColumns()
            End Set
        End Property
    End Class

    Public Class GridOptionsView
        Private ReadOnly fView As GridView
        Private fShowAutoFilterRow As Boolean

        Friend Sub New(view As GridView)
            fView = view
        End Sub

        ''' <summary>
        ''' ShowGroupPanel, RowAutoHeight and ColumnAutoWidth are only stored: no group panel is
        ''' shown, rows keep one height, and columns keep their widths instead of being stretched to
        ''' the view's width as DevExpress does with ColumnAutoWidth True.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property RowAutoHeight As Boolean
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ShowFilterPanelMode As Base.ShowFilterPanelMode

        Public Property ShowAutoFilterRow As Boolean
            Get
                Return fShowAutoFilterRow
            End Get
            Set(value As Boolean)
                fShowAutoFilterRow = value
                fView.SyncColumns()
            End Set
        End Property
    End Class

    Public Class GridOptionsLayout
        Public Property StoreAllOptions As Boolean
        Public Property StoreAppearance As Boolean
        Public Property StoreDataSettings As Boolean = True
        Public Property StoreFormatRules As Boolean
        Public ReadOnly Property Columns As New GridOptionsLayoutColumns
    End Class

    Public Class GridOptionsLayoutColumns
        Public Property StoreLayout As Boolean = True
        Public Property StoreAllOptions As Boolean
        Public Property StoreAppearance As Boolean
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property HeaderPanel As New AppearanceObject
    End Class

    Public Class FormatRuleCollection
        Inherits System.Collections.ObjectModel.Collection(Of Object)
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Class GridHitInfo
        Public ReadOnly Property HitPoint As Point
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property InRow As Boolean

        Friend Sub New(hitPoint As Point, rowHandle As Integer, inRow As Boolean)
            Me.HitPoint = hitPoint
            Me.RowHandle = rowHandle
            Me.InRow = inRow
        End Sub
    End Class

End Namespace

' Stand-in for DevExpress (XtraGrid): written on System.Windows.Forms from the calls of this project's code.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid

    ''' A grid: its MainView shows the rows of DataSource (a DataSet with DataMember, a DataTable or
    ''' a DataView) in a hosted DataGridView.
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Public Const NewItemRowHandle As Integer = Integer.MinValue + 1

        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .VirtualMode = True,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToOrderColumns = False,
            .RowHeadersVisible = False, .AutoGenerateColumns = False, .BackgroundColor = SystemColors.Window}
        ''' The auto filter row of a view that shows one: one text cell a visible column.
        Friend ReadOnly FilterRow As New DataGridView With {.Dock = DockStyle.Top, .Visible = False,
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .AllowUserToResizeRows = False,
            .RowHeadersVisible = False, .ColumnHeadersVisible = False, .ScrollBars = ScrollBars.None,
            .AutoGenerateColumns = False}

        ''' Edits the cells of combo columns (see ColumnView.OnCellBeginEdit).
        Friend ReadOnly ComboEditor As New ComboBox With {.Visible = False}

        Private fDataSource As Object
        Private fDataMember As String = ""
        Private fMainView As BaseView
        Private fInit As Boolean

        ''' <summary>
        ''' Here the embedded navigator is a plain object whose only member is Margin, and nothing
        ''' is shown for it, unlike DevExpress, where EmbeddedNavigator is a ControlNavigator
        ''' control with record navigation buttons.
        ''' </summary>
        Public ReadOnly Property EmbeddedNavigator As New ControlNavigator
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public ReadOnly Property ViewCollection As New ViewRepositoryCollection
        Public Property ToolTipController As DevExpress.Utils.ToolTipController

        Public Sub New()
            Controls.Add(Grid)
            Controls.Add(FilterRow)
            AddHandler Grid.CellValueNeeded, Sub(s, e) View?.OnCellValueNeeded(e)
            AddHandler Grid.CellValuePushed, Sub(s, e) View?.OnCellValuePushed(e)
            AddHandler Grid.CellClick, Sub(s, e) View?.StartComboEdit(e.RowIndex, e.ColumnIndex)
            AddHandler Grid.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.F2 AndAlso Grid.CurrentCell IsNot Nothing Then View?.StartComboEdit(Grid.CurrentCell.RowIndex, Grid.CurrentCell.ColumnIndex)
                                     End Sub
            AddHandler Grid.CellFormatting, Sub(s, e) View?.OnCellFormatting(e)
            AddHandler Grid.ColumnWidthChanged, Sub(s, e) View?.OnColumnWidthChanged(e)
            AddHandler Grid.DataError, Sub(s, e) e.ThrowException = False
            AddHandler Grid.Scroll, Sub(s, e) If FilterRow.Visible Then FilterRow.HorizontalScrollingOffset = Grid.HorizontalScrollingOffset
            AddHandler Grid.MouseDown, Sub(s, e) fMainView?.RaiseMouseDown(New MouseEventArgs(e.Button, e.Clicks, e.X + Grid.Left, e.Y + Grid.Top, e.Delta))
            AddHandler Grid.MouseMove, Sub(s, e) fMainView?.RaiseMouseMove(New MouseEventArgs(e.Button, e.Clicks, e.X + Grid.Left, e.Y + Grid.Top, e.Delta))
            Grid.Controls.Add(ComboEditor)
            AddHandler ComboEditor.SelectionChangeCommitted, Sub(s, e) View?.EndComboEdit(True)
            AddHandler ComboEditor.Leave, Sub(s, e) View?.EndComboEdit(True)
            AddHandler ComboEditor.KeyDown, Sub(s, e)
                                                If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then
                                                    View?.EndComboEdit(e.KeyCode = Keys.Enter)
                                                    Grid.Focus()
                                                End If
                                            End Sub
            AddHandler FilterRow.CellValueChanged, Sub(s, e) View?.OnFilterChanged(e)
        End Sub

        Private ReadOnly Property View As ColumnView
            Get
                Return TryCast(fMainView, ColumnView)
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return fDataSource
            End Get
            Set(value As Object)
                Dim ds = TryCast(fDataSource, DataSet)
                If ds IsNot Nothing Then RemoveHandler ds.Tables.CollectionChanged, AddressOf SourceChanged
                fDataSource = value
                ds = TryCast(value, DataSet)
                If ds IsNot Nothing Then AddHandler ds.Tables.CollectionChanged, AddressOf SourceChanged
                Rebind()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return fDataMember
            End Get
            Set(value As String)
                fDataMember = If(value, "")
                Rebind()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return fMainView
            End Get
            Set(value As BaseView)
                Dim old = fMainView
                fMainView = value
                If old IsNot Nothing AndAlso old IsNot value Then old.Bind()
                If value IsNot Nothing Then
                    If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                    value.GridControl = Me
                End If
                Rebind()
            End Set
        End Property

        Friend ReadOnly Property Initializing As Boolean
            Get
                Return fInit
            End Get
        End Property

        ''' The table that DataSource and DataMember name, or Nothing.
        Friend Function SourceTable() As DataTable
            Dim ds = TryCast(fDataSource, DataSet)
            If ds IsNot Nothing Then
                If ds.Tables.Contains(fDataMember) Then Return ds.Tables(fDataMember)
                If fDataMember = "" AndAlso ds.Tables.Count > 0 Then Return ds.Tables(0)
                Return Nothing
            End If
            If TypeOf fDataSource Is DataView Then Return DirectCast(fDataSource, DataView).Table
            Return TryCast(fDataSource, DataTable)
        End Function

        Private Sub SourceChanged(sender As Object, e As CollectionChangeEventArgs)
            Rebind()
        End Sub

        Private Sub Rebind()
            If Not fInit AndAlso fMainView IsNot Nothing Then fMainView.Bind()
        End Sub

        Public Sub BeginUpdate()
            If fMainView IsNot Nothing Then fMainView.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            If fMainView IsNot Nothing Then fMainView.EndUpdate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            fInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            fInit = False
            Rebind()
        End Sub
    End Class

    Public Class ControlNavigator
        Public Property Margin As Padding
    End Class

    Public Class RepositoryItemCollection
        Inherits DevExpress.Utils.NotifyingCollection(Of RepositoryItem)
    End Class

    Public Class ViewRepositoryCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseView)

        Public Sub AddRange(views As BaseView())
            For Each v In views
                If Not Contains(v) Then Add(v)
            Next
        End Sub
    End Class

    Public Class GridSummaryItem
        Public Property SummaryType As DevExpress.Data.SummaryItemType
        Public Property FieldName As String = ""
        Public Property DisplayFormat As String = ""
    End Class

    Public Class GridGroupSummaryItem
        Inherits GridSummaryItem

        Public Property ShowInGroupColumnFooter As Columns.GridColumn

        Public Sub New(summaryType As DevExpress.Data.SummaryItemType, fieldName As String, showInGroupColumnFooter As Columns.GridColumn, displayFormat As String)
            Me.SummaryType = summaryType
            Me.FieldName = fieldName
            Me.ShowInGroupColumnFooter = showInGroupColumnFooter
            Me.DisplayFormat = displayFormat
        End Sub
    End Class

    Public Class GridGroupSummaryItemCollection
        Inherits DevExpress.Utils.NotifyingCollection(Of GridSummaryItem)
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Localization

    ''' Ids of the grid's built-in texts; the program only compares them with numbers.
    Public Enum GridStringId
        None = 0
    End Enum

    Public Class GridLocalizer
        Inherits DevExpress.Utils.Localization.XtraLocalizer(Of GridStringId)
    End Class

End Namespace

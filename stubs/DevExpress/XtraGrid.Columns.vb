' Stand-in for DevExpress (XtraGrid.Columns): written on System.Windows.Forms from the calls of this project's code.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Columns

    ''' <summary>
    ''' Imitates XtraGrid columns as plain state that passes each change to the owning ColumnView.
    ''' Caption and width update the shown header, while field name, editor and edit options rebuild
    ''' the grid's columns. VisibleIndex reorders the shown columns, and -1 means hidden.
    ''' </summary>
    Public Enum FixedStyle
        None
        Left
        Right
    End Enum

    ''' A column of a view: shows the source field FieldName under Caption. It is shown while
    ''' Visible, at VisibleIndex among the shown columns.
    Public Class GridColumn
        Inherits Component

        Private fCaption As String = ""
        Private fFieldName As String = ""
        Friend fWidth As Integer = 75
        Private fColumnEdit As RepositoryItem
        Friend fVisibleIndex As Integer = -1
        Friend fView As ColumnView

        Public Property Name As String = ""
        Public Property CustomizationCaption As String = ""
        Public Property MinWidth As Integer = 20
        ''' <summary>
        ''' Only Left has an effect here, by freezing the grid column; Right is stored but the
        ''' column scrolls like an unfixed one, whereas DevExpress keeps right-fixed columns at the
        ''' right edge.
        ''' </summary>
        Public Property Fixed As FixedStyle
        Public ReadOnly Property AppearanceCell As New AppearanceObjectEx
        Public ReadOnly Property AppearanceHeader As New AppearanceObjectEx
        Public ReadOnly Property OptionsColumn As New OptionsColumn(Me)

        Public ReadOnly Property View As ColumnView
            Get
                Return fView
            End Get
        End Property

        Public Property Caption As String
            Get
                Return fCaption
            End Get
            Set(value As String)
                fCaption = If(value, "")
                If fView IsNot Nothing Then fView.ColumnHeaderChanged(Me)
            End Set
        End Property

        Public Property FieldName As String
            Get
                Return fFieldName
            End Get
            Set(value As String)
                fFieldName = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return fWidth
            End Get
            Set(value As Integer)
                fWidth = value
                If fView IsNot Nothing Then fView.ColumnHeaderChanged(Me)
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return fColumnEdit
            End Get
            Set(value As RepositoryItem)
                fColumnEdit = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return fVisibleIndex >= 0
            End Get
            Set(value As Boolean)
                If value = Visible Then Return
                VisibleIndex = If(value, Integer.MaxValue, -1)
            End Set
        End Property

        ''' Place among the shown columns; -1 hides the column. Outside the designer's
        ''' initialisation, setting it moves the column there and renumbers the others.
        Public Property VisibleIndex As Integer
            Get
                Return fVisibleIndex
            End Get
            Set(value As Integer)
                If value < 0 Then value = -1
                If fView Is Nothing OrElse fView.IsInitializing Then
                    fVisibleIndex = value
                Else
                    fView.MoveColumn(Me, value)
                End If
            End Set
        End Property

        ''' The header text: the caption, or the field name without one.
        Friend ReadOnly Property HeaderText As String
            Get
                Return If(fCaption <> "", fCaption, fFieldName)
            End Get
        End Property

        Friend Sub Changed()
            If fView IsNot Nothing Then fView.SyncColumns()
        End Sub
    End Class

    Public Class OptionsColumn
        Private ReadOnly fOwner As GridColumn
        Private fAllowEdit As Boolean = True
        Private fAllowFocus As Boolean = True

        Friend Sub New(owner As GridColumn)
            fOwner = owner
        End Sub

        ''' <summary>
        ''' AllowSize, FixedWidth and ShowInCustomizationForm are only stored in this stub, so the
        ''' user can still resize the column, unlike DevExpress, where AllowSize False stops header
        ''' resizing.
        ''' </summary>
        Public Property AllowSize As Boolean = True
        Public Property FixedWidth As Boolean
        Public Property ShowInCustomizationForm As Boolean = True

        Public Property AllowEdit As Boolean
            Get
                Return fAllowEdit
            End Get
            Set(value As Boolean)
                fAllowEdit = value
                fOwner.Changed()
            End Set
        End Property

        ''' A column that takes no focus takes no edit either.
        Public Property AllowFocus As Boolean
            Get
                Return fAllowFocus
            End Get
            Set(value As Boolean)
                fAllowFocus = value
                fOwner.Changed()
            End Set
        End Property
    End Class

    ''' The columns of a view, in the order they were added.
    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)

        Private ReadOnly fView As ColumnView

        Friend Sub New(view As ColumnView)
            fView = view
        End Sub

        Public Sub AddRange(columns As GridColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub

        ''' Adds a column for a source field; it stays hidden until made visible.
        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Name = "col" & fieldName}
            Add(c)
            Return c
        End Function

        Public Function AddVisible(fieldName As String, Optional caption As String = "") As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Caption = caption, .Name = "col" & fieldName, .VisibleIndex = Integer.MaxValue}
            Add(c)
            Return c
        End Function

        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) c.FieldName = fieldName)
        End Function

        Public Function ColumnByName(name As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) c.Name = name)
        End Function

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(fieldName)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            If item.fView IsNot Nothing AndAlso item.fView IsNot fView Then item.fView.Columns.Remove(item)
            MyBase.InsertItem(index, item)
            item.fView = fView
            fView.ColumnAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim c = Me(index)
            MyBase.RemoveItem(index)
            c.fView = Nothing
            fView.MoveColumn(Nothing, -1)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c In Me
                c.fView = Nothing
            Next
            MyBase.ClearItems()
            fView.SyncColumns()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As GridColumn)
            RemoveAt(index)
            Insert(index, item)
        End Sub
    End Class

    Public Class GridColumnReadOnlyCollection
        Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of GridColumn)

        Public Sub New(columns As IList(Of GridColumn))
            MyBase.New(columns)
        End Sub
    End Class

End Namespace

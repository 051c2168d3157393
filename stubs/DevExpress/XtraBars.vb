' Stand-in for DevExpress (XtraBars): written on System.Windows.Forms from the calls of this project's code.
' Each bar item is shown through WinForms ToolStrip items ("views") that follow its Caption and Enabled.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

Namespace DevExpress.XtraBars

    Public Enum BarButtonStyle
        [Default]
        DropDown
    End Enum

    Public Enum MenuDrawMode
        [Default]
        SmallImagesText
    End Enum

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)
    Public Delegate Sub ListItemClickEventHandler(sender As Object, e As ListItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As BarItem
    End Class

    Public Class ListItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As BarItem, index As Integer)
            Me.Item = item
            Me.Index = index
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Index As Integer
    End Class

    Public Class BarShortcut
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As Keys
        Public Overrides Function ToString() As String
            Return New KeysConverter().ConvertToString(Key)
        End Function
    End Class

    Public Class BarItemImageOptions
        Inherits DevExpress.Utils.ImageOptions
        ''' <summary>
        ''' LargeImage is never drawn; views take only ImageOptions.Image.
        ''' </summary>
        Public Property LargeImage As Image
    End Class

    Public MustInherit Class BarItem
        Inherits Component
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Friend ReadOnly Views As New List(Of ToolStripItem)

        Public Property Name As String
        Public Property Id As Integer
        ''' <summary>
        ''' Hint is never shown, because UpdateView sets no tool-tip text, whereas DevExpress shows
        ''' the hint as the item's tool tip.
        ''' </summary>
        Public Property Hint As String = ""
        Public Property Manager As BarManager
        Public ReadOnly Property ImageOptions As New BarItemImageOptions
        Public Property ItemShortcut As BarShortcut
        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                RefreshViews()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                RefreshViews()
            End Set
        End Property

        Public Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        ' A new WinForms item showing this bar item; the default is a clickable menu item.
        Friend Overridable Function CreateView() As ToolStripItem
            Dim v As New ToolStripMenuItem()
            AddHandler v.Click, Sub() If Enabled Then PerformClick()
            Return Track(v)
        End Function

        Friend Function Track(v As ToolStripItem) As ToolStripItem
            v.Tag = Me
            Views.Add(v)
            AddHandler v.Disposed, Sub() Views.Remove(v)
            UpdateView(v)
            Return v
        End Function

        Friend Overridable Sub UpdateView(v As ToolStripItem)
            v.Text = Caption
            v.Enabled = Enabled
            v.Image = ImageOptions.Image
            Dim mi = TryCast(v, ToolStripMenuItem)
            If mi IsNot Nothing AndAlso ItemShortcut IsNot Nothing Then mi.ShortcutKeyDisplayString = ItemShortcut.ToString()
        End Sub

        Friend Sub RefreshViews()
            For Each v In Views.ToArray()
                UpdateView(v)
            Next
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        ''' <summary>
        ''' ButtonStyle and RibbonStyle are only stored: a DropDown button shows as a plain menu
        ''' item with no drop-down part.
        ''' </summary>
        Public Property ButtonStyle As BarButtonStyle
        Public Property RibbonStyle As DevExpress.XtraBars.Ribbon.RibbonItemStyles
    End Class

    Public Class BarStaticItem
        Inherits BarItem
        Public Property LeftIndent As Integer

        Friend Overrides Function CreateView() As ToolStripItem
            Return Track(New ToolStripLabel())
        End Function

        Friend Overrides Sub UpdateView(v As ToolStripItem)
            MyBase.UpdateView(v)
            v.Margin = New Padding(LeftIndent, v.Margin.Top, v.Margin.Right, v.Margin.Bottom)
        End Sub
    End Class

    ' A menu whose entries are the items of LinksPersistInfo.
    Public Class BarSubItem
        Inherits BarItem
        ''' <summary>
        ''' MenuDrawMode is only stored; menus draw as WinForms menus whatever its value.
        ''' </summary>
        Public Property MenuDrawMode As MenuDrawMode
        Public ReadOnly Property LinksPersistInfo As LinksInfo

        Public Sub New()
            LinksPersistInfo = New LinksInfo(AddressOf RebuildMenus)
        End Sub

        Friend Overrides Function CreateView() As ToolStripItem
            Dim v As New ToolStripMenuItem()
            AddHandler v.DropDownOpening, Sub() OpenMenu(v)
            Track(v)
            FillMenu(v)
            Return v
        End Function

        Private Sub FillMenu(v As ToolStripMenuItem)
            For Each old In v.DropDownItems.Cast(Of ToolStripItem).ToArray()
                old.Dispose()
            Next
            v.DropDownItems.Clear()
            For Each l In LinksPersistInfo
                If l.BeginGroup AndAlso v.DropDownItems.Count > 0 Then v.DropDownItems.Add(New ToolStripSeparator())
                v.DropDownItems.Add(l.Item.CreateView())
            Next
        End Sub

        ' List items get their data just before the menu shows them.
        Private Sub OpenMenu(v As ToolStripMenuItem)
            For Each c In v.DropDownItems.OfType(Of ToolStripMenuItem)()
                Dim li = TryCast(c.Tag, BarListItem)
                If li IsNot Nothing Then li.Fill(c)
            Next
        End Sub

        Private Sub RebuildMenus()
            For Each v In Views.OfType(Of ToolStripMenuItem).ToArray()
                FillMenu(v)
            Next
        End Sub
    End Class

    ' A sub-menu of its Strings, filled by the GetItemData handlers when it opens; a click gives the string's index.
    Public Class BarListItem
        Inherits BarItem
        Public ReadOnly Property Strings As New StringCollection
        Public Event GetItemData As EventHandler
        Public Event ListItemClick As ListItemClickEventHandler

        Friend Overrides Function CreateView() As ToolStripItem
            Dim v As New ToolStripMenuItem()
            Track(v)
            AddHandler v.DropDownOpening, Sub() If v.OwnerItem Is Nothing Then Fill(v)
            Return v
        End Function

        Friend Sub Fill(v As ToolStripMenuItem)
            RaiseEvent GetItemData(Me, EventArgs.Empty)
            For Each old In v.DropDownItems.Cast(Of ToolStripItem).ToArray()
                old.Dispose()
            Next
            v.DropDownItems.Clear()
            For i = 0 To Strings.Count - 1
                Dim index = i
                v.DropDownItems.Add(Strings(i), Nothing, Sub() If Enabled Then RaiseEvent ListItemClick(Me, New ListItemClickEventArgs(Me, index)))
            Next
        End Sub
    End Class

    Public Class LinkPersistInfo
        Public Sub New(item As BarItem)
            Me.New(item, False)
        End Sub
        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
    End Class

    Public Class LinksInfo
        Inherits DevExpress.Utils.NotifyingCollection(Of LinkPersistInfo)
        Friend Sub New(changed As Action)
            MyBase.New(changed)
        End Sub
    End Class

    Public Class BarItemLinkCollection
        Inherits DevExpress.Utils.NotifyingCollection(Of BarItem)
        Friend Sub New(changed As Action)
            MyBase.New(changed)
        End Sub
    End Class

    Public Class BarItems
        Inherits DevExpress.Utils.NotifyingCollection(Of BarItem)
        Private ReadOnly _manager As BarManager
        Friend Sub New(manager As BarManager)
            MyBase.New(Nothing)
            _manager = manager
        End Sub
        Protected Overrides Sub Changed()
            For Each i In Me
                i.Manager = _manager
            Next
        End Sub
    End Class

    Public Class BarDockControls
        Inherits Collection(Of BarDockControl)
    End Class

    Public Class BarDockControl
        Inherits Control
        Public Property Manager As BarManager
    End Class

    ' Owner of the bar items; the shortcuts of its items are run by the ToolbarForm that shows them.
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize, DevExpress.XtraEditors.IDXMenuManager

        Public Sub New()
            Items = New BarItems(Me)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property Items As BarItems
        Public ReadOnly Property DockControls As New BarDockControls
        ''' <summary>
        ''' Form and DockControls are only stored: unlike DevExpress, the manager puts no bars or
        ''' dock controls on the form. Items appear only through a ToolbarFormControl, a PopupMenu
        ''' or a BarSubItem.
        ''' </summary>
        Public Property Form As Control
        Public Property MaxItemId As Integer

        ' Runs the enabled item whose shortcut is keyData.
        Friend Function ProcessShortcut(keyData As Keys) As Boolean
            For Each i In Items
                If i.ItemShortcut IsNot Nothing AndAlso i.ItemShortcut.Key = keyData AndAlso i.Enabled Then
                    i.PerformClick()
                    Return True
                End If
            Next
            Return False
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PopupMenu
        Inherits Component
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection(Nothing)
        Public Sub ShowPopup(p As Point)
            Dim m As New ContextMenuStrip()
            For Each i In ItemLinks
                m.Items.Add(i.CreateView())
            Next
            m.Show(p)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Localization

    Public Enum BarString
        None
    End Enum

    Public Class BarLocalizer
        Inherits DevExpress.Utils.Localization.XtraLocalizer(Of BarString)
    End Class

End Namespace

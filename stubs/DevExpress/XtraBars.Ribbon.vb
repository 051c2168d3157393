' Stand-in for DevExpress (XtraBars.Ribbon): written on System.Windows.Forms from the calls of this project's code.
' Only shells: the program creates these in its designer code (orphan ribbon pages, an empty recent-items control)
' or names them in type tests, but shows none of them.
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraBars.Ribbon

    <Flags>
    Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
    End Enum

    Public Class RibbonPageGroup
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public Property CaptionButtonVisible As DevExpress.Utils.DefaultBoolean
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection(Nothing)
    End Class

    Public Class RibbonPageGroupCollection
        Inherits DevExpress.Utils.NotifyingCollection(Of RibbonPageGroup)
    End Class

    Public Class RibbonPage
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Groups As New RibbonPageGroupCollection
    End Class

    Public Class RibbonPageCollection
        Inherits Collection(Of RibbonPage)
    End Class

    Public Class RibbonPageCategory
        Inherits Component
        Public ReadOnly Property Pages As New RibbonPageCollection
    End Class

    Public Class RibbonPageCategoryCollection
        Inherits Collection(Of RibbonPageCategory)
    End Class

    Public Class RibbonControl
        Inherits Control
        Public ReadOnly Property Pages As New RibbonPageCollection
        Public ReadOnly Property PageCategories As New RibbonPageCategoryCollection
        ''' <summary>
        ''' Items added here get Manager Nothing, since this collection is built with no manager,
        ''' unlike the DevExpress ribbon, which owns a bar manager for its items.
        ''' </summary>
        Public ReadOnly Property Items As New BarItems(Nothing)
    End Class

    Public Class BackstageViewItemBase
        Inherits Component
        Public Property Caption As String
    End Class

    Public Class BackstageViewTabItem
        Inherits BackstageViewItemBase
    End Class

    Public Class BackstageViewButtonItem
        Inherits BackstageViewItemBase
    End Class

    Public Class BackstageViewItemCollection
        Inherits Collection(Of BackstageViewItemBase)
    End Class

    Public Class BackstageViewControl
        Inherits Control
        Public ReadOnly Property Items As New BackstageViewItemCollection
    End Class

    Public Class RecentPanelBase
        Inherits Component
        Public Property Name As String
    End Class

    Public Class RecentStackPanel
        Inherits RecentPanelBase
    End Class

    Public Class RecentTabItem
        Inherits Component
    End Class

    Public Class RecentItemControl
        Inherits Control
        Implements ISupportInitialize
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Public Property DefaultContentPanel As RecentPanelBase
        Public Property MainPanel As RecentPanelBase
        Public Property SelectedTab As RecentTabItem
        Public Property ShowSplitter As Boolean
        Public Property ShowTitle As Boolean
        Public Property SplitterPosition As Integer
        Public Property Title As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

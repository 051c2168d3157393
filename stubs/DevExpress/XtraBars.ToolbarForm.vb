' Stand-in for DevExpress (XtraBars.ToolbarForm): written on System.Windows.Forms from the calls of this project's code.
' The title-bar items are shown in a MenuStrip docked at the top of the form.

Namespace DevExpress.XtraBars.ToolbarForm

    Public Class ToolbarForm
        Inherits DevExpress.XtraEditors.XtraForm
        Private _control As ToolbarFormControl

        Public Property ToolbarFormControl As ToolbarFormControl
            Get
                Return _control
            End Get
            Set(value As ToolbarFormControl)
                _control = value
                If value Is Nothing Then Return
                value.ToolbarForm = Me
                If Not Controls.Contains(value) Then Controls.Add(value)
                MainMenuStrip = value
            End Set
        End Property

        ' The shortcuts (ItemShortcut) of the manager's items.
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If _control IsNot Nothing AndAlso _control.Manager IsNot Nothing AndAlso _control.Manager.ProcessShortcut(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    Public Class ToolbarFormControl
        Inherits MenuStrip
        Implements ISupportInitialize

        ''' <summary>
        ''' Docking at the top puts this strip inside the client area, below the window's own
        ''' caption, whereas DevExpress draws the ToolbarFormControl's items in the form's title bar
        ''' itself.
        ''' </summary>
        Public Sub New()
            TitleItemLinks = New BarItemLinkCollection(AddressOf Rebuild)
            Dock = DockStyle.Top
        End Sub

        Public Property Manager As BarManager
        Public Property ToolbarForm As ToolbarForm
        Public ReadOnly Property TitleItemLinks As BarItemLinkCollection

        Private Sub Rebuild()
            For Each old In Items.Cast(Of ToolStripItem).ToArray()
                old.Dispose()
            Next
            Items.Clear()
            For Each i In TitleItemLinks
                Items.Add(i.CreateView())
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ToolbarFormManager
        Inherits BarManager
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

End Namespace

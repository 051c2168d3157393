' Stand-in for DevExpress (XtraBars.Navigation): written on System.Windows.Forms from the calls of this project's code.
' A NavigationFrame shows its SelectedPage, filling the frame, and hides its other Pages.
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraBars.Navigation

    Public Class TransitionAnimationProperties
        Public Property FrameCount As Integer
        Public Property FrameInterval As Integer
    End Class

    Public Class NavigationPageBase
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
    End Class

    Public Class NavigationPage
        Inherits NavigationPageBase
    End Class

    Public Class NavigationPageCollection
        Inherits Collection(Of NavigationPageBase)
        Private ReadOnly _frame As NavigationFrame
        Friend Sub New(frame As NavigationFrame)
            _frame = frame
        End Sub
        Public Sub AddRange(pages As NavigationPageBase())
            For Each p In pages
                Add(p)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As NavigationPageBase)
            MyBase.InsertItem(index, item)
            If Not _frame.Controls.Contains(item) Then _frame.Controls.Add(item)
            item.Visible = item Is _frame.SelectedPage
        End Sub
    End Class

    Public Class NavigationFrame
        Inherits Control
        Implements ISupportInitialize
        Private _selected As NavigationPageBase

        Public Sub New()
            Pages = New NavigationPageCollection(Me)
        End Sub

        Public ReadOnly Property Pages As NavigationPageCollection
        Public ReadOnly Property TransitionAnimationProperties As New TransitionAnimationProperties
        ''' <summary>
        ''' TransitionType and TransitionAnimationProperties are only stored: pages switch at once,
        ''' with none of the animated transition DevExpress plays.
        ''' </summary>
        Public Property TransitionType As DevExpress.Utils.Animation.Transitions

        Public Property SelectedPage As NavigationPageBase
            Get
                Return _selected
            End Get
            Set(value As NavigationPageBase)
                _selected = value
                If value IsNot Nothing AndAlso Not Pages.Contains(value) Then Pages.Add(value)
                For Each p In Pages
                    p.Visible = p Is value
                Next
                If value IsNot Nothing Then value.BringToFront()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

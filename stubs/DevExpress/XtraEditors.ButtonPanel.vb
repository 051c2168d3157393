' Stand-in for DevExpress (XtraEditors.ButtonPanel): written on System.Windows.Forms from the calls of this project's code.

Namespace DevExpress.XtraEditors.ButtonPanel

    Public Interface IBaseButton
    End Interface

    ' A button of a button panel (not a control); the panel that shows it follows its changes.
    Public Class BaseButton
        Implements IBaseButton
        Private _caption As String = ""
        Private _checked As Boolean
        Private _enabled As Boolean = True
        Friend Changed As Action(Of BaseButton, Boolean)   ' (button, Checked changed), set by the panel

        Public Property Tag As Object
        Public Property Style As DevExpress.XtraBars.Docking2010.ButtonStyle
        Public Property GroupIndex As Integer = -1
        Public Property UseCaption As Boolean = True
        Public Property ToolTip As String = ""
        Public Property Visible As Boolean = True

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                If Changed IsNot Nothing Then Changed(Me, False)
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If Changed IsNot Nothing Then Changed(Me, False)
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If value = _checked Then Return
                _checked = value
                If Changed IsNot Nothing Then Changed(Me, True)
            End Set
        End Property
    End Class

End Namespace

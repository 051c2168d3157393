' Stand-in for DevExpress (Utils): written on System.Windows.Forms from the calls of this project's code.
Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Enum ToolTipType
        [Default]
        Standard
        SuperTip
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        [Custom]
    End Enum

    ''' Display or edit format of an editor: a .NET format string applied to the value.
    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType = FormatType.None

        ''' <summary>
        ''' FormatType is ignored here: FormatString is applied to any formattable value as soon as
        ''' it is set, while DevExpress applies it only when FormatType is not None.
        ''' </summary>
        Public Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If FormatString.Length > 0 AndAlso TypeOf value Is IFormattable Then
                Try
                    Return CType(value, IFormattable).ToString(FormatString, Nothing)
                Catch ex As FormatException
                End Try
            End If
            Return value.ToString()
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property WordWrap As WordWrap
    End Class

    Public Class AppearanceObject
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
        Public Property FontStyleDelta As FontStyle
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
    End Class

    Public Class AppearanceObjectEx
        Inherits AppearanceObject
    End Class

    Public Class ImageOptions
        Public Overridable Property Image As Image
    End Class

    Public Class SuperToolTip
    End Class

    ''' Shows tool tips on controls, through a WinForms ToolTip.
    Public Class ToolTipController
        Inherits Component

        Private ReadOnly tip As New ToolTip()

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>
        ''' ToolTipType is only stored, and every tip is a plain WinForms ToolTip whatever its
        ''' value, unlike DevExpress, which picks standard or super tips by it.
        ''' </summary>
        Public Property ToolTipType As ToolTipType

        Public Sub SetToolTip(control As Control, text As String)
            tip.SetToolTip(control, text)
        End Sub

        Public Function GetToolTip(control As Control) As String
            Return tip.GetToolTip(control)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' Not a DevExpress type: the stand-in's collection that tells its owner when it changes.
    Public Class NotifyingCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Private ReadOnly _changed As Action
        Public Sub New(Optional changed As Action = Nothing)
            _changed = changed
        End Sub
        Public Sub AddRange(values As T())
            For Each i In values
                Items.Add(i)
            Next
            Changed()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Changed()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub
        Protected Overridable Sub Changed()
            If _changed IsNot Nothing Then _changed()
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Animation
    Public Enum Transitions
        None
        Fade
        Push
    End Enum
End Namespace

Namespace DevExpress.Utils.Localization

    ''' Gives the texts of the built-in strings of an area; Active may be replaced by a subclass.
    Public Class XtraLocalizer(Of T As Structure)

        Private Shared _active As XtraLocalizer(Of T)

        Public Shared Property Active As XtraLocalizer(Of T)
            Get
                If _active Is Nothing Then _active = New XtraLocalizer(Of T)
                Return _active
            End Get
            Set(value As XtraLocalizer(Of T))
                _active = value
            End Set
        End Property

        ''' The built-in text: the id's name with its words spaced.
        Public Overridable Function GetLocalizedString(id As T) As String
            ' Unlike DevExpress, which returns translated texts, the text is built from the id's
            ' name. FB_IsGreaterThan gives "FB Is Greater Than", because a capital after a capital
            ' adds no space.
            Dim nom As String = id.ToString()
            Dim sb As New System.Text.StringBuilder
            For i = 0 To nom.Length - 1
                Dim c As Char = nom(i)
                If c = "_"c Then
                    sb.Append(" "c)
                Else
                    If i > 0 AndAlso Char.IsUpper(c) AndAlso Char.IsLower(nom(i - 1)) Then sb.Append(" "c)
                    sb.Append(c)
                End If
            Next
            Return sb.ToString()
        End Function

    End Class

End Namespace

Namespace DevExpress.Utils.Filtering.Internal

    Public Enum FilterUIElementLocalizerStringId
        CustomFilterDlgCaption
        CustomFilterDlgFilterLabel
        CustomFilterDlgRowLabel
        FB_IncludingStartValue
        FB_BetweenStartValue
        FB_BetweenEndValue
        FB_Blanks
        FB_DateTipsToday
        FB_Today
        ApplyFilter
        Value
        Edit
        FB_Is
        FB_IsNot
        FB_CriteriaOperatorOr
        FB_CriteriaOperatorAnd
        FB_LastFifteenDays
        FB_BeforeToday
        FB_AfterToday
        FB_BeginsWith
        FB_EndsWith
        FB_Contains
        FB_DoesNotContain
        FB_IsLessThan
        FB_IsGreaterThan
        FB_LessThanOrEqualTo
        FB_GreaterThanOrEqualTo
    End Enum

    Public Class FilterUIElementResXLocalizer
        Inherits DevExpress.Utils.Localization.XtraLocalizer(Of FilterUIElementLocalizerStringId)
    End Class

End Namespace

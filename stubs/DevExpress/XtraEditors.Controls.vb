' Stand-in for DevExpress (XtraEditors.Controls): written on System.Windows.Forms from the calls of this project's code.
Namespace DevExpress.XtraEditors.Controls

    ''' <summary>
    ''' Only three border styles exist here. DevExpress also offers Flat, HotFlat, UltraFlat,
    ''' Style3D and Office2003.
    ''' </summary>
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
    End Enum

    Public Enum ButtonPredefines
        Combo
        Glyph
    End Enum

    Public Enum CheckBoxStyle
        [Default]
        SvgToggle1
        SvgRadioItem2
    End Enum

    Public Enum PaintStyles
        [Default]
        Light
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum

    ''' What an editor does with a value that failed validation.
    Public Enum ExceptionMode
        DisplayError
        ThrowException
        NoAction
        Ignore
    End Enum

    ''' Ids of the editors' built-in texts.
    Public Enum StringId
        InvalidValue = 0
    End Enum

    Public Class Localizer
        Inherits DevExpress.Utils.Localization.XtraLocalizer(Of StringId)
    End Class

    Public Class EditorButton
        Public Sub New()
            Me.New(ButtonPredefines.Combo)
        End Sub

        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub

        Public Property Kind As ButtonPredefines
    End Class

    Public Class EditorButtonCollection
        Inherits DevExpress.Utils.NotifyingCollection(Of EditorButton)
    End Class

    Public Class InvalidValueExceptionEventArgs
        Inherits EventArgs

        Public Sub New(errorText As String, value As Object)
            Me.ErrorText = errorText
            Me.Value = value
        End Sub

        Public Property ErrorText As String
        Public ReadOnly Property Value As Object
        Public Property ExceptionMode As ExceptionMode = ExceptionMode.DisplayError

        Public ReadOnly Property Exception As Exception
            Get
                Return New WarningException(ErrorText)
            End Get
        End Property
    End Class

    Public Delegate Sub InvalidValueExceptionEventHandler(sender As Object, e As InvalidValueExceptionEventArgs)

End Namespace

' Stand-in for DevExpress (XtraEditors.Mask): written on System.Windows.Forms from the calls of this project's code.
Namespace DevExpress.XtraEditors.Mask

    Public Enum MaskType
        None
        DateTime
        RegEx
    End Enum

    Public Enum AutoCompleteType
        [Default]
        None
        Strong
    End Enum

    ''' Input mask of a text editor; kept, not enforced by the stand-in.
    Public Class MaskProperties
        Public Property EditMask As String = ""
        Public Property MaskType As MaskType = MaskType.None
        Public Property AutoComplete As AutoCompleteType = AutoCompleteType.Default
        Public Property PlaceHolder As Char = "_"c
    End Class

End Namespace

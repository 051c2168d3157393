' Stand-in for DevExpress (Utils.Svg): written on System.Windows.Forms from the calls of this project's code.
' An SvgImage holds the bytes of an .svg file; its TypeConverter lets a .resx byte-array entry load as an SvgImage.

Namespace DevExpress.Utils.Svg

    <TypeConverter(GetType(SvgImageConverter))>
    Public Class SvgImage
        Public Sub New(data As Byte())
            Me.Data = data
        End Sub
        Public ReadOnly Property Data As Byte()
    End Class

    Public Class SvgImageConverter
        Inherits TypeConverter
        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(Byte()) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object) As Object
            If TypeOf value Is Byte() Then Return New SvgImage(CType(value, Byte()))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

End Namespace

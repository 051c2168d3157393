' Stand-in for DevExpress (Data): written on System.Windows.Forms from the calls of this project's code.
Namespace DevExpress.Data

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

End Namespace

Namespace DevExpress.Data.Filtering

    ''' A filter criterion, kept as its text (a DataView RowFilter expression).
    Public Class CriteriaOperator
        Friend ReadOnly Texte As String

        Protected Sub New(texte As String)
            Me.Texte = texte
        End Sub

        Public Shared Function TryParse(criteria As String, ParamArray parameters As Object()) As CriteriaOperator
            If String.IsNullOrEmpty(criteria) Then Return Nothing
            Return New CriteriaOperator(criteria)
        End Function

        Public Overrides Function ToString() As String
            Return Texte
        End Function
    End Class

    Public NotInheritable Class CriteriaToWhereClauseHelper
        Private Sub New()
        End Sub

        Public Shared Function GetDataSetWhere(op As CriteriaOperator) As String
            If op Is Nothing Then Return ""
            Return op.Texte
        End Function
    End Class

End Namespace

' Stand-in for DevExpress (LookAndFeel): written on System.Windows.Forms from the calls of this project's code.
Namespace DevExpress.LookAndFeel

    Public NotInheritable Class DXSkinColors
        Private Sub New()
        End Sub

        Public NotInheritable Class ForeColors
            Private Sub New()
            End Sub

            Public Shared ReadOnly Property Information As Color
                Get
                    Return SystemColors.Highlight
                End Get
            End Property
        End Class
    End Class

End Namespace

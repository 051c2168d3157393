Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The resources folder that the program may write to (language files, setup.lg.txt),
        ''' beside the executable.
        ''' </summary>
        Public ReadOnly Property DossierRessources As String
            Get
                Return IO.Path.Combine(Info.DirectoryPath, ModCommun.C_DosRessources)
            End Get
        End Property
    End Class
End Namespace

Imports Zalsavex.CustomEditors.TempsBrutEdit

' Edits the race time 10h05'07,250: prints the text shown and the stored value read back.
Module Program
    Sub Main()
        Dim edit As New TempsBrutEdit()
        edit.Temps = "10h05'07,250"
        Console.WriteLine("Affiché : " & edit.Text)
        Console.WriteLine("Stocké  : " & edit.Temps)
    End Sub
End Module

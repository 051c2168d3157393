Imports System.IO
Imports Trophées

' The shared routines of ModCommun: race times, saved dates, texts, messages and the positionable
' reader.
Public Class ModCommunTests

    <Fact>
    Public Sub LesTempsSeComplètentSeLisentEtSeSoustraient()
        ' A missing hour part becomes 00h and the fraction is padded to three digits, so 34'56,7
        ' reads as 00h34'56,700.
        Assert.Equal({"00h34'56,700", "01h23'45,000", "00h05'06,000"}, {TempsComplet("34'56,7"), TempsComplet("1h23'45"), TempsComplet("5'06")})
        Assert.Equal(New TimeSpan(0, 1, 2, 3, 900), GetTimeSpanDepuisChaineTemps("01h02'03,9"))
        ' The date before D counts: from 09h on one day to 10h the next gives 25h, so hours do not
        ' wrap at 24.
        Assert.Equal("25h00'00,000", Subtemps("20250602D10h00'00,000", "20250601D09h00'00,000"))
    End Sub

    <Fact>
    Public Sub LesDatesEnregistréesSeRelisent()
        Dim quand As New Date(2025, 6, 1, 15, 30, 20)
        Assert.Equal(quand, DateHeureDepuisSvgXML(DateHeurePourSvgXML(quand)))
    End Sub

    <Fact>
    Public Sub LesTextesSeComparentEtSeFormatent()
        Assert.True(JaroWinklerDistance("ABC", "ABD") > 0.8)
        Assert.Equal({False, True}, {ContainsUnicodeCharacter("Été"), ContainsUnicodeCharacter("Ω")})
        ' x matches neither m nor f, so the other branch gives iel.
        Assert.Equal("iel", MessageFormatICU("{g, select, m{il} f{elle} other{iel}}", "g", "x", "fr"))
    End Sub

    <Fact>
    Public Sub LeLecteurPositionnableCompteDepuisLaPlaceDonnée()
        Dim fichier = Path.GetTempFileName()
        File.WriteAllText(fichier, "ab" & vbCrLf & "cd" & vbCrLf)
        Using lecteur As New PositionableStreamReader(fichier, New Text.UTF8Encoding(False), 2)
            ' Positions are byte offsets. The UTF-8 file has no BOM and ab plus CRLF takes 4
            ' bytes, so 4 is the start of cd and the reader ends at 8.
            lecteur.Position = 4
            Assert.Equal("cd", lecteur.ReadLine())
            Assert.Equal(8, lecteur.Position)
        End Using
        File.Delete(fichier)
    End Sub

End Class

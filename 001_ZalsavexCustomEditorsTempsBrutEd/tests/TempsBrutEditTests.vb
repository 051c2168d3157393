''' <summary>
''' Checks that TempsBrutEdit turns stored race times into shown text and back, with and without a
''' day prefix counted from DateMini, that form validation refuses minutes or seconds above 59, and
''' that a day label typed alone stays empty.
''' </summary>
Public Class TempsBrutEditTests

    Private Shared ReadOnly Séparateur As String = TempsBrutHelper.cSéparateurJour

    ''' <summary>
    ''' DateMini is 1 June 2025, so a stored "20250602D" maps to Jours(1).
    ''' </summary>
    Private Shared Function EditeurAvecJour() As TempsBrutEdit
        Dim edit As New TempsBrutEdit()
        edit.Properties.AvecSaisieJour = True
        edit.Properties.DateMini = New Date(2025, 6, 1)
        Return edit
    End Function

    <Fact>
    Public Sub Temps_EstAffichéPuisReluSansEtAvecJour()
        Dim edit As New TempsBrutEdit()
        edit.Temps = "10h05'07,250"
        Assert.Equal("10:05:07,250", edit.Text)
        Assert.Equal("10h05'07,250", edit.EditValue)

        edit = EditeurAvecJour()
        edit.EditValue = "20250602D09h05'07,250"
        ' The shown hour loses its leading zero: stored "09h" is displayed as "9:".
        Assert.Equal(edit.Properties.Jours(1) & Séparateur & "9:05:07,250", edit.Text)
        Assert.Equal("20250602D09h05'07,250", edit.Temps)
    End Sub

    <Fact>
    Public Sub JourAffiché_CompteDepuisDateMiniEtSArrêteAuDernier()
        Dim edit As TempsBrutEdit = EditeurAvecJour()
        edit.Temps = "20250603D10h00'00"
        Assert.StartsWith(edit.Properties.Jours(2) & Séparateur, edit.Text)
        ' 20 June is 19 days after DateMini, but with seven labels the day shown stops at
        ' Jours(6).
        edit.Temps = "20250620D10h00'00"
        Assert.StartsWith(edit.Properties.Jours(6) & Séparateur, edit.Text)
    End Sub

    <Fact>
    Public Sub MinutesOuSecondesAuDelàDe59_SontRefusées()
        Dim edit As New TempsBrutEdit()
        ' The form's ValidateChildren runs the editor's validation, which checks minutes and
        ' seconds.
        Using f As New Form()
            f.Controls.Add(edit)
            For Each texte In {"10:75:00", "10:05:60"}
                edit.Text = texte
                Assert.ThrowsAny(Of Exception)(Function() f.ValidateChildren())
            Next
            edit.Text = "10:59:59"
            Assert.True(f.ValidateChildren())
        End Using
    End Sub

    <Fact>
    Public Sub LibelléDuJourSeul_EstVide()
        Dim edit As TempsBrutEdit = EditeurAvecJour()
        ' Day labels contain no digit, so a label and separator alone convert to "".
        edit.Text = edit.Properties.Jours(0) & Séparateur
        Assert.True(edit.IsEmpty)
        Assert.Equal("", edit.Temps)
    End Sub

End Class

Imports System.IO
Imports System.Reflection
Imports Trophées

' Trophy files: new, save, close, open, rename, recent files, through the main form's own
' handlers and routines (private ones called by reflection, as its menu calls them). Each test
' runs on a thread of its own: it gets its own default instance of the form, whose window is
' never created, and no message left by another test is pumped by the question's dialog.
Public Class FichiersTrophéeTests
    Implements IDisposable

    Private ReadOnly dossier As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "tph5_" & Guid.NewGuid.ToString("N"))).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dossier, True)
    End Sub

    Private Shared Function Appeler(f As FrmMainTrophées, nom As String, ParamArray args() As Object) As Object
        Return GetType(FrmMainTrophées).GetMethod(nom, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)
    End Function

    ''' Answers the program's next question (its MsgBox) as a user would, with the given button.
    Private Shared Sub Répondre(réponse As DialogResult)
        Dim minuterie As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler minuterie.Tick, Sub()
                                       Dim question = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(fo) fo.Modal)
                                       If question Is Nothing Then Return
                                       minuterie.Dispose()
                                       question.DialogResult = réponse
                                   End Sub
        minuterie.Start()
    End Sub

    ''' A race file with bibs 1 DUPONT Jean (M, club AC Ville, FRA) and 2 MARTIN Anne (F), finishing in the given order.
    Private Function Course(nom As String, ParamArray arrivée() As Integer) As String
        Dim chemin = Path.Combine(dossier, nom & ".clax")
        File.WriteAllText(chemin, "<Epreuve nom=""" & nom & """><Categories/><Series/><Parcours><P nom=""10km""/></Parcours><Etapes><Etape><Engages>" &
            "<E d=""1"" n=""DUPONT Jean"" x=""M"" a=""1980"" ca=""SE"" c=""AC Ville"" na=""FRA"" p=""10km""/><E d=""2"" n=""MARTIN Anne"" x=""F"" a=""1990"" ca=""SE"" p=""10km""/></Engages><Resultats>" &
            String.Concat(arrivée.Select(Function(d, i) "<R d=""" & d & """ t=""00h4" & i & "'00,000""/>")) & "</Resultats></Etape></Etapes></Epreuve>")
        Return chemin
    End Function

    ''' File > Nouveau, two races and options, the standing calculated, then saved by SvgTrophee.
    Private Function TrophéeEnregistré(f As FrmMainTrophées, fichier As String) As String()()
        f.btnNouveau.PerformClick()
        Trophée.Epreuves.Add(New TEpreuveTrophée(Course("Course A", 2, 1)) With {.points = "10,8"})
        Trophée.Epreuves.Add(New TEpreuveTrophée(Course("Course B", 1, 2)) With {.points = "10,8", .nomPub = "Grand Prix B", .pondération = 2})
        Trophée.cléFusionIndividus = eCléFusionIndividus.dossard
        Trophée.optionBonusFidélité = True
        Trophée.optionNbPointsRangs = 30
        Trophée.optionEpreuvesMinTerminées = True
        Appeler(f, "ChargerTrophée", "")
        CalculTrophée()
        AffichageClassement()
        Assert.True(SvgTrophee(fichier))
        Return Classement(f)
    End Function

    Private Shared Function Classement(f As FrmMainTrophées) As String()()
        Return f.DTClass.Rows.Cast(Of DataRow).Select(Function(r) {"NomPrénom", "Total", "Epr0", "Epr1", "Club", "Année", "Nationalité"}.Select(Function(c) r(c).ToString).ToArray).ToArray
    End Function

    <Fact>
    Public Sub UnTrophéeEnregistréPuisRouvertRetrouveSesÉpreuvesOptionsEtClassement()
        SurUnFilNeuf(Sub(f)
                         Dim fichier = Path.Combine(dossier, "t.tph")
                         Dim avant = TrophéeEnregistré(f, fichier)
                         Assert.Equal(2, avant.Length)

                         ' SvgTrophee alone leaves the trophy modified: closing asks, No drops the changes.
                         Répondre(DialogResult.No)
                         f.btnFermer.PerformClick()
                         Assert.False(TrophéeOuvert)
                         Assert.Equal({0, 0, 0}, {Trophée.NbEpreuves, f.DTClass.Rows.Count, f.pnlEpreuves.Controls.Count})
                         Assert.DoesNotContain(f.DTClass.Columns.Cast(Of DataColumn), Function(c) c.ColumnName.StartsWith("Epr"))

                         Appeler(f, "ChargerTrophée", fichier)
                         Assert.True(TrophéeOuvert)
                         Assert.Equal(fichier, f.lbHeaderText.Caption)
                         Assert.Equal({"Course A|", "Course B|Grand Prix B"}, Trophée.Epreuves.Select(Function(e) e.Nom & "|" & e.nomPub))
                         Assert.Equal(2D, Trophée.Epreuves(1).pondération)
                         Assert.Equal(2, f.pnlEpreuves.Controls.Count)
                         Assert.Equal(eCléFusionIndividus.dossard, Trophée.cléFusionIndividus)
                         Assert.True(f.chkOptBonus.Checked AndAlso f.optNbMinFinies.Checked)
                         Assert.Equal(30, CInt(f.edtOptPointsRangs.ValeurNumérique))
                         Assert.Equal(avant, Classement(f))
                         Assert.Equal({"Course A", "Grand Prix B"}, {"Epr0", "Epr1"}.Select(Function(c) f.gvClass.Columns.ColumnByFieldName(c).Caption))
                         Dim recents As New List(Of String)
                         Appeler(f, "GetFichiersRécents", recents)
                         Assert.Equal(fichier, recents(0))

                         ' No changes since the opening: closing asks nothing.
                         f.btnFermer.PerformClick()
                         Assert.False(TrophéeOuvert)
                     End Sub)
    End Sub

    <Fact>
    Public Sub UnTrophéeRenomméEstGardéOuvertParAnnulerEtEnregistréParOui()
        SurUnFilNeuf(Sub(f)
                         Dim fichier = Path.Combine(dossier, "r.tph")
                         TrophéeEnregistré(f, fichier)
                         Répondre(DialogResult.No)
                         f.btnFermer.PerformClick()
                         Appeler(f, "ChargerTrophée", fichier)

                         ' Rename: click on the name, type, Enter. The header marks the change.
                         Appeler(f, "LbNomTrophée_Click", f.lbNomTrophée, EventArgs.Empty)
                         f.edtSaisieNom.Text = "Challenge 2025"
                         Appeler(f, "EdtSaisieNom_KeyUp", f.edtSaisieNom, New KeyEventArgs(Keys.Enter))
                         Assert.Equal("Challenge 2025", f.lbNomTrophée.Text)
                         Assert.Equal(fichier & "*", f.lbHeaderText.Caption)

                         Répondre(DialogResult.Cancel)
                         Assert.False(CBool(Appeler(f, "FermerTrophéeOuvert")))
                         Assert.True(TrophéeOuvert AndAlso ModVariablesTrophées.TrophéeModifié)
                         Assert.Equal(2, Trophée.NbEpreuves)

                         ' Yes saves through Enregistrer into the trophy's own file, then closes.
                         Répondre(DialogResult.Yes)
                         Assert.True(CBool(Appeler(f, "FermerTrophéeOuvert")))
                         Assert.False(TrophéeOuvert)
                         Assert.Equal("", f.lbHeaderText.Caption)
                         Appeler(f, "ChargerTrophée", fichier)
                         Assert.Equal("Challenge 2025", Trophée.Nom)
                         f.btnFermer.PerformClick()
                     End Sub)
    End Sub

    <Fact>
    Public Sub LesFichiersRécentsGardentLeurOrdreSansDoublon()
        SurUnFilNeuf(Sub(f)
                         Global.Trophées.My.MySettings.Default.FichiersRécents = ""
                         For Each fichier In {"a", "b", "c", "a", "d", "e", "f", "g", "b"}
                             Appeler(f, "MajFichiersRécents", fichier & ".tph")
                         Next
                         Dim recents As New List(Of String)
                         Appeler(f, "GetFichiersRécents", recents)
                         Assert.Equal({"b.tph", "g.tph", "f.tph", "e.tph", "d.tph", "a.tph"}, recents)
                     End Sub)
    End Sub

End Class

Imports System.IO
Imports Trophées

' Races and rules: adding races, the race cards, the rules page, through the main form's own
' routines and handlers. Each test runs on a thread of its own with its own default instance of
' the form; a window created there is never shown and its messages are never pumped, so the
' licence check that its loading starts never reports back.
Public Class EpreuvesEtRèglesTests

    Private ReadOnly dossier As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "tph6_" & Guid.NewGuid.ToString("N"))).FullName

    ''' A race file with one course and the given personal infos (IP), DUPONT Jean then MARTIN Anne.
    Private Function Course(nom As String, parcours As String, ParamArray infosPerso() As String) As String
        Dim chemin = Path.Combine(dossier, nom & ".clax")
        File.WriteAllText(chemin, "<Epreuve nom=""" & nom & """><Categories/><Series/><Parcours><P nom=""" & parcours & """/></Parcours><IP>" &
            String.Concat(infosPerso.Select(Function(ip, i) "<I id=""" & i & """ nm=""" & ip & """ tp=""0""/>")) & "</IP><Etapes><Etape><Engages>" &
            "<E d=""1"" n=""DUPONT Jean"" p=""" & parcours & """/><E d=""2"" n=""MARTIN Anne"" p=""" & parcours & """/></Engages>" &
            "<Resultats><R d=""1"" t=""00h40'00,000""/><R d=""2"" t=""00h41'00,000""/></Resultats></Etape></Etapes></Epreuve>")
        Return chemin
    End Function

    Private Shared Function Cartes(f As FrmMainTrophées) As CtlEtapeTrophée()
        Return f.pnlEpreuves.Controls.Cast(Of CtlEtapeTrophée).OrderBy(Function(c) c.Top).ToArray
    End Function

    <Fact>
    Public Sub DeuxÉpreuvesAjoutéesDonnentDeuxCartesEtDeuxLignesPuisLaSuppressionEnLaisseUne()
        SurUnFilNeuf(Sub(f)
                         f.AjouterEpreuves({Course("Course A", "10km", "Club2", "Taille"), Course("Course B", "5km", "Club2")})
                         Assert.True(TrophéeModifié)
                         Assert.Equal({"Course A", "Course B"}, Cartes(f).Select(Function(c) c.lblNomEpreuve.Text))
                         Assert.Equal({"Course A", "Course B"}, f.DTEpreuves.Rows.Cast(Of DataRow).Select(Function(r) r("Epreuve").ToString))
                         Assert.Equal({"10km", "5km"}, f.edrParcours.Items.Cast(Of String))

                         TrophéeModifié = False
                         Cliquer(Cartes(f)(0).btnSupprimer)
                         Assert.True(TrophéeModifié)
                         Assert.Equal({"Course B"}, Trophée.Epreuves.Select(Function(e) e.Nom))
                         Assert.Equal({"Course B"}, Cartes(f).Select(Function(c) c.lblNomEpreuve.Text))
                         Assert.Equal({"Course B"}, f.DTEpreuves.Rows.Cast(Of DataRow).Select(Function(r) r("Epreuve").ToString))
                         Assert.Equal({"5km"}, f.edrParcours.Items.Cast(Of String))
                     End Sub)
    End Sub

    ''' The public name goes through the input dialog: typed, then OK.
    <Fact>
    Public Sub LeNomPublicSaisiVaÀLÉpreuveEtÀSaCarte()
        SurUnFilNeuf(Sub(f)
                         f.AjouterEpreuves({Course("Course A", "10km")})
                         TrophéeModifié = False
                         Dim minuterie As New System.Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
                         AddHandler minuterie.Tick, Sub()
                                                        Dim dlg = Application.OpenForms.OfType(Of FrmSaisie).FirstOrDefault
                                                        If dlg Is Nothing Then Return
                                                        minuterie.Stop()
                                                        dlg.txtSaisie.Text = " Grand Prix A "
                                                        CType(dlg.AcceptButton, Button).PerformClick()
                                                    End Sub
                         Cliquer(Cartes(f)(0).btnNomEpreuve)
                         minuterie.Dispose()
                         Assert.Equal("Grand Prix A", Trophée.Epreuves(0).nomPub)
                         Assert.Equal("Grand Prix A", Cartes(f)(0).lblNomEpreuve.Text)
                         Assert.True(TrophéeModifié)
                     End Sub)
    End Sub

    ''' The merge key combo lists the fixed keys and the personal infos common to all races, shows
    ''' the trophy's own key and writes a choice back; the combo of the races' own points, an option
    ''' box and a points-grid edit reach the trophy too, each marking it modified.
    <Fact>
    Public Sub LesChoixDeLaPageRèglesVontAuTrophée()
        SurUnFilNeuf(Sub(f)
                         Dim h = f.Handle
                         Trophée.cléFusionIndividus = eCléFusionIndividus.autre
                         Trophée.infoPersoCléFusion = "Club2"
                         f.AjouterEpreuves({Course("Course A", "10km", "Taille", "Club2")})
                         f.AjouterEpreuves({Course("Course B", "5km", "Club2")})
                         Assert.Equal({"Nom Prénom", "Dossard", "Licence", "N° UCI", "Club2"}, f.cboCléFusionIndividus.Properties.Items.Cast(Of String))
                         Assert.Equal("Club2", f.cboCléFusionIndividus.EditValue)
                         ' Refilled with the same value, each combo still shows it.
                         Assert.Equal({"Club2", "Points des résultats"}, {f.cboCléFusionIndividus.Text, f.cboInfoPoints.Text})

                         f.cboCléFusionIndividus.EditValue = "Dossard"
                         Assert.Equal(eCléFusionIndividus.dossard, Trophée.cléFusionIndividus)
                         Assert.Equal("", Trophée.infoPersoCléFusion)
                         f.cboCléFusionIndividus.EditValue = "Club2"
                         Assert.Equal(eCléFusionIndividus.autre, Trophée.cléFusionIndividus)
                         Assert.Equal("Club2", Trophée.infoPersoCléFusion)

                         Assert.Equal({"Points des résultats", "Club2"}, f.cboInfoPoints.Properties.Items.Cast(Of String))
                         f.cboInfoPoints.EditValue = "Club2"
                         Assert.Equal("Club2", Trophée.optionDonnéePourPointsDesEpreuves)
                         f.cboInfoPoints.EditValue = "Points des résultats"
                         Assert.Equal("", Trophée.optionDonnéePourPointsDesEpreuves)

                         TrophéeModifié = False
                         f.chkOptBonus.Checked = True
                         Assert.True(Trophée.optionBonusFidélité AndAlso TrophéeModifié)

                         TrophéeModifié = False
                         Dim grille = f.grPoints.Controls.OfType(Of DataGridView).First
                         Dim colonne = grille.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Tag Is f.gcolPoints)
                         grille.Rows(1).Cells(colonne.Index).Value = "25,20,15"
                         Assert.Equal({"", "25,20,15"}, Trophée.Epreuves.Select(Function(e) e.points))
                         Assert.True(TrophéeModifié)
                     End Sub)
    End Sub

End Class

Imports System.IO
Imports Trophées

' The standing: calculation and display, export to .clax, the potential duplicates.
' Each test runs on its own UI thread, with its own default instance of the main window, whose
' window (and so the licence check that its loading starts) is never created. Merging by name
' always asks whether to search duplicates (a message box), so the calculations here merge by
' licence or by bib, and the duplicates dialog is driven shown modeless.
Public Class ClassementTests

    ''' <summary>
    ''' One folder per load of this class, named with a fresh Guid and shared by every test here, so
    ''' files of the same name (export.clax) overwrite one another within a run.
    ''' </summary>
    Private Shared ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "tph7_" & Guid.NewGuid.ToString("N"))

    ''' Writes a race file; each runner is "bib|name|licence" or "bib|name|licence|tr", in finishing order.
    Private Shared Function Course(nom As String, ParamArray coureurs() As String) As String
        ' Engagements and results are built side by side, so each runner's E and R entries share
        ' the same bib.
        Dim eng = "", rés = ""
        For i = 0 To coureurs.Length - 1
            Dim c = coureurs(i).Split("|"c)
            eng &= $"<E d=""{c(0)}"" n=""{c(1)}"" l=""{c(2)}"" x=""M"" a=""1980"" ca=""SE"" p=""10km""/>"
            ' The time follows the finishing order: index 0 gives 00h40'00, index 2 gives
            ' 00h42'00. A fourth field becomes the tr attribute, such as "4" for MARTIN in race C.
            rés &= $"<R d=""{c(0)}"" t=""00h4{i}'00,000""{If(c.Length > 3, $" tr=""{c(3)}""", "")}/>"
        Next
        Directory.CreateDirectory(Dossier)
        Dim chemin = Path.Combine(Dossier, nom & ".clax")
        ' One stage and one course, "10km", which is the course every engagement names.
        File.WriteAllText(chemin, $"<Epreuve nom=""{nom}""><Categories/><Series/><Parcours><P nom=""10km""/></Parcours><Etapes><Etape><Engages>{eng}</Engages><Resultats>{rés}</Resultats></Etape></Etapes></Epreuve>")
        Return chemin
    End Function

    ''' A trophy of the given races, each with the points scale 10, 6, 3.
    Private Shared Function NvTrophée(clé As eCléFusionIndividus, ParamArray courses() As String) As TTrophée
        ' The module's Trophée is replaced rather than only returned, because Totaux,
        ' CalculTrophée and the button handlers all read that shared trophy.
        Trophée = New TTrophée("Test") With {.cléFusionIndividus = clé}
        For Each c In courses
            ' With the scale "10,6,3", first place scores 10, second 6 and third 3.
            Trophée.Epreuves.Add(New TEpreuveTrophée(c) With {.points = "10,6,3"})
        Next
        Return Trophée
    End Function

    ''' Three races: MARTIN abandons the last one, DURAND misses the second.
    Private Shared Function TroisCourses() As TTrophée
        ' Traced with the scale: DUPONT scores 10+10+6=26, DURAND 3+10=13, and MARTIN 6+6=12,
        ' since the abandon in C scores nothing.
        Return NvTrophée(eCléFusionIndividus.licence,
                         Course("A", "1|DUPONT Jean|L1", "2|MARTIN Anne|L2", "3|DURAND Paul|L3"),
                         Course("B", "1|DUPONT Jean|L1", "2|MARTIN Anne|L2"),
                         Course("C", "3|DURAND Paul|L3", "1|DUPONT Jean|L1", "2|MARTIN Anne|L2|4"))
    End Function

    Private Shared Function Lignes(f As FrmMainTrophées, ParamArray colonnes() As String) As String()
        ' Rows are read in table order, and an empty cell joins as nothing, so a missed race shows
        ' as "||".
        Return f.DTClass.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", colonnes.Select(Function(c) r(c).ToString))).ToArray
    End Function

    Private Shared Function Totaux() As String
        ' The order is the order of Trophée.Classement, so each expected string also checks the
        ' ranking.
        Return String.Join(";", Trophée.Classement.Select(Function(c) c.nomPrénom & "=" & c.totalPoints))
    End Function

    <Fact>
    Public Sub LeBoutonCalculeEtAfficheLeClassement()
        SurUnFilNeuf(Sub(f)
                      TroisCourses()
                      Cliquer(f.btnMajClassement)
                      ' MARTIN counts 3 participations, the abandon included, while DURAND counts
                      ' 2. Each race cell reads "points (rank)".
                      Assert.Equal({"1|DUPONT Jean|10 (1)|10 (1)|6 (2)|3|0|26",
                                    "2|DURAND Paul|3 (3)||10 (1)|2|0|13",
                                    "3|MARTIN Anne|6 (2)|6 (2)||3|0|12"},
                                   Lignes(f, "Rang", "NomPrénom", "Epr0", "Epr1", "Epr2", "NbParticipations", "Bonus", "Total"))
                      Assert.Equal(3, f.gvClass.DataRowCount)
                  End Sub)
    End Sub

    <Fact>
    Public Sub EnSommeDesTempsLaColonneTotalAfficheLaSomme()
        SurUnFilNeuf(Sub(f)
                      TroisCourses().optionSommeTemps = True
                      Cliquer(f.btnMajClassement)
                      Dim ligne = Enumerable.Range(0, f.gvClass.DataRowCount).Single(Function(h) f.gvClass.GetRowCellValue(h, f.gcolClassNomPrénom).ToString = "DUPONT Jean")
                      ' DUPONT finishes at index 0 in A and B (40 minutes each) and at index 1 in
                      ' C (41 minutes): 121 minutes make 02h01'00.
                      Assert.Equal("02h01'00", f.gvClass.GetRowCellValue(ligne, f.gcolClassTotal).ToString)

                      ' Ranked by the loyalty bonus alone: an abandon, then no start in the last race.
                      With NvTrophée(eCléFusionIndividus.licence, Course("T1", "1|DUPONT Jean|L1", "2|MARTIN Anne|L2|4"), Course("T2", "1|DUPONT Jean|L1"))
                          .optionSommeTemps = True : .optionBonusFidélité = True : .optionPointsBonusFidélité = 2 : .optionBonusFidélitéAbandonCompris = True
                      End With
                      Cliquer(f.btnMajClassement)
                      ' DUPONT takes 40+40 minutes. MARTIN abandons T1 and misses T2, so the time
                      ' sum stays blank.
                      Assert.Equal({"DUPONT Jean|01h20'00", "MARTIN Anne|"}, Lignes(f, "NomPrénom", "SommeTemps"))
                  End Sub)
    End Sub

    <Theory>
    <InlineData("meilleurs", "DUPONT Jean=20;DURAND Paul=13;MARTIN Anne=12")>
    <InlineData("minimum", "DUPONT Jean=26;MARTIN Anne=12")>
    <InlineData("fidélité", "DUPONT Jean=32;DURAND Paul=17;MARTIN Anne=16")>
    Public Sub LesRèglesChangentLesTotaux(règle As String, attendu As String)
        SurUnFilNeuf(Sub(f)
                      With TroisCourses()
                          Select Case règle
                              ' Keeping the best two gives DUPONT 10+10=20. DURAND and MARTIN
                              ' raced only twice, so their totals are unchanged.
                              Case "meilleurs" : .optionGarderMeilleursRésultats = True : .optionNbMeilleursRésultats = 2
                              ' DURAND, with 2 races, falls below the minimum of 3. MARTIN stays,
                              ' so the abandon counts as a race here.
                              Case "minimum" : .optionEpreuvesMinParticipées = True : .optionNbEpreuvesMin = 3
                              ' Two points are added per finished race: DUPONT 26+6=32, DURAND
                              ' 13+4=17, and MARTIN 12+4=16, since the abandon earns no bonus
                              ' without optionBonusFidélitéAbandonCompris.
                              Case "fidélité" : .optionBonusFidélité = True : .optionPointsBonusFidélité = 2
                          End Select
                      End With
                      Cliquer(f.btnMajClassement)
                      Assert.Equal(attendu, Totaux())
                  End Sub)
    End Sub

    <Fact>
    Public Sub LaFusionParDossardSuitLesDossardsPasLesNoms()
        SurUnFilNeuf(Sub(f)
                      ' Licences are empty, so only the bibs can merge runners.
                      NvTrophée(eCléFusionIndividus.dossard,
                                Course("D1", "1|DUPONT Jean|", "2|MARTIN Anne|"),
                                Course("D2", "1|DUPONT J.|", "5|MARTIN Anne|"))
                      Cliquer(f.btnMajClassement)
                      ' Bib 1 joins "DUPONT Jean" and "DUPONT J." for 10+10. MARTIN Anne's bib
                      ' changes from 2 to 5, which yields two runners with 6 points each.
                      Assert.Equal({"DUPONT Jean|2|20", "MARTIN Anne|1|6", "MARTIN Anne|1|6"}, Lignes(f, "NomPrénom", "NbParticipations", "Total"))
                      ' The changing name under bib 1 is recorded against that bib as its merge
                      ' key.
                      Assert.Equal("1", Trophée.IncohérencesDonnées.Single(Function(i) i.typeIncohérence = eTypeIncohérenceDonnées.nomprénomInconstant).cléFusionIndividu)
                  End Sub)
    End Sub

    <Fact>
    Public Sub LeFichierClaxRégénéréSeRelitCommeUneEpreuve()
        SurUnFilNeuf(Sub(f)
                      Dim export = Path.Combine(Dossier, "export.clax")
                      ' Removing any earlier export makes the first click create the file anew.
                      File.Delete(export)
                      Dim t = TroisCourses()
                      t.cheminFichierClaxGénéré = export
                      Cliquer(f.btnMajClassementEtRégénérationClax)
                      ' Regenerated in place: what the first file holds beyond the standing stays.
                      File.WriteAllText(export, File.ReadAllText(export).Replace("organisateur=""""", "organisateur=""Club"""))
                      ' The second regeneration writes the best-two standing, 20, 13 and 12.
                      t.optionGarderMeilleursRésultats = True : t.optionNbMeilleursRésultats = 2
                      Cliquer(f.btnMajClassementEtRégénérationClax)
                      Assert.Contains("organisateur=""Club""", File.ReadAllText(export))

                      ' The export is read back as one race merged by bib, and it scores by the
                      ' points it holds rather than by a scale.
                      NvTrophée(eCléFusionIndividus.dossard, export).optionTravailSurPointsDesEpreuves = True
                      ' The calculation is called directly, without a button or any display.
                      CalculTrophée()
                      Assert.Equal("DUPONT Jean=20;DURAND Paul=13;MARTIN Anne=12", Totaux())
                  End Sub)
    End Sub

    <Fact>
    Public Sub LesDoublonsEliminésRestentDansLeTrophée()
        SurUnFilNeuf(Sub(f)
                      ' The trophy has no races. The dialog's table is filled by hand in the order
                      ' name, other name, race, race.
                      Trophée = New TTrophée("Test")
                      Using d As New FrmDoublonsTrophées
                          d.DTDoublons.Rows.Add("DUPONT Jean", "DUPOND Jean", "A", "B")
                          d.DTDoublons.Rows.Add("MARTIN Anne", "MARTIN Anna", "A", "B")
                          ' Shown modeless, the dialog lets the test go on driving it without
                          ' blocking.
                          d.Show()
                          d.gvDoublons.SelectRow(0)
                          CType(d.Controls.Find("btnEliminerDoublonsSélectionnés", True).Single, Button).PerformClick()
                          Assert.Equal(1, d.gvDoublons.DataRowCount)
                          d.chkAfficherEliminés.Checked = True
                          ' Eliminated pairs are hidden, not deleted: the checkbox brings the pair
                          ' back into the grid.
                          Assert.Equal(2, d.gvDoublons.DataRowCount)
                      End Using
                      ' An eliminated pair is stored as its four fields joined by "¤".
                      Assert.Equal({"DUPONT Jean¤DUPOND Jean¤A¤B"}, Trophée.doublonsEliminés)

                      Dim tph = Path.Combine(Dossier, "doublons.tph")
                      ' Saving and reloading the .tph shows the eliminations survive the file
                      ' round trip.
                      SvgTrophee(tph)
                      RécupérationTrophée(tph)
                      Assert.Equal({"DUPONT Jean¤DUPOND Jean¤A¤B"}, Trophée.doublonsEliminés)
                  End Sub)
    End Sub

End Class

Imports System.Threading
Imports DevExpress.XtraBars.Docking2010
Imports Trophées

' The main window as the program runs it: the My.Forms default instance of FrmMainTrophées,
' loaded without being shown, or shown with the licence check's verdict held.
Public Class FenêtrePrincipaleTests

    ' Holds what background work hands back to the window's thread. The licence check's verdict
    ' (without a licence: string 2025, then the program exits) is kept here, never delivered.
    Private NotInheritable Class RetoursRetenus
        Inherits SynchronizationContext
        Public ReadOnly Retours As New Concurrent.BlockingCollection(Of SendOrPostCallback)
        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            Retours.Add(d)
        End Sub
    End Class

    Private Shared Function Bouton(f As Global.Trophées.FrmMainTrophées, tag As String) As WindowsUIButton
        Return f.ButtonPanel.Buttons.OfType(Of WindowsUIButton).First(Function(b) CStr(b.Tag) = tag)
    End Function

    <Fact>
    Public Sub AuDémarrageLaFenêtreEstEnFrançaisEtSansTrophée()
        Dim f = Global.Trophées.My.MyProject.Forms.FrmMainTrophées
        TrophéeOuvert = False
        Dim précédent = SynchronizationContext.Current
        Dim retenus As New RetoursRetenus
        SynchronizationContext.SetSynchronizationContext(retenus)
        Try
            Dim h = f.Handle ' loads the window as showing it would

            Assert.Equal("Trophées", f.Text)
            Assert.Equal({"Fichier", "Nouveau", "Ouvrir", "Enregistrer", "Enregistrer sous", "Fermer"},
                         {f.btnFichier.Caption, f.btnNouveau.Caption, f.btnOuvrir.Caption, f.btnEnregistrer.Caption, f.btnEnregistrerSous.Caption, f.btnFermer.Caption})
            Assert.Equal({"Ouvrir", "Épreuves", "Règles", "Classement"}, {"O", "E", "R", "C"}.Select(Function(t) Bouton(f, t).Caption))
            ' Without an open trophy, only New and Open are offered.
            Assert.True(Bouton(f, "O").Enabled AndAlso f.btnNouveau.Enabled AndAlso f.btnOuvrir.Enabled)
            Assert.False(Bouton(f, "R").Enabled OrElse f.btnEnregistrerSous.Enabled OrElse f.btnFermer.Enabled OrElse f.NavigationFrame.Enabled)
            ' The licence check ran and found no pro licence.
            Assert.True(retenus.Retours.TryTake(Nothing, 30000))
            Assert.NotEqual(Global.Trophées.ModCommun.ePackage.pro, Global.Trophées.ModLicence.PackCourant)
        Finally
            SynchronizationContext.SetSynchronizationContext(précédent)
            f.Dispose()
        End Try
    End Sub

    ''' Renaming in the shown window, the licence check's verdict held: Escape keeps the name, Enter
    ''' renames at once, a blank name left by a click elsewhere shows the name again. The editor, hidden while it holds the focus, gives it on, so a later
    ''' focus change neither renames the trophy opened since nor marks it modified.
    <Fact>
    Public Sub RenommerParEntréeOuÉchapPuisChangerDeFocus()
        SurUnFilNeuf(Sub(f)
                         SynchronizationContext.SetSynchronizationContext(New RetoursRetenus)
                         f.Show()
                         f.Activate()
                         f.btnNouveau.PerformClick()
                         Dim renommer = Sub(nom As String, touche As Keys)
                                            Cliquer(f.lbNomTrophée)
                                            Application.DoEvents()
                                            f.edtSaisieNom.Controls(0).Text = nom ' its text box, as typed
                                            For Each m In {"OnKeyDown", "OnKeyUp"}
                                                GetType(Control).GetMethod(m, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.edtSaisieNom, {New KeyEventArgs(touche)})
                                            Next
                                            Application.DoEvents()
                                        End Sub
                         renommer("Autre", Keys.Escape)
                         Assert.Equal({"Nouveau trophée", "Nouveau trophée"}, {Trophée.Nom, f.lbNomTrophée.Text})
                         renommer("Challenge 2027", Keys.Enter)
                         Assert.Equal({"Challenge 2027", "Challenge 2027"}, {Trophée.Nom, f.lbNomTrophée.Text})
                         Cliquer(f.lbNomTrophée)
                         f.edtSaisieNom.Controls(0).Text = ""
                         f.SelectNextControl(f.ActiveControl, True, True, True, True)
                         Application.DoEvents()
                         Assert.True(f.lbNomTrophée.Visible AndAlso Trophée.Nom = "Challenge 2027")

                         Trophée = New TTrophée("")
                         TrophéeModifié = False
                         f.SelectNextControl(f.ActiveControl, True, True, True, True)
                         Application.DoEvents()
                         Assert.False(TrophéeModifié OrElse Trophée.Nom = "Challenge 2027")
                     End Sub)
    End Sub

    ''' A rules option in the shown window: a value validated by a click elsewhere stays when a later
    ''' edit is cancelled by Escape.
    <Fact>
    Public Sub UneOptionValidéeResteAprèsUneSaisieAnnulée()
        SurUnFilNeuf(Sub(f)
                         SynchronizationContext.SetSynchronizationContext(New RetoursRetenus)
                         f.Show()
                         f.btnNouveau.PerformClick()
                         Bouton(f, "R").Checked = True
                         Dim saisir = Sub(valeur As Integer)
                                          f.edtOptPointsRangs.Edit()
                                          Application.DoEvents()
                                          f.edtOptPointsRangs.Controls.OfType(Of DevExpress.XtraEditors.SpinEdit).Single.Value = valeur
                                      End Sub
                         saisir(30)
                         f.chkOptBonus.Focus()
                         Application.DoEvents()
                         saisir(40)
                         Dim échap = Message.Create(f.edtOptPointsRangs.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero)
                         f.edtOptPointsRangs.PreProcessMessage(échap)
                         Application.DoEvents()
                         Assert.Equal({30, 30}, {f.edtOptPointsRangs.ValeurNumérique, Trophée.optionNbPointsRangs})
                     End Sub)
    End Sub

    <Fact>
    Public Sub LesBoutonsDePageAffichentLeurPage()
        Dim f = Global.Trophées.My.MyProject.Forms.FrmMainTrophées
        Try
            Dim pages = New Dictionary(Of String, Control) From {{"R", f.NavPageRègles}, {"C", f.NavPageClassement}, {"E", f.NavPageEpreuves}}
            For Each t In pages.Keys
                Bouton(f, t).Checked = True
                Assert.Same(pages(t), f.NavigationFrame.SelectedPage)
            Next
            ' The buttons shown follow MajAffichagePrincipal: on with an open trophy, off without.
            For Each ouvert In {True, False}
                TrophéeOuvert = ouvert
                GetType(FrmMainTrophées).GetMethod("MajAffichagePrincipal", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                Assert.All(pages.Keys, Sub(t) Assert.Equal(ouvert, f.ButtonPanel.Controls.Cast(Of Control).First(Function(c) c.Tag Is Bouton(f, t)).Enabled))
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

End Class

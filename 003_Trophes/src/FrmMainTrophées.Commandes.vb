Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.Controls

Partial Public Class FrmMainTrophées
    Inherits DevExpress.XtraBars.ToolbarForm.ToolbarForm

    '#Région " MENU BTN - RECENTS "

    Private Sub BtnRécentsMenu_GetItemData(sender As Object, e As EventArgs) Handles btnRécentsMenu.GetItemData
        Dim lstFichiersRécents As New List(Of String)

        GetFichiersRécents(lstFichiersRécents)

        ' Cleared on each refill so entries from an earlier opening of the menu don't pile up.
        btnRécentsMenu.Strings.Clear()
        For Each Fichier As String In lstFichiersRécents
            ' The check comes before Add, so the menu never shows more than six recent files,
            ' whatever GetFichiersRécents returns.
            If btnRécentsMenu.Strings.Count = 6 Then Exit For
            btnRécentsMenu.Strings.Add(Fichier)
        Next

    End Sub

    Private Sub BtnRécentsMenu_ListItemClick(sender As Object, e As ListItemClickEventArgs) Handles btnRécentsMenu.ListItemClick
        ChargerTrophée(btnRécentsMenu.Strings(e.Index))
    End Sub

    '#End Région

    '#Région " NOUVEAU, OUVRIR, FERMER "

    Private Sub BtnNouveau_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnNouveau.ItemClick
        If TrophéeOuvert AndAlso Not FermerTrophéeOuvert() Then Exit Sub
        Trophée = New TTrophée(ModCommun.ChargerChaîne(2000))
        ChargerTrophée()
    End Sub

    Private Sub BtnOuvrir_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnOuvrir.ItemClick
        OuvrirTrophée()
    End Sub

    Private Sub OuvrirTrophée()
        Dim fDlgOpen As New OpenFileDialog
        With fDlgOpen
            .Filter = ModCommun.ChargerChaîne(162) & " (*.tph)|*.tph"
            If .ShowDialog() = DialogResult.OK Then ChargerTrophée(.FileName)
        End With
    End Sub

    Private Sub BtnFermer_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnFermer.ItemClick
        FermerTrophéeOuvert()
    End Sub

    '#End Région

    '#Région " PANNEAU DU BOUTON DES PANNEAUX "

    Private Sub AfficherPanneau(ByVal IdPanneau As String)
        Dim Bouton As DevExpress.XtraEditors.ButtonPanel.BaseButton

        For Each oElem As Object In ButtonPanel.Buttons
            If TypeOf oElem Is WindowsUIButton Then
                Bouton = CType(oElem, WindowsUIButton)
                ' Buttons are matched on their Tag text. Every button whose tag equals IdPanneau
                ' gets checked.
                If ((Bouton.Tag).ToString = IdPanneau) Then
                    Bouton.Checked = True
                End If
            End If
        Next oElem
    End Sub

    ''' <summary>
    ''' The check buttons E, R and C show their page, whether clicked or checked by AfficherPanneau;
    ''' the push button O opens a trophy.
    ''' </summary>
    Private Sub ButtonPanel_ButtonClick(sender As Object, e As ButtonEventArgs) Handles ButtonPanel.ButtonClick, ButtonPanel.ButtonChecked
        Select Case e.Button.Tag.ToString
            Case "O" : OuvrirTrophée()
            Case "E" : NavigationFrame.SelectedPage = NavPageEpreuves
            Case "R" : NavigationFrame.SelectedPage = NavPageRègles
            Case "C" : NavigationFrame.SelectedPage = NavPageClassement
        End Select
    End Sub

    '#End Région

    '#Région " ENREGISTRER SOUS "

    Private Sub BtnEnregistrerSous_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnEnregistrerSous.ItemClick
        ' True selects the save-as path, unlike a plain save.
        Enregistrer(True)
    End Sub

    '#End Région

    '#Région " RENOMMER "

    Private Sub LbNomTrophée_Click(sender As Object, e As EventArgs) Handles lbNomTrophée.Click
        lbNomTrophée.Hide()

        edtSaisieNom.Font = lbNomTrophée.Font

        ' The offsets (+1, -2) line the editor's text up with the label it covers. The size
        ' matches the label.
        edtSaisieNom.SetBounds(lbNomTrophée.Left + 1, lbNomTrophée.Top - 2, lbNomTrophée.Width, lbNomTrophée.Height)
        edtSaisieNom.BringToFront()
        edtSaisieNom.BorderStyle = BorderStyles.NoBorder
        edtSaisieNom.Text = lbNomTrophée.Text

        edtSaisieNom.Show()
        ' Selecting everything lets the first keystroke replace the whole name.
        edtSaisieNom.SelectAll()
        edtSaisieNom.Focus()

    End Sub

    Private Sub ValiderNvNomTrophée()
        edtSaisieNom.Hide()
        lbNomTrophée.Show()
        ' A blank name or no open trophy keeps the current name.
        If edtSaisieNom.Text.Trim.Length = 0 Then Exit Sub
        If Trophée Is Nothing Then Exit Sub

        Trophée.Nom = edtSaisieNom.Text.Trim

        ' Format correct est appliqué dans "TrophéeModifié" appelé ci-dessous.
        lbNomTrophée.Text = edtSaisieNom.Text.Trim

        TrophéeModifié()

    End Sub

    Private Sub EdtSaisieNom_KeyUp(sender As Object, e As KeyEventArgs) Handles edtSaisieNom.KeyUp
        If e.KeyCode = Keys.Enter Then ValiderNvNomTrophée()
        ' Escape gives the editor back the current name first, since hiding it raises Leave.
        If e.KeyCode = Keys.Escape Then edtSaisieNom.Text = lbNomTrophée.Text : edtSaisieNom.Hide()

        ' Réafficher le nom de Trophée.
        ' Ok même lorsque l'on appuie "TAB" avant "ESCAPE"... Y'à pas de "Tabulation" dans la zone de saisie du nom.
        lbNomTrophée.Show()
    End Sub

    Private Sub EdtSaisieNom_Leave(sender As Object, e As EventArgs) Handles edtSaisieNom.Leave
        ValiderNvNomTrophée()
    End Sub

    '#End Région

    '#Région " Calculer Classement "

    Private Sub BtnMajClassement_Click(sender As Object, e As EventArgs) Handles btnMajClassement.Click
        CalculTrophée()
        AffichageClassement()
    End Sub

    Private Sub BtnExportVersClax_Click(sender As Object, e As EventArgs) Handles btnExportVersClax.Click
        Dim nomFichier As String = ChoisirFichierClax()
        If nomFichier <> "" Then GénérerFichierClax(nomFichier)
    End Sub

    ''' <summary>
    ''' Asks where to write the standing as a race file; "" when cancelled.
    ''' </summary>
    Private Function ChoisirFichierClax() As String
        Dim fDlgSave As New SaveFileDialog
        With fDlgSave
            .Filter = ModCommun.ChargerChaîne(2300) & " (*.clax)|*.clax"
            .DefaultExt = C_ExtensionFichiersEpreuve
            If .ShowDialog() = DialogResult.OK Then Return .FileName
        End With
        Return ""
    End Function

    Private Sub BtnMajClassementEtRégénérationClax_Click(sender As Object, e As EventArgs) Handles btnMajClassementEtRégénérationClax.Click
        CalculerClassementEtRégénérerFichierClax()
    End Sub

    '#End Région

    '#Région " A la fermeture de la fenêtre "


    Private Sub FrmMainTrophées_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If TrophéeOuvert Then
            ' Closing is cancelled when FermerTrophéeOuvert returns False, so the trophy stays
            ' open.
            If Not FermerTrophéeOuvert() Then e.Cancel = True
        End If
    End Sub

    '#End Région

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class

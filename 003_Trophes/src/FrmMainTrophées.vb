' Main window of the trophy editor, which builds a trophy from several race result files (.clax)
' and saves it as a .tph file. The load handler localises the screen, starts a background licence
' check and leaves everything disabled until a trophy is open. ChargerTrophée and
' FermerTrophéeOuvert replace the shared Trophée object and rebuild three views from it: the race
' cards in pnlEpreuves, the rows of DTEpreuves and the rule controls. Race cards and grid rows
' stay linked through each race's row reference. Edits to rules, races or points write straight
' back into Trophée and mark it modified. mChargementTrophéeEnCours is set while a load copies
' values into the controls, so the change handlers do not write those values back.
Imports System.ComponentModel

Partial Public Class FrmMainTrophées
    Inherits DevExpress.XtraBars.ToolbarForm.ToolbarForm

#Region "Constructeur"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
#End Region

#Region "Chargement initial"
    ''' <summary>
    ''' Handles HandleCreated, so this runs once the window handle exists, before Shown. All
    ''' captions and positions are set here before the form is first painted.
    ''' </summary>
    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles Me.HandleCreated
        'Modif XTRAPORT 20
        DevExpress.XtraEditors.Controls.Localizer.Active = New ModCommun.DevExpressXtraEditLocalizer
        DevExpress.XtraGrid.Localization.GridLocalizer.Active = New ModCommun.DevExpressXtraGridLocalizer
        DevExpress.XtraBars.Localization.BarLocalizer.Active = New ModCommun.DevExpressXtraBarsLocalizer
        DevExpress.Utils.Localization.XtraLocalizer(Of DevExpress.Utils.Filtering.Internal.FilterUIElementLocalizerStringId).Active = New ModCommun.DevExpressCustomFilterUIElementLocalizer()

        ModCommun.cTempsNulComplet = "00h00'00,000"

        ' The flag is cleared after Upgrade, so settings from an earlier install are carried over
        ' only once.
        If My.Settings.ShouldUpdateSettings Then
            My.Settings.Upgrade()                        ' Carries settings
            My.Settings.ShouldUpdateSettings = False
        End If

        ModCommun.InitLocalisation(ModCommun.cNomExePrincipal, False)
        ModCommun.InitLocalisation(Nothing, True)

        ' The licence check runs on a worker thread while the rest of the load goes on. Its result
        ' is only acted on in BgwLicence_RunWorkerCompleted.
        Dim bgwLicence As New System.ComponentModel.BackgroundWorker
        AddHandler bgwLicence.DoWork, AddressOf BgwLicence_DoWork
        AddHandler bgwLicence.RunWorkerCompleted, AddressOf BgwLicence_RunWorkerCompleted
        bgwLicence.RunWorkerAsync()

        ' Layout is suspended for the many moves and resizes below. The Finally resumes it even if
        ' a step throws.
        Me.SuspendLayout()

        Try
            ModCommun.Internationalisation(Me)

            Text = ModCommun.ChargerChaîne(10)

            ' At design time each caption holds a number, which Val turns into the id of the
            ' string to load. A caption that is not numeric gives 0.
            btnFichier.Caption = ModCommun.ChargerChaîne(Val(btnFichier.Caption))
            btnNouveau.Caption = ModCommun.ChargerChaîne(Val(btnNouveau.Caption))
            btnOuvrir.Caption = ModCommun.ChargerChaîne(Val(btnOuvrir.Caption))
            btnEnregistrer.Caption = ModCommun.ChargerChaîne(Val(btnEnregistrer.Caption))
            btnEnregistrerSous.Caption = ModCommun.ChargerChaîne(Val(btnEnregistrerSous.Caption))
            btnFermer.Caption = ModCommun.ChargerChaîne(Val(btnFermer.Caption))

            ' The panel buttons follow the same rule as the bar items: each designer caption is a
            ' string id.
            For Each oElem As Object In ButtonPanel.Buttons
                If TypeOf oElem Is DevExpress.XtraBars.Docking2010.WindowsUIButton Then
                    With CType(oElem, DevExpress.XtraBars.Docking2010.WindowsUIButton)
                        .Caption = ModCommun.ChargerChaîne(Val(.Caption))
                    End With
                End If
            Next oElem

            ' Done after Internationalisation, so each editor and its trailing label start right
            ' after the translated caption. For example, a check box ending at x=120 puts its
            ' editor at 123 and the label 4 pixels after the editor.
            edtPtsBonus.Left = chkOptBonus.Right + 3
            lblFinOptBonus.Left = edtPtsBonus.Right + 4

            edtPtsBonusParticipations.Left = chkOptBonusNbParticipations.Right + 3
            lbOptBonusParticipations2.Left = edtPtsBonusParticipations.Right + 4
            edtNbParticipationsPourBonus.Left = lbOptBonusParticipations2.Right + 3
            lbOptBonusParticipations3.Left = edtNbParticipationsPourBonus.Right + 4
            edtOptMaxBonusFidélité.Left = lbMaxBonusFidélité.Right + 3

            edtOptMeilleuresEpreuves.Left = chkOptMeilleuresEpreuves.Right + 3
            lblFinOptMeilleuresEpreuves.Left = edtOptMeilleuresEpreuves.Right + 4

            edtOptNbEpreuvesMin.Left = chkOptNbEpreuvesMin.Right + 3
            edtOptPointsRangs.Left = chkOptPointsRangs.Right + 3
            lblFinOptPointsRangs.Left = edtOptPointsRangs.Right + 4

            edtOptBonusResExclus.Left = chkOptBonusResExclus.Right + 3

            btnExportVersClax.Left = btnMajClassement.Right + 10
            btnMajClassementEtRégénérationClax.Left = btnExportVersClax.Right + 10

            cboInfoPoints.Left = chkOptPrendrePointsDesEpreuves.Right + 25

            ' Start values shown before any trophy is loaded; ChargerTrophée replaces them with
            ' the trophy's options.
            edtPtsBonus.ValeurNumérique = 1
            edtOptMeilleuresEpreuves.ValeurNumérique = 1
            edtOptNbEpreuvesMin.ValeurNumérique = 1
            edtNbParticipationsPourBonus.ValeurNumérique = 1
            edtPtsBonusParticipations.ValeurNumérique = 1
            edtOptBonusResExclus.ValeurNumérique = 1
            edtOptMaxBonusFidélité.ValeurNumérique = 0

            lbNomTrophée.Font = New Font(lbNomTrophée.Font.FontFamily, 14)

            ' Each grid or panel is widened to fill its page, with the same margin on both sides.
            ' For a page 800 wide and Left=10, the width is 800-20=780. The race panel also keeps
            ' 30 pixels free below it.
            grPoints.Width = NavPageRègles.ClientSize.Width - 2 * grPoints.Left
            grClass.Width = NavPageClassement.ClientSize.Width - 2 * grClass.Left
            pnlEpreuves.Width = NavPageEpreuves.ClientSize.Width - 2 * pnlEpreuves.Left
            pnlEpreuves.Height = NavPageEpreuves.ClientSize.Height - (pnlEpreuves.Top + 30)

            ' The races page is selected first. MajAffichagePrincipal then disables the pages and
            ' buttons that need an open trophy, since none is open yet.
            NavigationFrame.SelectedPage = NavPageEpreuves
            MajAffichagePrincipal()

        Finally
            Me.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread; it only calls InitLicence, so nothing here touches the controls.
    ''' </summary>
    Private Sub BgwLicence_DoWork(sender As Object, e As DoWorkEventArgs)
        InitLicence()
    End Sub

    ''' <summary>
    ''' Raised back on the UI thread, so the message box and Application.Exit are safe from here.
    ''' Any package other than pro ends the application.
    ''' </summary>
    Private Sub BgwLicence_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        If PackCourant <> ModCommun.ePackage.pro Then
            MsgBox(ModCommun.ChargerChaîne(2025))
            Application.Exit()
        End If
    End Sub

#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Called after every change made by the user. The "*" after the file name in the header marks
    ''' unsaved changes. A trophy without a path shows string 2001 instead of the path.
    ''' </summary>
    Public Sub TrophéeModifié()

        ModVariablesTrophées.TrophéeModifié = True

        btnEnregistrer.Enabled = True
        Dim nomFichierAffiché As String = ModVariablesTrophées.Trophée.cheminFichier
        If nomFichierAffiché Is Nothing OrElse nomFichierAffiché.Length = 0 Then nomFichierAffiché = ModCommun.ChargerChaîne(2001)
        lbHeaderText.Caption = nomFichierAffiché & "*"

    End Sub

    ''' <summary>
    ''' Returns True only when the file was written. FermerTrophéeOuvert relies on this to keep a
    ''' trophy open when saving fails or the dialog is cancelled.
    ''' </summary>
    Private Function Enregistrer(Optional enregistrerSous As Boolean = False) As Boolean

        Dim nomFichier As String = Trophée.cheminFichier

        ' A trophy never saved has no path, so a plain save turns into Save As.
        If nomFichier = "" Then enregistrerSous = True

        If enregistrerSous Then
            Dim fDlgSave As New SaveFileDialog
            With fDlgSave
                .Filter = ModCommun.ChargerChaîne(162) & " (*.tph)|*.tph"
                .DefaultExt = C_ExtensionFichiersTrophée
                If .ShowDialog() = DialogResult.OK Then
                    nomFichier = .FileName
                Else
                    Return False
                End If
            End With
        End If

        ' Path, modified flag and header are updated only after SvgTrophee succeeds, so a failed
        ' write leaves the trophy marked as modified.
        If ModRoutinesTrophées.SvgTrophee(nomFichier) Then
            lbHeaderText.Caption = nomFichier
            Trophée.cheminFichier = nomFichier
            ModVariablesTrophées.TrophéeModifié = False
            btnEnregistrer.Enabled = False
            ' Only a save to a new file name changes the recent-files list. A plain save keeps the
            ' name that is already listed.
            If enregistrerSous Then MajFichiersRécents(nomFichier)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' With an empty file name nothing is read, and the controls are rebuilt from the current
    ''' Trophée. That is the path for a trophy created in memory.
    ''' </summary>
    Private Sub ChargerTrophée(Optional fichier As String = "")

        ' When the open trophy has unsaved changes, the user may cancel, and then nothing is
        ' loaded. Without changes, FermerTrophéeOuvert is not called and the old trophy is simply
        ' replaced.
        If TrophéeOuvert AndAlso ModVariablesTrophées.TrophéeModifié AndAlso Not FermerTrophéeOuvert() Then Exit Sub

        btnFichier.Enabled = False
        ' While this flag is True, the EditValueChanged and CheckedChanged handlers fired by the
        ' assignments below do not copy controls back into Trophée or mark it modified.
        mChargementTrophéeEnCours = True
        Cursor.Current = Cursors.WaitCursor

        Try
            If fichier <> "" Then ModRoutinesTrophées.RécupérationTrophée(fichier)

            ' supprimer les contrôles existants
            pnlEpreuves.SuspendLayout()
            ' Disposing a control also removes it from its parent's Controls, so the count drops
            ' each turn until the panel is empty.
            While pnlEpreuves.Controls.Count > 0
                pnlEpreuves.Controls(0).Dispose()
            End While
            pnlEpreuves.ResumeLayout()
            ' The points-grid rows are cleared with the cards, because NvControleEpreuve adds one
            ' card and one row per race.
            DTEpreuves.Clear()

            ' créer les contrôles d'édition pour les épreuves
            pnlEpreuves.SuspendLayout()
            Try

                For Each LEpreuve In Trophée.Epreuves
                    NvControleEpreuve(LEpreuve)
                Next

            Finally
                pnlEpreuves.ResumeLayout()
            End Try

            If Trophée.Nom Is Nothing OrElse (Trophée.Nom.Trim.Length = 0) Then Trophée.Nom = ModCommun.ChargerChaîne(2000)
            lbNomTrophée.Text = Trophée.Nom
            lbNomTrophée.Visible = True

            ' A zero option gets its default before it is shown. For example,
            ' optionNbPointsRangs=0 becomes 20, and a minimum of 0 participations for the bonus
            ' becomes 2.
            If Trophée.optionPointsBonusFidélité = 0 Then Trophée.optionPointsBonusFidélité = 1
            If Trophée.optionNbMeilleursRésultats = 0 Then Trophée.optionNbMeilleursRésultats = 1
            If Trophée.optionNbEpreuvesMin = 0 Then Trophée.optionNbEpreuvesMin = 1
            If Trophée.optionNbPointsRangs = 0 Then Trophée.optionNbPointsRangs = 20
            If Trophée.optionNbParticipationMiniPourBonus = 0 Then Trophée.optionNbParticipationMiniPourBonus = 2
            If Trophée.optionPointsBonusSurNbParticipations = 0 Then Trophée.optionPointsBonusSurNbParticipations = 1

            edtPtsBonus.ValeurNumérique = Trophée.optionPointsBonusFidélité
            optBonusAbandonCompris.Checked = Trophée.optionBonusFidélitéAbandonCompris
            optBonusUniquementFinishers.Checked = Not Trophée.optionBonusFidélitéAbandonCompris
            edtOptMeilleuresEpreuves.ValeurNumérique = Trophée.optionNbMeilleursRésultats
            edtOptNbEpreuvesMin.ValeurNumérique = Trophée.optionNbEpreuvesMin
            ' The limit is raised before the value is assigned, so the rank points are set under
            ' the 100000 ceiling rather than the editor's earlier one.
            edtOptPointsRangs.Maximum = 100000
            edtOptPointsRangs.ValeurNumérique = Trophée.optionNbPointsRangs
            edtNbParticipationsPourBonus.ValeurNumérique = Trophée.optionNbParticipationMiniPourBonus
            edtPtsBonusParticipations.ValeurNumérique = Trophée.optionPointsBonusSurNbParticipations
            edtOptMaxBonusFidélité.ValeurNumérique = Trophée.optionMaxBonusFidélité
            edtOptBonusResExclus.ValeurNumérique = Trophée.optionBonusPourChaqueAutreRésultatExclu
            chkOptBonusResExclus.Checked = (Trophée.optionBonusPourChaqueAutreRésultatExclu > 0)
            chkOptNbEpreuvesMin.Checked = (Trophée.optionEpreuvesMinParticipées OrElse Trophée.optionEpreuvesMinTerminées)
            ' When neither flag is set, "participated" is the choice shown. The minimum itself
            ' stays off through chkOptNbEpreuvesMin.
            optNbMinParticipations.Checked = (Trophée.optionEpreuvesMinParticipées OrElse Not Trophée.optionEpreuvesMinTerminées)
            optNbMinFinies.Checked = Not optNbMinParticipations.Checked
            chkOptClassementParCat.Checked = Trophée.optionCalculSurRangsParCatégorie
            chkOptClassementParSérie.Checked = Trophée.optionCalculSurRangsParSérie
            chkOptBonus.Checked = Trophée.optionBonusFidélité
            chkOptBonusNbParticipations.Checked = Trophée.optionBonusSurNbParticipations
            chkOptTotalMinimal.Checked = Trophée.optionPlusPetitTotal
            chkOptHommesFemmes.Checked = Trophée.optionHommesFemmes
            chkOptMeilleuresEpreuves.Checked = Trophée.optionGarderMeilleursRésultats
            chkOptPointsRangs.Checked = Trophée.optionPointsRangs
            chkOptionSommeTemps.Checked = Trophée.optionSommeTemps
            chkOptPrendrePointsDesEpreuves.Checked = Trophée.optionTravailSurPointsDesEpreuves
            chkOptDiviserSiCatDiff.Checked = Trophée.optionDiviserParticipantSiDifférentesCatégories
            chkOptConserverCourses.Checked = Trophée.optionConserverCoursesConcurrents
            chkOptPointsSansPlace.Checked = Trophée.optionPointsSansMentionPlace
            chkOptExaequos.Checked = Trophée.optionGérerExaequos

            Me.MajCboListeClésFusion()

            ' Clears the missing-file mark on every race after a load.
            For Each oEpreuve As TEpreuveTrophée In Trophée.Epreuves
                oEpreuve.fichierIntrouvable = False
            Next oEpreuve

            ' The header shows the loaded path, or stays empty when a trophy is rebuilt without a
            ' file.
            lbHeaderText.Caption = fichier
            TrophéeOuvert = True
            ModVariablesTrophées.TrophéeModifié = False
            btnEnregistrer.Enabled = False
            If fichier <> "" Then MajFichiersRécents(fichier)
            AfficherPanneau("E")

        Finally
            btnFichier.Enabled = True
            mChargementTrophéeEnCours = False
            Cursor.Current = Cursors.Default
        End Try

        MajAffichagePrincipal()

    End Sub

    ''' <summary>
    ''' Builds the card for one race and adds its row to DTEpreuves. The race keeps a reference to
    ''' that row, which is how deletion, path changes and points edits find it again.
    ''' </summary>
    Private Sub NvControleEpreuve(ByRef aEpreuve As TEpreuveTrophée)

        Dim ctlÉpreuve = New CtlEtapeTrophée

        With ctlÉpreuve

            .Epreuve = aEpreuve
            .Dock = DockStyle.Top
            .Init()
            AddHandler .Clic, AddressOf AEpreuve_Click
            AddHandler .Suppression, AddressOf AEpreuve_Suppression
            AddHandler .ModifChemin, AddressOf AEpreuve_ModifChemin

        End With

        pnlEpreuves.Controls.Add(ctlÉpreuve)
        ' Docked controls are laid out from the back of the z-order. Bringing each new card to the
        ' front puts it below the cards already there, so the cards appear in race order from top
        ' to bottom.
        ctlÉpreuve.BringToFront()

        ' Ajout de l'épreuve à la table de représentation de l'épreuve (pour la page de points)
        Dim RowÉpreuve As DataRow = DTEpreuves.NewRow
        RowÉpreuve(colEpreuve) = aEpreuve.Nom
        RowÉpreuve(colPoints) = aEpreuve.points
        RowÉpreuve(colParcours) = aEpreuve.parcoursTrophée

        ' A weight of 0 becomes 1 in the race itself, so the grid and the trophy show the same
        ' weight.
        If aEpreuve.pondération = 0 Then aEpreuve.pondération = 1

        RowÉpreuve(colPondération) = aEpreuve.pondération
        aEpreuve.row = RowÉpreuve
        DTEpreuves.Rows.Add(RowÉpreuve)

    End Sub

    ''' <summary>
    ''' Makes available what needs an open trophy: saving, closing, the name, the page buttons and
    ''' the pages. New and Open stay available.
    ''' </summary>
    Private Sub MajAffichagePrincipal()
        btnEnregistrer.Enabled = TrophéeOuvert AndAlso ModVariablesTrophées.TrophéeModifié
        btnEnregistrerSous.Enabled = TrophéeOuvert
        btnFermer.Enabled = TrophéeOuvert
        lbNomTrophée.Visible = TrophéeOuvert
        NavigationFrame.Enabled = TrophéeOuvert
        For Each oElem As Object In ButtonPanel.Buttons
            ' Buttons tagged "O" stay enabled with no trophy open; every other panel button
            ' follows TrophéeOuvert.
            If TypeOf oElem Is DevExpress.XtraBars.Docking2010.WindowsUIButton AndAlso CType(oElem, DevExpress.XtraBars.Docking2010.WindowsUIButton).Tag.ToString <> "O" Then
                CType(oElem, DevExpress.XtraBars.Docking2010.WindowsUIButton).Enabled = TrophéeOuvert
            End If
        Next oElem
    End Sub

    ''' <summary>
    ''' Shows a progress text in the status bar at once; an empty text hides it.
    ''' </summary>
    Public Sub AfficherInfo(texte As String)
        lbInfoStatus.Text = texte
        lbInfoStatus.Visible = texte.Length > 0
        lbInfoStatus.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds the race columns of DTClass: "Epr" plus the race index, one per race of Trophée.
    ''' </summary>
    Public Sub InitDataSetColonnesEpreuves()
        ' Columns are removed from the last one down, so removing one does not shift the index of
        ' those still to check.
        For i As Integer = DTClass.Columns.Count - 1 To 0 Step -1
            If DTClass.Columns(i).ColumnName.StartsWith("Epr") Then DTClass.Columns.RemoveAt(i)
        Next
        For i As Integer = 0 To Trophée.NbEpreuves - 1
            DTClass.Columns.Add("Epr" & i)
        Next
    End Sub

    ''' <summary>
    ''' Shows the race columns in the standing grid, before the participations, each captioned
    ''' with the race's public name or else its name.
    ''' </summary>
    Public Sub InitAffichageColonnesGrilleClassement()
        For i As Integer = gvClass.Columns.Count - 1 To 0 Step -1
            If gvClass.Columns(i).FieldName.StartsWith("Epr") Then gvClass.Columns.RemoveAt(i)
        Next
        For i As Integer = 0 To Trophée.NbEpreuves - 1
            Dim epr As TEpreuveTrophée = Trophée.Epreuves(i)
            ' Each new column is placed at the participations column's current index, which pushes
            ' participations one step right. With two races, Epr0 takes that index first and Epr1
            ' then lands just after it, so the races keep their order before the participations.
            gvClass.Columns.AddVisible("Epr" & i, If(Trim(epr.nomPub) <> "", epr.nomPub, epr.Nom)).VisibleIndex = gcolClassNbParticipations.VisibleIndex
        Next
        ' The total column shows the sum of times in that mode.
        gcolClassTotal.FieldName = If(Trophée.optionSommeTemps, colClassSommeTemps.ColumnName, colClassTotal.ColumnName)
    End Sub

    ''' <summary>
    ''' Fills the list with the recent trophy files kept in the settings, most recent first.
    ''' </summary>
    Private Sub GetFichiersRécents(lstFichiersRécents As List(Of String))
        ' Entries are separated by "|"; an empty setting gives an empty list because empty entries
        ' are dropped.
        lstFichiersRécents.AddRange(My.Settings.FichiersRécents.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    ''' <summary>
    ''' Puts the file first in the recent files, once; the six that the menu shows are kept.
    ''' </summary>
    Private Sub MajFichiersRécents(fichier As String)
        Dim lstFichiersRécents As New List(Of String)
        GetFichiersRécents(lstFichiersRécents)
        ' Removing before inserting keeps each path listed once. With seven entries after the
        ' insert, Take(6) drops the oldest.
        lstFichiersRécents.Remove(fichier)
        lstFichiersRécents.Insert(0, fichier)
        My.Settings.FichiersRécents = String.Join("|", lstFichiersRécents.Take(6))
    End Sub

    ''' <summary>
    ''' Asks whether unsaved changes are saved; Cancel, or a save that fails, keeps the trophy open
    ''' and returns False. Otherwise empties the screen and the trophy and returns True.
    ''' </summary>
    Private Function FermerTrophéeOuvert() As Boolean
        If ModVariablesTrophées.TrophéeModifié Then
            ' Yes saves and stops here only if the save fails; No goes on and drops the changes;
            ' Cancel stops.
            Select Case MsgBox(ModCommun.ChargerChaîne(2100), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                Case MsgBoxResult.Yes : If Not Enregistrer() Then Return False
                Case MsgBoxResult.Cancel : Return False
            End Select
        End If

        ' A new empty trophy replaces the old one, so the column rebuilds below only remove the
        ' race columns and add none.
        Trophée = New TTrophée("")
        pnlEpreuves.Controls.Clear()
        DTEpreuves.Clear()
        DTClass.Clear()
        InitDataSetColonnesEpreuves()
        InitAffichageColonnesGrilleClassement()
        MajCboListeClésFusion()
        lbHeaderText.Caption = ""
        TrophéeOuvert = False
        ModVariablesTrophées.TrophéeModifié = False
        MajAffichagePrincipal()
        Return True
    End Function

    ''' <summary>
    ''' Refills the lists of the rules page that come from the races, each showing the trophy's own
    ''' choice: the merge keys (those of eCléFusionIndividus in their order, then the personal infos
    ''' common to all races, for "autre"), the origin of the races' own points (the results, or a
    ''' common personal info) and the courses offered in the points grid.
    ''' </summary>
    Private Sub MajCboListeClésFusion()
        Dim infosPerso As String() = Trophée.InfosPersoCommunes.Select(Function(ip) ip.nom).ToArray
        With cboCléFusionIndividus.Properties.Items
            .Clear()
            .AddRange({ModCommun.ChargerChaîne(1020), ModCommun.ChargerChaîne(2200), ModCommun.ChargerChaîne(166), ModCommun.ChargerChaîne(2201)})
            .AddRange(infosPerso)
            ' The key enum's value is used as the item index. The four fixed items must therefore
            ' stay in the enum's order, while "autre" shows the stored personal-info name instead.
            cboCléFusionIndividus.EditValue = If(Trophée.cléFusionIndividus = eCléFusionIndividus.autre, Trophée.infoPersoCléFusion, .Item(Trophée.cléFusionIndividus))
        End With
        With cboInfoPoints.Properties.Items
            .Clear()
            .Add(ModCommun.ChargerChaîne(2202))
            .AddRange(infosPerso)
            ' An empty option means points come from the results, shown by the first item.
            cboInfoPoints.EditValue = If(Trophée.optionDonnéePourPointsDesEpreuves = "", .Item(0), Trophée.optionDonnéePourPointsDesEpreuves)
        End With
        edrParcours.Items.Clear()
        ' Each course name appears once, even when several races have it.
        edrParcours.Items.AddRange(Trophée.Epreuves.SelectMany(Function(epr) epr.courses).Distinct.ToArray)
    End Sub

    ''' <summary>
    ''' Each race file becomes a race of the trophy, with its card and its row of the points grid.
    ''' </summary>
    Friend Sub AjouterEpreuves(fichiers As String())
        ' Each race is added to Trophée and gets its card and grid row at once. The merge-key and
        ' points lists are rebuilt once, after all files, because the personal infos shared by the
        ' races may change.
        For Each fichier As String In fichiers
            Dim epr As New TEpreuveTrophée(fichier)
            Trophée.Epreuves.Add(epr)
            NvControleEpreuve(epr)
        Next
        MajCboListeClésFusion()
        TrophéeModifié()
    End Sub

    Private Sub BtnNvEpreuve_Click(sender As Object, e As EventArgs) Handles btnNvEpreuve.Click
        Dim fDlgOpen As New OpenFileDialog
        With fDlgOpen
            .Filter = ModCommun.ChargerChaîne(2300) & " (*.clax)|*.clax"
            .Multiselect = True
            ' Several race files can be picked at once and are added in the order the dialog
            ' returns them.
            If .ShowDialog() = DialogResult.OK Then AjouterEpreuves(.FileNames)
        End With
    End Sub

    Private Sub AEpreuve_Suppression(sender As Object, e As EventArgs)
        Dim ctlÉpreuve As CtlEtapeTrophée = sender
        ' The race, its grid row (found through the race's stored row) and its card are all
        ' removed, so the three views stay in step. The lists are rebuilt because the infos shared
        ' by the remaining races may change.
        Trophée.Epreuves.Remove(ctlÉpreuve.Epreuve)
        DTEpreuves.Rows.Remove(ctlÉpreuve.Epreuve.row)
        pnlEpreuves.Controls.Remove(ctlÉpreuve)
        ctlÉpreuve.Dispose()
        MajCboListeClésFusion()
        TrophéeModifié()
    End Sub

    ''' <summary>
    ''' Takes another race file for the race, reads it again and shows its path and name on its card
    ''' and in its grid row.
    ''' </summary>
    Private Sub AEpreuve_ModifChemin(sender As Object, e As EventArgs)
        Dim ctlÉpreuve As CtlEtapeTrophée = sender
        Dim epr As TEpreuveTrophée = ctlÉpreuve.Epreuve
        Dim fDlgOpen As New OpenFileDialog
        With fDlgOpen
            .Filter = ModCommun.ChargerChaîne(2300) & " (*.clax)|*.clax"
            .FileName = epr.chemin
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            epr.chemin = .FileName
        End With
        ' The race file is read again, so its name and personal infos follow the new file before
        ' the card, grid row and lists are refreshed.
        epr.InitDonnées()
        ctlÉpreuve.lblChemin.Text = epr.chemin
        If epr.nomPub = "" Then ctlÉpreuve.lblNomEpreuve.Text = epr.Nom
        epr.row(colEpreuve) = epr.Nom
        MajCboListeClésFusion()
        TrophéeModifié()
    End Sub

    ''' <summary>
    ''' A merge key chosen in the combo goes to the trophy: the first items follow
    ''' eCléFusionIndividus, the others are personal infos ("autre").
    ''' </summary>
    Private Sub CboCléFusionIndividus_EditValueChanged(sender As Object, e As EventArgs) Handles cboCléFusionIndividus.EditValueChanged
        ' IndexOf gives -1 when the value is not among the items, for example while the list is
        ' being refilled. Nothing is changed then.
        Dim i As Integer = cboCléFusionIndividus.Properties.Items.IndexOf(cboCléFusionIndividus.EditValue)
        If mChargementTrophéeEnCours OrElse i < 0 Then Exit Sub
        ' Indexes up to numUCI are the fixed keys and map directly to the enum. For any later
        ' index the key becomes "autre", and the chosen text is kept as the personal-info name.
        Trophée.cléFusionIndividus = If(i <= eCléFusionIndividus.numUCI, CType(i, eCléFusionIndividus), eCléFusionIndividus.autre)
        Trophée.infoPersoCléFusion = If(i <= eCléFusionIndividus.numUCI, "", CStr(cboCléFusionIndividus.EditValue))
        ModRoutinesTrophées.NotifModif()
    End Sub

    ''' <summary>
    ''' The first item takes the points from the races' results; another names the personal info
    ''' that holds them.
    ''' </summary>
    Private Sub CboInfoPoints_EditValueChanged(sender As Object, e As EventArgs) Handles cboInfoPoints.EditValueChanged
        Dim i As Integer = cboInfoPoints.Properties.Items.IndexOf(cboInfoPoints.EditValue)
        If mChargementTrophéeEnCours OrElse i < 0 Then Exit Sub
        ' Index 0 is stored as an empty name, which MajCboListeClésFusion shows again as the first
        ' item.
        Trophée.optionDonnéePourPointsDesEpreuves = If(i = 0, "", CStr(cboInfoPoints.EditValue))
        ModRoutinesTrophées.NotifModif()
    End Sub

    ''' <summary>
    ''' Calculates and shows the standing, then rewrites the exported race file, keeping the rest of
    ''' its content when it exists; without an exported file yet, asks where to write it.
    ''' </summary>
    Private Sub CalculerClassementEtRégénérerFichierClax()
        ' The standing is calculated before it is shown and before the file is generated, so both
        ' use the same results.
        CalculTrophée()
        AffichageClassement()
        Dim nomFichier As String = Trophée.cheminFichierClaxGénéré
        ' An empty name after the dialog means no file was chosen, and nothing is written.
        If nomFichier = "" Then nomFichier = ChoisirFichierClax()
        If nomFichier <> "" Then GénérerFichierClax(nomFichier, FichierExiste(nomFichier))
    End Sub

#End Region

    ''' <summary>
    ''' The result of the save is not needed here; a failed save leaves the header's "*" and the
    ''' save button as they were.
    ''' </summary>
    Private Sub BtnEnregistrer_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEnregistrer.ItemClick
        Me.Enregistrer()
    End Sub

    Private Sub FrmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Height += 1 ' pour rétablir le positionnement dans la mesure où la barre de statut n'est prévue que pour la seconde page
    End Sub

    ''' <summary>
    ''' Marks the clicked card as selected and every other card as not selected. Each control in the
    ''' panel is taken to be a race card.
    ''' </summary>
    Private Sub AEpreuve_Click(sender As Object, e As EventArgs)
        For i As Integer = pnlEpreuves.Controls.Count - 1 To 0 Step -1
            Dim ctlÉpreuve As CtlEtapeTrophée = pnlEpreuves.Controls(i)
            If ctlÉpreuve Is sender Then
                ctlÉpreuve.Sélectionnée = True
            Else
                ctlÉpreuve.Sélectionnée = False
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Any of the eight editors, once validated, copies all eight values into Trophée. Validated
    ''' fires only when focus leaves an editor, so a load that sets the values does not come here.
    ''' </summary>
    Private Sub EdtOptions_Validated(sender As Object, e As EventArgs) Handles edtPtsBonus.Validated, edtOptMeilleuresEpreuves.Validated, edtOptNbEpreuvesMin.Validated, edtOptPointsRangs.Validated, edtPtsBonusParticipations.Validated, edtNbParticipationsPourBonus.Validated, edtOptBonusResExclus.Validated, edtOptMaxBonusFidélité.Validated

        If Trophée Is Nothing Then Exit Sub

        Trophée.optionPointsBonusFidélité = edtPtsBonus.ValeurNumérique
        Trophée.optionNbMeilleursRésultats = edtOptMeilleuresEpreuves.ValeurNumérique
        Trophée.optionNbEpreuvesMin = edtOptNbEpreuvesMin.ValeurNumérique
        Trophée.optionNbPointsRangs = edtOptPointsRangs.ValeurNumérique
        Trophée.optionNbParticipationMiniPourBonus = edtNbParticipationsPourBonus.ValeurNumérique
        Trophée.optionPointsBonusSurNbParticipations = edtPtsBonusParticipations.ValeurNumérique
        ' The bonus for each other excluded result counts only while its check box is ticked;
        ' otherwise 0 is stored. ChargerTrophée reads a value above 0 as the box being ticked.
        Trophée.optionBonusPourChaqueAutreRésultatExclu = IIf(chkOptBonusResExclus.Checked, edtOptBonusResExclus.ValeurNumérique, 0)
        Trophée.optionMaxBonusFidélité = edtOptMaxBonusFidélité.ValeurNumérique

        ModRoutinesTrophées.NotifModif()

    End Sub

    Private Sub AChkOption_CheckedChanged(sender As Object, e As EventArgs) Handles _
        chkOptTotalMinimal.CheckedChanged, chkOptClassementParCat.CheckedChanged, chkOptHommesFemmes.CheckedChanged, chkOptBonus.CheckedChanged, chkOptMeilleuresEpreuves.CheckedChanged, chkOptNbEpreuvesMin.CheckedChanged, chkOptPointsRangs.CheckedChanged, chkOptBonusNbParticipations.CheckedChanged, optBonusAbandonCompris.CheckedChanged, optBonusUniquementFinishers.CheckedChanged, chkOptionSommeTemps.CheckedChanged, chkOptClassementParSérie.CheckedChanged, chkOptDiviserSiCatDiff.CheckedChanged, chkOptConserverCourses.CheckedChanged, chkOptPrendrePointsDesEpreuves.CheckedChanged, chkOptPointsSansPlace.CheckedChanged, chkOptBonusResExclus.CheckedChanged, chkOptExaequos.CheckedChanged, optNbMinFinies.CheckedChanged, optNbMinParticipations.CheckedChanged

        ' Visibility of the dependent controls follows the boxes even during a load, so the screen
        ' matches the loaded options.
        cboInfoPoints.Visible = chkOptPrendrePointsDesEpreuves.Checked
        pnlOptBonusResExclus.Visible = chkOptMeilleuresEpreuves.Checked
        lbMaxBonusFidélité.Visible = chkOptBonus.Checked
        edtOptMaxBonusFidélité.Visible = chkOptBonus.Checked

        optNbMinFinies.Visible = chkOptNbEpreuvesMin.Checked
        optNbMinParticipations.Visible = chkOptNbEpreuvesMin.Checked

        ' During a load each Checked assignment fires this handler. Copying all boxes then would
        ' overwrite options in Trophée whose boxes had not been set yet, and would mark the trophy
        ' modified.
        If mChargementTrophéeEnCours OrElse (Not Me.IsHandleCreated) OrElse (Trophée Is Nothing) Then Exit Sub

        ' Both flags stay False when the minimum is off, whichever option button is selected.
        Trophée.optionEpreuvesMinParticipées = (chkOptNbEpreuvesMin.Checked AndAlso optNbMinParticipations.Checked)
        Trophée.optionEpreuvesMinTerminées = (chkOptNbEpreuvesMin.Checked AndAlso optNbMinFinies.Checked)
        Trophée.optionCalculSurRangsParCatégorie = chkOptClassementParCat.Checked
        Trophée.optionCalculSurRangsParSérie = chkOptClassementParSérie.Checked
        Trophée.optionBonusFidélité = chkOptBonus.Checked
        Trophée.optionBonusSurNbParticipations = chkOptBonusNbParticipations.Checked
        Trophée.optionPlusPetitTotal = chkOptTotalMinimal.Checked
        Trophée.optionHommesFemmes = chkOptHommesFemmes.Checked
        Trophée.optionGarderMeilleursRésultats = chkOptMeilleuresEpreuves.Checked
        Trophée.optionPointsRangs = chkOptPointsRangs.Checked
        Trophée.optionBonusFidélitéAbandonCompris = optBonusAbandonCompris.Checked
        Trophée.optionSommeTemps = chkOptionSommeTemps.Checked
        Trophée.optionDiviserParticipantSiDifférentesCatégories = chkOptDiviserSiCatDiff.Checked
        Trophée.optionConserverCoursesConcurrents = chkOptConserverCourses.Checked
        Trophée.optionTravailSurPointsDesEpreuves = chkOptPrendrePointsDesEpreuves.Checked
        Trophée.optionPointsSansMentionPlace = chkOptPointsSansPlace.Checked
        Trophée.optionGérerExaequos = chkOptExaequos.Checked
        ' Repeated here so ticking or unticking the box applies at once, without waiting for the
        ' editor to be validated.
        Trophée.optionBonusPourChaqueAutreRésultatExclu = IIf(chkOptBonusResExclus.Checked, edtOptBonusResExclus.ValeurNumérique, 0)

        ModRoutinesTrophées.NotifModif()

    End Sub

    ''' <summary>
    ''' The edited row is matched by reference to the race that owns it. Only the points, course and
    ''' weight columns are copied back into the race.
    ''' </summary>
    Private Sub GvPoints_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvPoints.CellValueChanged

        ' Récupérer la row
        Dim row As DataRow = gvPoints.GetDataRow(e.RowHandle)

        ' Mettre à jour l'épreuve intéressée
        For Each aEpreuve As Trophées.TEpreuveTrophée In Trophée.Epreuves
            If aEpreuve.row Is row Then
                Select Case e.Column.FieldName
                    Case colPoints.ColumnName
                        aEpreuve.points = e.Value.ToString
                    Case colParcours.ColumnName
                        aEpreuve.parcoursTrophée = e.Value.ToString
                    Case colPondération.ColumnName
                        ' The weight cell's value is assigned to the race as it comes from the
                        ' grid, with no conversion.
                        aEpreuve.pondération = e.Value
                End Select
            End If
        Next aEpreuve

        ' modif effectuée
        NotifModif()
    End Sub

End Class

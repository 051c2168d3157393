' Builds a season ranking from several saved race files, shows it, exports it in the same race XML
' format, and saves or reloads its settings. CalculTrophée reads each race listed in the global
' Trophée, merges runners across races under a merge key, records a place, points and time per
' race, then applies best-result, bonus and minimum rules before filling and sorting
' Trophée.Classement. AffichageClassement copies Classement into the main form's DTClass table,
' and GénérerFichierClax and SvgTrophee read that table rather than Classement, so display must
' follow calculation before an export or a save. RécupérationTrophée refills Trophée and DTClass
' from a saved file without recalculating.
Imports System.Xml

Module ModRoutinesTrophées

    ''' <summary>
    ''' Calcul trophée
    ''' </summary>
    Public Sub CalculTrophée()
        ' Works in two passes per race. The entrant pass reads stage 1 entrants, creates or
        ' updates one record per merge key in dicCoureurs and maps each bib to its key. The result
        ' pass walks the chosen result rows and stores place, points and time at the race's index.
        ' After all races, each runner is trimmed to its best results, summed, given bonuses and
        ' checked against the minimums. It is then added to Classement, which is sorted. DTClass
        ' is not touched here.
        Dim i As Integer
        Dim indEpreuve As Integer
        Dim place As Integer
        Dim nbEtapes As Integer
        Dim indEtape As Integer
        Dim rang As Integer
        Dim nom As String
        Dim course As String
        Dim nomcat As String
        Dim nomcat2 As String
        Dim Sx As String
        Dim sTps As String
        Dim cleCompCoureur As String
        Dim listeIncohérences As String
        Dim xpathRésultats As String
        Dim tabPtsEpr As String()
        ' Per race: the number of ranked runners already seen in each comparison group
        ' (course¤category¤series¤sex). It is cleared before each race's result pass.
        Dim cptPlaces As New Dictionary(Of String, Integer)
        ' Per race and group, this holds the time of the last runner processed, and the next
        ' dictionary holds its rank. Both are used only when ties are handled, so a runner whose
        ' time equals the previous one in the group takes that rank.
        Dim dernierTempsGroupe As New Dictionary(Of String, String)
        Dim dernierRangGroupe As New Dictionary(Of String, Integer)
        Dim typeTemps As eTypeTemps
        ' Runners of the whole trophy, keyed by merge key; entrants of different races who share a
        ' key become one runner. The dictionary is created fresh on each call, so every
        ' calculation starts from empty records.
        Dim dicCoureurs As New Dictionary(Of String, TCoureur)
        ' Maps bib to merge key for the current race only; it is cleared per race because bib
        ' numbers are reused from one race to the next.
        Dim dicDossardClé As New Dictionary(Of Integer, String)
        Dim xmlDoc As New XmlDocument()
        Dim infoPers As TInfoPersoEpreuve()
        Dim cléFusion As String
        Dim dossAct As Integer
        Dim coureur As TCoureur
        Dim pointsEpreuve As Single
        Dim bonusFidélité As Integer
        Dim nbRésultatsExclus As Integer
        Dim pointsBonus As Integer
        Dim barèmesParSexe As String()
        Dim barème As String

        ' Comma-separated names shown after the calculation; a runner can appear more than once,
        ' since the category check and the year check each append the name.
        listeIncohérences = ""
        nomcat = ""
        nomcat2 = ""

        Try
            FrmMainTrophées.ProgressBar.Visible = True
            FrmMainTrophées.ProgressBar.EditValue = 0
            ' The bar counts races: its value is set to the index of the race about to be read, so
            ' it reaches Count - 1 on the last race.
            FrmMainTrophées.ProgressBar.Properties.Maximum = Trophée.Epreuves.Count

            ' Results of an earlier run are discarded. Coureurs is cleared but nothing below fills
            ' it; the runner data lives in the local dicCoureurs.
            Trophée.Coureurs.Clear()
            Trophée.Classement.Clear()
            Trophée.IncohérencesDonnées.Clear()

            ' The columns shared by all races; the entrant pass copies each of them from the
            ' same-named column of every race.
            infoPers = Trophée.InfosPersoCommunes

            '----------------------------------------
            'Lecture de l'engagement de chaque épreuve
            '----------------------------------------
            indEpreuve = 0
            ' indEpreuve follows the order of Trophée.Epreuves and is the index into every
            ' runner's places, points and temps arrays; the display and export code reads those
            ' arrays in the same order.
            For Each epr As TEpreuveTrophée In Trophée.Epreuves
                If indEpreuve > 0 Then
                    FrmMainTrophées.ProgressBar.EditValue = indEpreuve
                End If
                ' DoEvents keeps the window responsive during long reads, which also lets other UI
                ' events run while the calculation is half done.
                Application.DoEvents()

                ' The same XmlDocument is reused; Load replaces its whole content, so nothing
                ' carries over from the previous race.
                xmlDoc.Load(epr.chemin)

                epr._nom = xmlDoc.DocumentElement.GetAttribute("nom")
                ' Both flags depend only on whether the attribute is present, whatever its value.
                ' aPoints marks a file whose result times already hold points, such as one written
                ' by GénérerFichierClax in points mode.
                epr.APoints = xmlDoc.DocumentElement.HasAttribute("aPoints")
                epr.unisexe = xmlDoc.DocumentElement.HasAttribute("sxp")

                'Paramétrage des catégories (supposé identique pour toutes les épreuves)
                If indEpreuve = 0 OrElse Trophée.sxCatégories = "" Then
                    ' Category and series definitions are taken from the first race that has them.
                    ' Later races are read only while the stored text is still empty, so any
                    ' differing definitions in later races are ignored.
                    If xmlDoc.SelectSingleNode("/Epreuve/Categories") IsNot Nothing Then
                        Trophée.sxCatégories = xmlDoc.SelectSingleNode("/Epreuve/Categories").InnerXml
                    End If
                End If

                'Paramétrage des séries (supposé identique pour toutes les épreuves)
                If indEpreuve = 0 OrElse Trophée.sxSéries = "" Then
                    If xmlDoc.SelectSingleNode("/Epreuve/Series") IsNot Nothing Then
                        Trophée.sxSéries = xmlDoc.SelectSingleNode("/Epreuve/Series").InnerXml
                    End If
                End If

                ' The stage count decides below whether the stage 1 results or a later general
                ' ranking is read.
                nbEtapes = xmlDoc.SelectNodes("/Epreuve/Etapes/Etape").Count

                dicDossardClé.Clear()
                ' Categories are cleared only once per calculation, on the first race.
                If indEpreuve = 0 Then Trophée.Catégories.Clear()

                ' -1 remains when no column of this race has the configured name. The key is then
                ' read from attribute ip-1, and when that attribute is absent the key is empty, so
                ' the entrant is skipped at the empty-key test.
                Dim ipCleFusion As Integer = -1

                If Trophée.cléFusionIndividus = eCléFusionIndividus.autre Then
                    'Recherche de la colonne d'infos perso contenant la clé de fusion
                    For Each ip As TInfoPersoEpreuve In epr.InfosPerso
                        ' There is no Exit For, so if several columns share the name, the last one
                        ' wins.
                        If ip.nom = Trophée.infoPersoCléFusion Then
                            ipCleFusion = ip.id
                        End If
                    Next
                End If

                'Parcours des coureurs engagés à la 1ère étape
                Dim liDossCours As New List(Of Integer) 'Liste des dossards de coureurs participant à l'épreuve courante

                ' Only stage 1 entrants are read. A runner entered only in a later stage gets no
                ' record, and the bib checks in the result pass drop their results.
                For Each evCoureur As XmlElement In xmlDoc.SelectNodes("/Epreuve/Etapes/Etape[1]/Engages/E")
                    nom = evCoureur.GetAttribute("n").Trim
                    ' Val reads the leading number, so a missing or non-numeric bib gives 0.
                    dossAct = CInt(Val(evCoureur.GetAttribute("d")))

                    ' A nameless entrant is skipped before its bib is recorded, so its results are
                    ' ignored as well.
                    If nom.Length = 0 Then Continue For
                    'Test si seule une course est prise en compte
                    If epr.parcoursTrophée.Trim.Length > 0 AndAlso epr.parcoursTrophée.Trim <> evCoureur.GetAttribute("p").Trim Then
                        Continue For
                    End If
                    liDossCours.Add(dossAct)

                    'Clé de fusion
                    cléFusion = RemoveDiacritics(nom.ToLower)
                    ' Default name key: after RemoveDiacritics on the lowered name, hyphens, dots
                    ' and the name separator become spaces, and one pass then replaces each double
                    ' space. For example marie-anne  dupont (two spaces) becomes marie anne
                    ' dupont.
                    cléFusion = cléFusion.Replace("-", " ")
                    cléFusion = cléFusion.Replace(".", " ")
                    cléFusion = cléFusion.Replace(cSéparateurNomPrénom, " ")
                    cléFusion = cléFusion.Replace("  ", " ")
                    Dim lstPrenoms() As String = cléFusion.Split(" "c)
                    cléFusion = ""
                    For Each prénom In lstPrenoms
                        cléFusion &= IIf(cléFusion.Length = 0, "", " ").ToString & prénom
                    Next

                    ' The other key kinds replace the name key with the bib as text, the licence
                    ' or the UCI number in lower case, or the raw value of the chosen info column,
                    ' which is not lowered. With the bib key, runners are merged purely on equal
                    ' bib numbers across races.
                    If Trophée.cléFusionIndividus = eCléFusionIndividus.dossard Then
                        cléFusion = dossAct.ToString
                    ElseIf Trophée.cléFusionIndividus = eCléFusionIndividus.licence Then
                        cléFusion = evCoureur.GetAttribute("l").ToLower
                    ElseIf Trophée.cléFusionIndividus = eCléFusionIndividus.numUCI Then
                        cléFusion = evCoureur.GetAttribute("l2").ToLower
                    ElseIf Trophée.cléFusionIndividus = eCléFusionIndividus.autre Then
                        cléFusion = evCoureur.GetAttribute("ip" & ipCleFusion.ToString)
                    End If

                    ' The bib was already added to liDossCours above. A runner skipped here is
                    ' therefore still in that list but absent from dicDossardClé, which is why
                    ' the results loop checks both.
                    If cléFusion Is Nothing OrElse cléFusion.Trim.Length = 0 Then Continue For

                    'Si on ne cumule pas les points entre catégories différentes, la catégorie entre dans la clé
                    If Trophée.optionDiviserParticipantSiDifférentesCatégories Then
                        ' The category, or the series when ranking by series, is appended with no
                        ' separator: marie anne dupont plus V1 gives marie anne dupontV1. One
                        ' person in two categories therefore becomes two runners with separate
                        ' totals.
                        cléFusion &= evCoureur.GetAttribute(IIf(Trophée.optionCalculSurRangsParSérie, "ca2", "ca").ToString)
                    End If

                    'Si on distingue les courses, la course entre dans la clé
                    If Trophée.optionConserverCoursesConcurrents Then
                        ' The course is appended in the same way, so one person who runs two
                        ' different courses is ranked twice.
                        cléFusion &= evCoureur.GetAttribute("p")
                    End If

                    ' The key was already met: the checks below compare the stored record, which
                    ' still holds the previous values, with this entry before the field updates
                    ' further down.
                    If dicCoureurs.ContainsKey(cléFusion) Then
                        'Changement de catégorie entre épreuves
                        If Trophée.optionCalculSurRangsParCatégorie Then
                            ' The category check runs only when ranking by category. A change adds
                            ' the name to the message list and a structured record to
                            ' IncohérencesDonnées.
                            If dicCoureurs(cléFusion).catégorie <> evCoureur.GetAttribute("ca") Then
                                listeIncohérences &= IIf(listeIncohérences.Length > 0, ",", "").ToString & nom
                                Trophée.IncohérencesDonnées.Add(New TIncohérenceDonnées With {.typeIncohérence = eTypeIncohérenceDonnées.catégoriesOuAnnéesInconstantes, .cléFusionIndividu = cléFusion})
                            End If
                        End If

                        'Nom-prénom changeant entre épreuves
                        If Trophée.cléFusionIndividus <> eCléFusionIndividus.nomPrénom Then
                            ' The name check runs only when the key is not the name itself. It
                            ' compares the raw, untrimmed n attribute with the stored nomPrénom,
                            ' so a difference in spacing or case also counts.
                            If dicCoureurs(cléFusion).nomPrénom <> evCoureur.GetAttribute("n") Then
                                Trophée.IncohérencesDonnées.Add(New TIncohérenceDonnées With {.typeIncohérence = eTypeIncohérenceDonnées.nomprénomInconstant, .cléFusionIndividu = cléFusion})
                            End If
                        End If

                        'Année changeant entre épreuves
                        If dicCoureurs(cléFusion).année <> evCoureur.GetAttribute("a") AndAlso
                        dicCoureurs(cléFusion).année <> "" AndAlso evCoureur.GetAttribute("a") <> "" Then
                            ' A year difference counts only when both years are non-empty, so a
                            ' race without years never triggers it.
                            listeIncohérences &= IIf(listeIncohérences.Length > 0, ",", "").ToString & nom
                            Trophée.IncohérencesDonnées.Add(New TIncohérenceDonnées With {.typeIncohérence = eTypeIncohérenceDonnées.catégoriesOuAnnéesInconstantes, .cléFusionIndividu = cléFusion})
                        End If

                    Else
                        ' New runner. Nothing in this loop reassigns nomPrénom afterwards, so the
                        ' name passed here is the one kept.
                        dicCoureurs.Add(cléFusion, New TCoureur(cléFusion, nom))
                    End If

                    coureur = dicCoureurs(cléFusion)
                    With coureur
                        ' Merge rules differ by field. Club takes the latest non-empty value. Sex,
                        ' licence, UCI number, nationality, real bib, phone and email keep the
                        ' first non-empty value. Year, category, series and course are overwritten
                        ' by every race, even with empty text.
                        If .club Is Nothing OrElse .club.Length = 0 OrElse evCoureur.GetAttribute("c").Length > 0 Then .club = evCoureur.GetAttribute("c")
                        If .sexe Is Nothing OrElse .sexe.Length = 0 Then .sexe = evCoureur.GetAttribute("x")
                        .année = evCoureur.GetAttribute("a")
                        .catégorie = evCoureur.GetAttribute("ca")
                        .catégorie2 = evCoureur.GetAttribute("ca2")
                        .Course = evCoureur.GetAttribute("p").Trim
                        If .licence Is Nothing OrElse .licence.Length = 0 Then .licence = evCoureur.GetAttribute("l")
                        If .codeUCI Is Nothing OrElse .codeUCI.Length = 0 Then .codeUCI = evCoureur.GetAttribute("l2")
                        If .nationalité Is Nothing OrElse .nationalité.Length = 0 Then .nationalité = evCoureur.GetAttribute("na")
                        If .dossardRéel Is Nothing OrElse .dossardRéel.Length = 0 Then .dossardRéel = evCoureur.GetAttribute("v")

                        ' The address is refreshed when none is stored or when the race gives one.
                        ' The exception: if the stored third |-separated field is longer than 2
                        ' characters, it is not replaced by an address whose trimmed third field
                        ' is shorter than 2. Example: stored a|b|75001|Paris against new a|b||
                        ' keeps the stored address.
                        If .adresse Is Nothing OrElse .adresse.Length = 0 OrElse evCoureur.GetAttribute("ad").Length > 0 Then

                            'On ne remplace pas une adresse complète (avec ville) par une adresse sans ville
                            Dim tabAdresse As String()
                            Dim tabNouvelleAdresse As String()
                            Dim remplacerAdresse As Boolean
                            remplacerAdresse = True
                            If .adresse IsNot Nothing Then
                                tabAdresse = .adresse.Split("|"c)
                                tabNouvelleAdresse = evCoureur.GetAttribute("ad").Split("|"c)

                                ' ReDim Preserve pads both arrays to five elements, so index 2
                                ' exists even for short addresses. The padded slots are Nothing,
                                ' which the test allows for.
                                ReDim Preserve tabAdresse(4)
                                ReDim Preserve tabNouvelleAdresse(4)

                                If tabAdresse(2) IsNot Nothing AndAlso tabAdresse(2).Length > 2 AndAlso (tabNouvelleAdresse(2) Is Nothing OrElse tabNouvelleAdresse(2).Trim.Length < 2) Then remplacerAdresse = False
                            End If

                            ' When nothing was stored yet, the race value is taken as is, even if
                            ' it is empty.
                            If remplacerAdresse Then .adresse = evCoureur.GetAttribute("ad")
                        End If

                        If .tel Is Nothing OrElse .tel.Length = 0 Then .tel = evCoureur.GetAttribute("tl")
                        If .email Is Nothing OrElse .email.Length = 0 Then .email = evCoureur.GetAttribute("e")

                        'Dossard d'origine : repère s'il change d'une épreuve à l'autre
                        If .dossardOriginal <> 0 Then
                            ' Reached only once a bib has been recorded, 0 meaning none, so a real
                            ' bib 0 is never compared. A change between races sets the flag that
                            ' AffichageClassement turns into the always-same column; the field
                            ' below then holds the latest bib.
                            If .dossardOriginal <> dossAct Then
                                .dossardOriginalPasToujoursIdentique = True
                            End If
                        End If
                        .dossardOriginal = dossAct

                        'Infos perso : prend la dernière disponible
                        For Each ipT As TInfoPersoEpreuve In infoPers
                            ' Each shared column takes its value from the same-named column of
                            ' this race and replaces the earlier value, even when this entrant's
                            ' attribute is empty.
                            For Each ip As TInfoPersoEpreuve In epr.InfosPerso
                                If ip.nom = ipT.nom Then
                                    .infosPerso(ipT.nom) = evCoureur.GetAttribute("ip" & ip.id.ToString)
                                    Exit For
                                End If
                            Next
                        Next

                        'Dimensionnement des tableaux de places, points et temps sur le nombre d'épreuves
                        ReDim Preserve .places(Trophée.NbEpreuves - 1)
                        ' The arrays are sized to the number of races, and Preserve keeps the
                        ' values of earlier races when the runner reappears. New slots start at 0
                        ' or Nothing, which the later code reads as no result.
                        ReDim Preserve .points(Trophée.NbEpreuves - 1)
                        ReDim Preserve .temps(Trophée.NbEpreuves - 1)
                    End With
                    ' The modified record is stored back under its key.
                    dicCoureurs(cléFusion) = coureur
                    ' Add throws on a bib already mapped in this race. The outer Catch then shows
                    ' the message and the whole calculation stops.
                    dicDossardClé.Add(dossAct, cléFusion)

                    Application.DoEvents()

                Next

                'Comptage des places par critère
                cptPlaces.Clear()
                ' Place counters and tie tracking restart for each race.
                dernierTempsGroupe.Clear()
                dernierRangGroupe.Clear()

                'Si plusieurs étapes, on prend le dernier général disponible
                xpathRésultats = "/Epreuve/Etapes/Etape[1]/Resultats/R"
                ' One stage: the stage 1 results. Several stages: the general ranking of the last
                ' stage that has any rows, searched backwards. If no stage has general rows, the
                ' loop ends on stage 1's general path, which is empty, so the race contributes no
                ' results.
                If nbEtapes > 1 Then
                    For indEtape = nbEtapes To 1 Step -1
                        xpathRésultats = "/Epreuve/Etapes/Etape[" & indEtape.ToString & "]/General/R"
                        If xmlDoc.SelectNodes(xpathRésultats).Count > 0 Then
                            Exit For
                        End If
                    Next
                End If

                'Récupération des points et calcul du nombre de participations pour chaque coureur
                For Each evResultat As XmlElement In xmlDoc.SelectNodes(xpathRésultats)

                    ' Rows are taken in file order and numbered in that order within each group,
                    ' so the row order alone fixes places; times are compared only for ties.
                    dossAct = CInt(Val(evResultat.GetAttribute("d")))
                    ' A result is used only if its bib was entered on stage 1 of this race, passed
                    ' the course filter and received a non-empty key.
                    If Not liDossCours.Contains(dossAct) Then Continue For

                    If Not dicDossardClé.ContainsKey(dossAct) Then Continue For

                    cléFusion = dicDossardClé(dossAct)
                    If Not dicCoureurs.ContainsKey(cléFusion) Then Continue For

                    coureur = dicCoureurs(cléFusion)
                    ' Every used result row counts as a participation. Only rows with the
                    ' conventional time type count as finished, or every row when points come from
                    ' the races.
                    coureur.participations += 1
                    typeTemps = eTypeTemps.tempsconventionnel
                    ' A missing tr attribute means a conventional time; otherwise the text is
                    ' converted to the matching eTypeTemps value.
                    If evResultat.GetAttribute("tr").Length > 0 Then typeTemps = CType(evResultat.GetAttribute("tr"), eTypeTemps)
                    If typeTemps = eTypeTemps.tempsconventionnel OrElse Trophée.optionTravailSurPointsDesEpreuves Then
                        coureur.nbEpreuvesTerminées += 1

                        'Nom de la catégorie
                        nomcat = ""
                        If Trophée.optionCalculSurRangsParCatégorie Then
                            nomcat = coureur.catégorie
                        End If
                        'Nom de la série
                        nomcat2 = ""
                        If Trophée.optionCalculSurRangsParSérie Then
                            nomcat2 = coureur.catégorie2
                        End If
                        'Course
                        course = coureur.Course.Trim
                        'Sexe
                        Sx = ""
                        If Trophée.optionHommesFemmes Then
                            Sx = coureur.sexe
                        End If

                        sTps = evResultat.GetAttribute("t")

                        'Place par rapport au critère du trophée
                        place = 1
                        ' Group key of the runner, with empty parts for disabled options. Example:
                        ' course 10k, category V1, no series and the men/women split on give
                        ' 10k¤V1¤¤F. With every option off, all runners of a course share one
                        ' counter. The place is the count already in the group plus one.
                        cleCompCoureur = course & "¤" & nomcat & "¤" & nomcat2 & "¤" & Sx
                        If cptPlaces.ContainsKey(cleCompCoureur) Then
                            place = cptPlaces(cleCompCoureur) + 1
                        End If
                        cptPlaces.Item(cleCompCoureur) = place
                        rang = place

                        'Option gestion des ex aequo
                        If Trophée.optionGérerExaequos Then
                            ' A tie is recognised only against the last time stored for the
                            ' same group, so tied runners must be consecutive in the file.
                            ' Times 1:00, 1:00, 1:05 give places 1, 1, 3, because cptPlaces keeps
                            ' counting every runner.
                            If dernierTempsGroupe.ContainsKey(cleCompCoureur) AndAlso dernierTempsGroupe(cleCompCoureur) = sTps Then
                                place = dernierRangGroupe(cleCompCoureur)
                                rang = place
                            Else
                                ' A new time opens a new tie group at the counted place; the next
                                ' runner with the same time will reuse it.
                                dernierRangGroupe(cleCompCoureur) = place
                            End If
                            dernierTempsGroupe(cleCompCoureur) = sTps
                        End If

                        'Points de la place
                        pointsEpreuve = 0
                        ' Rank mode: the points are the rank itself, given only to places up to
                        ' optionNbPointsRangs; later places score 0.
                        If Trophée.optionPointsRangs Then
                            If place <= Trophée.optionNbPointsRangs Then
                                pointsEpreuve = rang
                            End If
                        ElseIf Trophée.optionTravailSurPointsDesEpreuves Then
                            'Points déjà attribués sur les épreuves
                            If epr.APoints Then
                                ' The points come from one of three sources. With aPoints, the t
                                ' value is read as a number with Val, e.g. 12.5. With an info
                                ' column, the value is taken from the runner's merged values,
                                ' which this race's entrant pass has just refreshed if the race
                                ' has that column. Otherwise the p attribute is parsed by
                                ' SingleDepuisSvgXML. CInt rounds when storing, halves to even, so
                                ' 12.5 gives 12 and 13.5 gives 14.
                                pointsEpreuve = CSng(Val(sTps))
                            ElseIf Trophée.optionDonnéePourPointsDesEpreuves IsNot Nothing AndAlso Trophée.optionDonnéePourPointsDesEpreuves.Length > 0 Then
                                'Points lus dans une info perso
                                If coureur.infosPerso.ContainsKey(Trophée.optionDonnéePourPointsDesEpreuves) Then pointsEpreuve = CSng(Val(coureur.infosPerso(Trophée.optionDonnéePourPointsDesEpreuves)))
                            Else
                                pointsEpreuve = SingleDepuisSvgXML(evResultat.GetAttribute("p"))
                            End If
                        Else
                            'Barème de points de l'épreuve, séparés par des virgules (éventuellement par sexe)
                            tabPtsEpr = New String() {}
                            ' The scale lists points by rank, separated by commas. A scale
                            ' containing F is split on F and X: part 0 applies to any other sex
                            ' value, part 1 to F, and part 2 to X when present. Example:
                            ' 10,8,6F12,9,7X5,4 gives 12,9,7 for women. Sex is known only with the
                            ' men/women option on, so without it part 0 always applies.
                            If epr.points.Trim.Length > 0 Then
                                If epr.points.Contains("F") Then
                                    barèmesParSexe = epr.points.Split("F"c, "X"c)
                                    barème = barèmesParSexe(0)
                                    Select Case Sx
                                        Case "F"
                                            barème = barèmesParSexe(1)
                                        Case "X"
                                            If barèmesParSexe.Length > 2 Then
                                                barème = barèmesParSexe(2)
                                            End If
                                    End Select
                                    tabPtsEpr = barème.Split(","c)
                                Else
                                    tabPtsEpr = epr.points.Split(","c)
                                End If
                            End If

                            ' A place beyond the end of the scale, or an entry that is not
                            ' numeric, leaves 0 points. The scale is indexed by rang, so tied
                            ' runners get the same points.
                            If tabPtsEpr.Length > (rang - 1) AndAlso IsNumeric(tabPtsEpr(rang - 1)) Then
                                ' Example: scale 10,8,6 with rank 2 reads index 1 and gives 8;
                                ' rank 4 is past the end and gives 0.
                                pointsEpreuve = CSng(tabPtsEpr(rang - 1))
                            End If
                            'Pondération de l'épreuve
                            If epr.pondération > 0 Then
                                ' Weighting multiplies the points and rounds to a whole number
                                ' with CInt: 8 × 1.5 gives 12, and 7 × 1.5 = 10.5 gives 10. A
                                ' weight of 0 or less leaves the points unchanged.
                                pointsEpreuve = CInt(pointsEpreuve * epr.pondération)
                            End If
                        End If
                    Else
                        'Temps non conventionnel : place trop grande pour ne pas marquer de points
                        place = 99999
                        ' Place 99999 keeps the row as a participation without points. The display
                        ' leaves that cell empty in points mode, and the cleared time keeps it out
                        ' of a time sum.
                        pointsEpreuve = 0
                        sTps = String.Empty
                    End If

                    'Stockage de la place, des points et du temps pour l'épreuve
                    coureur.places(indEpreuve) = place

                    ' The place above is stored for every used row, 99999 included. Points are
                    ' stored only if the runner has the category and series the ranking needs;
                    ' under category ranking, a runner with an empty category keeps 0 points for
                    ' the race but still has a place.
                    If (Not Trophée.optionCalculSurRangsParCatégorie OrElse nomcat <> "") AndAlso (Not Trophée.optionCalculSurRangsParSérie OrElse nomcat2 <> "") Then
                        coureur.points(indEpreuve) = CInt(pointsEpreuve)
                    End If

                    ' Times are kept only in time-sum mode; in points mode the temps slot stays
                    ' empty.
                    If Trophée.optionSommeTemps Then
                        coureur.temps(indEpreuve) = sTps
                    End If

                    dicCoureurs(cléFusion) = coureur

                    Application.DoEvents()

                Next
                indEpreuve += 1
            Next

            ' Second phase: each merged runner is finalized and, if it scores, added to
            ' Classement.
            For Each trophCoureur As TCoureur In dicCoureurs.Values
                '-----------------------------------------------------------------
                'Option garder les meilleurs résultats
                '-----------------------------------------------------------------
                If Trophée.optionGarderMeilleursRésultats Then
                    ' Candidates are races with positive points, or with a time in time-sum mode.
                    ' TPointEpreuveComparer sorts them: races whose name ends with * go last, and
                    ' the others are ordered by ascending points or by time.
                    Dim ListPts As New List(Of TPointEpreuve)
                    For i = 0 To trophCoureur.points.Length - 1
                        If trophCoureur.points(i) > 0 OrElse (Trophée.optionSommeTemps AndAlso trophCoureur.temps(i) IsNot Nothing AndAlso trophCoureur.temps(i).Length > 0) Then
                            ListPts.Add(New TPointEpreuve(i, trophCoureur.points(i), trophCoureur.temps(i)))
                        End If
                    Next
                    ListPts.Sort(New TPointEpreuveComparer())

                    ' Smallest total: entries from index N on are cleared, keeping the first N.
                    ' Largest total: the first Count - N entries are cleared, keeping the last N.
                    ' Example with points 3, 10, 7, 5 and N = 2, sorted 3, 5, 7, 10: largest keeps
                    ' 17 and smallest keeps 8. With Count ≤ N neither loop runs. Places stay, so
                    ' cleared races still count as participations.
                    If Trophée.optionPlusPetitTotal Then
                        'On ne garde que les plus petits totaux
                        For ind As Integer = Trophée.optionNbMeilleursRésultats To ListPts.Count - 1
                            trophCoureur.points(ListPts(ind).indEpreuve) = 0
                            trophCoureur.temps(ListPts(ind).indEpreuve) = Nothing
                        Next
                    Else
                        'On ne garde que les plus forts totaux
                        For ind As Integer = 0 To (ListPts.Count - Trophée.optionNbMeilleursRésultats) - 1
                            ' Because races marked * sort last, they are the first dropped in
                            ' smallest-total mode and the first kept in largest-total mode.
                            trophCoureur.points(ListPts(ind).indEpreuve) = 0
                            trophCoureur.temps(ListPts(ind).indEpreuve) = Nothing
                        Next
                    End If
                End If

                'Somme des points ou des temps
                For i = 0 To Trophée.Epreuves.Count - 1
                    ' Time mode: the first non-empty time starts the sum, and later ones are added
                    ' with Addtemps; a race cleared above holds Nothing and is skipped. Points
                    ' mode: every slot is added, and cleared slots are 0.
                    If Trophée.optionSommeTemps Then
                        If trophCoureur.sommeTemps Is Nothing OrElse trophCoureur.sommeTemps.Length = 0 Then
                            trophCoureur.sommeTemps = If(trophCoureur.temps(i), "")
                        Else
                            If trophCoureur.temps(i) IsNot Nothing AndAlso trophCoureur.temps(i).Length > 0 Then
                                trophCoureur.sommeTemps = Addtemps(trophCoureur.sommeTemps, trophCoureur.temps(i))
                            End If
                        End If

                    Else
                        trophCoureur.totalPoints += trophCoureur.points(i)
                    End If
                Next

                '---------------------
                'Traitement des bonus
                '---------------------
                'Bonus de fidélité
                If Trophée.optionBonusFidélité Then
                    ' Loyalty bonus: a set number of points per counted race, counting
                    ' participations or finished races according to the option, then capped.
                    ' Example: 5 points × 4 races = 20, with a cap of 15, gives 15. The bonus goes
                    ' to both the bonus column and the total, and is skipped when the total is
                    ' negative.
                    If trophCoureur.totalPoints >= 0 Then
                        bonusFidélité = Trophée.optionPointsBonusFidélité * CInt(IIf(Trophée.optionBonusFidélitéAbandonCompris, trophCoureur.participations, trophCoureur.nbEpreuvesTerminées))
                        'Maximum du bonus de fidélité
                        If Trophée.optionMaxBonusFidélité > 0 AndAlso bonusFidélité > Trophée.optionMaxBonusFidélité Then
                            bonusFidélité = Trophée.optionMaxBonusFidélité
                        End If
                        trophCoureur.bonusPoints += bonusFidélité
                        trophCoureur.totalPoints += bonusFidélité
                    End If
                End If

                'Bonus pour chaque résultat exclu
                If Trophée.optionBonusPourChaqueAutreRésultatExclu > 0 AndAlso Trophée.optionGarderMeilleursRésultats Then
                    ' Excluded-results bonus: the counted races beyond the kept number N earn
                    ' points. Example: 6 races, N = 4 and 3 points each give 6. The loyalty cap
                    ' applies to this bonus on its own.
                    nbRésultatsExclus = CInt(IIf(Trophée.optionBonusFidélitéAbandonCompris, trophCoureur.participations, trophCoureur.nbEpreuvesTerminées)) - Trophée.optionNbMeilleursRésultats
                    If trophCoureur.totalPoints >= 0 AndAlso (nbRésultatsExclus > 0) Then

                        pointsBonus = Trophée.optionBonusPourChaqueAutreRésultatExclu * nbRésultatsExclus

                        If Trophée.optionMaxBonusFidélité > 0 AndAlso pointsBonus > Trophée.optionMaxBonusFidélité Then
                            pointsBonus = Trophée.optionMaxBonusFidélité
                        End If
                        trophCoureur.bonusPoints += pointsBonus
                        trophCoureur.totalPoints += pointsBonus

                    End If
                End If

                'Bonus sur le nombre de participations
                If Trophée.optionBonusSurNbParticipations Then
                    ' A flat bonus is given once the counted races reach the threshold, with no
                    ' cap.
                    If CInt(IIf(Trophée.optionBonusFidélitéAbandonCompris, trophCoureur.participations, trophCoureur.nbEpreuvesTerminées)) >= Trophée.optionNbParticipationMiniPourBonus Then
                        pointsBonus = Trophée.optionPointsBonusSurNbParticipations
                        trophCoureur.bonusPoints += pointsBonus
                        trophCoureur.totalPoints += pointsBonus
                    End If
                End If

                'Suppression du total si le minimum d'épreuves n'est pas atteint
                If Trophée.optionEpreuvesMinParticipées AndAlso trophCoureur.participations < Trophée.optionNbEpreuvesMin Then
                    trophCoureur.EffacerTotalPoints()
                End If
                ' The same minimum is tested against participations above and against finished
                ' races here, each under its own option; EffacerTotalPoints runs when either test
                ' fails.
                If Trophée.optionEpreuvesMinTerminées AndAlso trophCoureur.nbEpreuvesTerminées < Trophée.optionNbEpreuvesMin Then
                    trophCoureur.EffacerTotalPoints()
                End If

                'Pas de classement si pas de points
                If trophCoureur.totalPoints > 0 OrElse (Trophée.optionSommeTemps AndAlso trophCoureur.sommeTemps IsNot Nothing AndAlso trophCoureur.sommeTemps.Length > 0) Then
                    ' Only runners with a positive total, or with a non-empty time sum in time
                    ' mode, are ranked; a total of exactly 0 is left out.
                    Trophée.Classement.Add(trophCoureur)
                End If

            Next

            'Tri du classement trophée
            Application.DoEvents()
            ' Sorted with CoureurComparer, which reads the current Trophée options.
            Trophée.Classement.Sort(New CoureurComparer)

            'Message d'incohérences de données constatées
            If listeIncohérences <> "" Then
                MsgBox(ChargerChaîne(2021) & vbCrLf & listeIncohérences)
            End If
            ' The duplicate search is offered only with the name key, where spelling variants can
            ' split one person into several runners.
            If Trophée.cléFusionIndividus = eCléFusionIndividus.nomPrénom Then
                If MsgBox(ChargerChaîne(1029), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    FrmMainTrophées.AfficherInfo(ChargerChaîne(2024))
                    Try
                        AfficherDoublonsPotentiels()
                    Finally
                        Windows.Forms.Cursor.Current = Cursors.Default
                        FrmMainTrophées.AfficherInfo("")
                    End Try
                End If
            End If

            ' Marks the trophy as modified through the main form.
            NotifModif()

        Catch ex As Exception
            ' Any exception stops the calculation where it is, so Classement may hold only part of
            ' the runners and may not be sorted. The progress bar is hidden in both cases.
            MsgErreur(ex.Message)
        End Try

        FrmMainTrophées.ProgressBar.Visible = False

    End Sub

    ''' <summary>
    ''' Lists possible duplicate runners for the user. Each ranked runner is paired with itself and
    ''' every later one. A pair is skipped when both have a positive place in the same race, since
    ''' one person cannot run a race twice. A remaining pair is reported when any of four name tests
    ''' matches. The rows go to a modal dialog, and pairs already in Trophée.doublonsEliminés are
    ''' marked as dismissed.
    ''' </summary>
    Public Sub AfficherDoublonsPotentiels()
        Dim frmDoublons As New FrmDoublonsTrophées
        Dim nbRowClasst As Integer
        Dim tabName() As String
        Dim tabNameRow() As String
        Dim bDoublon As Boolean
        Dim nameRowPrenomNomComplet As String
        Dim txt, cléRow As String

        nbRowClasst = Trophée.Classement.Count
        FrmMainTrophées.ProgressBar.Visible = True
        FrmMainTrophées.ProgressBar.Properties.Maximum = nbRowClasst
        FrmMainTrophées.ProgressBar.EditValue = 0

        With Trophée.Classement
            For i As Integer = 0 To nbRowClasst - 1
                ' The bar and DoEvents run every 20 rows to limit UI overhead in the double loop.
                If (i Mod 20) = 0 Then
                    FrmMainTrophées.ProgressBar.EditValue = i
                    Application.DoEvents()
                End If

                nameRowPrenomNomComplet = .Item(i).cléComparaison
                ' Names are split on spaces and parts 0 and 1 are compared; a one-word name gets
                ' an empty part 1 so that both indices exist.
                tabName = .Item(i).cléComparaison.Split(" "c)
                If tabName.Length < 2 Then
                    ReDim Preserve tabName(1)
                    tabName(1) = ""
                End If
                ' j starts at i, so a runner meets itself; the shared-race test drops that pair as
                ' soon as the runner has a positive place.
                For j As Integer = i To nbRowClasst - 1
                    'Vérification qu'il n'y a aucune participation commune
                    bDoublon = True
                    For ind As Integer = 0 To .Item(i).places.Length - 1
                        If .Item(i).places(ind) > 0 AndAlso .Item(j).places(ind) > 0 Then
                            bDoublon = False
                            Exit For
                        End If
                    Next
                    If Not bDoublon Then Continue For

                    ' Four tests follow, each tried only if the previous failed. Test 1: both
                    ' parts differ, the whole strings are within LevenshteinDistance 3, and
                    ' JaroWinklerDistance is above 0.8. Test 2: one whole name contains the other,
                    ' and the contained name is longer than 5 characters, e.g. dupont within marie
                    ' dupont. Test 3: one part is equal and the other contains the other or is
                    ' within distance 2, checked only when the first name has fewer than three
                    ' words. Test 4: the parts are swapped, e.g. dupont marie against marie
                    ' dupont.
                    tabNameRow = .Item(j).cléComparaison.Split(" "c)
                    If tabNameRow.Length < 2 Then
                        ReDim Preserve tabNameRow(1)
                        tabNameRow(1) = ""
                    End If

                    'Noms proches
                    bDoublon = tabName(0) <> tabNameRow(0) AndAlso tabName(1) <> tabNameRow(1) AndAlso LevenshteinDistance(nameRowPrenomNomComplet, .Item(j).cléComparaison) <= 3 AndAlso JaroWinklerDistance(nameRowPrenomNomComplet, .Item(j).cléComparaison, True) > 0.8

                    'Un nom contenu dans l'autre
                    If Not bDoublon Then bDoublon = (nameRowPrenomNomComplet.Contains(.Item(j).cléComparaison) AndAlso .Item(j).cléComparaison.Length > 5) OrElse (.Item(j).cléComparaison.Contains(nameRowPrenomNomComplet) AndAlso nameRowPrenomNomComplet.Length > 5)
                    'Une partie identique et l'autre proche
                    If Not bDoublon Then bDoublon = (tabName(0) = tabNameRow(0) AndAlso tabName.Length < 3 AndAlso (tabName(1).Contains(tabNameRow(1)) OrElse tabNameRow(1).Contains(tabName(1)) OrElse LevenshteinDistance(tabName(1), tabNameRow(1)) <= 2)) OrElse (tabName(1) = tabNameRow(1) AndAlso tabName.Length < 3 AndAlso (tabName(0).Contains(tabNameRow(0)) OrElse tabNameRow(0).Contains(tabName(0)) OrElse LevenshteinDistance(tabName(0), tabNameRow(0)) <= 2))
                    'Permutation nom et prénom
                    If Not bDoublon Then bDoublon = tabName(0) = tabNameRow(1) AndAlso tabName(1) = tabNameRow(0)

                    If bDoublon Then

                        'Doublons potentiels
                        Dim drDoublon As DataRow = frmDoublons.DTDoublons.NewRow
                        drDoublon(frmDoublons.colNom1) = .Item(i).nomPrénom
                        drDoublon(frmDoublons.colNom2) = .Item(j).nomPrénom
                        drDoublon(frmDoublons.colDateNaissance1) = .Item(i).année
                        drDoublon(frmDoublons.colDateNaissance2) = .Item(j).année

                        'Participations coureur 1
                        txt = ""
                        ' Lists the races with a positive place. The runner holds a single course,
                        ' its latest one, and that course is appended to every race in the list.
                        For indPart As Integer = 0 To .Item(i).places.Length - 1
                            If .Item(i).places(indPart) > 0 Then
                                txt &= IIf(txt.Length = 0, "", ", ").ToString & Trophée.Epreuves(indPart).Nom
                                If .Item(i).Course IsNot Nothing AndAlso .Item(i).Course.Length > 0 Then
                                    txt &= " (" & .Item(i).Course & ")"
                                End If
                            End If
                        Next
                        drDoublon(frmDoublons.colEpreuves1) = txt

                        'Participations coureur 2
                        txt = ""
                        For indPart As Integer = 0 To .Item(j).places.Length - 1
                            If .Item(j).places(indPart) > 0 Then
                                txt &= IIf(txt.Length = 0, "", ", ").ToString & Trophée.Epreuves(indPart).Nom
                                If .Item(j).Course IsNot Nothing AndAlso .Item(j).Course.Length > 0 Then
                                    txt &= " (" & .Item(j).Course & ")"
                                End If
                            End If
                        Next
                        drDoublon(frmDoublons.colEpreuves2) = txt

                        'Vérifie si le doublon a déjà été écarté
                        cléRow = drDoublon(frmDoublons.colNom1).ToString & "¤" & drDoublon(frmDoublons.colNom2).ToString & "¤" & drDoublon(frmDoublons.colEpreuves1).ToString & "¤" & drDoublon(frmDoublons.colEpreuves2).ToString

                        ' The pair key joins the names and race lists with ¤. It must match the
                        ' stored dismissed entries exactly; SvgTrophee saves those entries joined
                        ' by §.
                        If Trophée.doublonsEliminés.Contains(cléRow) Then
                            drDoublon(frmDoublons.colDoublonEliminé) = True
                        End If
                        frmDoublons.DTDoublons.Rows.Add(drDoublon)

                    End If
                Next
            Next
        End With
        FrmMainTrophées.ProgressBar.Visible = False
        ' The dialog is modal and owned by the main form; it is disposed once closed.
        frmDoublons.ShowDialog(FrmMainTrophées)
        frmDoublons.Dispose()

    End Sub

    ''' <summary>
    ''' Affichage du classement du trophée
    ''' </summary>
    Public Sub AffichageClassement()
        ' Fills DTClass with one row per runner in Classement order. The rank is the row count
        ' plus one, so runners tied on points still get consecutive ranks.
        With FrmMainTrophées
            .gvClass.BeginUpdate()
            Try
                'Colonnes des épreuves
                .InitDataSetColonnesEpreuves()

                ' The race columns, named Epr plus the race index and written below, are set up
                ' just before the table is emptied.
                .DTClass.Clear()

                For Each coureur As TCoureur In Trophée.Classement
                    Dim RowCl As DataRow = .DTClass.NewRow()

                    RowCl(.colClassRang) = (.DTClass.Rows.Count + 1)
                    RowCl(.colClassNomPrénom) = coureur.nomPrénom
                    RowCl(.colClassCatégorie) = coureur.catégorie
                    RowCl(.colClassCatégorie2) = coureur.catégorie2
                    RowCl(.colClassSexe) = coureur.sexe
                    ' The year is stored as a number read with Val; an empty year leaves the cell
                    ' empty.
                    If coureur.année IsNot Nothing AndAlso coureur.année.Length > 0 Then RowCl(.colClassAnnée) = CInt(Val(coureur.année))
                    RowCl(.colClassSexe) = coureur.sexe
                    RowCl(.colClassClub) = coureur.club
                    RowCl(.colClassAdresse) = coureur.adresse
                    RowCl(.colClassTel) = coureur.tel
                    RowCl(.colClassEmail) = coureur.email
                    RowCl(.colClassLicence) = coureur.licence
                    RowCl(.colClassNumUCI) = coureur.codeUCI
                    RowCl(.colClassNationalité) = coureur.nationalité
                    RowCl(.colClassDossardOriginal) = coureur.dossardOriginal
                    ' The column holds the inverse of the changed-bib flag.
                    RowCl(.colClassDosOriginalToujoursIdem) = Not coureur.dossardOriginalPasToujoursIdentique
                    RowCl(.colClassDosReel) = coureur.dossardRéel

                    ' The merge-key value is shown only when the key is an info column. The infos
                    ' cell below receives the runner's dictionary itself, which GénérerFichierClax
                    ' casts back.
                    If Trophée.cléFusionIndividus = eCléFusionIndividus.autre AndAlso coureur.infosPerso.ContainsKey(Trophée.infoPersoCléFusion) Then RowCl(.colClassInfoPersoFusion) = coureur.infosPerso(Trophée.infoPersoCléFusion)

                    'Infos perso
                    RowCl(.colClassInfosPerso) = coureur.infosPerso

                    'Parcours
                    If coureur.Course Is Nothing Then coureur.Course = ""
                    RowCl(.colClassParcours) = coureur.Course

                    'Résultats de chaque épreuve
                    Dim indEpreuve As Integer = 0
                    For Each epre As TEpreuveTrophée In Trophée.Epreuves
                        ' The cell text is the time or the points, followed by the place in
                        ' parentheses unless that option is set: points 8 at place 2 give 8 (2).
                        ' In points mode, a race never run (place 0) or not scored (99999) stays
                        ' empty. A race dropped by the best-results rule shows 0 with its place.
                        If Trophée.optionSommeTemps Then
                            If coureur.temps(indEpreuve) IsNot Nothing AndAlso coureur.temps(indEpreuve).Length > 0 Then
                                RowCl("Epr" & indEpreuve) = coureur.temps(indEpreuve) & IIf(Trophée.optionPointsSansMentionPlace, "", " (" & coureur.places(indEpreuve) & ")").ToString
                            End If
                        Else
                            If coureur.places(indEpreuve) > 0 AndAlso coureur.places(indEpreuve) <> 99999 Then
                                RowCl("Epr" & indEpreuve) = coureur.points(indEpreuve) & IIf(Trophée.optionPointsSansMentionPlace, "", " (" & coureur.places(indEpreuve) & ")").ToString
                            End If
                        End If

                        indEpreuve += 1
                    Next

                    RowCl(.colClassNbParticipations) = coureur.participations
                    RowCl(.colClassBonus) = coureur.bonusPoints.ToString

                    If Trophée.optionSommeTemps Then
                        Dim limit As Integer
                        Dim stps As String
                        stps = coureur.sommeTemps
                        ' The time sum is cut at its first comma, so 1:23:45,6 shows as 1:23:45.
                        limit = stps.IndexOf(",")
                        If limit > 0 Then stps = Left(stps, limit)
                        RowCl(.colClassSommeTemps) = stps

                    Else
                        RowCl(.colClassTotal) = coureur.totalPoints
                    End If

                    .DTClass.Rows.Add(RowCl)

                Next

                'Affichage et mise en forme des colonnes de la grille
                .InitAffichageColonnesGrilleClassement()

            Finally
                ' EndUpdate sits in Finally so the grid is released even if a row fails.
                .gvClass.EndUpdate()
            End Try

            .gvClass.BestFitColumns()

        End With
    End Sub

    ''' <summary>
    ''' Génération d'un fichier d'épreuve à partir du classement du trophée
    ''' </summary>
    ''' <param name="nomFich"></param>
    Public Sub GénérerFichierClax(ByVal nomFich As String, Optional majFichierPréexistant As Boolean = False)
        ' Writes the trophy as a race file in the format CalculTrophée reads: one entrant and one
        ' result per DTClass row. Each race's cell text becomes an info column, and the total or
        ' time sum becomes the result time. A new file starts from the template below; with
        ' majFichierPréexistant, the previous output is loaded and its computed info columns are
        ' kept. DTClass must already be filled.
        Dim XDoc As New XmlDocument
        Dim indInfoPers As Integer
        Dim numColCodePostal As Integer
        Dim numColVille As Integer
        Dim numColonneNbParticipations As Integer
        Dim numColonneBonus As Integer
        Dim classementClax As String
        Dim infoPers As TInfoPersoEpreuve()
        Dim infoPersXML As String
        Dim avecBonus As Boolean

        'Flag de dossards constants sur le trophée
        Dim estTropheeConstantSurDossards As Boolean

        ' The output path is remembered on the trophy, which is marked modified only when the path
        ' changes.
        If Trophée.cheminFichierClaxGénéré Is Nothing OrElse Trophée.cheminFichierClaxGénéré <> nomFich Then
            Trophée.cheminFichierClaxGénéré = nomFich
            FrmMainTrophées.TrophéeModifié()
        End If

        If majFichierPréexistant Then
            XDoc.Load(Trophée.cheminFichierClaxGénéré)
        Else
            ' The template has one placeholder entrant and one result (d=1), both replaced further
            ' down. In points mode it carries the trophee and aPoints attributes, so reading this
            ' file back as a race takes its result times as points.
            classementClax = "" &
            "<?xml version=""1.0"" encoding=""utf-8""?>" &
            "<Epreuve nom="""" organisateur="""" dates="""" etapeActive=""1"" masqueLicence=""""" & IIf(Trophée.optionSommeTemps, "", " trophee=""1""").ToString & IIf(Trophée.optionSommeTemps, "", " aPoints=""1""").ToString & " libelleEtapes=""0"" type=""0"" methodeCalculGeneral=""0"" nbCoureursPodiums=""0"" libellesEtapesPourRecapGeneral=""1"" arrondirSecondeSup=""1"" lblClub=""0"">" &
            "<DonneesSaisies><D>Sexe</D><D>Club</D><D>Année</D></DonneesSaisies>" &
            "<ColVisEng><C>NomPrénom</C><C>Club</C><C>Sexe</C><C>Année</C><C>Catégorie1</C><C>Parcours</C></ColVisEng>" &
            "<ColVisRes><C>Place</C><C>NomPrénom</C><C>Sexe</C><C>Catégorie1</C><C>Parcours</C><C>Temps</C></ColVisRes>" &
            "<IP></IP>" &
            "<Etapes><Etape type=""0"" distance=""0"" chrono=""0"" nbTours=""1"" dernierTempsSaisi=""""><Engages><E d=""1"" /></Engages><Resultats><R d=""1"" /></Resultats><Penalites/><ClassementsAnnexes><Clt id=""gpm""><Rush id=""ET"" nom=""Etape"" cat=""1"" kil=""0""/><Rush id=""GN"" nom=""Général"" cat=""1"" kil=""0""/></Clt><Clt id=""pts""><Rush id=""AR"" nom=""Arrivée"" cat=""1"" kil=""0""/><Rush id=""ET"" nom=""Etape"" cat=""1"" kil=""0""/><Rush id=""GN"" nom=""Général"" cat=""1"" kil=""0""/></Clt></ClassementsAnnexes><Pointages/><Handicaps/><Favoris/><Options/><Pass_Dep/><Pass_Arr/></Etape></Etapes>" &
            "<Categories></Categories>" &
            "<Series></Series>" &
            "<Equipes/>" &
            "<Parcours></Parcours>" &
            "<OptionsClEquipes critere=""0"" nbCoureursSomme=""3"" nbCoureursRang=""3"" nbFemmes=""1"" nbCoureursSommeRgs=""3"" nbCoureursMinPourDernier=""3"" autreInfo=""0"" titreSiAutreInfo=""""/>" &
            "<ClassementsAnnexes><Clnx id=""gpm"" nom=""Classement GPM""/><Clnx id=""pts"" nom=""Classement par points""/></ClassementsAnnexes>" &
            "<OptionsImpr/>" &
            "<Editions><Edition id=""1"" nom=""" & ChaîneValeurXML(ChargerChaîne(713)) & """ titre="""" std=""1"" cls=""1"" pub=""1""/><Edition id=""2"" nom=""" & ChaîneValeurXML(ChargerChaîne(711)) & """ titre=""" & ChaîneValeurXML(ChargerChaîne(711)) & """ cls=""1""><groupe>Catégorie1</groupe></Edition><Edition id=""3"" nom=""Scratch hommes"" titre=""Scratch hommes"" cls=""1"" filtre=""[Sexe]='M'""/><Edition id=""4"" nom=""Scratch féminin"" titre=""Scratch féminin"" cls=""1"" filtre=""[Sexe]='F'""/><Edition id=""5"" nom=""Liste d'engagés standard"" titre="""" std=""1"" eng=""1"" pub=""1""/></Editions>" &
            "</Epreuve>"
            XDoc.LoadXml(classementClax)

        End If

        XDoc.DocumentElement.SetAttribute("nom", Trophée.Nom)

        'Paramétrage des catégories, sinon configuration minimale
        Dim sxCats As String
        sxCats = Trophée.sxCatégories
        ' Without stored categories a bare <G/> is written; the same holds for series below.
        If sxCats = "" Then
            sxCats = "<G/>"
        End If

        ' Missing nodes are created, which covers an older file loaded for update.
        Dim nodeCats As XmlNode = XDoc.SelectSingleNode("/Epreuve/Categories")
        If nodeCats Is Nothing Then
            nodeCats = XDoc.CreateElement("Categories")
            XDoc.DocumentElement.AppendChild(nodeCats)
        End If
        nodeCats.InnerXml = sxCats

        Dim sxSer As String
        sxSer = Trophée.sxSéries
        If sxSer = "" Then
            sxSer = "<G/>"
        End If

        Dim nodeSer As XmlNode = XDoc.SelectSingleNode("/Epreuve/Series")
        If nodeSer Is Nothing Then
            nodeSer = XDoc.CreateElement("Series")
            XDoc.DocumentElement.AppendChild(nodeSer)
        End If
        nodeSer.InnerXml = sxSer

        'Définition des infos perso du fichier généré
        infoPers = Trophée.InfosPersoCommunes

        ' Info columns are numbered in this order: postal code 0, city 1, the shared columns,
        ' participations, one column per race, the bonus if any, then the kept computed columns.
        ' Example with 2 shared columns, 3 races and a bonus: shared 2–3, participations 4, races
        ' 5–7, bonus 8.
        infoPersXML = ""
        indInfoPers = 0

        'Code postal
        numColCodePostal = indInfoPers
        infoPersXML &= "<I id=""" & indInfoPers.ToString() &
        """ nm=""" & ChaîneValeurXML(ChargerChaîne(164)) &
        """ lb=""" & ChaîneValeurXML(ChargerChaîne(164)) &
        """ tp=""0"" geng=""1"" gres=""1"" />"

        'Ville
        indInfoPers += 1
        numColVille = indInfoPers
        infoPersXML &= "<I id=""" & indInfoPers.ToString() &
        """ nm=""" & ChaîneValeurXML(ChargerChaîne(165)) &
        """ lb=""" & ChaîneValeurXML(ChargerChaîne(165)) &
        """ tp=""0"" geng=""1"" gres=""1"" />"

        'Infos perso communes aux épreuves
        Dim indInfoPersListePartCoureur As Integer = 0
        For Each ip As TInfoPersoEpreuve In infoPers
            indInfoPers += 1
            infoPersXML &= "<I id=""" & indInfoPers.ToString() &
            """ nm=""" & ChaîneValeurXML(ip.nom) &
            """ lb=""" & ChaîneValeurXML(ip.nom) &
            """ tp=""" & ip.typeDonnée.ToString() &
            """" & IIf(ip.publiée, " pub=""1""", "").ToString &
            " c=""1"" />"
            ' The new id is written into the array element so that the entrant loop can emit this
            ' column as ipN.
            infoPers(indInfoPersListePartCoureur).id = indInfoPers
            indInfoPersListePartCoureur += 1
        Next

        'Nombre de participations
        indInfoPers += 1
        numColonneNbParticipations = indInfoPers
        infoPersXML &= "<I id=""" & indInfoPers.ToString() &
            """ nm=""" & ChaîneValeurXML(ChargerChaîne(157)) &
            """ lb=""" & ChaîneValeurXML(ChargerChaîne(157)) &
            """ tp=""3"" c=""1"" gres=""1"" pub=""1"" />"

        'Colonnes de résultat de chaque épreuve
        Dim nomEpreuve As String
        For Each epre As TEpreuveTrophée In Trophée.Epreuves
            indInfoPers += 1
            nomEpreuve = epre.Nom
            ' When a public name is set, it labels the column instead of the race name.
            If epre.nomPub IsNot Nothing AndAlso epre.nomPub.Trim().Length > 0 Then
                nomEpreuve = epre.nomPub
            End If
            ' Stored on the race so that the visible-column list and the entrant loop use the same
            ' id.
            epre.indInfoPersoColonnePointsDeLEpreuveDansClaxTrophéeFinal = indInfoPers

            infoPersXML &= "<I id=""" & indInfoPers.ToString() &
                                """ nm=""" & ChaîneValeurXML(nomEpreuve) &
                                """ lb=""" & ChaîneValeurXML(nomEpreuve) &
                                """ tp=""0"" c=""1"" vd=""""  gres=""1"" pub=""1"" />"
        Next

        'Colonne des bonus
        avecBonus = Trophée.optionBonusFidélité Or Trophée.optionBonusSurNbParticipations Or Trophée.optionBonusPourChaqueAutreRésultatExclu > 0
        ' The bonus column exists when any bonus option is on.
        If avecBonus Then
            indInfoPers += 1
            numColonneBonus = indInfoPers

            Dim txtEntTrophee As String = "Bonus"

            infoPersXML &= "<I id=""" & indInfoPers.ToString() &
                """ nm=""" & ChaîneValeurXML(txtEntTrophee) &
                """ lb=""" & ChaîneValeurXML(txtEntTrophee) &
                """ tp=""0"" c=""1"" vd=""""  gres=""1"" pub=""1"" />"
        End If

        'Conservation des infos perso calculées déjà présentes
        Dim nodeIP As XmlNode = XDoc.SelectSingleNode("/Epreuve/IP")
        ' Computed columns (those with a calc attribute) of an updated file are renumbered after
        ' the generated ones and written back. A new file has an empty IP list, so none are kept.
        If nodeIP IsNot Nothing Then
            For Each ipCalc As XmlElement In nodeIP.ChildNodes
                If ipCalc.HasAttribute("calc") Then
                    indInfoPers += 1
                    ipCalc.SetAttribute("id", indInfoPers.ToString())
                    infoPersXML &= ipCalc.OuterXml
                End If
            Next
        End If
        If nodeIP Is Nothing Then
            nodeIP = XDoc.CreateElement("IP")
            XDoc.DocumentElement.AppendChild(nodeIP)
        End If
        ' InnerXml replaces all previous columns in one step.
        nodeIP.InnerXml = infoPersXML

        'Liste des parcours si les courses sont conservées
        If Trophée.optionConserverCoursesConcurrents Then
            ' The courses of all races, deduplicated in first-seen order.
            Dim nodeParcours As XmlNode = XDoc.SelectSingleNode("/Epreuve/Parcours")
            If nodeParcours Is Nothing Then
                nodeParcours = XDoc.CreateElement("Parcours")
                XDoc.DocumentElement.AppendChild(nodeParcours)
            End If
            Dim parcoursXML As String = ""
            Dim listeParcours As New List(Of String)
            For Each epre As TEpreuveTrophée In Trophée.Epreuves
                If epre.courses Is Nothing Then Continue For
                For Each parc As String In epre.courses
                    If listeParcours.Contains(parc) Then Continue For
                    listeParcours.Add(parc)
                    parcoursXML &= "<Pcs nom=""" & ChaîneValeurXML(parc) & """ />"
                Next
            Next
            nodeParcours.InnerXml = parcoursXML
        End If

        'Vérifie si les dossards d'origine sont constants, positifs et uniques
        estTropheeConstantSurDossards = True

        ' Original bibs are reused only if every row has the always-same flag (or an empty flag
        ' cell) and a bib that is positive and not repeated; the first failure ends the scan.
        ' Example: bibs 3, 7, 3 fail at the second 3. Otherwise entrants are numbered 1 to n.
        Dim dossardsVus As New List(Of Integer)
        For Each rowDG As DataRow In FrmMainTrophées.DTClass.Rows
            If rowDG(FrmMainTrophées.colClassDosOriginalToujoursIdem) IsNot DBNull.Value AndAlso Not CBool(rowDG(FrmMainTrophées.colClassDosOriginalToujoursIdem)) Then
                estTropheeConstantSurDossards = False
                Exit For
            Else
                If rowDG(FrmMainTrophées.colClassDossardOriginal) Is DBNull.Value Then
                    estTropheeConstantSurDossards = False
                    Exit For
                Else
                    Dim dos As Integer = CInt(rowDG(FrmMainTrophées.colClassDossardOriginal))
                    If dos <= 0 Then
                        estTropheeConstantSurDossards = False
                        Exit For
                    Else
                        If dossardsVus.Contains(dos) Then
                            estTropheeConstantSurDossards = False
                            Exit For
                        Else
                            dossardsVus.Add(dos)
                        End If
                    End If
                End If
            End If
        Next

        'Colonnes visibles des résultats
        classementClax = ""
        ' Result columns made visible: each race column, participations, the bonus, and the bib
        ' when bibs are reused.
        For Each epre As TEpreuveTrophée In Trophée.Epreuves
            classementClax &= "<C>" & "InfoPerso" & epre.indInfoPersoColonnePointsDeLEpreuveDansClaxTrophéeFinal & "</C>"
        Next

        'Nombre de participations et bonus
        classementClax &= "<C>" & "InfoPerso" & numColonneNbParticipations.ToString & "</C>"
        If avecBonus Then classementClax &= "<C>" & "InfoPerso" & numColonneBonus.ToString & "</C>"

        If estTropheeConstantSurDossards Then
            classementClax &= "<C>" & "Dossard" & "</C>"
        End If

        ' Visible columns are added only to a new file; an updated file keeps its own list.
        If Not majFichierPréexistant Then
            XDoc.SelectSingleNode("/Epreuve/ColVisEng").InnerXml = If(XDoc.SelectSingleNode("/Epreuve/ColVisEng").InnerXml, "")
            XDoc.SelectSingleNode("/Epreuve/ColVisRes").InnerXml = XDoc.SelectSingleNode("/Epreuve/ColVisRes").InnerXml & classementClax
        End If

        '----------------------------------------------
        'Génération des engagés
        '----------------------------------------------
        classementClax = ""
        Dim dosOriginal As Integer = 1
        Dim cleFusionEstNumLicence As Boolean

        cleFusionEstNumLicence = (Trophée.cléFusionIndividus = eCléFusionIndividus.licence)
        Dim cleFusionEstNumUCI As Boolean = (Trophée.cléFusionIndividus = eCléFusionIndividus.numUCI)

        'Tri par dossard d'origine s'ils sont constants
        Dim colTrie As String = ""
        If estTropheeConstantSurDossards Then
            colTrie = FrmMainTrophées.colClassDossardOriginal.ColumnName & " asc"
        End If
        ' Rows are sorted by original bib when bibs are reused; with an empty sort text, Select
        ' returns them unsorted.
        Dim DRTrie() As DataRow = FrmMainTrophées.DTClass.Select("", colTrie)

        Dim indicatDataRow As Integer
        indicatDataRow = 0
        While indicatDataRow < DRTrie.Length
            Dim drClass As DataRow = DRTrie(indicatDataRow)

            If estTropheeConstantSurDossards Then
                dosOriginal = CInt(drClass(FrmMainTrophées.colClassDossardOriginal))
            End If

            ' The entrant attributes are those CalculTrophée reads (n, a, x, ca, c, na, ad). The
            ' year is written from the cell as is, and is empty when unknown.
            classementClax &= "<E d=""" & dosOriginal.ToString & """ n=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassNomPrénom).ToString) & """ a=""" & drClass(FrmMainTrophées.colClassAnnée).ToString() & """ x=""" & drClass(FrmMainTrophées.colClassSexe).ToString() & """ ca=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassCatégorie).ToString()) & """ c=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassClub).ToString()) & """ na=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassNationalité).ToString()) & """ ad=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassAdresse).ToString) & """"

            ' The licence and UCI number are written only when they are the merge key.
            If cleFusionEstNumLicence Then
                classementClax &= " l=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassLicence).ToString) & """"
            End If

            If cleFusionEstNumUCI Then
                classementClax &= " l2=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassNumUCI).ToString) & """"
            End If

            Dim tel As String
            Dim email As String
            tel = drClass(FrmMainTrophées.colClassTel).ToString
            email = drClass(FrmMainTrophées.colClassEmail).ToString

            If tel IsNot Nothing AndAlso tel.Length > 0 Then classementClax &= " tl=""" & ChaîneValeurXML(tel) & """"
            If email IsNot Nothing AndAlso email.Length > 0 Then classementClax &= " e=""" & ChaîneValeurXML(email) & """"

            If Trophée.optionConserverCoursesConcurrents Then
                classementClax &= " p=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassParcours).ToString) & """"
            End If

            ' The real bib is written only in bib-key mode.
            If Trophée.cléFusionIndividus = eCléFusionIndividus.dossard AndAlso
               drClass(FrmMainTrophées.colClassDosReel).ToString.Length > 0 Then
                classementClax &= " v=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassDosReel).ToString) & """"
            End If

            'Résultats de chaque épreuve
            Dim indEpreuve As Integer = 0
            For Each epre As TEpreuveTrophée In Trophée.Epreuves
                ' Each race's display text, e.g. 8 (2), goes into that race's info column.
                classementClax &= " ip" & epre.indInfoPersoColonnePointsDeLEpreuveDansClaxTrophéeFinal.ToString() & "=""" & ChaîneValeurXML(drClass("Epr" & indEpreuve).ToString) & """"
                indEpreuve += 1
            Next

            'Catégorie 2
            If drClass(FrmMainTrophées.colClassCatégorie2).ToString.Length > 0 Then
                classementClax &= " ca2=""" & ChaîneValeurXML(drClass(FrmMainTrophées.colClassCatégorie2).ToString) & """"
            End If

            classementClax &= " ip" & numColonneNbParticipations.ToString() & "=""" & drClass(FrmMainTrophées.colClassNbParticipations).ToString & """"

            ' A bonus of 0 is not written.
            If avecBonus AndAlso drClass(FrmMainTrophées.colClassBonus).ToString <> "0" Then
                classementClax &= " ip" & numColonneBonus.ToString() & "=""" & drClass(FrmMainTrophées.colClassBonus).ToString & """"
            End If

            'Code postal et ville extraits de l'adresse
            Dim cpost As String
            Dim ville As String
            cpost = ""
            ville = ""
            ' The postal code and city come from the third and fourth |-separated fields, and only
            ' when the address has at least four fields.
            Dim tabAdresse() As String = drClass.Item(FrmMainTrophées.colClassAdresse).ToString.Split("|"c)

            If tabAdresse.Length > 3 Then
                cpost = tabAdresse(2).Trim
                ville = tabAdresse(3).Trim
            End If

            If cpost.Length > 0 Then classementClax &= " ip" & numColCodePostal.ToString & "=""" & ChaîneValeurXML(cpost) & """"
            If ville.Length > 0 Then classementClax &= " ip" & numColVille.ToString & "=""" & ChaîneValeurXML(ville) & """"

            'Infos perso communes
            If drClass(FrmMainTrophées.colClassInfosPerso) IsNot Nothing AndAlso drClass(FrmMainTrophées.colClassInfosPerso) IsNot DBNull.Value Then
                ' This is the dictionary stored by AffichageClassement. Each shared column is
                ' looked up by name and written under the new id assigned above.
                Dim dicInfo = CType(drClass(FrmMainTrophées.colClassInfosPerso), Dictionary(Of String, String))
                For Each ip As TInfoPersoEpreuve In infoPers
                    Dim res As String = ""
                    dicInfo.TryGetValue(ip.nom, res)
                    classementClax &= " ip" & ip.id.ToString() & "=""" & ChaîneValeurXML(res) & """"
                Next
            End If

            classementClax &= " />"

            dosOriginal += 1
            indicatDataRow += 1

        End While

        ' //Engages selects the first Engages element, the stage 1 list of the template, and its
        ' placeholder entrant is replaced.
        XDoc.SelectSingleNode("//Engages").InnerXml = classementClax

        '-----------------------------------------------------------------------
        'Résultats : total des points ou somme des temps
        '-----------------------------------------------------------------------
        Dim classement As String
        classement = ""
        dosOriginal = 1
        Dim colRésultat As DataColumn
        If Trophée.optionSommeTemps Then
            colRésultat = FrmMainTrophées.colClassSommeTemps
        Else
            colRésultat = FrmMainTrophées.colClassTotal
        End If
        ' Results follow DTClass row order, which is ranking order. With reused bibs each result
        ' matches its entrant by original bib; otherwise both loops number rows 1 to n, the
        ' entrants in the order returned by Select.
        For Each drClass As DataRow In FrmMainTrophées.DTClass.Rows
            If estTropheeConstantSurDossards Then
                dosOriginal = CInt(drClass(FrmMainTrophées.colClassDossardOriginal))
            End If

            ' t holds the total points or the time sum.
            classement &= "<R d=""" & dosOriginal.ToString & """ t=""" & drClass(colRésultat).ToString & """ />"

            dosOriginal += 1
        Next

        XDoc.SelectSingleNode("//Resultats").InnerXml = classement

        ModCommun.EcrireDocXML_Unicode(XDoc, nomFich)
    End Sub

    ''' <summary>
    ''' Saves the trophy settings and the displayed ranking. Settings become attributes of a root T
    ''' element: boolean options are written only when true, because RécupérationTrophée tests them
    ''' with HasAttribute, while numeric ones are always written. Races, dismissed duplicates and
    ''' the DTClass rows follow as children. Returns True on success; on an exception the message is
    ''' shown and the function returns False, its default value.
    ''' </summary>
    Public Function SvgTrophee(nomFich As String) As Boolean
        Dim docGlob As New XmlDocument

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            'Attributs de trophée
            Dim nodTh = docGlob.CreateElement("T")
            nodTh.SetAttribute("nom", Trophée.Nom)
            ' The merge key kind is written as its number, and left out for the name key.
            If Trophée.cléFusionIndividus <> eCléFusionIndividus.nomPrénom Then
                nodTh.SetAttribute("cleFusion", CStr(CInt(Trophée.cléFusionIndividus)))
            End If
            If Trophée.infoPersoCléFusion IsNot Nothing AndAlso Trophée.infoPersoCléFusion.Length > 0 Then
                nodTh.SetAttribute("ipCleFusion", Trophée.infoPersoCléFusion)
            End If

            If Trophée.optionBonusFidélité Then
                nodTh.SetAttribute("optionBonus", "1")
            End If

            If Trophée.optionCalculSurRangsParCatégorie Then
                nodTh.SetAttribute("optionCats", "1")
            End If

            If Trophée.optionCalculSurRangsParSérie Then
                nodTh.SetAttribute("optionSeries", "1")
            End If

            If Trophée.optionEpreuvesMinParticipées Then
                nodTh.SetAttribute("optionEpreuvesMin", "1")
            End If

            If Trophée.optionEpreuvesMinTerminées Then
                nodTh.SetAttribute("optionEpreuvesMinFinies", "1")
            End If

            If Trophée.optionGarderMeilleursRésultats Then
                nodTh.SetAttribute("optionMeilleursRes", "1")
            End If

            If Trophée.optionTravailSurPointsDesEpreuves Then
                nodTh.SetAttribute("optionPtsOrigine", "1")
            End If

            If Trophée.optionDonnéePourPointsDesEpreuves IsNot Nothing AndAlso Trophée.optionDonnéePourPointsDesEpreuves.Length > 0 Then
                nodTh.SetAttribute("optionChampPtsOrigine", Trophée.optionDonnéePourPointsDesEpreuves)
            End If

            If Trophée.optionHommesFemmes Then
                nodTh.SetAttribute("optionHF", "1")
            End If

            If Trophée.optionPlusPetitTotal Then
                nodTh.SetAttribute("optionMinimum", "1")
            End If

            If Trophée.optionPointsRangs Then
                nodTh.SetAttribute("optionRangs", "1")
            End If
            nodTh.SetAttribute("nbBonus", Trophée.optionPointsBonusFidélité.ToString)

            If Trophée.optionBonusFidélitéAbandonCompris Then
                nodTh.SetAttribute("optionBonusAbandonsCompris", "1")
            End If
            If Trophée.optionMaxBonusFidélité > 0 Then nodTh.SetAttribute("maxBonus", Trophée.optionMaxBonusFidélité.ToString)
            nodTh.SetAttribute("nbEprMin", Trophée.optionNbEpreuvesMin.ToString)
            nodTh.SetAttribute("nbRangs", Trophée.optionNbPointsRangs.ToString)
            nodTh.SetAttribute("nbMeilleursRes", Trophée.optionNbMeilleursRésultats.ToString)
            nodTh.SetAttribute("bonusResExlus", Trophée.optionBonusPourChaqueAutreRésultatExclu.ToString)

            nodTh.SetAttribute("xCategories", Trophée.sxCatégories)

            If Trophée.optionBonusSurNbParticipations Then
                nodTh.SetAttribute("optionBonusPart", "1")
            End If
            nodTh.SetAttribute("nbPointsBonusPart", Trophée.optionPointsBonusSurNbParticipations.ToString)
            nodTh.SetAttribute("nbEprBonus", Trophée.optionNbParticipationMiniPourBonus.ToString)

            If Trophée.optionSommeTemps Then
                nodTh.SetAttribute("sommeTemps", "1")
            End If

            If Trophée.optionDiviserParticipantSiDifférentesCatégories Then
                nodTh.SetAttribute("divCatDiff", "1")
            End If
            If Trophée.cheminFichierClaxGénéré IsNot Nothing Then
                nodTh.SetAttribute("claxGenere", Trophée.cheminFichierClaxGénéré)
            End If

            If Trophée.optionConserverCoursesConcurrents Then
                nodTh.SetAttribute("garderCourses", "1")
            End If

            If Trophée.optionPointsSansMentionPlace Then
                nodTh.SetAttribute("ptsSansPlace", "1")
            End If

            ' Written with String.Join and read back with FromListeSvg.
            If Trophée.critèresDépartagementIndividus IsNot Nothing Then
                nodTh.SetAttribute("departagements", String.Join(",", Trophée.critèresDépartagementIndividus))
            End If

            If Trophée.optionGérerExaequos Then
                nodTh.SetAttribute("exaequos", "1")
            End If

            'Epreuves
            For Each epr As TEpreuveTrophée In Trophée.Epreuves
                Dim nodEpr = docGlob.CreateElement("Epreuve")
                nodEpr.SetAttribute("nom", epr.Nom)
                nodEpr.SetAttribute("fichier", epr.chemin)
                nodEpr.SetAttribute("points", epr.points)
                nodEpr.SetAttribute("parcours", epr.parcoursTrophée)
                nodEpr.SetAttribute("ponderation", epr.pondération.ToString)
                nodEpr.SetAttribute("nomPub", epr.nomPub)
                If epr.unisexe Then
                    nodEpr.SetAttribute("uniSx", "1")
                End If
                Dim listeParc As String = ""
                ' Courses are joined by §, e.g. 10k§5k, and split on § on reload, so a course name
                ' containing § would come back as two courses.
                For Each parc As String In epr.courses
                    listeParc &= IIf(listeParc.Length > 0, "§", "").ToString & parc
                Next
                nodEpr.SetAttribute("listeparcours", listeParc)
                nodTh.AppendChild(nodEpr)
            Next

            'Doublons
            Dim sbDoublons As New Text.StringBuilder
            ' Dismissed pairs are stored as a single text joined by §, which RécupérationTrophée
            ' splits back.
            For Each doublon As String In Trophée.doublonsEliminés
                sbDoublons.Append(IIf(sbDoublons.Length > 0, "§", "").ToString & doublon)
            Next
            If sbDoublons.Length > 0 Then
                Dim nodeDbl As XmlNode = docGlob.CreateElement("Doublons")
                nodeDbl.InnerText = sbDoublons.ToString
                nodTh.AppendChild(nodeDbl)
            End If

            'Classement
            Dim nodClassement = docGlob.CreateElement("Classement")

            For Each dr As DataRow In FrmMainTrophées.DTClass.Rows
                Dim nodCoureur = docGlob.CreateElement("R")
                ' One R element per DTClass row, in display order. Empty values are mostly left
                ' out, but Tot is always written.
                nodCoureur.SetAttribute("NP", dr(FrmMainTrophées.colClassNomPrénom).ToString)
                nodCoureur.SetAttribute("Tot", dr(FrmMainTrophées.colClassTotal).ToString)
                If dr(FrmMainTrophées.colClassSommeTemps).ToString.Length > 0 Then nodCoureur.SetAttribute("st", dr(FrmMainTrophées.colClassSommeTemps).ToString)
                nodCoureur.SetAttribute("nbp", dr(FrmMainTrophées.colClassNbParticipations).ToString)
                If dr(FrmMainTrophées.colClassCatégorie).ToString <> "" Then nodCoureur.SetAttribute("c", dr(FrmMainTrophées.colClassCatégorie).ToString)
                If dr(FrmMainTrophées.colClassSexe).ToString <> "" Then nodCoureur.SetAttribute("x", dr(FrmMainTrophées.colClassSexe).ToString)
                If dr(FrmMainTrophées.colClassAdresse).ToString <> "" Then nodCoureur.SetAttribute("ad", dr(FrmMainTrophées.colClassAdresse).ToString)
                If dr(FrmMainTrophées.colClassTel).ToString <> "" Then nodCoureur.SetAttribute("tl", dr(FrmMainTrophées.colClassTel).ToString)
                If dr(FrmMainTrophées.colClassEmail).ToString <> "" Then nodCoureur.SetAttribute("e", dr(FrmMainTrophées.colClassEmail).ToString)
                If dr(FrmMainTrophées.colClassLicence).ToString <> "" Then nodCoureur.SetAttribute("l", dr(FrmMainTrophées.colClassLicence).ToString)
                If dr(FrmMainTrophées.colClassNumUCI).ToString <> "" Then nodCoureur.SetAttribute("l2", dr(FrmMainTrophées.colClassNumUCI).ToString)
                If dr(FrmMainTrophées.colClassInfoPersoFusion).ToString <> "" Then nodCoureur.SetAttribute("ipf", dr(FrmMainTrophées.colClassInfoPersoFusion).ToString)
                If dr(FrmMainTrophées.colClassClub).ToString <> "" Then nodCoureur.SetAttribute("cl", dr(FrmMainTrophées.colClassClub).ToString)
                If dr(FrmMainTrophées.colClassAnnée).ToString <> "" Then nodCoureur.SetAttribute("a", dr(FrmMainTrophées.colClassAnnée).ToString)
                If dr(FrmMainTrophées.colClassCatégorie2).ToString <> "" Then nodCoureur.SetAttribute("ca2", dr(FrmMainTrophées.colClassCatégorie2).ToString)
                If dr(FrmMainTrophées.colClassNationalité).ToString <> "" Then nodCoureur.SetAttribute("na", dr(FrmMainTrophées.colClassNationalité).ToString)
                If dr(FrmMainTrophées.colClassDosReel).ToString <> "" Then nodCoureur.SetAttribute("v", dr(FrmMainTrophées.colClassDosReel).ToString)
                'Dossard d'origine (si constant sur tout le trophée)
                If dr(FrmMainTrophées.colClassDosOriginalToujoursIdem) IsNot DBNull.Value Then
                    ' The original bib and dok are written only when the bib never changed.
                    If CBool(dr(FrmMainTrophées.colClassDosOriginalToujoursIdem)) Then
                        nodCoureur.SetAttribute("do", dr(FrmMainTrophées.colClassDossardOriginal).ToString)
                        nodCoureur.SetAttribute("dok", "1")
                    End If
                End If

                If dr(FrmMainTrophées.colClassParcours).ToString <> "" Then nodCoureur.SetAttribute("p", dr(FrmMainTrophées.colClassParcours).ToString)
                If dr(FrmMainTrophées.colClassBonus).ToString <> "" Then nodCoureur.SetAttribute("bn", dr(FrmMainTrophées.colClassBonus).ToString)

                'Sauvegarde des colonnes d'épreuves
                For i As Integer = FrmMainTrophées.DTClass.Columns.Count - 1 To 0 Step -1
                    ' Every Epr column is saved under its own name, so the reload can match it by
                    ' name.
                    If FrmMainTrophées.DTClass.Columns(i).ColumnName.StartsWith("Epr") Then
                        nodCoureur.SetAttribute(FrmMainTrophées.DTClass.Columns(i).ColumnName, dr(FrmMainTrophées.DTClass.Columns(i).ColumnName).ToString)
                    End If
                Next

                nodClassement.AppendChild(nodCoureur)

            Next

            nodTh.AppendChild(nodClassement)

            docGlob.AppendChild(nodTh)

            ModCommun.EcrireDocXML_Unicode(docGlob, nomFich)

            Return True
        Catch ex As Exception
            MsgErreur(ex.Message)

        End Try

        Windows.Forms.Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Chargement d'un trophée sauvegardé
    ''' </summary>
    Public Sub RécupérationTrophée(nomFich As String)
        ' Rebuilds the trophy from a file written by SvgTrophee and refills DTClass directly from
        ' the saved rows. Display, export and save therefore work without recalculating;
        ' Classement itself is not rebuilt here.
        Dim XDoc As New XmlDocument

        Try
            ' The file is loaded before the current trophy is dropped, so an unreadable file
            ' leaves the open trophy untouched. A failure later on leaves a partly filled new one.
            XDoc.Load(nomFich)

            Trophée = Nothing
            Trophée = New TTrophée("")

            Dim nodeTh As XmlElement
            nodeTh = XDoc.DocumentElement

            'Attributs de trophée
            Trophée.Nom = nodeTh.GetAttribute("nom")

            ' Without cleFusion, the key kind stays as the new TTrophée sets it.
            If nodeTh.HasAttribute("cleFusion") Then Trophée.cléFusionIndividus = CType(nodeTh.GetAttribute("cleFusion"), eCléFusionIndividus)

            ' GetAttribute returns empty text for a missing attribute, so optional text settings
            ' come back empty.
            Trophée.infoPersoCléFusion = nodeTh.GetAttribute("ipCleFusion")

            Trophée.optionBonusFidélité = nodeTh.HasAttribute("optionBonus")
            Trophée.optionCalculSurRangsParCatégorie = nodeTh.HasAttribute("optionCats")
            Trophée.optionCalculSurRangsParSérie = nodeTh.HasAttribute("optionSeries")
            Trophée.optionEpreuvesMinParticipées = nodeTh.HasAttribute("optionEpreuvesMin")
            Trophée.optionEpreuvesMinTerminées = nodeTh.HasAttribute("optionEpreuvesMinFinies")
            Trophée.optionGarderMeilleursRésultats = nodeTh.HasAttribute("optionMeilleursRes")
            Trophée.optionTravailSurPointsDesEpreuves = nodeTh.HasAttribute("optionPtsOrigine")

            Trophée.optionDonnéePourPointsDesEpreuves = nodeTh.GetAttribute("optionChampPtsOrigine")

            Trophée.optionHommesFemmes = nodeTh.HasAttribute("optionHF")
            Trophée.optionPlusPetitTotal = nodeTh.HasAttribute("optionMinimum")
            Trophée.optionPointsRangs = nodeTh.HasAttribute("optionRangs")

            ' Val of empty text is 0, so a missing number loads as 0. For maxBonus, written only
            ' when above 0, this gives the no-cap value.
            Trophée.optionPointsBonusFidélité = CInt(Val(nodeTh.GetAttribute("nbBonus")))
            Trophée.optionBonusFidélitéAbandonCompris = nodeTh.HasAttribute("optionBonusAbandonsCompris")
            Trophée.optionMaxBonusFidélité = CInt(Val(nodeTh.GetAttribute("maxBonus")))
            Trophée.optionNbEpreuvesMin = CInt(Val(nodeTh.GetAttribute("nbEprMin")))
            Trophée.optionNbPointsRangs = CInt(Val(nodeTh.GetAttribute("nbRangs")))
            Trophée.optionNbMeilleursRésultats = CInt(Val(nodeTh.GetAttribute("nbMeilleursRes")))
            Trophée.optionBonusPourChaqueAutreRésultatExclu = CInt(Val(nodeTh.GetAttribute("bonusResExlus")))

            Trophée.optionBonusSurNbParticipations = nodeTh.HasAttribute("optionBonusPart")
            Trophée.optionPointsBonusSurNbParticipations = CInt(Val(nodeTh.GetAttribute("nbPointsBonusPart")))
            Trophée.optionNbParticipationMiniPourBonus = CInt(Val(nodeTh.GetAttribute("nbEprBonus")))
            Trophée.optionSommeTemps = nodeTh.HasAttribute("sommeTemps")

            Trophée.sxCatégories = nodeTh.GetAttribute("xCategories")

            Trophée.optionDiviserParticipantSiDifférentesCatégories = nodeTh.HasAttribute("divCatDiff")
            Trophée.cheminFichierClaxGénéré = nodeTh.GetAttribute("claxGenere")

            Trophée.optionConserverCoursesConcurrents = nodeTh.HasAttribute("garderCourses")
            Trophée.optionPointsSansMentionPlace = nodeTh.HasAttribute("ptsSansPlace")
            Trophée.optionGérerExaequos = nodeTh.HasAttribute("exaequos")
            If nodeTh.HasAttribute("departagements") Then Trophée.critèresDépartagementIndividus.FromListeSvg(nodeTh.GetAttribute("departagements"))

            'Epreuves, classement et doublons
            For i As Integer = 0 To nodeTh.ChildNodes.Count - 1
                ' Children are handled in document order. SvgTrophee writes all Epreuve elements
                ' before Classement, so the races are already in Trophée.Epreuves when
                ' InitDataSetColonnesEpreuves runs.
                If nodeTh.ChildNodes(i).Name = "Epreuve" Then
                    Dim nodeEpr = CType(nodeTh.ChildNodes(i), XmlElement)

                    Dim epr As New TEpreuveTrophée(nodeEpr.GetAttribute("fichier"))
                    If nodeEpr.HasAttribute("ponderation") Then
                        ' The weight is read only when saved; otherwise the value set by the new
                        ' race object stays.
                        epr.pondération = CDec(nodeEpr.GetAttribute("ponderation"))
                    End If
                    epr.points = nodeEpr.GetAttribute("points")
                    epr.nomPub = nodeEpr.GetAttribute("nomPub")
                    epr.parcoursTrophée = nodeEpr.GetAttribute("parcours")
                    epr.unisexe = nodeEpr.HasAttribute("uniSx")

                    ' The saved course list is used only when the new race object has no courses
                    ' yet.
                    If epr.courses.Count = 0 Then
                        Dim listeParcours As String
                        listeParcours = nodeEpr.GetAttribute("listeparcours")

                        If listeParcours <> "" Then
                            Dim tblparc() As String
                            tblparc = listeParcours.Split("§"c)
                            For ind As Integer = 0 To tblparc.Length - 1
                                epr.courses.Add(tblparc(ind))
                            Next
                        End If

                    End If

                    Trophée.Epreuves.Add(epr)

                ElseIf nodeTh.ChildNodes(i).Name = "Classement" Then
                    Dim nodeCl = CType(nodeTh.ChildNodes(i), XmlElement)

                    FrmMainTrophées.gvClass.BeginUpdate()
                    Try
                        FrmMainTrophées.DTClass.Clear()

                        'Colonnes des épreuves
                        FrmMainTrophées.InitDataSetColonnesEpreuves()

                        Dim rang As Integer

                        'Ajout des lignes
                        rang = 1
                        ' Ranks are renumbered 1 to n from the saved row order.
                        For Each nodeCoureur As XmlElement In nodeCl.ChildNodes

                            Dim drClass As DataRow = FrmMainTrophées.DTClass.NewRow()
                            drClass.Item(FrmMainTrophées.colClassRang) = rang
                            drClass(FrmMainTrophées.colClassNomPrénom) = nodeCoureur.GetAttribute("NP")
                            drClass(FrmMainTrophées.colClassCatégorie) = nodeCoureur.GetAttribute("c")
                            drClass(FrmMainTrophées.colClassParcours) = nodeCoureur.GetAttribute("p")
                            drClass(FrmMainTrophées.colClassSexe) = nodeCoureur.GetAttribute("x")
                            drClass(FrmMainTrophées.colClassAdresse) = nodeCoureur.GetAttribute("ad")
                            drClass.Item(FrmMainTrophées.colClassTel) = nodeCoureur.GetAttribute("tl")
                            drClass.Item(FrmMainTrophées.colClassEmail) = nodeCoureur.GetAttribute("e")
                            drClass.Item(FrmMainTrophées.colClassLicence) = nodeCoureur.GetAttribute("l")
                            drClass.Item(FrmMainTrophées.colClassNumUCI) = nodeCoureur.GetAttribute("l2")

                            If nodeCoureur.GetAttribute("nbp") <> "" Then drClass(FrmMainTrophées.colClassNbParticipations) = nodeCoureur.GetAttribute("nbp")
                            If nodeCoureur.GetAttribute("Tot") <> "" Then drClass(FrmMainTrophées.colClassTotal) = nodeCoureur.GetAttribute("Tot")
                            'ou somme des temps
                            If nodeCoureur.HasAttribute("st") Then drClass.Item(FrmMainTrophées.colClassSommeTemps) = nodeCoureur.GetAttribute("st")

                            'Dossard d'origine si constant sur l'ensemble du trophée
                            If nodeCoureur.HasAttribute("dok") Then
                                ' Without dok, the flag is False and the bib is 0, which makes
                                ' GénérerFichierClax number entrants by position.
                                drClass(FrmMainTrophées.colClassDosOriginalToujoursIdem) = True
                                drClass(FrmMainTrophées.colClassDossardOriginal) = CInt(Val(nodeCoureur.GetAttribute("do")))
                            Else
                                drClass(FrmMainTrophées.colClassDosOriginalToujoursIdem) = False
                                drClass(FrmMainTrophées.colClassDossardOriginal) = 0
                            End If

                            drClass(FrmMainTrophées.colClassInfoPersoFusion) = nodeCoureur.GetAttribute("ipf")
                            drClass(FrmMainTrophées.colClassClub) = nodeCoureur.GetAttribute("cl")
                            If nodeCoureur.HasAttribute("a") Then drClass(FrmMainTrophées.colClassAnnée) = CInt(Val(nodeCoureur.GetAttribute("a")))
                            drClass(FrmMainTrophées.colClassCatégorie2) = nodeCoureur.GetAttribute("ca2")
                            drClass(FrmMainTrophées.colClassNationalité) = nodeCoureur.GetAttribute("na")
                            drClass(FrmMainTrophées.colClassDosReel) = nodeCoureur.GetAttribute("v")

                            drClass.Item(FrmMainTrophées.colClassBonus) = nodeCoureur.GetAttribute("bn")

                            'Colonnes des épreuves
                            For indCol As Integer = 0 To FrmMainTrophées.DTClass.Columns.Count - 1
                                ' Each race cell is read by column name; an assignment that throws
                                ' is ignored and leaves that cell empty.
                                Try
                                    Dim coltest As String = FrmMainTrophées.DTClass.Columns(indCol).ColumnName
                                    If coltest.StartsWith("Epr") Then drClass(coltest) = nodeCoureur.GetAttribute(coltest)
                                Catch ex As Exception

                                End Try
                            Next

                            FrmMainTrophées.DTClass.Rows.Add(drClass)

                            rang += 1

                        Next

                    Finally
                        FrmMainTrophées.gvClass.EndUpdate()

                    End Try

                ElseIf nodeTh.ChildNodes(i).Name = "Doublons" Then
                    'Doublons
                    Dim listeDbl As String
                    listeDbl = nodeTh.ChildNodes(i).InnerText
                    If listeDbl.Length > 0 Then
                        ' Dismissed pairs are added to the existing list rather than replacing it.
                        Trophée.doublonsEliminés.AddRange(listeDbl.Split("§"c))
                    End If

                End If
            Next

            'Affichage et mise en forme des colonnes de la grille
            FrmMainTrophées.InitAffichageColonnesGrilleClassement()

            ' Column best fit looks at 200 rows at most.
            FrmMainTrophées.gvClass.BestFitMaxRowCount = 200
            FrmMainTrophées.gvClass.BestFitColumns()

            Trophée.cheminFichier = nomFich
            ' The trophy just loaded counts as unchanged.
            TrophéeModifié = False

        Catch ex As Exception
            MsgErreur(ex.Message)

        End Try
    End Sub

    Public Sub NotifModif()
        FrmMainTrophées.TrophéeModifié()
    End Sub

    Public Sub AffMsgHtml(msg As String, Optional avecTitre As Boolean = False)
    End Sub

    Private Function TitreTrophée() As String

        TitreTrophée = ""

    End Function

    ''' <summary>
    ''' Tri du classement du trophée
    ''' </summary>
    Private Class CoureurComparer
        Implements IComparer(Of TCoureur)

        ''' <summary>
        ''' Orders runners for Classement; a negative result puts x first. In smallest-total mode,
        ''' the runner with more finished races comes first, unless best results are kept and both
        ''' reach N. In time mode, equal sums tie with no further check. Otherwise the runner with
        ''' more counted races (capped at N, or at 999) comes first, then CompTemps decides, its
        ''' direction flipped by the smallest-total option. In points mode, the higher total comes
        ''' first, or the lower total in smallest-total mode.
        ''' </summary>
        Public Function Compare(x As TCoureur, y As TCoureur) As Integer Implements IComparer(Of TCoureur).Compare
            If Trophée.optionPlusPetitTotal Then
                If Not Trophée.optionGarderMeilleursRésultats OrElse (x.nbEpreuvesTerminées < Trophée.optionNbMeilleursRésultats OrElse y.nbEpreuvesTerminées < Trophée.optionNbMeilleursRésultats) Then
                    If x.nbEpreuvesTerminées < y.nbEpreuvesTerminées Then Return 1
                    If x.nbEpreuvesTerminées > y.nbEpreuvesTerminées Then Return -1
                End If
            End If

            Dim exaequo As Boolean
            If Trophée.optionSommeTemps Then
                Dim nbMaxEpreuves As Integer = 999
                If Trophée.optionGarderMeilleursRésultats Then nbMaxEpreuves = Trophée.optionNbMeilleursRésultats
                If MêmeTemps(x.sommeTemps, y.sommeTemps) Then
                    exaequo = True
                Else
                    If Math.Min(nbMaxEpreuves, x.nbEpreuvesTerminées) > Math.Min(nbMaxEpreuves, y.nbEpreuvesTerminées) Then Return -1
                    If Math.Min(nbMaxEpreuves, y.nbEpreuvesTerminées) > Math.Min(nbMaxEpreuves, x.nbEpreuvesTerminées) Then Return 1
                    If CompTemps(y.sommeTemps, x.sommeTemps, True) Then
                        If Trophée.optionPlusPetitTotal Then Return 1
                        Return -1
                    End If
                    If Trophée.optionPlusPetitTotal Then Return -1
                    Return 1
                End If
            Else
                If x.totalPoints < y.totalPoints Then
                    If Trophée.optionPlusPetitTotal Then Return -1
                    Return 1
                End If
                If x.totalPoints > y.totalPoints Then
                    If Trophée.optionPlusPetitTotal Then Return 1
                    Return -1
                End If
                exaequo = True
                ' Ties on points: races are scanned from the last to the first, skipping those
                ' neither runner ran. If only one ran a race, that runner is ahead; otherwise the
                ' better place wins, and equal places return 0. Example: with equal totals and the
                ' last race run only by y, y is ahead. A place of 99999 counts as run.
                If exaequo Then
                    'Départage sur la dernière épreuve commune
                    For ind As Integer = Trophée.Epreuves.Count - 1 To 0 Step -1
                        If x.places(ind) <= 0 AndAlso y.places(ind) <= 0 Then Continue For
                        If x.places(ind) <= 0 Then Return 1
                        If y.places(ind) <= 0 Then Return -1
                        If x.places(ind) < y.places(ind) Then Return -1
                        If x.places(ind) > y.places(ind) Then Return 1
                        Return 0
                    Next
                End If
            End If
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' Résultat d'un coureur sur une épreuve
    ''' </summary>
    Private Structure TPointEpreuve
        ''' <summary>
        ''' An index into Trophée.Epreuves and into the runner's places, points and temps arrays;
        ''' the best-results step uses it to clear the right slots.
        ''' </summary>
        Public indEpreuve As Integer
        Public nbPoints As Integer
        Public temps As String

        Public Sub New(indEpreuve As Integer, nbPoints As Integer, temps As String)
            Me.indEpreuve = indEpreuve
            Me.nbPoints = nbPoints
            Me.temps = temps
        End Sub
    End Structure

    ''' <summary>
    ''' Tri des résultats d'un coureur (épreuves marquées * en dernier)
    ''' </summary>
    Private Class TPointEpreuveComparer
        Implements IComparer(Of TPointEpreuve)

        ''' <summary>
        ''' Outside the * rule, points sort ascending, and times are ordered by CompTemps with a
        ''' third argument of False, x before y when CompTemps(x, y) holds. Equal values return 0,
        ''' so the sort leaves ties in no set order.
        ''' </summary>
        Public Function Compare(x As TPointEpreuve, y As TPointEpreuve) As Integer Implements IComparer(Of TPointEpreuve).Compare
            ' A race marked "*" sorts after an unmarked one, whatever the points or time; two
            ' marked races compare as two unmarked ones.
            If Trophée.Epreuves(x.indEpreuve).Nom.EndsWith("*") AndAlso Not Trophée.Epreuves(y.indEpreuve).Nom.EndsWith("*") Then
                Return 1
            ElseIf Trophée.Epreuves(y.indEpreuve).Nom.EndsWith("*") AndAlso Not Trophée.Epreuves(x.indEpreuve).Nom.EndsWith("*") Then
                Return -1
            Else
                If Trophée.optionSommeTemps Then
                    If CompTemps(x.temps, y.temps, False) Then Return -1
                    If CompTemps(y.temps, x.temps, False) Then Return 1
                Else
                    If x.nbPoints > y.nbPoints Then Return 1
                    If x.nbPoints < y.nbPoints Then Return -1
                End If
                Return 0
            End If
        End Function
    End Class

End Module

' Holds the shared state for a trophy, which is a set of events whose results are combined per
' runner, and defines the types that describe it. The global Trophée and Epreuve instances at the
' end are read and written by the rest of the program. TEpreuveTrophée reads its event file as
' soon as it is constructed and keeps that file's last-write time, so callers can tell when to
' reload it. TCoureur sizes its per-event arrays from the global Trophée's event count, so events
' must be in place before runners are built.
Imports Trophées.ModCommun
Imports WDllCommun.DllFichiers.ClassFichiers
Imports System.IO
Imports System.Xml
Imports WDllCommun.DllRepresentationXml.WClassRepresentationXML
Imports CustomEditors

Public Module ModVariablesTrophées

#Region "Variables relatives à la barre de progression"
    Public ChaînesLibEtapes As String()
#End Region

    Public Const cMasqueHeure As String = "h"
    Public Const cMasqueMinute As String = "'"
    Public Const cMasqueSeconde As String = ","
    Public Const C_ExtensionFichiersTrophée As String = ".tph"

    'Variables générales.
    Public TrophéeOuvert As Boolean
    Public TrophéeModifié As Boolean
    Public Traductions As New Generic.Dictionary(Of Integer, String)

    'Structures pour fichier trophée.
    Public Enum eTypeTemps
        tempsconventionnel
        indetermine
        axtours
        horsdélai
        abandon
        disqualifie
        attendu
    End Enum
    ''' <summary>
    ''' Value type: reading an element from a List(Of TCoureur) yields a copy, so changes must be
    ''' written back through the list indexer. The infosPerso dictionary is a reference shared by
    ''' all copies of one runner.
    ''' </summary>
    Public Structure TCoureur

        'Données coureur.
        Public cléComparaison As String
        Public nomPrénom As String
        Public catégorie As String
        Public catégorie2 As String
        Public Course As String
        Public participations As Integer
        Public nbEpreuvesTerminées As Integer
        Public club As String
        Public sexe As String
        Public année As String
        Public adresse As String
        Public tel As String
        Public email As String
        Public licence As String
        Public codeUCI As String
        Public nationalité As String
        Public dossardRéel As String
        Public infosPerso As Generic.Dictionary(Of String, String)

        'Cumul.
        Public places() As Integer
        Public points() As Integer
        Public temps() As String
        Public totalPoints As Integer
        Public bonusPoints As Integer
        Public sommeTemps As String
        Public dossardOriginal As Integer 'On gère la plus vieille version de dossard (ex : pour coureur avec pleins de changements de dossard...).
        Public dossardOriginalPasToujoursIdentique As Boolean 'Sert à savoir que les dossards changent tout le temps dans le trophée.

        ''' <summary>
        ''' The places, points and temps arrays get one slot per event of the global Trophée. With 3
        ''' events, ReDim(2) gives indices 0 to 2. With no events, ReDim(-1) gives empty arrays. A
        ''' runner created before events are added keeps arrays that are too short.
        ''' </summary>
        Public Sub New(cléComparaison As String, nomPrénom As String)
            Me.cléComparaison = cléComparaison
            Me.nomPrénom = nomPrénom

            ReDim Me.points(Trophée.NbEpreuves - 1)
            ReDim Me.places(Trophée.NbEpreuves - 1)
            ReDim Me.temps(Trophée.NbEpreuves - 1)
            Me.sommeTemps = ""
            dossardOriginalPasToujoursIdentique = False
            Me.infosPerso = New Generic.Dictionary(Of String, String)

        End Sub
        ''' <summary>
        ''' Sets the total to -1 rather than 0, so a cleared total differs from a real zero score.
        ''' sommeTemps becomes Nothing, which differs from the empty string set by the constructor.
        ''' </summary>
        Public Sub EffacerTotalPoints()
            totalPoints = -1
            sommeTemps = Nothing
        End Sub

    End Structure
    Public Enum eCléFusionIndividus
        nomPrénom
        dossard
        licence
        numUCI
        ''' <summary>
        ''' The explicit 99 keeps this member's numeric value fixed if members are added before it.
        ''' The other members keep the implicit values 0 to 3.
        ''' </summary>
        autre = 99
    End Enum
    Public Enum eCritèresDépartagementIndividus
        aucun
        nbEpreuvesTerminées
        nbPlaces1_2_3_etc
        placeDernièreEpreuve
        prioritéEpreuveParticulière
    End Enum
    Public Enum eTypeIncohérenceDonnées
        catégoriesOuAnnéesInconstantes
        nomprénomInconstant
    End Enum
    Public Structure TIncohérenceDonnées

        Public typeIncohérence As eTypeIncohérenceDonnées
        Public cléFusionIndividu As String

    End Structure
    Public Class TTrophée 'Ne mettre de variable globale ici, cf. Module Init Variables dans Methodes.
        Public Nom As String
        Public cléFusionIndividus As eCléFusionIndividus
        Public infoPersoCléFusion As String
        Public optionPlusPetitTotal As Boolean
        Public optionEpreuvesMinParticipées As Boolean
        Public optionEpreuvesMinTerminées As Boolean
        Public optionNbEpreuvesMin As Integer
        Public optionBonusFidélité As Boolean
        Public optionPointsBonusFidélité As Integer
        Public optionBonusFidélitéAbandonCompris As Boolean
        Public optionMaxBonusFidélité As Integer
        Public optionGarderMeilleursRésultats As Boolean
        Public optionNbMeilleursRésultats As Integer
        Public optionBonusPourChaqueAutreRésultatExclu As Integer
        Public optionPointsRangs As Boolean
        ''' <summary>
        ''' 20 is the default until the option is set otherwise.
        ''' </summary>
        Public optionNbPointsRangs As Integer = 20
        Public optionHommesFemmes As Boolean
        Public optionSommeTemps As Boolean
        Public optionTravailSurPointsDesEpreuves As Boolean
        Public optionDonnéePourPointsDesEpreuves As String
        Public optionBonusSurNbParticipations As Boolean
        Public optionPointsBonusSurNbParticipations As Integer
        Public optionNbParticipationMiniPourBonus As Integer
        Public optionDiviserParticipantSiDifférentesCatégories As Boolean
        Public optionConserverCoursesConcurrents As Boolean
        Public optionPointsSansMentionPlace As Boolean
        Public optionGérerExaequos As Boolean
        Public cheminFichier As String
        Public Catégories As New Generic.List(Of String)
        Public Séries As New Generic.List(Of String)
        Public GroupesCatsIndépendants As Boolean
        Public Epreuves As New Generic.List(Of TEpreuveTrophée)
        Public Coureurs As New Generic.List(Of TCoureur)
        Public Classement As New Generic.List(Of TCoureur)
        Public doublonsEliminés As New Generic.List(Of String)
        Public optionCalculSurRangsParCatégorie As Boolean
        Public optionCalculSurRangsParSérie As Boolean
        Public sxCatégories As String = ""
        Public sxSéries As String
        Public sxParcours As String = ""
        Public critèresDépartagementIndividus As New TCritèresDépartagementClassement
        Public IncohérencesDonnées As New Generic.List(Of TIncohérenceDonnées)
        Public cheminFichierClaxGénéré As String

        ''' <summary>
        ''' Counts the current Epreuves list each time it is read. TCoureur's constructor depends on
        ''' this count.
        ''' </summary>
        Public ReadOnly Property NbEpreuves As Integer
            Get
                Return Epreuves.Count
            End Get
        End Property
        Public Sub New(nom As String)
            Me.Nom = nom
        End Sub
        ''' <summary>
        ''' Counts how often each info name appears across all events' InfosPerso. It keeps a name
        ''' only when its count equals NbEpreuves. For example, with event A holding {x, y} and
        ''' event B holding {x}, the counts are x=2 and y=1, so only x is returned. With no events
        ''' the result is empty.
        ''' </summary>
        Public ReadOnly Property InfosPersoCommunes As TInfoPersoEpreuve()
            Get
                Dim r As New Generic.List(Of TInfoPersoEpreuve)
                Dim d As New Generic.Dictionary(Of String, Integer)
                For Each e As TEpreuveTrophée In Epreuves
                    For Each ip As TInfoPersoEpreuve In e.InfosPerso
                        Dim i As Integer = 0
                        d.TryGetValue(ip.nom, i)
                        d(ip.nom) = i + 1
                    Next
                Next
                For Each l As KeyValuePair(Of String, Integer) In d
                    Dim ip As New TInfoPersoEpreuve
                    ip.nom = l.Key
                    ' -1 marks the combined entry as not tied to any single event's id.
                    ip.id = -1
                    For Each e As TEpreuveTrophée In Epreuves
                        For Each eip As TInfoPersoEpreuve In e.InfosPerso
                            ' Exit For leaves only the inner loop, so each later event that has
                            ' the name overwrites typeDonnée and publiée. The values kept come
                            ' from the last event that has the name.
                            If eip.nom = ip.nom Then
                                ip.typeDonnée = eip.typeDonnée
                                ip.publiée = eip.publiée
                                Exit For
                            End If
                        Next
                    Next
                    If l.Value = Me.NbEpreuves Then
                        r.Add(ip)
                    End If
                Next
                Return r.ToArray
            End Get
        End Property

    End Class
    Public Class TEpreuveTrophée

        Public chemin As String
        Public points As String
        Public parcoursTrophée As String
        Public pondération As Decimal
        Public courses As New Generic.List(Of String)
        Public nomPub As String
        Public row As DataRow
        Public fichierIntrouvable As Boolean
        Public indInfoPersoColonnePointsDeLEpreuveDansClaxTrophéeFinal As Integer
        Public APoints As Boolean
        Public unisexe As Boolean
        Public _nom As String
        Private _infosPerso As New Generic.List(Of TInfoPersoEpreuve)
        Private _donnéesInitialisées As Boolean
        Public dtFichierInitDonnées As Date
        ''' <summary>
        ''' True only when the file exists and its last-write time differs from the one stored by
        ''' InitDonnées. A missing file gives False.
        ''' </summary>
        Public ReadOnly Property DonnéesARafraichir As Boolean
            Get
                Return File.Exists(chemin) AndAlso Date.Compare(File.GetLastWriteTime(chemin), dtFichierInitDonnées) <> 0
            End Get
        End Property
        ''' <summary>
        ''' A missing file only sets fichierIntrouvable and returns. Data loaded earlier (name,
        ''' courses, infos) is left as it was.
        ''' </summary>
        Public Sub InitDonnées()
            If Not FichierExiste(chemin) Then Me.fichierIntrouvable = True : Exit Sub
            Me.fichierIntrouvable = False
            Try
                ' The timestamp is stored before parsing. If parsing then fails,
                ' DonnéesARafraichir stays False until the file is written again.
                dtFichierInitDonnées = File.GetLastWriteTime(chemin)
                Dim xml As New XmlDocument
                xml.Load(chemin)
                _nom = xml.DocumentElement.GetAttribute("nom")
                ' Courses are rebuilt from scratch, so calling this again does not duplicate
                ' entries.
                courses.Clear()
                ' "//Parcours" searches the whole document and takes the first match. Each child's
                ' nom attribute becomes a course name, in document order.
                Dim eParcours As XmlElement = xml.DocumentElement.SelectSingleNode("//Parcours")
                For i As Integer = 0 To eParcours.ChildNodes.Count - 1
                    courses.Add(CType(eParcours.ChildNodes(i), XmlElement).GetAttribute("nom"))
                Next
                _infosPerso = New List(Of TInfoPersoEpreuve)
                ' Uses the absolute path from the Epreuve root. Without an IP element, _infosPerso
                ' stays the empty list created just above.
                Dim eInfosPerso As XmlNode = xml.SelectSingleNode("/Epreuve/IP")
                If eInfosPerso IsNot Nothing Then
                    For Each a In eInfosPerso.ChildNodes
                        Dim e As XmlElement = a
                        Dim ip As New TInfoPersoEpreuve
                        ip.nom = e.GetAttribute("nm")
                        ' Val returns 0 for a missing or non-numeric attribute, so id and tp
                        ' default to 0.
                        ip.id = Val(e.GetAttribute("id"))
                        ' publiée depends only on whether the pub attribute is present, not on its
                        ' value.
                        ip.publiée = e.HasAttribute("pub")
                        ip.typeDonnée = Val(e.GetAttribute("tp"))
                        'Mais idéalement, la lecture devrait se faire à l'inverse : passer par typeDonnées, le nom étant un complément d'info dans le fichier.
                        _infosPerso.Add(ip)
                    Next
                End If
            Catch ex As Exception
                'Le plus souvent, rien à faire ; seule l'init de l'interface remontera l'erreur si c'est un fichier invalide.
            End Try
        End Sub
        ''' <summary>
        ''' GetAttribute returns an empty string rather than Nothing for a missing attribute. So
        ''' once a file has been parsed, _nom is never Nothing.
        ''' </summary>
        Public ReadOnly Property Nom As String
            Get
                If _nom IsNot Nothing Then Return _nom
                ' A file that was never loaded because it was missing gets a message string from
                ' ChargerChaîne. Otherwise the name is empty.
                If fichierIntrouvable Then Return ChargerChaîne(2022)
                Return ""
            End Get
        End Property
        Public ReadOnly Property InfosPerso As TInfoPersoEpreuve()
            Get
                ' Returns a fresh array of structure copies, so callers cannot alter the event's
                ' stored list through it.
                Return _infosPerso.ToArray
            End Get
        End Property

        ''' <summary>
        ''' Sets defaults (weighting 1, empty points, course and public-name strings) and then reads
        ''' the file immediately. A missing file therefore shows up through fichierIntrouvable right
        ''' after construction.
        ''' </summary>
        Public Sub New(chemin As String)
            Me.chemin = chemin
            points = ""
            parcoursTrophée = ""
            pondération = 1
            nomPub = ""
            InitDonnées()
        End Sub
    End Class

    Public Structure TInfoPersoEpreuve
        Public nom As String
        Public id As Integer
        Public typeDonnée As Integer
        Public publiée As Boolean
    End Structure
    Public Structure TRèglesParcours
        Public intitulé As String : Public points As String 'Externalisation de ces variables sur les données de l'ensemble page Parcours et page Options.
    End Structure
    Public Class TEpreuve
        Public libelleEtapes As Integer
        Public indEtapeChargée As Integer
        Public nbEtapes As Integer
        Public tempsRestant As String
        Public prochainPartant As Integer
        Public Coureurs As DataTable
        Public APoints As Boolean
    End Class
    ''' <summary>
    ''' Global instances used across the program. Trophée starts with an empty name and no events,
    ''' so runners built at this point get empty per-event arrays.
    ''' </summary>
    Public Epreuve As New TEpreuve
    Public Trophée As New TTrophée("")

End Module

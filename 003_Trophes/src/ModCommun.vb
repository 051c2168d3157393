Imports System.Xml
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Security.AccessControl
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors
Imports System.Reflection

Partial Public Module ModCommun

    ''' <summary>
    ''' When True, the input masks read AZERTY top-row characters as digits.
    ''' </summary>
    Public ClavierFrançais As Boolean

    '===== Version ZALSAVEX =====

    Public Const C_ExtensionFichiersEpreuve As String = ".clax"

    Public Const C_DossierAppDataZalsavex As String = "Zalsavex" ' le dossier AppData n'est plus suffixé par la version car les fichiers de config, etc... ont été ajoutés dans la versin 6 et on ne veut plus tout perdre à la mise à jour

    '===== Nom du dossier dans lequel se trouvent les ressources accessibles en écriture (Zalsavex.exe.config par exemple)
    Public Const C_DosRessources As String = "Ressources"

    '===== Nom du dosser dans lequel se trouvent les fichiers d'aide du projet
    Public Const C_DosAide As String = "\Aide\"
    '===== Nom du dosser dans lequel se trouvent les fichiers d'aide du projet
    Public Const C_DosAideImages As String = "\Aide\image\"

    '===== Nom du logiciel

    Public Const cNomLogiciel As String = "Zalsavex"
    '===== URL du site de $(cNomLogiciel)
    Public Const cURLSiteEvnolia As String = "http://evnolia.example"
    Public Const cURLSiteZalsavex As String = "https://zalsavex.example"
    '===== Propriétaire de la licence $(cNomLogiciel)
    Public Const cPropriétaireLicenceEvnolia As String = "exampleowner"

    '===== Nom du module exécutable faisant tourner l'application
    Public Const cNomExePrincipal As String = cNomLogiciel & ".exe"


    '=====Nom du module exécutable faisant tourner l'application
    Public Const cNomExeModuleTrophées As String = "Trophées.exe"

    Public TraducsENBackup As Dictionary(Of Integer, String)

    Public TraducAvecSéparateursIdentiquesHeureEtMinutes As Boolean

    '===== Au lancement du programme, on va chercher les chaines de caractères dans la bonne langue grace à cette variable
    Public Localisé As Boolean

    '===== La langue du site web
    Public IdLangueTraductionsNiveau2 As String

    ' Langue droite à gauche ?
    Public LangueDroiteAGauche As Boolean

    '===== Traductions pouvant être appelées n'importe où dans les assemblées ZALSAVEX. Evite d'avoir à en rajouter à un endroit précis comme dans frmMDI pour ZALSAVEX
    Public Traducs As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)

    Public DeuxPoints As String = " : "

    '===== Skin par défaut
    Public Const skinParDéfaut As String = "Office 2019 Colorful"

    '===== Skins proposés
    Public skinsAProposer As String() = {"Office 2019 Colorful", "Office 2019 Dark", "Office 2019 White", "Office 2019 Black", "Office 2016 Colorful", "Office 2016 Dark", "Office 2016 Black", "Office 2010 Blue", "Office 2010 Black", "Office 2010 Silver", "Office 2007 Blue", "Office 2007 Black", "Office 2007 Silver"}

    '===== Infos récupérées lors de la connexion au site web Evnolia
    Public InfosUtilisateurLicence As New TInfosUtilisateurLicence

    Private _stringToPrint As String

    '=====================================


    '===== Format d'affichage par défaut des temps
    Public cTempsNulComplet As String

    '===== Date nulle
    Public Const cDateNulle As Date = #1/1/1850#

    '===== Séparateur entre le nom et le prénom d'un participant de sexe masculin (car on affiche prénom + nom)
    Public Const cSéparateurNomPrénom As Char = ChrW(160)

    '===== Séparateur entre 2 noms de coureurs dans une équipe
    Public Const cSéparateurNomsPourEquipe As Char = "/"c

    '===== Séparateur entre la date et l'heure d'un chronomtage
    Public Const cSéparateurDateHeure As String = "D"

    '======= Adresse IP du serveur de publication
    Public Const cAdresseServicePassagesGénialp As String = "203.0.113.28"

    '========= URL du service Web permettant de compléter la base de données participants raffraichies depuis le cloud
    Public Const cAdresseServiceCloudParticipants As String = "https://zalsavex.example/participants"

    ''' <summary>
    ''' Sent with SendMessage, a wParam of False suspends redrawing of the window and True resumes
    ''' it.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = &HB

    ''' <summary>
    ''' Only one window can be locked at a time. Passing 0 unlocks it.
    ''' </summary>
    Public Declare Function LockWindowUpdate Lib "user32" (ByVal hwndLock As Integer) As Integer

    Public Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Boolean, ByVal lParam As Integer) As Integer

    Public Sub MsgErreur(erreur As String)
        MsgBox(erreur, MsgBoxStyle.Critical)
    End Sub

    '===== Fonction agissant sur des chaines contenant des variables remplacées par des chaines de caractères
    Public Function ChaîneVariable(chaîne As String, ParamArray variables() As String) As String
        For n As Integer = 0 To UBound(variables)
            ' Placeholders are 1-based: variables(0) fills "|1". With no variables, UBound is -1
            ' and the text is returned unchanged.
            chaîne = Replace(chaîne, "|" & n + 1, variables(n))
        Next

        Return chaîne
    End Function


    '===== Teste la présence d'un fichier
    Public Function FichierExiste(fichier As String) As Boolean
        Return IO.File.Exists(fichier)
    End Function

    '===== Teste la présence d'un dossier
    Public Function DossierExiste(dossier As String) As Boolean
        Return IO.Directory.Exists(dossier)
    End Function

    Public Function GetNomFichier(chemin As String) As String
        Return My.Computer.FileSystem.GetName(chemin)
    End Function

    '==== Retourne le dossier sélectionné
    Public Function SélectionDossier(titre As String, StartDir As String, owner As Form) As String
        Try

            Dim ofd As New OpenFolderDialog()

            'définir le dossier de départ
            If Not StartDir Is Nothing AndAlso StartDir.Length > 0 Then
                ofd.InitialFolder = StartDir
            End If

            ' Any exception from this dialog falls through to the standard FolderBrowserDialog
            ' below. That fallback is shown without the owner form.
            If ofd.ShowDialog(owner) = DialogResult.OK Then
                Return ofd.Folder
            Else
                ' Cancel returns "", never Nothing.
                Return ""
            End If
        Catch ex As Exception
            Dim fb As New FolderBrowserDialog

            SélectionDossier = ""
            ' Nothing compares equal to "" here, so a null start folder is skipped.
            If StartDir <> "" Then
                fb.SelectedPath = StartDir
            End If
            fb.Description = ""
            If fb.ShowDialog() = DialogResult.OK Then
                SélectionDossier = fb.SelectedPath
            End If
            fb.Dispose()
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' The folder picker of SélectionDossier: starts in InitialFolder and returns the choice in Folder.
    ''' </summary>
    Public Class OpenFolderDialog
        Public Property InitialFolder As String
        Public Property Folder As String

        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            Using fb As New FolderBrowserDialog With {.SelectedPath = InitialFolder}
                ShowDialog = fb.ShowDialog(owner)
                Folder = fb.SelectedPath
            End Using
        End Function
    End Class

    '===== Teste la connextion à Internet et avertit si elle n'est pas possible
    Public Function TestConnexionInternet(Optional muet As Boolean = False) As Boolean
        ' IsAvailable only reports that a network interface is up. No server is contacted.
        If Not My.Computer.Network.IsAvailable Then
            If Not muet Then MsgBox(ChargerChaîne(10252))
            TestConnexionInternet = False
        Else
            TestConnexionInternet = True
        End If
    End Function

    '===== Encodage en string d'un Single pour SVG XML
    Public Function SinglePourSvgXML(aValue As Single) As String
        ' Keeps three decimals as an integer: 2.5 gives "2500". CInt throws OverflowException
        ' above about 2147483.647, and it is not caught here.
        Return CInt(aValue * 1000).ToString
    End Function

    '===== Décodage de format String pour Svg XML vers Single
    Public Function SingleDepuisSvgXML(aValue As String) As Single
        Dim sg As Single = 0
        If aValue Is Nothing OrElse aValue.Trim = "" Then
        Else
            Try
                ' Stored values are thousandths: "1500" gives 1.5. Text that is not numeric is
                ' swallowed and gives 0, as Nothing or blank do.
                sg = CSng(Math.Round(CDec(CInt(aValue) / 1000), 3))
            Catch ex As Exception
            End Try
        End If
        Return sg
    End Function

    Public Function DatePourSvgXML(aDate As Date) As String
        Return aDate.ToString("yyyy-MM-dd")
    End Function

    Public Function DateDepuisSvgXML(sDate As String) As Date
        Try
            ' Month is read from characters 6 to 7 and day from the last two, so the text must be
            ' exactly "yyyy-MM-dd". Val gives 0 for non-digits, the constructor then throws, and
            ' cDateNulle is returned.
            Return New Date(Val(Left(sDate, 4)), Val(Mid(sDate, 6, 2)), Val(Right(sDate, 2)))
        Catch ex As Exception
            Return cDateNulle
        End Try
    End Function

    '===== Sauvegarde une date et une heure au format texte
    Public Function DateHeurePourSvgXML(aDate As Date) As String
        Return aDate.ToString("yyyy'-'MM'-'dd HH':'mm':'ss'.'fff")
    End Function

    Public Function DateHeureDepuisSvgXML(sDate As String) As Date
        Try
            ' Fixed positions for "yyyy-MM-dd HH:mm:ss". Anything after the seconds, such as
            ' milliseconds, is ignored. Any invalid part gives cDateNulle.
            Return New Date(Val(Left(sDate, 4)), Val(Mid(sDate, 6, 2)), Val(Mid(sDate, 9, 2)), Val(Mid(sDate, 12, 2)), Val(Mid(sDate, 15, 2)), Val(Mid(sDate, 18, 2)))
        Catch ex As Exception
            Return cDateNulle
        End Try
    End Function

    Public Function DateDepuisSvgStringToOADate(aDate As String) As Date
        Try
            ' The string is converted to Double with the current culture before FromOADate. Input
            ' written under another culture may fail here and go to the fallback below.
            Return Date.FromOADate(aDate)
        Catch ex As Exception
            Try
                Dim separateurDecimal = My.Application.Culture.NumberFormat.NumberDecimalSeparator
                Dim separateurDeMillier = My.Application.Culture.NumberFormat.NumberGroupSeparator

                ' A mark that appears more than once cannot be a decimal point, so every
                ' occurrence is set aside as a group separator before the decimal mark is chosen.
                If aDate.Split("."c).Length > 2 Then aDate = aDate.Replace(".", "¤")
                If aDate.Split(","c).Length > 2 Then aDate = aDate.Replace(",", "¤")
                ' With one of each, the earlier mark is the group separator.
                If aDate.Contains(".") AndAlso aDate.Contains(",") Then
                    If aDate.IndexOf(".") > aDate.IndexOf(",") Then
                        aDate = aDate.Replace(",", "¤")
                    Else
                        aDate = aDate.Replace(".", "¤")
                    End If
                End If

                ' When exactly one mark is left, it is read as the decimal separator and the "¤"
                ' marks as group separators, both in the current culture. This is only reached
                ' when the plain conversion above fails.
                Return Date.FromOADate(aDate.Replace(".", separateurDecimal).Replace(",", separateurDecimal).Replace("¤", separateurDeMillier))
            Catch
                Return cDateNulle
            End Try
        End Try

    End Function


    '==== Dates avec l'heure en clair pour les lecteurs flash ou web
    Public Function GetDateHeureXMLPourSvgEnClair(dateheure As Date) As String
        Return dateheure.ToString("yyyy-MM-dd HH':'mm':'ss")
    End Function

    '===== Retourne une date à partir d'un format saisi via la date long enrichit de l'heure en clair
    Public Function DateEtHeureDepuisSvgXMLEnClair(sDate As String) As Date
        Try
            If sDate Is Nothing OrElse sDate.Length = 0 Then
                Return cDateNulle
            Else
                ' Reads back the layout of GetDateHeureXMLPourSvgEnClair, 24-hour clock included.
                Return New Date(Val(Left(sDate, 4)), Val(Mid(sDate, 6, 2)), Val(Mid(sDate, 9, 2)), Val(Mid(sDate, 12, 2)), Val(Mid(sDate, 15, 2)), Val(Mid(sDate, 18, 2)))
            End If
        Catch ex As Exception
            Return cDateNulle
        End Try

    End Function

    Public Function UnixTimeStampToDate(tempsUnix As String) As Date
        ' Unix timestamp is seconds past epoch
        Return (New DateTime(1970, 1, 1)).AddMilliseconds(Val(tempsUnix) * 1000)
    End Function

    '===== Masquage des saisis dans une textbox
    Public Sub MasqueSaisieReel(ByRef e As KeyPressEventArgs)
        Try
            ' ".", "," and the culture's decimal separator always pass. Every other key goes
            ' through the integer mask.
            If e.KeyChar <> "." AndAlso e.KeyChar <> "," AndAlso e.KeyChar <> My.Application.Culture.NumberFormat.NumberDecimalSeparator Then
                MasqueSaisieEntier(e)
            End If
        Catch
        End Try
    End Sub

    Public Function MasqueNombreSaisi(keyCode As Integer) As String
        ' 48 to 57 are the top-row digit keys and 96 to 105 the numeric keypad digits. Any key
        ' that maps to no digit returns Nothing.
        If (keyCode >= 48 AndAlso keyCode <= 57) OrElse (keyCode >= 96 AndAlso keyCode <= 105) Then
            Select Case keyCode
                Case 96 : Return "0"
                Case 97 : Return "1"
                Case 98 : Return "2"
                Case 99 : Return "3"
                Case 100 : Return "4"
                Case 101 : Return "5"
                Case 102 : Return "6"
                Case 103 : Return "7"
                Case 104 : Return "8"
                Case 105 : Return "9"
                Case Else
                    Return Chr(keyCode)
            End Select
        Else
            If ClavierFrançais Then
                Select Case Chr(keyCode).ToString
                    Case "à"
                        Return "0"
                    Case "&"
                        Return "1"
                    Case "é"
                        Return "2"
                    Case """"
                        Return "3"
                    Case "'"
                        Return "4"
                    Case "("
                        Return "5"
                    Case "-"
                        Return "6"
                    Case "è"
                        Return "7"
                    Case "_"
                        Return "8"
                    Case "ç"
                        Return "9"
                End Select
            End If
        End If

        Return Nothing
    End Function

    '===== Quetransfo sert à dire que cette procédure est appelée pour que quand on tape sur une touche numérique pavé numérique ou clavier classique ça proposera de transformer le résultat. Impose que l'objet textbox possède le paramètre tag à true
    Public Sub MasqueSaisieEntier(ByRef e As KeyPressEventArgs, Optional ByVal quetransfo As Boolean = False)

        '==== S'il s'agit d'un clavier informatique français : azerty
        If ClavierFrançais Then
            ' On AZERTY, the unshifted top-row characters are turned into the digit on the same
            ' key.
            Select Case e.KeyChar.ToString
                Case "à"
                    e.KeyChar = "0"c
                Case "&"
                    e.KeyChar = "1"c
                Case "é"
                    e.KeyChar = "2"c
                Case """"
                    e.KeyChar = "3"c
                Case "'"
                    e.KeyChar = "4"c
                Case "("
                    e.KeyChar = "5"c
                Case "-"
                    e.KeyChar = "6"c
                Case "è"
                    e.KeyChar = "7"c
                Case "_"
                    e.KeyChar = "8"c
                Case "ç"
                    e.KeyChar = "9"c
            End Select
        End If

        ' The AZERTY mapping above still applies when quetransfo is True.
        If quetransfo = False Then 'quand le flag transfo est vrai tout caractère saisi est accepté
            ' "²" is rejected by name because Char.IsNumber returns True for superscript digits.
            If (Not Char.IsControl(e.KeyChar) AndAlso (Not Char.IsNumber(e.KeyChar) OrElse e.KeyChar.ToString = "²")) Then
                e.KeyChar = ChrW(0)
            End If
        End If

        If e.KeyChar = "" Then e.Handled = True
    End Sub

    Public Sub MasqueSaisieLettres(ByRef e As KeyPressEventArgs, Optional ByVal majuscule As Boolean = False, Optional ByVal chiffres As Boolean = False)
        ' Only ASCII letters match, so accented letters are refused. When chiffres is True, every
        ' non-letter key passes, not only digits.
        If e.KeyChar Like "[a-zA-Z]" Then
            If majuscule Then e.KeyChar = UCase(e.KeyChar)
        Else
            If chiffres = False Then
                If Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub


    Public Function ChaîneValeurXML(chaîne As String) As String
        ' "&" must be replaced first, or the "&" of the entities added after it would be escaped
        ' again. Apostrophes are left as they are, so the result belongs in text or double-quoted
        ' attributes.
        Return chaîne.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
    End Function

    '===== Retourne la valeur en pixels de la mesure passée en mm
    Public Function MMToPixels(mesureEnMM As Single, Optional g As Graphics = Nothing) As Integer
        Dim dpiX As Single
        If g Is Nothing Then
            ' Needs at least one open form, or OpenForms(0) throws. Only horizontal DPI is used.
            g = System.Windows.Forms.Application.OpenForms(0).CreateGraphics
            dpiX = g.DpiX
            g.Dispose()
        Else
            dpiX = g.DpiX
        End If

        ' At 96 dpi, 10 mm gives 37.8, rounded to 38 pixels.
        Return CInt((mesureEnMM * dpiX) / 25.4)
    End Function

    '===== Retourne la valeur en mm de la mesure passée en pixels
    Public Function PixelsToMM(mesureEnPixels As Single, Optional g As Graphics = Nothing) As Single

        If g Is Nothing Then
            Using gr As Graphics = System.Windows.Forms.Application.OpenForms(0).CreateGraphics
                ' At 96 dpi, 96 pixels give 25.4 mm.
                Return (mesureEnPixels / gr.DpiX) * 25.4
            End Using
        Else
            Return (mesureEnPixels / g.DpiX) * 25.4
        End If
    End Function

    Public Function ChargerChaîne(id As Integer) As String
        Try
            Dim valeur As String = Nothing

            ' Lookup order is the translation table (only when Localisé), then resource "s" & id.
            ' An empty translation also falls back. If neither exists, or anything throws, the
            ' result is "".
            If Localisé Then Traducs.TryGetValue(id, valeur)
            ' Si on ne trouve pas la valeur dans les fichiers de traduction, on recherche dans les libellés 
            ' d'origine
            If valeur Is Nothing OrElse valeur.Length = 0 Then
                valeur = My.Resources.Resources.ResourceManager.GetString("s" & id.ToString)
            End If

            If valeur Is Nothing Then
                ChargerChaîne = ""
            Else
                ' Only strings holding a stage placeholder "|a" to "|g" go through stage-label
                ' substitution.
                If (valeur.IndexOf("|") >= 0) AndAlso valeur Like "*|[abcdefg]*" Then
                    ChargerChaîne = ChaîneAvecEtape(valeur)
                Else
                    ChargerChaîne = valeur
                End If
            End If
        Catch

            ChargerChaîne = ""
        End Try
    End Function

    Public Function ChaîneAvecEtape(chaîne As String, Optional bTraduction As Boolean = False) As String
        Try
            Dim valeur As String = ""
            Dim idAjustementChaîne = 0
            ' The label set is read from id libelleEtapes + 500. With no Epreuve, or libelleEtapes
            ' = -1, set 500 is used.
            If Epreuve IsNot Nothing Then idAjustementChaîne = Epreuve.libelleEtapes
            If idAjustementChaîne = -1 Then idAjustementChaîne = 0

            '===== Si on demande la traduction, voir qu'elle existe
            If bTraduction AndAlso Traductions.ContainsKey(idAjustementChaîne + 500) Then valeur = Traductions(idAjustementChaîne + 500)

            '=== Si pas de traduction, remplacement d'après chaîne extérieure
            If valeur.Length = 0 Then
                If Localisé Then
                    Try
                        ' A missing key throws here, and the catch leaves valeur empty so the
                        ' resource lookup below runs.
                        valeur = Traducs.Item(idAjustementChaîne + 500)
                    Catch
                    End Try
                End If
                If valeur.Length = 0 Then valeur = My.Resources.Resources.ResourceManager.GetString("s" & (idAjustementChaîne + 500).ToString)
            End If

            ' ChaînesLibEtapes is not local, so each call replaces the list that other code sees.
            ChaînesLibEtapes = Split(valeur, ",")

            ' Placeholders "|a" to "|g" take labels 0 to 6 of the comma-separated list. A list too
            ' short for a placeholder present in the text throws, and the catch returns the text
            ' with the earlier placeholders already filled.
            chaîne = chaîne.Replace("|a", ChaînesLibEtapes(0))
            If chaîne.Contains("|") = False Then Return chaîne

            chaîne = chaîne.Replace("|b", ChaînesLibEtapes(1))
            If chaîne.Contains("|") = False Then Return chaîne

            chaîne = chaîne.Replace("|c", ChaînesLibEtapes(2))
            If chaîne.Contains("|") = False Then Return chaîne
            chaîne = chaîne.Replace("|d", ChaînesLibEtapes(3))
            If chaîne.Contains("|") = False Then Return chaîne
            chaîne = chaîne.Replace("|e", ChaînesLibEtapes(4))
            If chaîne.Contains("|") = False Then Return chaîne
            chaîne = chaîne.Replace("|f", ChaînesLibEtapes(5))
            If chaîne.Contains("|") = False Then Return chaîne
            chaîne = chaîne.Replace("|g", ChaînesLibEtapes(6))
            ' "|h" is only filled when the list has at least 8 labels.
            If chaîne.Contains("|") = False OrElse ChaînesLibEtapes.Length < 8 Then Return chaîne
            chaîne = chaîne.Replace("|h", ChaînesLibEtapes(7))

            Return chaîne
        Catch
            Return chaîne
        End Try
    End Function
#Region "Internationalisation"
    Public Sub Internationalisation(frm As Form)
        Dim numtext As Integer
        ' A numeric form caption is taken as a string id. Any other caption is left as it is.
        If Integer.TryParse(frm.Text, numtext) Then
            frm.Text = ChargerChaîne(numtext)
        End If
        Internationalisation(frm.Controls)
    End Sub
#End Region

End Module

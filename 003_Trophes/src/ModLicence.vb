Imports Trophées.ModCommun
Imports System.Security.Cryptography
Imports System.Text
Imports System.Linq
Imports System.IO
Imports Microsoft.Win32
Imports System.Management  'ajouter la référence System.Management
Imports System.Environment
Imports System.Globalization

''' <summary>
''' Works out which edition the program runs as and whether it is still in evaluation. It first
''' looks for a machine-bound rental licence in a file or registry value, and otherwise checks an
''' owner name and code pair kept in user settings. InitLicence resets the shared public fields and
''' calls GetStatutLicenceLocation; it falls back to GetStatutLicenceTotale only when no rental
''' record was found at all. ActivationLicence sends an encrypted request to a web service, stores
''' the returned licence in two files plus an encrypted date file, then calls InitLicence again;
''' revocation sends the same request with a flag. The Rijndael helpers, the field separator and the
''' processor-plus-board identifier are shared by checking and activation.
''' </summary>
Module ModLicence

    ''' <summary>
    ''' Starts True and is only ever set to False, by InitLicence; nothing in this module sets it
    ''' back to True.
    ''' </summary>
    Public VersionEvaluation As Boolean = True
    Public LicenceEnLocation As Boolean = False
    Public LicenceTotale As Boolean = False
    Public NumCommandeLicence As String
    Public PropriétaireLicence As String = "" ' nom, prenom, email
    Public DateFinValiditéLicence As Date ' En cas de licence en location
    Public PackCourant As ModCommun.ePackage
    ''' <summary>
    ''' Set to Now by each InitLicence call.
    ''' </summary>
    Public dateHeureDernierTestLicence As Date
    ''' <summary>
    ''' Set to 365 by each rental check that reaches the end-date step, then overwritten by the
    ''' seventh field of the licence record when that field exists.
    ''' </summary>
    Public DuréeValiditéLicenceLocation As Integer

    ''' <summary>
    ''' Name of the licence record file, looked for first in the application's Init folder and then
    ''' in the app data folder.
    ''' </summary>
    Private Const cFichierInfosLicence As String = "zalsavex.jpg"
    Private Const SCléRegistre As String = "Clascyle"
    Private Const SValeurRegistre As String = "L5"
    Private Const SValeurRegistreDerDate As String = "D5"
    Public StatutLicenceLocation As TStatutLicenceLocation

    Public Const sKy$ = "REPLACE_WITH_32_CHAR_KEY_0000000"
    Public Const sIV$ = "REPLACE_WITH_32_CHAR_IV_00000000"
    Public Const sIVV9EtSup$ = "REPLACE_WITH_32_CHAR_IV9_0000000"
    ''' <summary>
    ''' Joins the fields of the activation request, the server's licence payload and the stored
    ''' licence record.
    ''' </summary>
    Private Const c_SéparateurDonnéesCryptées As String = "_:::_"

    Public Structure TStatutLicenceLocation
        ''' <summary>
        ''' Worked back from the end date: with Duréee 30 it is 30 days before DateFinValidité, and
        ''' with Duréee 0 it is one year before. An unset end date gives the default Date.
        ''' </summary>
        ReadOnly Property DateActivation As Date
            Get
                If DateFinValidité = Nothing Then
                    Return Nothing
                ElseIf Duréee > 0 Then
                    Return DateAdd(DateInterval.Day, -Duréee, DateFinValidité)
                Else
                    Return DateAdd(DateInterval.Year, -1, DateFinValidité)
                End If
            End Get
        End Property
        Public OK, PasDeLicence, LicenceEchue As Boolean
        Public Pack As ePackage
        Public DateFinValidité As Date
        Public IdCommande As String
        Public Duréee As Integer
    End Structure

#Region "Licence"

    Private Function CheminFichierInfoLic() As String
        Return IO.Path.Combine(My.Application.Info.DirectoryPath, "Init", cFichierInfosLicence)
    End Function
    Private Function CheminFichierInfoLic_bis() As String
        Return IO.Path.Combine(GetDossierAppData(), cFichierInfosLicence)
    End Function

    Private Function CheminFichierDateSysteme() As String
        Return IO.Path.Combine(GetDossierAppData(), "options")
    End Function

    ''' <summary>
    ''' Starts with PasDeLicence True and OK False. PasDeLicence is cleared once an encoded record
    ''' has been read from any source, even if a later check fails, so InitLicence will not then try
    ''' the total licence. Any exception returns the status as it stood: an absent registry key, an
    ''' empty file, bad Base64 or too few fields.
    ''' </summary>
    Public Function GetStatutLicenceLocation() As TStatutLicenceLocation
        Dim statutLicence As New TStatutLicenceLocation
        statutLicence.IdCommande = ""
        statutLicence.PasDeLicence = True
        statutLicence.OK = False

        Dim cp, s As String : s = String.Empty
        Dim lignes() As String = Nothing
        Try
            ' Sources are tried in order: the Init folder file, the app data file, then the
            ' registry. An emptied file makes lines(0) throw before PasDeLicence is cleared.
            If IO.File.Exists(CheminFichierInfoLic) Then
                lignes = IO.File.ReadAllLines(CheminFichierInfoLic())
                cp = lignes(0)
            ElseIf IO.File.Exists(CheminFichierInfoLic_bis) Then
                lignes = IO.File.ReadAllLines(CheminFichierInfoLic_bis())
                cp = lignes(0)
            Else
                ' If the key is not directly under HKLM\Software, the 32-bit view under
                ' Wow6432Node is tried.
                Dim regkeyL As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software").OpenSubKey(SCléRegistre)
                If regkeyL Is Nothing Then
                    regkeyL = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software")
                    regkeyL = regkeyL.OpenSubKey("Wow6432Node")
                    regkeyL = regkeyL.OpenSubKey(SCléRegistre)
                End If

                cp = regkeyL.GetValue(SValeurRegistre).ToString
            End If
            statutLicence.PasDeLicence = False
            ' Decrypted fields: 0 is the order id, 1 the pack code, 2 the end date as
            ' year-month-day, 3 begins with the hardware id, 4 the activation date, 5 the owner
            ' and 6 the duration in days.
            cp = DecryptRJ256(sKy, sIV, cp)
            Dim t() As String = Split(cp, c_SéparateurDonnéesCryptées)

            Dim mdd As String = My.Settings.MD
            ' The hardware id is cached in settings and recomputed when the cache is empty, or
            ' when TickCount ends in 0, which happens on about one call in ten. This lets a
            ' changed machine be detected without querying WMI on every check.
            If mdd Is Nothing OrElse Not mdd.Length <> 0 OrElse My.Computer.Clock.TickCount Mod 10 = 0 Then
                mdd = GetProcessorId() & GetMotherBoardID()
                My.Settings.MD = mdd
            End If
            ' The stored field only has to start with the current id, so the comparison uses its
            ' length. On a mismatch the result has PasDeLicence False and OK False.
            If Left(t(3), Len(mdd)) <> mdd Then
                MsgBox("License error 55")
                Return statutLicence
            End If

            statutLicence.IdCommande = t(0)
            ' Any other code leaves Pack at the enum's default value.
            Select Case t(1)
                Case "1" : statutLicence.Pack = ModCommun.ePackage.standard
                Case "2" : statutLicence.Pack = ModCommun.ePackage.expert
                Case "3" : statutLicence.Pack = ModCommun.ePackage.pro
            End Select
            Dim da() As String = t(2).Split("-")
            ' Val gives 0 for non-numeric parts, so a malformed date makes New Date throw, which
            ' ends in the Catch.
            statutLicence.DateFinValidité = New Date(Val(da(0)), Val(da(1)), Val(da(2)))
            DuréeValiditéLicenceLocation = 365
            ' The duration is read only when the record has at least seven fields.
            If t.Length > 6 Then
                DuréeValiditéLicenceLocation = Val(t(6))
                statutLicence.Duréee = DuréeValiditéLicenceLocation
            End If

            ' --- Récupération de la date du système, pour voir si elle n'a pas été modifiée ---

            If s.Length = 0 Then
                ' s is still empty here, so the date file is read whenever it exists. It must hold
                ' an encrypted year-month-day, otherwise the split or the Date constructor throws.
                Dim c_NomFichierClientEsqCde = CheminFichierDateSysteme()
                If FichierExiste(c_NomFichierClientEsqCde) Then
                    s = My.Computer.FileSystem.ReadAllText(c_NomFichierClientEsqCde)
                End If
            End If

            s = DecryptRJ256(sKy, sIV, s)
            Dim af() As String = s.Split("-")
            Dim DateEnregistrée As New Date(af(0), af(1), af(2))
            ' This rejects a clock set back. The stored date is midnight, so a stored date of
            ' tomorrow at 10:00 now is 14 hours ahead and passes, while a stored date two days
            ' ahead exceeds 23 hours and is refused.
            If Date.Now < DateEnregistrée Then
                If DateDiff(DateInterval.Hour, Date.Now, DateEnregistrée) > 23 Then
                    MsgBox(ChargerChaîne(10226))
                    Return statutLicence
                End If
            End If

            ' An expired licence sets LicenceEchue, leaves OK False, and does not refresh the date
            ' file.
            If statutLicence.DateFinValidité < Today Then
                statutLicence.LicenceEchue = True
                Return statutLicence
            End If

            ' Today's date is saved only after every check has passed, and it is the reference for
            ' the next rollback check.
            Dim datecrypted As String = EncryptRJ256(sKy, sIV, Today.Year.ToString & "-" & Today.Month.ToString & "-" & Today.Day.ToString)
            My.Computer.FileSystem.WriteAllText(CheminFichierDateSysteme, datecrypted, False)

            If t.Length > 5 Then
                PropriétaireLicence = t(5) ' nom, prenom, email
            End If
            If PropriétaireLicence Is Nothing Then PropriétaireLicence = ""

            statutLicence.OK = True
        Catch ex As Exception
            Return statutLicence
        End Try

        Return statutLicence
    End Function

    ''' <summary>
    ''' GetSetting reads the per-user Visual Basic settings store. Pack is only assigned when a code
    ''' matches, and any exception leaves OK False.
    ''' </summary>
    Public Sub GetStatutLicenceTotale(ByRef OK As Boolean, ByRef Pack As ePackage)
        OK = False
        Try
            Dim Proprietaire As String = GetSetting("Clascycle 5", "Startup", "PropLic", "") ' nom, prenom, email
            Dim Code As String = GetSetting("Clascycle 5", "Startup", "Code", "")
            If VerifCodeLicenceClubTotale(Proprietaire, Code, Pack) Then
                PropriétaireLicence = Proprietaire
                OK = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns True after a successful activation or revocation, and False after an empty reply, an
    ''' error status, or a server date too far from the local date.
    ''' </summary>
    Public Function ActivationLicence(ByVal IdCommande As String, ByVal NomUtilisateur As String, Optional ByVal révocationLicenceDuPoste As Boolean = False) As Boolean
        ActivationLicence = False
        Dim url As String = "https://w/licences/licence_activation.php"
        ' Builds the host segment that replaces the "w" in the template; Replace acts on every
        ' "w", so the template must contain only that one.
        Dim a As String : a = "u" : a &= "c" : a &= "t" : a = "d" & a : a = "o" & a : a = "r" & a : a = "p" & a
        url = url.Replace("w", "www." & a & ".example")
        ModCommun.TraiteURLEvnoliaHTTPSOuPas(url)
        Dim r, rSvg As String
        Dim LangueOS As String = ""
        Try
            LangueOS = CultureInfo.CurrentUICulture.EnglishName
        Catch ex As Exception

        End Try
        ' Request fields in order: version as major.minor.build, order id, user name, hardware id,
        ' date, UI language name and machine name.
        r = My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString
        r &= c_SéparateurDonnéesCryptées & IdCommande
        r &= c_SéparateurDonnéesCryptées & NomUtilisateur
        r &= c_SéparateurDonnéesCryptées & GetProcessorId() & GetMotherBoardID()
        ' This date has no separators or zero padding, so month 3, day 7 adds "37" after the year.
        r &= c_SéparateurDonnéesCryptées & Today.Year.ToString & Today.Month.ToString & Today.Day.ToString
        r &= c_SéparateurDonnéesCryptées & LangueOS
        r &= c_SéparateurDonnéesCryptées & MachineName
        r = EncryptRJ256(sKy, sIV, r)
        url = url & "?data=" & Uri.EscapeDataString(r)
        If révocationLicenceDuPoste Then url &= "&revocation=1"
        Dim f As String = ""
        Dim licenceLocationAPI As String = "" : rSvg = ""

        ' An empty reply returns False without any message.
        f = TéléchargerChaîne(url, False, "", "", Nothing, System.Text.Encoding.UTF8, Nothing, Nothing, Nothing, Nothing)
        If f = "" Then Exit Function
        ' The first line is a status. Any line not starting with ":::" is reported like ":::0". A
        ' ":::" status not listed below, such as ":::1", counts as success.
        rSvg = f.Split(vbNewLine)(0).Trim

        If rSvg = ":::0" OrElse Not rSvg.StartsWith(":::") Then
            MsgBox(ChaîneVariable(ChargerChaîne(10209), {"0"}))
            Exit Function
        ElseIf rSvg = ":::2" Then
            MsgBox(ChargerChaîne(10210))
            Exit Function
        ElseIf rSvg = ":::3" Then
            MsgBox(ChaîneVariable(ChargerChaîne(10209) & vbNewLine & "Verify that the username and the order Id are valid", {"3"}))
            Exit Function
        ElseIf rSvg = ":::4" Then
            MsgBox(ChargerChaîne(10211))
            Exit Function
        ElseIf rSvg = ":::5" Then
            MsgBox(ChargerChaîne(10212)) ' Cette commande a déjà été utilisée sur autant de postes que prévu.
            Exit Function
        ElseIf rSvg = ":::6" Then
            MsgBox(ChaîneVariable(ChargerChaîne(10209), {"6"})) ' Erreur inconnue ..<br>Signaler svp cette erreur
            Exit Function
        ElseIf rSvg = ":::7" Then
            MsgBox(ChaîneVariable(ChargerChaîne(10209), {"7"}) & vbNewLine & ChargerChaîne(10234)) ' Erreur inconnue ..<br>Signaler svp cette erreur
            Exit Function
        ElseIf rSvg = ":::9" Then
            MsgBox(ChaîneVariable(ChargerChaîne(10219), {"9"})) ' Erreur de lecture fichier système
            Exit Function
        End If

        ' Desactivation licence de poste
        If révocationLicenceDuPoste Then
            ' Revocation empties the licence files rather than deleting them; the emptied files
            ' then make the next read throw. Only the Init folder write is guarded. The registry
            ' key is deleted only when neither file exists.
            If IO.File.Exists(CheminFichierInfoLic) Or IO.File.Exists(CheminFichierInfoLic_bis) Then
                Try
                    If IO.File.Exists(CheminFichierInfoLic) Then IO.File.WriteAllText(CheminFichierInfoLic, "")
                Catch ex As Exception
                End Try
                If IO.File.Exists(CheminFichierInfoLic_bis) Then IO.File.WriteAllText(CheminFichierInfoLic_bis, "")
            Else
                Dim regkeyL As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
                regkeyL.DeleteSubKey(SCléRegistre)
            End If
            InitLicence()
            Return True
        End If

        ' Enregistrement licence de poste
        licenceLocationAPI = f.Split(vbNewLine)(1).Trim

        ' The second reply line is the encrypted licence. It is stored exactly as received, and
        ' its fifth field is the activation date.
        Dim t = DecryptRJ256(sKy, sIV, licenceLocationAPI)
        Dim t0() As String = Split(t, c_SéparateurDonnéesCryptées)
        Dim sds As String = t0(4)
        Dim da() As String = sds.Split("-")
        ' #5 Date d'activation de la licence
        Dim DateActivation As New Date(Val(da(0)), Val(da(1)), Val(da(2)))
        ' Controle de la date du serveur
        Dim DiffDeJours As Long = Math.Abs(DateDiff(DateInterval.Day, DateActivation, Today))
        ' The server's activation date must be within two days of the local date either way; a gap
        ' of three days is refused as error 7.
        If DiffDeJours > 2 Then
            MsgBox(ChaîneVariable(ChargerChaîne(10209), {"7"}))
            Exit Function
        End If
        ' Écriture du fichier de licence
        Try
            ' A failed write to the program's Init folder is ignored; the app data write is not
            ' guarded, so its failure propagates.
            IO.File.WriteAllText(CheminFichierInfoLic(), licenceLocationAPI)
        Catch ex As Exception : End Try
        IO.File.WriteAllText(CheminFichierInfoLic_bis(), licenceLocationAPI)

        ' Écriture de la date du jour, pour détecter le recul de date système
        Dim datecrypted As String = EncryptRJ256(sKy, sIV, Today.Year.ToString & "-" & Today.Month.ToString & "-" & Today.Day.ToString)
        My.Computer.FileSystem.WriteAllText(CheminFichierDateSysteme, datecrypted, False)

        ' InitLicence reloads the shared state from the files just written, before the user
        ' details are fetched.
        InitLicence()
        InfosUtilisateurLicence.Récupérer(Nothing)

        Return True
    End Function

    Public Function RévocationLicenceLocationDuPoste(ByVal IdCommande As String, ByVal NomUtilisateur As String) As Boolean
        Return ActivationLicence(IdCommande, NomUtilisateur, True)
    End Function

#End Region

#Region "Cryptage Décryptage"
    ''' <summary>
    ''' Uses Rijndael with a 256-bit block, CBC mode and zero padding. The key and IV are the ASCII
    ''' bytes of their strings, so each must be 32 ASCII characters. The zero padding is not
    ''' stripped, so the result can end in NUL characters.
    ''' </summary>
    Public Function DecryptRJ256(ByVal prm_key$, ByVal prm_iv$, ByVal prm_text_to_decrypt As String) As String
        DecryptRJ256 = prm_text_to_decrypt
        Dim myRijndael = New RijndaelManaged()

        myRijndael.Padding = PaddingMode.Zeros
        myRijndael.Mode = CipherMode.CBC
        myRijndael.KeySize = 256
        myRijndael.BlockSize = 256

        Dim key() As Byte
        Dim IV() As Byte

        key = System.Text.Encoding.ASCII.GetBytes(prm_key)
        IV = System.Text.Encoding.ASCII.GetBytes(prm_iv)

        Dim encryptor As ICryptoTransform = myRijndael.CreateDecryptor(key, IV)

        Dim sourceBuffer() As Byte = Convert.FromBase64String(DecryptRJ256)

        ' A Visual Basic array bound gives Length + 1 elements, and a single Read fills what it
        ' can.
        Dim destinationBuffer(sourceBuffer.Length) As Byte

        Dim memoryStream = New System.IO.MemoryStream(sourceBuffer)

        Dim cryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Read)
        cryptoStream.Read(destinationBuffer, 0, destinationBuffer.Length)

        Return System.Text.Encoding.UTF8.GetString(destinationBuffer)
    End Function
    ''' <summary>
    ''' Same cipher settings as DecryptRJ256; the output is Base64 of the ciphertext, zero-padded to
    ''' a multiple of 32 bytes.
    ''' </summary>
    Public Function EncryptRJ256(ByVal prm_key$, ByVal prm_iv$, ByVal prm_text_to_encrypt As String) As String
        EncryptRJ256 = prm_text_to_encrypt
        Dim myRijndael = New RijndaelManaged()

        myRijndael.Padding = PaddingMode.Zeros
        myRijndael.Mode = CipherMode.CBC
        myRijndael.KeySize = 256
        myRijndael.BlockSize = 256

        Dim encrypted() As Byte
        Dim toEncrypt() As Byte
        Dim key() As Byte
        Dim IV() As Byte

        key = System.Text.Encoding.ASCII.GetBytes(prm_key)
        IV = System.Text.Encoding.ASCII.GetBytes(prm_iv)

        Dim encryptor As ICryptoTransform = myRijndael.CreateEncryptor(key, IV)

        Dim msEncrypt As New MemoryStream()
        Dim csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)

        toEncrypt = Encoding.UTF8.GetBytes(EncryptRJ256)

        csEncrypt.Write(toEncrypt, 0, toEncrypt.Length)
        csEncrypt.FlushFinalBlock()

        encrypted = msEncrypt.ToArray()

        Return Convert.ToBase64String(encrypted)
    End Function

    ''' <summary>
    ''' Queries WMI Win32_Processor; with several processors the last id read is returned, and with
    ''' none the result is empty. Exceptions reach the caller.
    ''' </summary>
    Public Function GetProcessorId() As String
        Dim processorId As String = String.Empty
        Dim query = New SelectQuery("Win32_processor")
        Dim search = New ManagementObjectSearcher(query)
        Dim info As ManagementObject
        For Each info In search.[Get]()
            processorId = info("processorId").ToString()
        Next
        search.Dispose()
        Return processorId

    End Function
    ''' <summary>
    ''' Returns the serial of the last baseboard read; any failure yields a fixed fallback string,
    ''' so the hardware id can still be built.
    ''' </summary>
    Public Function GetMotherBoardID() As String

        Dim serial As String = String.Empty
        Dim query As SelectQuery
        Dim search As ManagementObjectSearcher
        Dim info As ManagementObject
        Try
            query = New SelectQuery("Win32_BaseBoard")
            search = New ManagementObjectSearcher(query)

            For Each info In search.[Get]()
                serial = info("SerialNumber").ToString()
            Next

            search = Nothing
            query = Nothing
            Return serial

        Catch ex As Exception
            Return "000####000"
        End Try
    End Function
    ''' <summary>
    ''' For each of four multipliers (9, 27, 15 and 41, meaning standard, expert, pro and
    ''' proParEpreuve), builds four hex groups from character pairs of the owner name. The code,
    ''' minus its first character, must equal them joined with "-". Names under five characters are
    ''' refused.
    ''' </summary>
    Public Function VerifCodeLicenceClubTotale(ByVal propriétaire As String, ByVal code As String, ByRef pack As ePackage) As Boolean
        Try

            If propriétaire.Length < 5 Then Return False
            Dim codeK As String
            Dim x, y As Integer
            Dim G0, L0 As String

            Dim G As Integer = 0
            While G <= 3
                codeK = ""
                Select Case G
                    Case 0 : x = 9
                    Case 1 : x = 27
                    Case 2 : x = 15
                    Case 3 : x = 41
                End Select

                Dim t As Integer = 1

                While t <= 4

                    ' The division is floating-point, and the Double result is rounded when
                    ' assigned. With a six-letter name and t=1, 1.5-1 gives 0.5, which rounds to
                    ' 0, so y becomes 1.
                    y = ((t * propriétaire.Length / 4) - 1) Mod propriétaire.Length
                    If y = 0 Then y = 1
                    L0 = Mid(propriétaire, y, 1)
                    If y > 1 Then
                        G0 = Mid(propriétaire, y - 1, 1)
                    Else
                        G0 = "f"
                    End If
                    ' With y=1, G0 is "f" (code 102). For L0 "A" (65) and x=9, 9*167=1503 gives
                    ' "5DF"; only the first four hex digits are kept.
                    Dim Car As String = Left(Hex(x * (Asc(L0) + Asc(G0))), 4).ToUpper
                    codeK &= IIf(codeK.Length = 0, "", "-").ToString & Car

                    t += 1
                End While
                ' The first multiplier that matches decides the pack. An empty code makes Right
                ' throw, which is caught and shown.
                If Right(code, code.Length - 1) = codeK Then
                    Select Case G
                        Case 0 : pack = ModCommun.ePackage.standard
                        Case 1 : pack = ModCommun.ePackage.expert
                        Case 2 : pack = ModCommun.ePackage.pro
                        Case 3 : pack = ModCommun.ePackage.proParEpreuve
                    End Select
                    Return True
                End If

                G += 1
            End While

            Return False
        Catch ex As Exception
            MsgErreur(ex.Message)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Only Base64 of the UTF-16 bytes, which SimpleDecrypt reverses exactly.
    ''' </summary>
    Public Function SimpleEncrypt(ByVal TheText As String) As String
        Return Convert.ToBase64String(Encoding.Unicode.GetBytes(TheText))
    End Function
    Public Function SimpleDecrypt(ByVal TheText As String) As String
        Dim theBytes() As Byte = Convert.FromBase64String(TheText)
        Return Encoding.Unicode.GetString(theBytes, 0, theBytes.Length)
    End Function

    Private Structure CurrentDate
        Public Day As String
        Public Month As String
        Public Year As String
    End Structure
#End Region


    ''' <summary>
    ''' Defaults to the expert pack with an end date of today, then applies a valid rental licence.
    ''' The total licence is checked only when no rental record was found, and its result is written
    ''' back into the same status's OK field.
    ''' </summary>
    Public Sub InitLicence()
        PackCourant = ModCommun.ePackage.expert
        LicenceTotale = False
        LicenceEnLocation = False
        dateHeureDernierTestLicence = Now
        DateFinValiditéLicence = dateHeureDernierTestLicence.Date
        ' Licence de location
        Dim statutLicenceLocationTmp = GetStatutLicenceLocation()
        If statutLicenceLocationTmp.OK Then
            PackCourant = statutLicenceLocationTmp.Pack
            VersionEvaluation = False
            LicenceEnLocation = True
            DateFinValiditéLicence = statutLicenceLocationTmp.DateFinValidité
            NumCommandeLicence = statutLicenceLocationTmp.IdCommande
        End If

        ' Licence totale
        Dim pk As ModCommun.ePackage
        If statutLicenceLocationTmp.PasDeLicence Then
            GetStatutLicenceTotale(statutLicenceLocationTmp.OK, pk)
            If statutLicenceLocationTmp.OK Then
                PackCourant = pk
                LicenceTotale = True
                VersionEvaluation = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' The key must equal the first six characters of the encrypted "login-idCompte" string.
    ''' </summary>
    Public Function CompteSMSValide(loginEvnolia As String, idCompte As String, clé As String) As Boolean
        Return Left(EncryptRJ256(sKy, sIV, loginEvnolia & "-" & idCompte), 6) = clé
    End Function
End Module

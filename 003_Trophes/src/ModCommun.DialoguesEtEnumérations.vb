' Shared UI and licence helpers. A panel turns Ctrl+mouse wheel into a zoom event, and a dialog
' base form closes on Escape. A licence-info class fetches a "§§"-separated reply from a web
' service and fills its fields. The module also has an async string download with optional headers
' and enumerations used across the program. The licence fetch has two steps: Récupérer sends the
' request, then the private callback parses the reply, sets Récupérées and forwards to the
' caller's optional callback.
Option Strict On
Option Explicit On

Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports System.Web
Imports System.Net
Imports System.Text
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Management
Imports System.ComponentModel.Design
Imports System.Reflection
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.Utils.Drawing.Helpers
Imports System.Runtime.CompilerServices
Imports Zalsavex.NativeMethods

Partial Public Module ModCommun

    Partial Public Class SelectablePanel
        Inherits Panel
        Implements ISelectablePanelInterface

        ''' <summary>
        ''' Only Ctrl alone counts, because ModifierKeys must equal Keys.Control exactly; Ctrl+Shift
        ''' scrolls normally. In zoom mode the base handler is skipped, so the panel does not scroll
        ''' while zooming.
        ''' </summary>
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If Control.ModifierKeys = Keys.Control Then
                RaiseEvent MouseWheelZoom(Me, New MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta))
            Else
                MyBase.OnMouseWheel(e)
            End If
        End Sub

        ''' <summary>
        ''' Lets other controls forward their wheel events here, so they get the same Ctrl-zoom
        ''' handling as the panel itself.
        ''' </summary>
        Public Sub DoMouseWheel(e As MouseEventArgs)
            OnMouseWheel(e)
        End Sub
    End Class

    'Rappel : les résultats du Form sont accessibles via lui-même contrairement à VB6 où c'était toujours un Form1 Global
    Public Class XtraFormDialog
        Inherits XtraForm

        Protected Overrides ReadOnly Property ShowMode() As FormShowMode
            Get
                Return FormShowMode.AsDialog
            End Get
        End Property
        ''' <summary>
        ''' When the helper returns False (Escape), the base handler is not called and the function
        ''' falls through to its default result, False.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As Keys) As Boolean
            If ProcessCmdKeyPourEchapSurDialog(Me, msg, keyData) Then Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    ''' <summary>
    ''' Escape closes the dialog (a modal one returns Cancel) without the base handler (False); any
    ''' other key goes on to the base handler (True).
    ''' </summary>
    Public Function ProcessCmdKeyPourEchapSurDialog(dialogue As Form, ByRef msg As System.Windows.Forms.Message, keyData As Keys) As Boolean
        If keyData <> Keys.Escape Then Return True
        dialogue.Close()
        Return False
    End Function

    ''' <summary>
    ''' Filled asynchronously by the callback below; Récupérées stays False until a reply has been
    ''' parsed, so readers should check it before trusting the other fields.
    ''' </summary>
    Public Class TInfosUtilisateurLicence
        Public Récupérées As Boolean
        Public LicenceOptionCarto As Boolean
        Public LicenceOptionServicesWeb As Boolean
        Public PluginWordPressInstallé As Boolean
        Public DomaineWebDuClient As String
        Public PortUDPLiveWeb As Integer
        Public IdCompteBetrail As String
        Public ApiKeyBetrail As String
        Public IdFédération As String
        Public HébergementRésultatsChezNous As Boolean
        Public DomaineHébergementRésultatsChezNous As String
        Public LoginHébergementRésultats, MdpHébergementRésultats As String
        Public LecteursRFID As List(Of TLecteurRFID)

        Private _callbackRécup As DownloadStringCompletedEventHandler
        ''' <summary>
        ''' Returns without sending anything, and without invoking the callback, when no licence
        ''' owner is set. The owner and order id are each UTF-8 encoded, then Base64 encoded, and
        ''' substituted into the query placeholders.
        ''' </summary>
        Public Sub Récupérer(Optional callback As DownloadStringCompletedEventHandler = Nothing)
            If PropriétaireLicence Is Nothing OrElse PropriétaireLicence.Length = 0 Then Exit Sub
            _callbackRécup = callback
            Dim Bytes() As Byte
            Bytes = System.Text.Encoding.UTF8.GetBytes(PropriétaireLicence)
            Dim sPropriétaireBASE64 As String = Convert.ToBase64String(Bytes)
            ' A missing order id is turned into an empty string on the shared status object, so it
            ' encodes as an empty parameter.
            If StatutLicenceLocation.IdCommande Is Nothing Then StatutLicenceLocation.IdCommande = ""
            Bytes = System.Text.Encoding.UTF8.GetBytes(StatutLicenceLocation.IdCommande)
            Dim IdCommandeBASE64 As String = Convert.ToBase64String(Bytes)
            Dim URL As String = cURLSiteEvnolia & "/inflic?l=%l&c=%c".Replace("%l", sPropriétaireBASE64).Replace("%c", IdCommandeBASE64)
            TraiteURLEvnoliaHTTPSOuPas(URL)
            TéléchargerChaîne(URL, True, "", "", AddressOf CallbackInfosLicenseEtCompteUtilisateur, System.Text.Encoding.UTF8, Nothing, Nothing, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' On a download error it exits before setting Récupérées or forwarding to the caller's
        ''' callback. Example: the reply "Pam3§§1§§§§8080" gives options "Pam", so
        ''' LicenceOptionCarto is True and LicenceOptionServicesWeb is False.
        ''' PluginWordPressInstallé is True, DomaineWebDuClient is "" and PortUDPLiveWeb is 8080.
        ''' </summary>
        Private Sub CallbackInfosLicenseEtCompteUtilisateur(sender As Object, e As DownloadStringCompletedEventArgs)
            If e.Error IsNot Nothing Then Exit Sub
            Dim Essai As String = e.Result
            Dim Bits() As String = Split(Essai, "§§")
            Dim Options As String = Bits(0)
            For i = 0 To 9
                Options = Options.Replace(i.ToString, "")
            Next
            LicenceOptionCarto = Options.ToLower.Contains("pam")
            LicenceOptionServicesWeb = Options.ToLower.Contains("vil")
            If Bits.Length > 1 Then PluginWordPressInstallé = Bits(1) = "1"
            If Bits.Length > 2 Then DomaineWebDuClient = Bits(2)
            ' Val reads only a leading number, so a non-numeric field gives port 0 rather than an
            ' exception.
            If Bits.Length > 3 Then PortUDPLiveWeb = CInt(Val(Bits(3)))
            If Bits.Length > 4 Then IdCompteBetrail = Bits(4)
            If Bits.Length > 5 Then ApiKeyBetrail = Bits(5)
            If Bits.Length > 6 Then
                DomaineHébergementRésultatsChezNous = Bits(6).Trim
                If DomaineHébergementRésultatsChezNous.Length > 0 AndAlso Not DomaineHébergementRésultatsChezNous.StartsWith("http") Then DomaineHébergementRésultatsChezNous = "https://" & DomaineHébergementRésultatsChezNous
            End If
            HébergementRésultatsChezNous = DomaineHébergementRésultatsChezNous IsNot Nothing AndAlso DomaineHébergementRésultatsChezNous.Length > 8
            If Bits.Length > 7 Then LoginHébergementRésultats = Bits(7)
            If Bits.Length > 8 Then MdpHébergementRésultats = Bits(8)
            Récupérées = True
            ' Forwards the original sender and args, so the caller sees the raw reply and can read
            ' the parsed fields.
            If _callbackRécup IsNot Nothing Then _callbackRécup.Invoke(sender, e)
        End Sub
    End Class

    ''' <summary>
    ''' Headers come as lines separated by vbNewLine, each in WebClient's "Name: value" form. Blank
    ''' lines are skipped. The client is disposed only after the awaited download completes.
    ''' </summary>
    Public Async Function TéléchargerChaineAsync(url As String, Optional headers As String = Nothing) As Task(Of String)
        Using wc As New WebClient()
            Dim parts As String()
            If Not String.IsNullOrEmpty(headers) AndAlso headers.Length > 0 Then
                parts = Split(headers, vbNewLine)
                For Each item In parts
                    If item.Trim().Length > 0 Then
                        wc.Headers.Add(item)
                    End If
                Next
            End If
            Return Await wc.DownloadStringTaskAsync(New Uri(url))
        End Using
    End Function

    Public Interface ISelectablePanelInterface
        Event MouseWheelZoom As EventHandler(Of MouseEventArgs)
    End Interface

    ''' <summary>
    ''' Plural categories in ICU naming, used to pick a word form by count.
    ''' </summary>
    Private Enum SélecteurICU
        zero
        one
        two
        few
        many
        other
    End Enum

    ''' <summary>
    ''' Values count from 0 in declaration order, so inserting or reordering members changes the
    ''' numeric value of the later ones.
    ''' </summary>
    Public Enum eCritèresDépartagementClassement
        aucun
        sommeRangs
        rangDuDernierPrisEnCompte
        rangDuPremier
        nombreDeXièmePlacesAuxParEquipesPourGénéral
        meilleurTempsAuTour
        sommeTemps
        tempsPassageDernierTour
        placeAuClassementDeLEtape
        placeAuClassementGénéral
        nbVictoiresEtapes
        nbPremièresPlacesSprintsInter
        plusJeunePremier
        plusVieuxPremier
        nombreParticipations
        centièmesDeSeconde
        nbEtapesTerminées
    End Enum

    Public Enum ePackage
        standard
        expert
        pro
        proParEpreuve
    End Enum

    Public Enum eTypeEtape
        Enligne
        CLM
        CLMEquipes
        Prologue
        Relai
    End Enum

End Module

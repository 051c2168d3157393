Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

''' <summary>
''' Propriétés de l'éditeur TempsBrutEdit : jours proposés, date du premier jour, et conversion du
''' texte affiché en temps brut stocké ("HHhMM'SS,fff", ou "yyyyMMddD" + temps avec saisie du jour).
''' </summary>
Public Class RepositoryItemTempsBrutEdit
    Inherits RepositoryItemTextEdit

    ''' <summary>
    ''' Enregistre l'éditeur "TempsBrutEdit", dont les Properties sont alors de cette classe.
    ''' Un second appel ne change rien.
    ''' </summary>
    Public Shared Sub RegisterTempsBrutEdit()
        EditorRegistry.Register("TempsBrutEdit", GetType(RepositoryItemTempsBrutEdit))
    End Sub

    Public Property Editor As TempsBrutEdit

    Public Property AvecSaisieJour As Boolean

    ''' <summary>
    ''' Date du premier jour : Jours(i) est le jour DateMini + i.
    ''' </summary>
    Public Property DateMini As Date = Date.Today

    ''' <summary>
    ''' Libellés des jours, sans chiffre, pour qu'un temps tout à zéro reste vide.
    ''' </summary>
    Public Property Jours As String() = {"Jour A", "Jour B", "Jour C", "Jour D", "Jour E", "Jour F", "Jour G"}

    Public Property RappelerPréfixe As Boolean

    ''' <summary>
    ''' Vrai pendant que SetHeures écrit une heure partielle ("HH:").
    ''' </summary>
    Public Property SetHeuresEnCours As Boolean

    ''' <summary>
    ''' Nombre de décimales des secondes stockées ; -1 garde celles saisies.
    ''' </summary>
    Public Property NbDécimales As Integer = 3

    ''' <summary>
    ''' Les jours au format yyyyMMdd : DateMini + i jours.
    ''' </summary>
    Public ReadOnly Property JoursFormatés As String()
        Get
            Dim rtn(Jours.Length - 1) As String
            For i = 0 To Jours.Length - 1
                rtn(i) = DateMini.Date.AddDays(i).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
            Next
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Convertit le texte affiché ("H:MM:SS,fff", précédé du libellé du jour et de
    ''' cSéparateurJour avec saisie du jour) en temps brut "HHhMM'SS,fff", précédé de
    ''' "yyyyMMddD" avec saisie du jour. Sans temps, renvoie "". Minutes et secondes ne sont pas
    ''' contrôlées ici.
    ''' </summary>
    Public Function GetTempsBrutPourStockage(valeur As Object) As String

        If valeur Is Nothing OrElse TypeOf valeur Is DBNull Then Return ""
        Dim texte As String = valeur.ToString
        If SetHeuresEnCours Then Return texte

        Dim jour As Integer = 0
        If AvecSaisieJour Then
            Dim trouvé As Boolean = False
            For i = 0 To Jours.Length - 1
                If Jours(i).Length > 0 AndAlso texte.StartsWith(Jours(i)) Then
                    jour = i
                    texte = texte.Substring(Jours(i).Length)
                    trouvé = True
                    Exit For
                End If
            Next
            If Not trouvé AndAlso texte.IndexOf(TempsBrutHelper.cSéparateurJour) >= 0 Then
                texte = texte.Substring(texte.IndexOf(TempsBrutHelper.cSéparateurJour) + 1)
            End If
        End If
        texte = texte.Trim(" "c, CChar(TempsBrutHelper.cSéparateurJour))
        If Not texte Like "*[0123456789]*" Then Return ""

        ' Hours, minutes and seconds, then the fraction after the comma.
        Dim fraction As String = ""
        Dim posVirgule As Integer = texte.IndexOfAny(New Char() {","c, "."c})
        If posVirgule >= 0 Then
            fraction = texte.Substring(posVirgule + 1).Trim
            texte = texte.Substring(0, posVirgule)
        End If
        Dim elts() As String = texte.Split(New Char() {":"c, CChar(TempsBrutHelper.cMasqueHeure), CChar(TempsBrutHelper.cMasqueMinute)})
        Dim hms(2) As String
        For i = 0 To 2
            hms(i) = If(i < elts.Length, elts(i).Trim, "").PadLeft(2, "0"c)
        Next
        If NbDécimales >= 0 Then fraction = fraction.PadRight(NbDécimales, "0"c).Substring(0, NbDécimales)

        Dim rtn As String = hms(0) & TempsBrutHelper.cMasqueHeure & hms(1) & TempsBrutHelper.cMasqueMinute & hms(2)
        If fraction.Length > 0 Then rtn &= TempsBrutHelper.cMasqueSeconde & fraction
        If AvecSaisieJour Then rtn = DateMini.Date.AddDays(jour).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "D" & rtn
        Return rtn

    End Function

End Class

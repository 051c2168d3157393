' Converts, compares and checks time strings such as 01h03'26,45, which may start with an
' eight-digit yyyyMMdd date prefix, and builds them from Date and TimeSpan values. FormateTemps is
' the shared formatter. The parsers find each field from the h, apostrophe and comma markers. The
' module also holds helpers for filter strings, XML saving, accent stripping, placing popup menus,
' application data folders and clearing a WebBrowser, plus a pair for moving a block of selected
' DevExpress grid rows. MonterDescendreItemTable relies on the conditions that
' OkPourMonterOuDescendreSélectionGrille tests: a non-empty, contiguous selection in a grid that
' is not sorted or grouped.
Imports System.Xml
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports System.Globalization
Imports System.Text

Partial Public Module ModCommun

    ''' <summary>
    ''' retourne Vrai si temps1 supérieur à temps2
    ''' </summary>
    Function CompTemps(ByVal temps1 As String, ByVal temps2 As String, Optional ByVal DeuxTempsGarantisNumériques As Boolean = False) As Boolean
        ' Compares field by field (date, hours, minutes, seconds, thousandths) and returns at the
        ' first field that differs, so equal times give False. A field whose marker is missing
        ' counts as 0. Any exception is reported through MsgErreur and also yields False.
        Dim i As Integer, hh As Integer, mm As Integer, ss As Integer, millièmes As Integer
        Dim hh2 As Integer, mm2 As Integer, ss2 As Integer, millièmes2 As Integer
        Dim j As Integer

        Try
            ' Without the flag, a string matching neither "##'##" nor "##h##" ranks above any
            ' time. An invalid temps1 gives True, even when temps2 is invalid too, and an invalid
            ' temps2 gives False. These tests run before the Nothing checks below.
            If Not DeuxTempsGarantisNumériques Then
                If temps1 Like "*##'##*" = False And temps1 Like "*##h##*" = False Then Return True
                If temps2 Like "*##'##*" = False And temps2 Like "*##h##*" = False Then Return False
            End If
            If temps1 Is Nothing Then Return False
            If temps2 Is Nothing Then Return True

            'Si une date fait partie de temps1 ou temps2, on extrait et on compare d'abord les dates
            Dim temps1sansDate As Boolean = temps1.Length <= 15 OrElse temps1.Chars(8) <> "D"
            Dim temps2sansDate As Boolean = temps2.Length <= 15 OrElse temps2.Chars(8) <> "D"
            ' A date prefix is recognised when the string is longer than 15 characters and index 8
            ' holds "D". The eight leading digits compare correctly as text because yyyyMMdd has a
            ' fixed width, so "20170528D01h02'03" beats "20170527D23h00'00" at this step.
            If Not (temps1sansDate AndAlso temps2sansDate) Then
                Dim date1 As String, date2 As String
                If (temps1.Length > 15 AndAlso temps1.Chars(8) = "D") Then
                    date1 = Left(temps1, 8)
                Else
                    date1 = ""
                End If
                If (temps2.Length > 15 AndAlso temps2.Chars(8) = "D") Then
                    date2 = Left(temps2, 8)
                Else
                    date2 = ""
                End If

                ' Dates decide only when both strings carry one. If just one does, its date is
                ' stripped and the times alone are compared.
                If date1 > date2 AndAlso date2.Length > 0 Then Return True
                If date2 > date1 AndAlso date1.Length > 0 Then Return False
                If date1.Length > 0 Then
                    ' Removes the eight date digits and the separator character, leaving only the
                    ' time part.
                    temps1 = Right(temps1, temps1.Length - 9)
                End If
                If date2.Length > 0 Then
                    temps2 = Right(temps2, temps2.Length - 9)
                End If

            End If

            ' Strings shorter than 12 characters go through TempsComplet before the fixed-position
            ' lookups below.
            If temps1.Length < 12 Then temps1 = TempsComplet(temps1)
            If temps2.Length < 12 Then temps2 = TempsComplet(temps2)

            'Comparaison des heures
            i = 2 : If temps1.Chars(i) <> "h"c Then i = temps1.IndexOf("h")
            ' The "h" is expected at index 2 and searched for otherwise, so hours with more than
            ' two digits still parse. Val reads the digits before it, so "01h03'26,45" gives 1.
            If i <> -1 Then hh = Val(Left(temps1, i))
            j = 2 : If temps2.Chars(j) <> "h"c Then j = temps2.IndexOf("h")
            If j <> -1 Then hh2 = Val(Left(temps2, j))
            If hh2 < hh Then Return True
            If hh < hh2 Then Return False

            'Comparaison des minutes
            i = 5 : If temps1.Chars(i) <> "'"c Then i = temps1.IndexOf("'")
            ' Mid is 1-based, so Mid(temps1, i - 1, 2) takes the two characters just before the
            ' apostrophe. With i = 5 it reads "03" from "01h03'26,45".
            If i <> -1 Then mm = Val(Mid(temps1, i - 1, 2))
            j = 5 : If temps2.Chars(j) <> "'"c Then j = temps2.IndexOf("'")
            If j <> -1 Then mm2 = Val(Mid(temps2, j - 1, 2))
            If mm2 < mm Then Return True
            If mm < mm2 Then Return False

            'Comparaison des secondes
            If temps1.Length > i + 1 AndAlso i <> -1 Then ss = Val(Mid(temps1, i + 2, 2))
            ' Seconds are the two characters after the apostrophe (1-based start i + 2), such as
            ' "26". They are read only when the minutes marker was found and the string continues
            ' past it.
            If temps2.Length > j + 1 AndAlso j <> -1 Then ss2 = Val(Mid(temps2, j + 2, 2))
            If ss2 < ss Then Return True
            If ss < ss2 Then Return False

            'Comparaison des fractions de seconde
            i = 8 : If temps1.Chars(i) <> ","c Then i = temps1.IndexOf(",")
            ' The fraction is right-padded to three digits so hundredths and thousandths compare
            ' on one scale. ",45" becomes 450 and ",450" stays 450, so the two are equal.
            If i <> -1 Then
                Dim t As String = Right(temps1, temps1.Length - i - 1)
                While t.Length < 3
                    t = t & "0"
                End While
                millièmes = Val(t)
            End If
            j = 8 : If temps2.Chars(j) <> ","c Then j = temps2.IndexOf(",")
            If j <> -1 Then
                Dim t As String = Right(temps2, temps2.Length - j - 1)
                While t.Length < 3
                    t = t & "0"
                End While
                millièmes2 = Val(t)
            End If
            If millièmes2 < millièmes Then Return True
            If millièmes < millièmes2 Then Return False
            ' When every field is equal, temps1 is not strictly greater.
            Return False

        Catch ex As Exception
            MsgErreur("comptemps - " & ex.Message)
            Return False
        End Try
    End Function

    Function DiffEntreTemps(ByVal temps1 As String, ByVal temps2 As String) As String
        ' Passes the greater time first, whichever way round the arguments come. Both values are
        ' treated as numeric times, so the pattern tests in CompTemps are skipped.
        If CompTemps(temps1, temps2, True) Then
            Return Subtemps(temps1, temps2, False)
        Else
            Return Subtemps(temps2, temps1, False)
        End If
    End Function

    ''' <summary>
    ''' Vérifie si un temps de type 01h03'26,45 ou 01h03'26 est valide (plus petit que 60 minutes et plus petit que 60 secondes)
    ''' </summary>
    ''' <param name="temps"></param>
    Function HeureValide(ByVal temps As String) As Boolean
        ' Only minutes and seconds are bounded; hours are not checked, so "125h10'05" passes and
        ' "01h75'10" fails. A missing apostrophe makes Mid start below 1 and throw, and Nothing
        ' throws on Length; both cases return False.
        Try
            If temps.Length < 12 Then temps = TempsComplet(temps)
            Dim i As Integer
            i = 5 : If temps.Chars(5) <> "'"c Then i = temps.IndexOf("'")
            Dim mm As Integer = Val(Mid(temps, i - 1, 2))
            Dim ss As Integer = Val(Mid(temps, i + 2, 2))
            Return (mm < 60 AndAlso ss < 60)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DateTimeToTemps(ByVal dateheure As Date) As String
        ' The milliseconds of the date are dropped.
        Return FormateTemps(dateheure.Hour, dateheure.Minute, dateheure.Second)
    End Function
    Public Function TimespanToTemps(ByVal valeur As TimeSpan) As String
        ' Days are folded into hours, so a span of 1 day 2 h 5 min gives "26h05'00". Milliseconds
        ' are dropped.
        Return FormateTemps(valeur.Hours + valeur.Days * 24, valeur.Minutes, valeur.Seconds)
    End Function


    ''' <summary>
    ''' formate une chaine de temps à partir des heures, minutes, secondes, centièmes et millièmes
    ''' </summary>
    ''' <param name="heures"></param>
    ''' <param name="minutes"></param>
    ''' <param name="Secondes"></param>
    ''' <param name="centièmes">13/100èmes si valorisé, ignoré si millièmes valorisé</param>
    ''' <param name="millièmes">13/1000èmes si valorisé</param>
    ''' <returns>la chaine de temps au format XXhXX'XX,XX ou XXhXX'XX,XXX si millièmes passé en paramètre</returns>
    Public Function FormateTemps(ByVal heures As Integer, ByVal minutes As Integer, ByVal Secondes As Integer, Optional ByVal centièmes As Integer = -1, Optional ByVal millièmes As Integer = -1) As String
        ' Hours below 100 get two digits and hours of 100 or more are written as they are. A
        ' negative hour falls to Case Else and is written "00h".
        Dim Res As String

        If heures < 10 Then
            Select Case heures
                Case 0
                    Res = "00h"
                Case 1
                    Res = "01h"
                Case 2
                    Res = "02h"
                Case 3
                    Res = "03h"
                Case 4
                    Res = "04h"
                Case 5
                    Res = "05h"
                Case 6
                    Res = "06h"
                Case 7
                    Res = "07h"
                Case 8
                    Res = "08h"
                Case 9
                    Res = "09h"
                Case Else
                    Res = "00h"
            End Select
        ElseIf heures < 100 Then
            ' Writes the tens digit, then the units digit with the "h", so 47 gives "4" then "7h".
            Select Case heures \ 10
                Case 0
                    Res = "0"
                Case 1
                    Res = "1"
                Case 2
                    Res = "2"
                Case 3
                    Res = "3"
                Case 4
                    Res = "4"
                Case 5
                    Res = "5"
                Case 6
                    Res = "6"
                Case 7
                    Res = "7"
                Case 8
                    Res = "8"
                Case 9
                    Res = "9"
                Case Else
                    Res = "0"
            End Select

            Select Case heures Mod 10
                Case 0
                    Res = Res & "0h"
                Case 1
                    Res = Res & "1h"
                Case 2
                    Res = Res & "2h"
                Case 3
                    Res = Res & "3h"
                Case 4
                    Res = Res & "4h"
                Case 5
                    Res = Res & "5h"
                Case 6
                    Res = Res & "6h"
                Case 7
                    Res = Res & "7h"
                Case 8
                    Res = Res & "8h"
                Case 9
                    Res = Res & "9h"
                Case Else
                    Res = Res & "0h"
            End Select
        Else
            Res = heures.ToString & "h"
        End If

        ' Minutes and seconds are zero-padded only below 10, so 5 minutes 7 seconds gives "05'07".
        If minutes < 10 AndAlso Secondes < 10 Then
            Res = Res & "0" & minutes.ToString & "'0" & Secondes.ToString
        ElseIf minutes >= 10 AndAlso Secondes < 10 Then
            Res = Res & minutes.ToString & "'0" & Secondes.ToString
        ElseIf minutes < 10 AndAlso Secondes >= 10 Then
            Res = Res & "0" & minutes.ToString & "'" & Secondes.ToString
        Else
            Res = Res & minutes.ToString & "'" & Secondes.ToString
        End If
        ' Hundredths win when both are given. Hundredths are padded to two digits and thousandths
        ' to three: FormateTemps(1, 3, 26, 5) gives "01h03'26,05" and FormateTemps(1, 3, 26, , 7)
        ' gives "01h03'26,007".
        If centièmes >= 0 Then
            Res = Res & "," & IIf(centièmes < 10, "0", "").ToString & centièmes.ToString
        ElseIf millièmes >= 0 Then
            If millièmes > 99 Then
                Res = Res & "," & millièmes.ToString
            ElseIf millièmes > 9 Then
                Res = Res & ",0" & millièmes.ToString
            Else
                Res = Res & ",00" & millièmes.ToString
            End If
        End If
        Return Res
    End Function

    ''' <summary>
    ''' A partir d'une date, formate le temps associé avec les millièmes
    ''' </summary>
    ''' <param name="dt">Objet date dont on extrait le temps</param>
    ''' <param name="sansLaDate">Si sans la date, n'indique pas la date du temps</param>
    ''' <param name="avecMillièmes">si faux, n'indique pas les millièmes</param>
    ''' <returns>XXhXX'XX,XXXDYYYYMMDD ou XXhXX'XX,XXX si aucun paramètre n'est passé ou les 2 en vrai</returns>
    Function FormateTempsDepuisDate(ByVal dt As Date, Optional ByVal sansLaDate As Boolean = False, Optional ByVal avecMillièmes As Boolean = True) As String
        ' The date prefix is the yyyyMMdd text of dt followed by cSéparateurDateHeure. The time
        ' part from FormateTemps carries no fraction.
        Dim res As String
        If sansLaDate Then
            res = FormateTemps(dt.Hour, dt.Minute, dt.Second)
        Else
            res = dt.ToString("yyyyMMdd") & cSéparateurDateHeure & FormateTemps(dt.Hour, dt.Minute, dt.Second)
        End If
        ' Thousandths appear only when non-zero, so a whole second gets no comma at all. They are
        ' padded to three digits, so 5 ms gives ",005" and 45 ms gives ",045".
        If dt.Millisecond > 0 AndAlso avecMillièmes Then
            res = res & ","
            If dt.Millisecond < 10 Then
                res = res & "00"
            ElseIf dt.Millisecond < 100 Then
                res = res & "0"
            End If
            res = res & dt.Millisecond.ToString
        End If
        Return res
    End Function

    ''' <summary>
    ''' Convertit une date en une chaine de temps au format Zalsavex
    ''' </summary>
    ''' <param name="dt">Date à convertir</param>
    ''' <param name="sansLaDate">True pour enlever la date dans la chaine</param>
    ''' <param name="avecMillièmes">True pour afficher les millièmes</param>
    Function ToTempsZalsavex(ByVal dt As Date, Optional ByVal sansLaDate As Boolean = False, Optional ByVal avecMillièmes As Boolean = True, Optional ByVal séparateursInternationaux As Boolean = False) As String
        ' Builds the same string as FormateTempsDepuisDate, then may rewrite its separators.
        Dim res As String
        If sansLaDate Then
            res = FormateTemps(dt.Hour, dt.Minute, dt.Second)
        Else
            res = dt.ToString("yyyyMMdd") & cSéparateurDateHeure & FormateTemps(dt.Hour, dt.Minute, dt.Second)
        End If
        If dt.Millisecond > 0 AndAlso avecMillièmes Then
            res = res & ","
            If dt.Millisecond < 10 Then
                res = res & "00"
            ElseIf dt.Millisecond < 100 Then
                res = res & "0"
            End If
            res = res & dt.Millisecond.ToString
        End If
        If séparateursInternationaux Then
            ' Replace works on the whole string, date part included; "01h02'03,045" becomes
            ' "01:02:03.045".
            Return res.Replace("h", ":").Replace("'", ":").Replace(",", ".")
        Else
            Return res
        End If
    End Function


    ''' <summary>
    ''' extrait une date+heure à partir d'une chaine de temps
    ''' </summary>
    ''' <param name="temps">chaine de temps de la forme : 20170528D01h02'03,990 ou 01h02'03,990 ou 01h02'03</param>
    ''' <param name="valeurDateJour">si la date n'est pas présente dans la chaine de temps, valeur de la date retournée , valeur actuelle si non passée</param>
    ''' <returns>date + heure extraite de la chaine de temps ou valeur nulle si l'extraction est impossible</returns>
    Function GetDateDepuisChaineTemps(ByVal temps As String, Optional ByVal valeurDateJour As Date = cDateNulle) As Date
        ' Day, month and year start from valeurDateJour or today. They are overwritten only when
        ' the string has an eight-digit date prefix with "D" at index 8.
        Try
            Dim jour As Integer, mois As Integer, an As Integer
            ' cDateNulle marks "not given", so passing exactly that date falls back to today.
            If valeurDateJour <> cDateNulle Then
                jour = valeurDateJour.Day
                mois = valeurDateJour.Month
                an = valeurDateJour.Year
            Else
                jour = Today.Day
                mois = Today.Month
                an = Today.Year
            End If

            If temps.Length > 15 AndAlso temps.Chars(8) = "D" Then
                an = Val(Left(temps, 4))
                mois = Val(temps.Substring(4, 2))
                jour = Val(temps.Substring(6, 2))
                ' Drops the date digits and the separator so the time part starts at index 0.
                temps = temps.Substring(9, temps.Length - 9)
            End If

            ' InStr is 1-based, so Left(temps, p1 - 1) is everything before "h". Minutes, seconds
            ' and fraction are then read at fixed offsets 1, 4 and 7 after it, skipping the
            ' apostrophe and the comma.
            Dim p1 As Integer = InStr(temps, "h")
            Dim h As Integer = Val(Left(temps, p1 - 1))
            Dim m As Integer = Val(Mid(temps, p1 + 1, 2))
            Dim s As Integer = Val(Mid(temps, p1 + 4, 2))
            Dim ms As String = Mid(temps, p1 + 7, 3)
            Dim res As New Date(an, mois, jour, h, m, s)
            Dim resM As Integer = 0
            If ms <> "000" Then
                ' Each fraction digit is weighted 100, 10 and 1 in turn, so "99" gives 900 + 90 =
                ' 990 ms and "5" gives 500 ms. A missing fraction leaves an empty string and 0 ms.
                Dim padm As Integer = 100
                For i As Integer = 0 To ms.Length - 1
                    If ms.Chars(i) <> "0" Then
                        resM += Val(ms.Chars(i)) * padm
                    End If
                    padm = padm / 10
                Next
            End If

            If resM > 0 Then
                res = res.AddMilliseconds(resM)
            End If
            Return res
        Catch ex As Exception
            ' An unreadable string or an out-of-range field, such as month 13 or minute 75, makes
            ' a call or the Date constructor throw. Nothing then becomes the default Date value, 1
            ' January of year 1.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' extrait un TimeSpan à partir d'une chaine de temps
    ''' </summary>
    ''' <param name="temps">chaine de temps de la forme : 01h02'03,990</param>
    ''' <returns>timespan</returns>
    Function GetTimeSpanDepuisChaineTemps(ByVal temps As String) As TimeSpan
        Try
            ' No date prefix is handled here. Hours are not limited to 23, since TimeSpan accepts
            ' larger values: "26h00'00" gives a span of 1 day 2 hours.
            Dim p1 As Integer = InStr(temps, "h")
            Dim h As Integer = Val(Left(temps, p1 - 1))
            Dim m As Integer = Val(Mid(temps, p1 + 1, 2))
            Dim s As Integer = Val(Mid(temps, p1 + 4, 2))
            ' The fraction is read as thousandths: ",9" gives 900 ms and ",99" gives 990 ms.
            Dim ms As Integer = Val(Left(Mid(temps, p1 + 7, 3) & "00", 3))
            Return New TimeSpan(0, h, m, s, ms)
        Catch ex As Exception
            ' Nothing here becomes TimeSpan.Zero, which cannot be told apart from a parsed
            ' "00h00'00".
            Return Nothing
        End Try
    End Function

    Sub EcrireDocXML_Unicode(ByVal doc As XmlDocument, ByVal fichier As String)
        ' Opening the writer on the path creates or overwrites the file, encoded as UTF-8. Close
        ' flushes the content to disk.
        Dim tw As New XmlTextWriter(fichier, System.Text.Encoding.UTF8)
        doc.Save(tw)
        tw.Close()
    End Sub

    Function QuotedStrFiltre(ByVal chaîne As String) As String
        ' Wraps the text in single quotes and doubles any inner quotes, so O'Neil gives 'O''Neil'.
        ' Nothing gives an empty quoted literal.
        If chaîne Is Nothing Then Return "''"
        If chaîne.Contains("'") Then
            Return "'" & chaîne.Replace("'", "''") & "'"
        Else
            Return "'" & chaîne & "'"
        End If
    End Function
    Function RemplaceChaineValeurFiltre(ByVal sFiltre As String, ByVal sColonne As String, ByVal sAncienneValeur As String, ByVal sNouvelleValeur As String) As String
        ' Tries three spellings of the column in turn: the bare name, the name in brackets, then
        ' the literal text [{3}]. For each spelling, equality, inequality and LIKE comparisons
        ' against the old quoted value are rewritten to the new one.
        If sFiltre Is Nothing Then Return sFiltre
        sAncienneValeur = QuotedStrFiltre(sAncienneValeur)
        sNouvelleValeur = QuotedStrFiltre(sNouvelleValeur)
        For i As Integer = 1 To 3
            If i = 2 Then sColonne = "[" & sColonne & "]"
            If i = 3 Then sColonne = "[{3}]"

            sFiltre = sFiltre.Replace(sColonne & " = " & sAncienneValeur, sColonne & " = " & sNouvelleValeur)
            ' Compact forms without spaces are rewritten with spaced operators, and a lowercase
            ' like becomes uppercase LIKE. With column Nom, old value A and new value B,
            ' "[Nom]='A'" becomes "[Nom] = 'B'".
            sFiltre = sFiltre.Replace(sColonne & "=" & sAncienneValeur, sColonne & " = " & sNouvelleValeur)

            sFiltre = sFiltre.Replace(sColonne & " <> " & sAncienneValeur, sColonne & " <> " & sNouvelleValeur)
            sFiltre = sFiltre.Replace(sColonne & "<>" & sAncienneValeur, sColonne & " <> " & sNouvelleValeur)

            sFiltre = sFiltre.Replace(sColonne & " LIKE " & sAncienneValeur, sColonne & " LIKE " & sNouvelleValeur)
            sFiltre = sFiltre.Replace(sColonne & " like " & sAncienneValeur, sColonne & " LIKE " & sNouvelleValeur)
        Next
        Return sFiltre
    End Function

    Function RemoveDiacritics(ByVal s As String) As String
        ' This function will return a string if you pass it a string that contains diacritics 
        ' For example if you send it a string "héllo" it will return the string "hello" 
        ' To do this, it decomposes the string into its separate unicode characters, 
        ' then it filters out the diacritics. 
        ' The resultant string is then returned. 
        Dim output As New StringBuilder()
        Dim sFormD As String
        sFormD = s.Normalize(NormalizationForm.FormD)
        For i As Integer = 0 To sFormD.Length - 1
            Dim c As Char = sFormD(i)
            ' Only NonSpacingMark characters are dropped, and the result is not recomposed. Other
            ' characters that FormD splits therefore stay split. A Nothing argument throws on
            ' Normalize.
            If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then
                output.Append(c)
            End If
        Next
        Return output.ToString()
    End Function

    Function OkPourMonterOuDescendreSélectionGrille(ByVal grille As GridView, ByVal monter As Boolean) As Boolean
        Try
            ' Moving is refused when the grid is sorted or grouped or shows an active filter,
            ' since the visible order then need not follow the data-source order. A filter whose
            ' panel is set to Never does not block it.
            If grille.SortedColumns.Count > 0 OrElse grille.GroupedColumns.Count > 0 OrElse (grille.ActiveFilter.Count > 0 AndAlso grille.OptionsView.ShowFilterPanelMode <> ShowFilterPanelMode.Never) Then
                Return False
            End If
            Dim lstIndexItems As New List(Of Integer)
            For Each rowhandle As Integer In grille.GetSelectedRows
                lstIndexItems.Add(grille.GetDataSourceRowIndex(rowhandle))
            Next

            lstIndexItems.Sort()

            ' Also refused for an empty selection, for a block already at the top when moving up
            ' or at the bottom when moving down, and for any gap: indices 3, 4, 5 pass, while 3, 5
            ' fail.
            If lstIndexItems.Count = 0 Then Return False
            If monter AndAlso lstIndexItems(0) = 0 Then Return False
            If (Not monter) AndAlso lstIndexItems(lstIndexItems.Count - 1) = grille.DataRowCount - 1 Then Return False
            For i As Integer = 1 To lstIndexItems.Count - 1
                If lstIndexItems(i) <> lstIndexItems(i - 1) + 1 Then Return False
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Expects the contiguous selection that OkPourMonterOuDescendreSélectionGrille checks for.
    ''' Each selected row is copied column by column into a new DataRow, the originals are removed,
    ''' and the copies are inserted one position higher or lower. The original DataRow objects leave
    ''' the table, so references to them held elsewhere no longer point into it.
    ''' </summary>
    Sub MonterDescendreItemTable(ByVal grille As GridView, ByVal dataTable As DataTable, ByVal monter As Boolean)
        Dim lstIndexItems As New List(Of Integer)
        For Each rowhandle As Integer In grille.GetSelectedRows
            lstIndexItems.Add(grille.GetDataSourceRowIndex(rowhandle))
        Next

        lstIndexItems.Sort()

        Dim lstRowsDelete As New List(Of DataRow)
        Dim lstRowsInsert As New List(Of DataRow)
        For Each indexItem As Integer In lstIndexItems
            Dim row As DataRow = dataTable.Rows(indexItem)
            Dim row2 As DataRow = dataTable.NewRow
            For Each col As DataColumn In dataTable.Columns
                row2(col) = row(col)
            Next
            lstRowsDelete.Add(row)
            lstRowsInsert.Add(row2)
        Next

        grille.BeginUpdate()

        For Each row As DataRow In lstRowsDelete
            dataTable.Rows.Remove(row)
        Next

        Dim i As Integer = 0
        For Each row As DataRow In lstRowsInsert
            Dim index As Integer
            If monter Then
                ' Indices count after the removal. Moving rows 3, 4, 5 up inserts the copies at 2,
                ' 3, 4, which pushes the old row 2 to index 5. Moving them down inserts at 4, 5,
                ' 6, after the old row 6 has slid to index 3.
                index = lstIndexItems(0) + i - 1
            Else
                index = lstIndexItems(0) + i + 1
            End If
            dataTable.Rows.InsertAt(row, index)
            i += 1
        Next

        grille.RefreshData()

        grille.EndUpdate()

        ' The selection is rebuilt from the copies by mapping each visible row handle back to its
        ' data-source row. A single moved row also gets the focus, and the scan stops once as many
        ' rows are selected as were moved. Errors on any one row are ignored.
        grille.ClearSelection()

        For i = 0 To grille.DataRowCount - 1
            Try
                Dim row As DataRow = dataTable.Rows(grille.GetDataSourceRowIndex(i))
                If lstRowsInsert.Contains(row) Then
                    grille.SelectRow(i)
                    If lstIndexItems.Count = 1 Then grille.FocusedRowHandle = i
                    grille.MakeRowVisible(i, False)
                    If grille.GetSelectedRows.Length = lstRowsInsert.Count Then Exit For
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    Sub PopupMenu(ByVal aMenu As DevExpress.XtraBars.PopupMenu, ByVal controleOrigine As Control)
        ' Opens the menu just under the control, using LocationControle for the position of its
        ' top-left corner.
        aMenu.ShowPopup(New Point(LocationControle(controleOrigine).X, LocationControle(controleOrigine).Y + controleOrigine.Height))
    End Sub
    Sub PopupMenu(ByVal aMenu As ContextMenuStrip, ByVal controleOrigine As Control)
        aMenu.Show(New Point(LocationControle(controleOrigine).X, LocationControle(controleOrigine).Y + controleOrigine.Height))
    End Sub
    Function LocationControle(ByVal aControle As Control) As Point
        ' Adds the Left and Top of the control and of each parent. For every Form in the chain it
        ' also adds the gap between outer size and client size (borders and title bar). The
        ' top-level form's Left and Top are screen coordinates, so the sum is used as a screen
        ' position.
        LocationControle = Nothing
        LocationControle.X = aControle.Left
        LocationControle.Y = aControle.Top

        Dim parent As Control = aControle.Parent
        Do While parent IsNot Nothing
            LocationControle.X += parent.Left
            LocationControle.Y += parent.Top
            If TypeOf parent Is Form Then
                Dim parentFiche As Form = parent
                LocationControle.Y += parentFiche.Height - parentFiche.ClientSize.Height
                LocationControle.X += parentFiche.Width - parentFiche.ClientSize.Width
            End If
            parent = parent.Parent
        Loop
    End Function

    Function GetDossierAppData() As String
        ' Returns the per-user application data folder plus a fixed subfolder, with a trailing
        ' backslash so a file name can be appended directly.
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Zalsavex\"
    End Function
    Function GetDossierAppDataCommun() As String
        ' Same layout under the machine-wide common application data folder, shared by all users.
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Zalsavex\"
    End Function

    Sub VidageWB(ByVal wb As WebBrowser, Optional ByVal modeEdge As Boolean = False, Optional ByVal sansDoEvents As Boolean = False)
        Try
            ' The Edge variant loads a tiny document whose X-UA-Compatible meta asks the control
            ' for its newest document mode; otherwise about:blank is loaded. DoEvents then lets
            ' pending window messages run. Any exception is ignored.
            If modeEdge Then
                wb.Navigate("about:<!doctype html><meta http-equiv=""X-UA-Compatible"" content=""IE=edge"">")
            Else
                wb.Navigate("about:blank")
            End If
            wb.Refresh()
            Application.DoEvents()
        Catch ex As Exception
        End Try

    End Sub

    Function ContainsUnicodeCharacter(ByVal s As String) As Boolean
        ' Returns True at the first character whose code is above 255, outside the Latin-1 range.
        ' An empty string gives False.
        For Each c As Char In s
            ' AscW gives the character's own code, whatever the current ANSI code page.
            If AscW(c) > 255 Then Return True
        Next
        Return False
    End Function

End Module

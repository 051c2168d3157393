' Two services for the rest of the program. The first is UI translation: InitLocalisation fills
' Traducs from a per-executable language file and sets Localisé, and the Internationalisation
' overloads walk WinForms and DevExpress controls, bar managers and ribbons, replacing any caption
' whose text parses as an integer with ChargerChaîne of that integer. The second is arithmetic on
' time strings of the canonical 12-character form "HHhMM'SS,mmm", which may carry an 8-character
' date prefix followed by 'D' at index 8. Addtemps, Subtemps and MêmeTemps strip that prefix, and
' Addtemps and MêmeTemps normalise short forms through TempsComplet before computing.
Imports Zalsavex.CustomEditors
Imports System.Management
Imports DevExpress.XtraEditors

Partial Public Module ModCommun

#Region "Déclarations"

#End Region ' Déclarations

#Region "Internationalisation"

#Region "Sub"

    ''' <summary>
    ''' Recursive walk over a control tree. Each control first gets its type-specific handling, then
    ''' the generic Text replacement, then its children are visited.
    ''' </summary>
    Public Sub Internationalisation(Controls As Control.ControlCollection)
        Try

            For Each ctl As Control In Controls
                ' Continue For skips both the Text replacement and the recursion, so numeric
                ' editors keep their numeric value and their children are not visited.
                If TypeOf ctl Is NumericUpDown Then
                    Continue For
                ElseIf TypeOf ctl Is DevExpress.XtraEditors.SpinEdit Then
                    Continue For
                ElseIf TypeOf ctl Is ComboBox Then
                    ' Only items whose ToString parses as an integer are replaced, so
                    ' already-translated or free-text items stay as they are. The ComboBox's own
                    ' Text then still goes through the generic check below.
                    With CType(ctl, ComboBox)
                        Dim i As Integer
                        For ii = 0 To .Items.Count - 1
                            If Integer.TryParse(.Items(ii).ToString, i) Then
                                .Items(ii) = ChargerChaîne(i)
                            End If
                        Next
                    End With
                ElseIf TypeOf ctl Is DevExpress.XtraEditors.ComboBoxEdit Then
                    With CType(ctl, DevExpress.XtraEditors.ComboBoxEdit)
                        Dim i As Integer
                        For ii = 0 To .Properties.Items.Count - 1
                            If Integer.TryParse(.Properties.Items(ii).ToString, i) Then
                                .Properties.Items(ii) = ChargerChaîne(i)
                            End If
                        Next
                    End With
                ElseIf TypeOf ctl Is DevExpress.XtraGrid.GridControl Then
                    With CType(ctl, DevExpress.XtraGrid.GridControl)
                        ' BeginUpdate and EndUpdate bracket the caption changes so the grid is
                        ' repainted once rather than once per column.
                        .BeginUpdate()
                        ' Only GridView and CardView main views are handled. Columns of any other
                        ' view keep their captions.
                        If TypeOf .MainView Is DevExpress.XtraGrid.Views.Grid.GridView Then
                            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = .MainView
                            Dim i As Integer
                            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
                                ' Caption and CustomizationCaption are tested separately, so
                                ' either one can be a key without the other.
                                If Integer.TryParse(col.Caption, i) Then col.Caption = ChargerChaîne(i)
                                If Integer.TryParse(col.CustomizationCaption, i) Then col.CustomizationCaption = ChargerChaîne(i)
                            Next
                        ElseIf TypeOf .MainView Is DevExpress.XtraGrid.Views.Card.CardView Then
                            Dim cv As DevExpress.XtraGrid.Views.Card.CardView = .MainView
                            Dim i As Integer
                            For Each col As DevExpress.XtraGrid.Columns.GridColumn In cv.Columns
                                If Integer.TryParse(col.Caption, i) Then col.Caption = ChargerChaîne(i)
                                If Integer.TryParse(col.CustomizationCaption, i) Then col.CustomizationCaption = ChargerChaîne(i)
                            Next
                        End If
                        .EndUpdate()
                    End With
                ElseIf TypeOf ctl Is DevExpress.XtraBars.Ribbon.BackstageViewControl Then
                    ' Only tab items and button items of the backstage view are translated. Any
                    ' other item type is left untouched.
                    For Each itm In CType(ctl, DevExpress.XtraBars.Ribbon.BackstageViewControl).Items
                        If TypeOf itm Is DevExpress.XtraBars.Ribbon.BackstageViewTabItem Then
                            With CType(itm, DevExpress.XtraBars.Ribbon.BackstageViewTabItem)
                                Dim i As Integer
                                If Integer.TryParse(.Caption, i) Then .Caption = ChargerChaîne(i)
                            End With
                        ElseIf TypeOf itm Is DevExpress.XtraBars.Ribbon.BackstageViewButtonItem Then
                            With CType(itm, DevExpress.XtraBars.Ribbon.BackstageViewButtonItem)
                                Dim i As Integer
                                If Integer.TryParse(.Caption, i) Then .Caption = ChargerChaîne(i)
                            End With
                        End If
                    Next
                ElseIf TypeOf ctl Is DevExpress.XtraEditors.TextEdit OrElse TypeOf ctl Is TextBox Then
                    Continue For
                End If
                ' Generic case: a label whose Text is "125" becomes ChargerChaîne(125). A control
                ' that genuinely displays an integer is replaced as well.
                If Not ctl.Text Is Nothing AndAlso ctl.Text.Length > 0 Then
                    Dim i As Integer
                    If Integer.TryParse(ctl.Text, i) Then ctl.Text = ChargerChaîne(i)
                End If
                ' Children are processed with layout suspended, so moving captions does not
                ' trigger a relayout per child.
                If ctl.Controls.Count > 0 Then
                    ctl.SuspendLayout()
                    Internationalisation(ctl.Controls)
                    ctl.ResumeLayout()
                End If
            Next
        Catch ex As Exception
            ' An exception ends the walk of this collection at the failing control. A failure in a
            ' nested call is caught there, and the outer loop carries on with the next sibling.
            MsgErreur("Internationalisation - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Translates the Caption and Hint of every item registered in the bar manager.
    ''' Integer.TryParse returns False for Nothing, so items without a caption or hint are skipped.
    ''' </summary>
    Public Sub Internationalisation(bm As DevExpress.XtraBars.BarManager)
        Dim i As Integer
        For Each bItm As DevExpress.XtraBars.BarItem In bm.Items
            If Integer.TryParse(bItm.Caption, i) Then bItm.Caption = ChargerChaîne(i)
            If Integer.TryParse(bItm.Hint, i) Then bItm.Hint = ChargerChaîne(i)
        Next
    End Sub

    ''' <summary>
    ''' Translates ribbon page and group texts, both directly under the ribbon and inside page
    ''' categories, then every bar item's Caption and Hint. Pass suspendLayoutDéjàFait when the
    ''' caller has already suspended layout, to avoid a nested suspend and resume. The Finally
    ''' resumes layout even when an exception propagates to the caller.
    ''' </summary>
    Public Sub Internationalisation(rb As DevExpress.XtraBars.Ribbon.RibbonControl, Optional suspendLayoutDéjàFait As Boolean = False)
        If Not suspendLayoutDéjàFait Then rb.SuspendLayout()
        Dim i As Integer
        Try
            For Each rp As DevExpress.XtraBars.Ribbon.RibbonPage In rb.Pages
                If Integer.TryParse(rp.Text, i) Then rp.Text = ChargerChaîne(i)
                For Each rg As DevExpress.XtraBars.Ribbon.RibbonPageGroup In rp.Groups
                    If Integer.TryParse(rg.Text, i) Then rg.Text = ChargerChaîne(i)
                Next
            Next
            For Each rc As DevExpress.XtraBars.Ribbon.RibbonPageCategory In rb.PageCategories
                For Each rp As DevExpress.XtraBars.Ribbon.RibbonPage In rc.Pages
                    If Integer.TryParse(rp.Text, i) Then rp.Text = ChargerChaîne(i)
                    For Each rg As DevExpress.XtraBars.Ribbon.RibbonPageGroup In rp.Groups
                        If Integer.TryParse(rg.Text, i) Then rg.Text = ChargerChaîne(i)
                    Next
                Next
            Next
            For Each bItm As DevExpress.XtraBars.BarItem In rb.Items
                If Integer.TryParse(bItm.Caption, i) Then bItm.Caption = ChargerChaîne(i)
                If Integer.TryParse(bItm.Hint, i) Then bItm.Hint = ChargerChaîne(i)
            Next
        Finally
            If Not suspendLayoutDéjàFait Then rb.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Language resolution order: lg.txt in the app-data folder, then My.Settings.langue, then
    ''' setup.lg.txt in the resources folder. An empty or "fr" result loads nothing. Localisé is
    ''' False on entry and becomes True only once a language file has been opened and read.
    ''' </summary>
    Public Sub InitLocalisation(Optional nomExeForcé As String = Nothing, Optional nePasRéinitialiser As Boolean = False)
        Localisé = False
        ' ClavierFrançais is True only when the keyboard layout id equals 1036.
        ClavierFrançais = My.Application.Culture.KeyboardLayoutId = 1036
        LangueDroiteAGauche = My.Application.Culture.TextInfo.IsRightToLeft
        ' With nePasRéinitialiser set, a second file is layered on the first: its keys are
        ' assigned over existing entries and the other entries remain.
        If nePasRéinitialiser = False Then Traducs.Clear()
        Dim nomFich As String = ""
        Try
            Dim langueExe As String = My.Settings.langue
            Try
                ' Niaiseries de developpeurs : Si installeur a écrit un fichier lg.txt dans le dossier appData\Local\<nomExe> il force le choix d'une langue
                ' pour au moins l'utilisateur logué, afin qu'il ne soit pas oblié de le refaire
                Dim f0 As String = System.IO.Path.Combine(GetDossierAppData, "lg.txt")
                ' The language found here is written back to My.Settings.langue, which the file
                ' lookup below reads. Read errors are ignored and leave the setting's value in
                ' place.
                If System.IO.File.Exists(f0) Then
                    langueExe = System.IO.File.ReadAllText(f0)
                    If Not langueExe Is Nothing Then langueExe = langueExe.Trim
                    My.Settings.langue = langueExe
                End If
            Catch ex As Exception

            End Try
            If langueExe Is Nothing Then langueExe = ""
            If langueExe.Length = 0 Then
                ' Le programme s'installes en prenant la langue mentionnée dans le fichier setup.lg.txt
                Dim f0 As String = System.IO.Path.Combine(My.Application.DossierRessources, "setup.lg.txt")
                If FichierExiste(f0) Then
                    ' The setup file's value is trimmed and upper-cased before being stored, for
                    ' example " de " becomes "DE".
                    Dim lg As String = System.IO.File.ReadAllText(f0).Trim.ToUpper
                    My.Settings.langue = lg
                    langueExe = lg
                End If
            End If

            ' A forced name such as "Outil.exe" is reduced to "Outil"; otherwise the assembly name
            ' is used.
            Dim nomExe As String = nomExeForcé
            If nomExe Is Nothing Then
                nomExe = My.Application.Info.AssemblyName
            Else
                nomExe = System.IO.Path.GetFileNameWithoutExtension(nomExe)
            End If

            ' For nomExe "Outil" and language "DE", the file "Outil.lang.DE.txt" in
            ' DossierRessources is tried first, then "Outil.lang.EN.txt". If neither exists, the
            ' setting becomes "FR" and the sub returns with Localisé still False.
            If langueExe.Length > 0 AndAlso langueExe.ToLower <> "fr" Then
                nomFich = System.IO.Path.Combine(My.Application.DossierRessources, nomExe & ".lang." & My.Settings.langue & ".txt")
                If Not FichierExiste(nomFich) Then
                    My.Settings.langue = "EN"
                    nomFich = System.IO.Path.Combine(My.Application.DossierRessources, nomExe & ".lang." & My.Settings.langue & ".txt")
                    If Not FichierExiste(nomFich) Then
                        My.Settings.langue = "FR"
                        Exit Sub
                    End If
                End If
            Else
                My.Settings.langue = "FR"
                Exit Sub
            End If
            ' Each line is "key=text". The key is Val of the part before the first '=', and the
            ' text is everything after it, so "125=Save = OK" gives entry 125 "Save = OK". Lines
            ' with no '=' or starting with '=' are skipped, and a bad line only skips itself.
            Dim fichLngue As New System.IO.StreamReader(nomFich)
            Dim ligneLue As String = fichLngue.ReadLine
            Dim posEgal As Integer
            Try
                Do Until ligneLue Is Nothing
                    Try
                        posEgal = ligneLue.IndexOf("="c)
                        If posEgal > 0 Then Traducs(Val(Left(ligneLue, posEgal))) = Right(ligneLue, ligneLue.Length - posEgal - 1)
                    Catch ex As Exception

                    End Try
                    ligneLue = fichLngue.ReadLine
                Loop
            Finally
                ' Localisé is set True even if reading stops early. Any failure to open the file
                ' is swallowed by the outer Catch, which leaves Localisé False.
                Localisé = True
                Try
                    fichLngue.Close()
                Catch ex As Exception

                End Try
            End Try
        Catch ex As Exception

        End Try
    End Sub

#End Region ' Sub

#Region "Fonctions"

#Region "Addtemps"

    ''' <summary>
    ''' In points mode the two values are added as numbers. Otherwise both inputs lose any date
    ''' prefix and are completed to the canonical form, then split on 'h', apostrophe and comma, and
    ''' added with carries. Example: "00h59'59,600" plus "00h00'00,500" gives 1100 ms, so 100 with a
    ''' carry of 1, then 60 s becomes 0 with a carry, 60 min becomes 0 with a carry, and the result
    ''' is 1 h 0 min 0 s 100 ms. The result never carries a date.
    ''' </summary>
    Public Function Addtemps(temps1 As String, temps2 As String) As String
        Try
            If Epreuve.APoints Then
                Return Val(temps1) + Val(temps2)
            End If
            ' A date prefix is 8 characters plus 'D', so dropping the first 9 characters leaves
            ' the time part.
            If temps1.Length > 15 AndAlso temps1.Chars(8) = "D"c Then
                temps1 = Right(temps1, temps1.Length - 9)
            End If
            If temps2.Length > 15 AndAlso temps2.Chars(8) = "D"c Then
                temps2 = Right(temps2, temps2.Length - 9)
            End If
            If temps1.Length < 12 Then temps1 = TempsComplet(temps1)
            If temps2.Length < 12 Then temps2 = TempsComplet(temps2)
            Dim h1 As Integer
            Dim h2 As Integer
            Dim mn1 As Integer
            Dim mn2 As Integer
            Dim s1 As Integer
            Dim s2 As Integer
            Dim inc As Integer
            Dim temps1Arr As String() = temps1.Split("h"c, "'"c, ","c)
            Dim temps2Arr As String() = temps2.Split("h"c, "'"c, ","c)
            h1 = Val(temps1Arr(0))
            h2 = Val(temps2Arr(0))
            mn1 = Val(temps1Arr(1))
            mn2 = Val(temps2Arr(1))
            If temps1Arr.Length > 2 Then s1 = Val(temps1Arr(2))
            If temps2Arr.Length > 2 Then s2 = Val(temps2Arr(2))
            Dim m1 As Integer
            If temps1Arr.Length > 3 Then m1 = Val(temps1Arr(3))
            Dim m2 As Integer
            If temps2Arr.Length > 3 Then m2 = Val(temps2Arr(3))
            m1 = m1 + m2
            ' Only this first carry can set inc. Later steps always reassign it.
            If m1 > 999 Then
                inc = 1
                m1 = m1 - 1000
            End If
            s1 = s1 + s2 + inc
            If s1 > 59 Then
                inc = 1
                s1 = s1 - 60
            Else
                inc = 0
            End If
            mn1 = mn1 + mn2 + inc
            If mn1 > 59 Then
                inc = 1
                mn1 = mn1 - 60
            Else
                inc = 0
            End If
            h1 = h1 + h2 + inc
            Return FormateTemps(h1, mn1, s1, -1, m1)
        Catch ex As Exception
            ' On failure the error is shown and an empty string is returned, so callers must
            ' handle "".
            MsgErreur("addtemps - " & temps1 & ", " & temps2 & vbCrLf & ex.ToString)
            Return ""
        End Try
    End Function

#End Region ' Addtemps

#Region "MêmeTemps"

    ''' <summary>
    ''' Date prefixes are only stripped, never compared, so the same time on two different dates
    ''' counts as equal.
    ''' </summary>
    Public Function MêmeTemps(temps1 As String, temps2 As String) As Boolean
        Dim avecDate1 As Boolean = temps1.Length > 15 AndAlso temps1.Chars(8) = "D"c
        Dim avecDate2 As Boolean = temps2.Length > 15 AndAlso temps2.Chars(8) = "D"c
        If avecDate1 OrElse avecDate2 Then
            Dim d1 As String = If(avecDate1, Left(temps1, 8), "")
            Dim d2 As String = If(avecDate2, Left(temps2, 8), "")
            If d1.Length > 0 Then temps1 = Right(temps1, temps1.Length - 9)
            If d2.Length > 0 Then temps2 = Right(temps2, temps2.Length - 9)
        End If
        Return TempsComplet(temps1) = TempsComplet(temps2)
    End Function

#End Region ' MêmeTemps

#Region "TempsComplet"

    ''' <summary>
    ''' Expands short time strings to the 12-character form. Strings longer than 12, such as dated
    ''' ones, are returned unchanged.
    ''' </summary>
    Public Function TempsComplet(temps As String) As String
        Dim lTemps As Integer = temps.Length
        If lTemps > 12 Then Return temps
        Try
            Select Case lTemps
                Case 0
                    ' An empty input gives the zero time. Known short shapes are padded directly:
                    ' "01h23'45" gives "01h23'45,000", "01h23" gives "01h23'00,000", "23'45" gives
                    ' "00h23'45,000" and "01" gives "01h00'00,000". A length-8 or length-5 input
                    ' that fails its check falls through to the alignment below.
                    Return cTempsNulComplet
                Case 8
                    If temps.Chars(5) = "'"c Then Return temps & ",000"
                Case 5
                    If temps.Chars(2) = "h"c Then Return temps & "'00,000"
                    If temps.Chars(2) = "'"c Then Return "00h" & temps & ",000"
                Case 2
                    Return temps & "h00'00,000"
                Case Else
            End Select
            TempsComplet = cTempsNulComplet
            If TempsComplet Is Nothing Then TempsComplet = "00h00'00,000"
            ' The input is aligned on its minutes apostrophe, which sits at 1-based position 6 in
            ' the template. For example "34'56,7" has its apostrophe at 3, so it is written from
            ' position 4 and gives "00h34'56,700"; "1h23'45" is written from position 2.
            Dim posApostropheModèle As Integer = 6
            Dim lTempsCopie As Integer = 12
            Dim position As Integer = 6
            ' With no apostrophe, IndexOf returns -1 and position becomes 0, so the text is
            ' written from position 7. For example "45,678" gives "00h00'45,678".
            If Mid(temps, position, 1) <> "'" Then position = temps.IndexOf("'") + 1
            Dim posTempsComplet As Integer = posApostropheModèle - position
            If posTempsComplet > 0 Then
                ' The Mid statement never changes the target's length, so TempsComplet stays 12
                ' characters whatever is copied.
                Mid(TempsComplet, posTempsComplet + 1, lTempsCopie) = Mid(temps, 1, lTempsCopie)
            Else
                posTempsComplet = -posTempsComplet
                Mid(TempsComplet, 1, lTempsCopie) = Mid(temps, posTempsComplet + 1, lTempsCopie)
            End If
            ' Three-digit hours: "123h45'67,8" is aligned from its second character to give
            ' "23h45'67,800", and the leading "1" is then put back to give "123h45'67,800".
            If temps.Chars(3) = "h"c Then TempsComplet = Left(temps, 1) & TempsComplet
        Catch ex As Exception
            ' Inputs of 1 or 3 characters reach Chars(3) and throw, so the Catch returns them
            ' unchanged.
            Return temps
        End Try
    End Function

#End Region ' TempsComplet

#Region "Subtemps"

    ''' <summary>
    ''' Returns temps1 minus temps2 in canonical form. A Nothing or empty input gives an empty
    ''' string.
    ''' </summary>
    Public Function Subtemps(temps1 As String, temps2 As String, Optional sansAffichageErreur As Boolean = False) As String
        Try
            If temps1 Is Nothing OrElse temps2 Is Nothing OrElse temps1.Length = 0 OrElse temps2.Length = 0 Then Return String.Empty
            Dim deuxAvecDate As Boolean = temps1.Length > 15 AndAlso temps1.Chars(8) = "D"c AndAlso temps2.Length > 15 AndAlso temps2.Chars(8) = "D"c
            If deuxAvecDate Then
                Dim bonneDate As Boolean = True
                ' The 8-character date prefixes are compared character by character. Equal dates
                ' are simply stripped, and different dates are subtracted as full date-times.
                For x As Integer = 7 To 0 Step -1
                    If temps1.Chars(x) <> temps2.Chars(x) Then bonneDate = False : Exit For
                Next
                If bonneDate Then
                    ' Les dates des deux temps sont identiques, on ne tiens pas compte de ce préfixe
                    temps1 = temps1.Substring(9, temps1.Length - 9)
                    temps2 = temps2.Substring(9, temps2.Length - 9)
                Else
                    Dim date1 As Date = GetDateDepuisChaineTemps(temps1, cDateNulle)
                    Dim date2 As Date = GetDateDepuisChaineTemps(temps2, cDateNulle)
                    Dim ts As TimeSpan = date1 - date2
                    ' Whole days of the difference count as 24 hours each. Both dates are parsed
                    ' with cDateNulle as the default.
                    Return FormateTemps(ts.Days * 24 + ts.Hours, ts.Minutes, ts.Seconds, -1, ts.Milliseconds)
                End If
            Else
                If temps1.Length > 15 OrElse temps2.Length > 15 _
                    Then
                    ' When only one side has a date, that side's prefix is dropped and the two
                    ' remaining times are subtracted.
                    Dim avecDate1 As Boolean = temps1.IndexOf("D") > 0
                    Dim avecDate2 As Boolean = temps2.IndexOf("D") > 0
                    If avecDate1 AndAlso Not avecDate2 Then
                        ' On soustrait une date à une durée (çà ne devrait pas se  passer mais passons)
                        temps1 = temps1.Substring(9, temps1.Length - 9)
                    ElseIf Not avecDate1 AndAlso avecDate2 Then
                        ' On soustrait une durée à une date (çà ne devrait pas se  passer mais passons)
                        temps2 = temps2.Substring(9, temps2.Length - 9)
                    End If
                End If
            End If
            Dim hh As Integer
            Dim mm As Integer
            Dim ss As Integer
            Dim ms As Integer
            Dim hh1 As Integer
            Dim mm1 As Integer
            Dim ss1 As Integer
            Dim ms1 As Integer
            Dim i As Integer
            i = 2
            ' Index 2 is the fast path for two-digit hours. Otherwise the 'h' is searched for, and
            ' with no 'h' the hours stay 0.
            If temps1.Chars(i) <> "h"c Then i = temps1.IndexOf("h")
            If i <> -1 Then
                hh = Val(Left(temps1, i))
            End If
            i = 5
            If temps1.Length < 6 OrElse temps1.Chars(i) <> "'"c Then i = temps1.IndexOf("'")
            ' Without an apostrophe, the minutes are read from the last two characters and the
            ' seconds stay 0, so "01h30" gives 30 minutes.
            If i = -1 Then i = temps1.Length
            ' i is the 0-based apostrophe index, and Mid is 1-based, so this takes the two
            ' characters before it. In "01h23'45,6" that is "23", and the seconds "45" are read
            ' from i + 2.
            mm = Val(Mid(temps1, i - 1, 2))
            If temps1.Length > i + 1 Then
                ss = Val(Mid(temps1, i + 2, 2))
            End If
            i = 8
            If temps1.Length < 9 OrElse temps1.Chars(i) <> ","c Then i = temps1.IndexOf(",")
            If i <> -1 Then
                Dim m1Str As String = Right(temps1, temps1.Length - i - 1)
                ms = Val(m1Str)
                ' The fraction is scaled to milliseconds: "6" gives 600 and "06" gives 60.
                If m1Str.Length < 3 Then ms *= 10 ^ (3 - m1Str.Length)
            End If
            i = 2
            If temps2.Chars(i) <> "h"c Then i = temps2.IndexOf("h")
            If i <> -1 Then
                hh1 = Val(Left(temps2, i))
            End If
            i = 5
            If temps2.Length < 6 OrElse temps2.Chars(i) <> "'"c Then i = temps2.IndexOf("'")
            If i = -1 Then i = temps2.Length
            mm1 = Val(Mid(temps2, i - 1, 2))
            If temps2.Length > i + 1 Then
                ss1 = Val(Mid(temps2, i + 2, 2))
            End If
            i = 8
            If temps2.Length < 9 OrElse Not temps2.Chars(i) = ","c Then i = temps2.IndexOf(",")
            If i <> -1 Then
                Dim m2Str As String = Right(temps2, temps2.Length - i - 1)
                ms1 = Val(m2Str)
                If m2Str.Length < 3 Then ms1 *= 10 ^ (3 - m2Str.Length)
            End If
            ' Borrowing example: "01h00'00,000" minus "00h59'59,500". The milliseconds give -500,
            ' so 500 with a borrow of 1. The seconds 0 - 59 - 1 = -60 become 0 with a borrow, the
            ' minutes likewise, and the hours 1 - 0 - 1 give "00h00'00,500".
            ms = ms - ms1
            Dim inc As Integer
            If ms < 0 Then
                inc = 1
                ms += 1000
            End If
            ss1 = ss - ss1 - inc
            If ss1 < 0 Then
                inc = 1
                ss1 += 60
            Else
                inc = 0
            End If
            mm1 = mm - mm1 - inc
            If mm1 < 0 Then
                inc = 1
                mm1 += 60
            Else
                inc = 0
            End If
            hh1 = hh - hh1 - inc
            Dim res As New Text.StringBuilder
            ' Hours, minutes and seconds below 10 get one leading zero. Milliseconds are padded to
            ' three digits.
            If hh1 < 10 Then res.Append("0")
            res.Append(hh1.ToString)
            res.Append("h")
            If mm1 < 10 Then res.Append("0")
            res.Append(mm1.ToString & "'")
            If ss1 < 10 Then res.Append("0")
            res.Append(ss1 & ",")
            If ms = 0 Then
                res.Append("000")
            Else
                If ms < 10 Then
                    res.Append("00")
                ElseIf ms < 100 Then
                    res.Append("0")
                End If
                res.Append(ms.ToString)
            End If
            Return res.ToString
        Catch ex As Exception
            ' With sansAffichageErreur an empty string is returned. Otherwise the error is
            ' rethrown with both inputs in its message.
            If sansAffichageErreur Then
                Return ""
            Else
                Throw New System.Exception("subtemps " & temps1 & " - " & temps2 & vbCrLf & ex.ToString)
            End If
        End Try
    End Function

#End Region ' Subtemps

#End Region ' Fonctions

#End Region ' Internationalisation

End Module

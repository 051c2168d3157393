' Shared helpers for the ModCommun module: an ICU-style message formatter, image conversions to
' and from bytes and base 64, language-dependent labels, plain-text print preview, URL scheme
' rewriting and a WebClient download. MessageFormatICU copies literal text and replaces each outer
' brace region with a named value or with a select or plural branch; it asks ICUValeurEstSélecteur
' whether a plural keyword applies to a number in the chosen language, which defaults to
' My.Settings.langue. ImprimerTexteBrut stores the text in the shared _stringToPrint field, and
' PrintDocumentTexteBrut_PrintPage uses it up page by page.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Management
Imports System.Net
Imports System.Net.Mail
Imports System.Text
Imports System.Windows

Partial Module ModCommun

    ''' <summary>
    ''' Détermine si une valeur est sélecteur icu
    ''' </summary>
    ''' <param name="sélecteur"></param>
    ''' <param name="valeur"></param>
    ''' <param name="idLangue"></param>
    ''' <returns></returns>
    Private Function ICUValeurEstSélecteur(sélecteur As SélecteurICU, valeur As Single, idLangue As String) As Boolean
        ' Assigning the Single to an Integer rounds to the nearest whole number, with ties going
        ' to even, so 1.7 gives 2 and 2.5 gives 2. The integer rules below test that rounded
        ' value, while some rules test valeur itself.
        Dim iValeur As Integer = valeur
        Dim nbDec As Integer = 0
        Dim iValeurNbDec As Integer = 0
        Dim tDécimales As Decimal

        If Math.Truncate(valeur) = valeur Then
        Else
            ' Fractional part scaled by 10 until whole: 2.25 gives 0.25 × 10 = 2.5, then 25, so
            ' iValeurNbDec = 25 and nbDec = 2. Whole values skip this and keep 0. The Decimal keeps
            ' the digits as shown: 5.2 gives 2.
            tDécimales = (CDec(valeur) - Math.Truncate(CDec(valeur))) * 10
            nbDec = 1
            ' The loop ends because a Decimal has a finite number of decimal places, and each pass
            ' moves one more digit to the left of the point.
            Do While Not Math.Truncate(tDécimales) = tDécimales
                tDécimales *= 10
                nbDec += 1
            Loop
            iValeurNbDec = tDécimales
        End If

        '--------------------------------------------------

        'https://github.com/unicode-org/cldr/blob/master/common/supplemental/plurals.xml

        Select Case idLangue

            ' Each language block returns a result only for the selectors it lists. Any other
            ' selector, and any language not listed here such as fr or en, falls through to the
            ' final False, so in those cases the caller can only pick "=N" or "other" branches.
            Case "ru", "be", "uk"
                Select Case sélecteur
                    Case SélecteurICU.one
                        ' Example: 21 is one (21 Mod 10 = 1, 21 Mod 100 = 21), but 11 is not. A
                        ' decimal value fails every rule of this block.
                        Return nbDec = 0 AndAlso iValeur Mod 10 = 1 AndAlso Not iValeur Mod 100 = 11
                    Case SélecteurICU.few
                        Return nbDec = 0 AndAlso EstDansIntervalleCompris(iValeur Mod 10, 2, 4) AndAlso Not EstDansIntervalleCompris(iValeur Mod 100, 12, 14)
                    Case SélecteurICU.many
                        ' many covers a last digit of 0 or 5 to 9, and last two digits of 11 to
                        ' 14: 12 and 25 are many, while 22 is few.
                        Return nbDec = 0 AndAlso ((iValeur Mod 10 = 0 OrElse EstDansIntervalleCompris(iValeur Mod 10, 5, 9)) OrElse EstDansIntervalleCompris(iValeur Mod 100, 11, 14))
                End Select

            Case "pl"
                Select Case sélecteur
                    Case SélecteurICU.one
                        Return iValeur = 1 AndAlso nbDec = 0
                    Case SélecteurICU.few
                        Return nbDec = 0 AndAlso EstDansIntervalleCompris(iValeur Mod 10, 2, 4) AndAlso Not EstDansIntervalleCompris(iValeur Mod 100, 12, 14)
                    Case SélecteurICU.many
                        ' Integers other than 1 that end in 0 or 1, or in 5 to 9, or whose last
                        ' two digits are 12 to 14, are many: 21 is many here, while 1 is one.
                        Return (nbDec = 0 AndAlso iValeur <> 1 AndAlso EstDansIntervalleCompris(iValeur Mod 10, 0, 1)) OrElse
                                (nbDec = 0 AndAlso EstDansIntervalleCompris(iValeur Mod 10, 5, 9)) OrElse
                                (nbDec = 0 AndAlso EstDansIntervalleCompris(iValeur Mod 100, 12, 14))
                End Select

            Case "ro", "mo"
                Select Case sélecteur
                    Case SélecteurICU.one
                        Return iValeur = 1 AndAlso nbDec = 0
                    Case SélecteurICU.few
                        ' The first part is true for 0 and for any decimal value, so 0 and 1.5 are
                        ' few. Other integers except 1 are few when their last two digits are 1 to
                        ' 19: 105 is few, 25 is not.
                        Return Not (nbDec = 0 AndAlso valeur <> 0) OrElse (valeur <> 1 AndAlso EstDansIntervalleCompris(valeur Mod 100, 1, 19))
                End Select

            Case "sr", "hr", "bs", "sh"
                Select Case sélecteur
                    Case SélecteurICU.one
                        ' Not nbDec <> 0 reads as nbDec = 0, because comparison binds tighter than
                        ' Not. The second part tests the fractional digits, so 0.1 and 2.21 are
                        ' one; for whole numbers those digits are 0, so that part is false.
                        Return (Not nbDec <> 0 AndAlso iValeur Mod 10 = 1 AndAlso Not iValeur Mod 100 = 11) OrElse
                                ((iValeurNbDec Mod 10 = 1 AndAlso Not iValeurNbDec Mod 100 = 11))
                    Case SélecteurICU.few
                        Return (Not nbDec <> 0 AndAlso EstDansIntervalleCompris(iValeur Mod 10, 2, 4) AndAlso Not EstDansIntervalleCompris(iValeur Mod 100, 12, 14)) OrElse
                        (EstDansIntervalleCompris(iValeurNbDec Mod 10, 2, 4) AndAlso Not EstDansIntervalleCompris(iValeurNbDec Mod 100, 12, 14))
                End Select

            Case "sk", "cs"
                Select Case sélecteur
                    Case SélecteurICU.one
                        Return iValeur = 1 AndAlso nbDec = 0
                    Case SélecteurICU.few
                        ' few compares the whole value, not its last digit: 3 is few, while 23
                        ' falls to other.
                        Return nbDec = 0 AndAlso EstDansIntervalleCompris(iValeur, 2, 4)
                    Case SélecteurICU.many
                        ' Any value with a fractional part is many, whatever its size.
                        Return nbDec <> 0
                End Select

            Case "lt"
                Select Case sélecteur
                    Case SélecteurICU.one
                        ' These tests use the Single itself, so Mod keeps the fraction: 21 is one,
                        ' but 1.5 is not, because 1.5 Mod 10 is 1.5.
                        Return valeur Mod 10 = 1 AndAlso Not EstDansIntervalleCompris(valeur Mod 100, 11, 19)
                    Case SélecteurICU.few
                        Return EstDansIntervalleCompris(valeur Mod 10, 2, 9) AndAlso Not EstDansIntervalleCompris(valeur Mod 100, 11, 19)
                    Case SélecteurICU.many
                        ' many holds for any value whose fractional digits are not all zero.
                        Return iValeurNbDec <> 0
                End Select

            Case "he"
                Select Case sélecteur
                    Case SélecteurICU.one
                        Return iValeur = 1 AndAlso nbDec = 0
                    Case SélecteurICU.two
                        Return iValeur = 2 AndAlso nbDec = 0
                    Case SélecteurICU.many
                        ' Whole multiples of ten outside the 0 to 10 range, such as 20 or 100, are
                        ' many.
                        Return nbDec = 0 AndAlso Not EstDansIntervalleCompris(valeur, 0, 10) AndAlso valeur Mod 10 = 0
                End Select

            Case "ar", "ars"
                Select Case sélecteur
                    Case SélecteurICU.zero
                        Return valeur = 0
                    Case SélecteurICU.one
                        Return valeur = 1
                    Case SélecteurICU.two
                        Return valeur = 2
                    Case SélecteurICU.few
                        ' few and many depend on the last two digits of the value: 103 is few, 111
                        ' is many, and 100 matches none of them.
                        Return EstDansIntervalleCompris(valeur Mod 100, 3, 10)
                    Case SélecteurICU.many
                        Return EstDansIntervalleCompris(valeur Mod 100, 11, 99)
                End Select

            Case "is"
                Select Case sélecteur
                    Case SélecteurICU.one
                        ' Any fractional value is one, as is an integer that ends in 1 but not in
                        ' 11: 31 and 0.5 are one, 11 is not.
                        Return (iValeurNbDec = 0 AndAlso iValeur Mod 10 = 1 AndAlso Not iValeur Mod 100 = 11) OrElse iValeurNbDec <> 0
                End Select

            Case "mk"
                Select Case sélecteur
                    Case SélecteurICU.one
                        ' Integers ending in 1, including 11, are one; so is a decimal whose
                        ' fractional digits end in 1, such as 2.1.
                        Return (nbDec = 0 AndAlso iValeur Mod 10 = 1) OrElse iValeurNbDec Mod 10 = 1
                End Select

            Case "mt"
                Select Case sélecteur
                    Case SélecteurICU.one
                        Return valeur = 1
                    Case SélecteurICU.few
                        ' 0, and values whose last two digits are 2 to 10, are few, so 102 is few;
                        ' last two digits of 11 to 19 are many.
                        Return valeur = 0 OrElse EstDansIntervalleCompris(valeur Mod 100, 2, 10)
                    Case SélecteurICU.many
                        Return EstDansIntervalleCompris(valeur Mod 100, 11, 19)
                End Select

            Case "sl"
                Select Case sélecteur
                    Case SélecteurICU.one
                        ' The last two digits decide: 101 is one, 102 is two, 103 is few, and any
                        ' decimal is few.
                        Return nbDec = 0 AndAlso iValeur Mod 100 = 1
                    Case SélecteurICU.two
                        Return nbDec = 0 AndAlso iValeur Mod 100 = 2
                    Case SélecteurICU.few
                        Return (nbDec = 0 AndAlso EstDansIntervalleCompris(iValeur Mod 100, 3, 4)) OrElse nbDec <> 0
                End Select

            Case "fil"
                Select Case sélecteur
                    Case SélecteurICU.one
                        If nbDec = 0 Then
                            Select Case iValeur
                                Case 1, 2, 3
                                    Return True
                            End Select
                        End If

                        ' Other integers are one unless they end in 4, 6 or 9, and decimals are
                        ' one unless their fractional digits end in 4, 6 or 9: 14 is not one,
                        ' while 5 and 1.5 are.
                        Return (nbDec = 0 AndAlso iValeur Mod 10 <> 4 AndAlso iValeur Mod 10 <> 6 AndAlso iValeur Mod 10 <> 9) OrElse
                               (nbDec <> 0 AndAlso iValeurNbDec Mod 10 <> 4 AndAlso iValeurNbDec Mod 10 <> 6 AndAlso Not iValeurNbDec Mod 10 = 9)
                End Select

            Case "naq", "kw", "smn", "iu", "smj", "se", "smi", "sms", "sma"
                Select Case sélecteur
                    Case SélecteurICU.one
                        ' These languages only distinguish exactly 1 and exactly 2.
                        Return valeur = 1
                    Case SélecteurICU.two
                        Return valeur = 2
                End Select

        End Select

        Return False

    End Function

    ''' <summary>
    ''' Formate un message à partir d'un message texte et d'un variable/valeur
    ''' Ex : MessageFormatICU("Il y a {combien} {combien,plural,=0{fleur} one{fleur} other{fleurs}}", "combien", combien)
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="variable"></param>
    ''' <param name="valeur"></param>
    ''' <param name="idLangue"></param>
    ''' <returns></returns>
    Public Function MessageFormatICU(s As String, variable As String, valeur As Object, Optional idLangue As String = "") As String

        ' Wraps the single name and value in one-element arrays for the list overload.
        Return MessageFormatICU(s, New String() {variable}, New Object() {valeur}, idLangue)

    End Function

    ''' <summary>
    ''' Formate un message à partir d'un message texte et d'une liste de variables/valeurs
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="variables"></param>
    ''' <param name="valeurs"></param>
    ''' <param name="idLangue"></param>
    ''' <returns></returns>
    Public Function MessageFormatICU(s As String, variables As String(), valeurs As Object(), Optional idLangue As String = "") As String

        ' A missing or empty language id falls back to the application setting, which then drives
        ' the plural rules.
        If idLangue Is Nothing OrElse idLangue.Length = 0 Then
            idLangue = My.Settings.langue
        End If

        Dim sRetour As String = ""

        ' Escaped braces and escaped '#' become backslash placeholders ending in 1, 2 or 3. This
        ' keeps the scan below from counting them and keeps the '#' substitution off them; they
        ' are turned back into plain characters before returning.
        s = s.Replace("\{", "\\\1").Replace("\}", "\\\2").Replace("\#", "\\\3")

        Dim listeDébutsIndicesRégionsICU As New List(Of Integer)
        Dim listeFinsIndicesRégionsICU As New List(Of Integer)

        Try

            Dim niveauProfondeur As Integer = 0

            ' Only outermost braces are recorded, because the depth counter keeps the nested
            ' option braces of a plural or select block inside one region. In "a {n} b {n, plural,
            ' one{x} other{y}}" each region spans from an outer '{' to its matching '}'.
            For iCaractère As Integer = 0 To s.Length - 1

                If s(iCaractère) = "{"c Then
                    If niveauProfondeur = 0 Then
                        listeDébutsIndicesRégionsICU.Add(iCaractère)
                    End If
                    niveauProfondeur += 1
                ElseIf s(iCaractère) = "}"c Then
                    niveauProfondeur -= 1
                    If niveauProfondeur = 0 Then
                        listeFinsIndicesRégionsICU.Add(iCaractère)
                    End If
                End If

            Next iCaractère

            ' Unbalanced braces return the text without any substitution, escapes restored.
            If listeDébutsIndicesRégionsICU.Count <> listeFinsIndicesRégionsICU.Count Then
                Return s.Replace("\\\1", "{").Replace("\\\2", "}").Replace("\\\3", "#")
            End If

            If listeDébutsIndicesRégionsICU.Count = 0 Then
                Return s.Replace("\\\1", "{").Replace("\\\2", "}").Replace("\\\3", "#")
            End If

            'if must not be transformed
            If listeDébutsIndicesRégionsICU(0) > 0 Then
                ' Literal text before the first region is copied as is.
                sRetour = Left(s, listeDébutsIndicesRégionsICU(0))
            End If

            For idRégionVariableICU As Integer = 0 To listeDébutsIndicesRégionsICU.Count - 1

                ' The region content, without its outer braces, is split on commas: "n" gives a
                ' plain substitution, while "n, plural, ..." gives a name, a type and the options.
                Dim expressionRégionICU As String = s.Substring(listeDébutsIndicesRégionsICU(idRégionVariableICU) + 1, listeFinsIndicesRégionsICU(idRégionVariableICU) - listeDébutsIndicesRégionsICU(idRégionVariableICU) - 1)
                Dim paramètres As String() = expressionRégionICU.Split(","c)
                Dim nomVariable As String = paramètres(0).Trim

                Dim valeurVariable As Object = ""

                ' The first matching name wins. An unknown name leaves the value as an empty
                ' string, and a valeurs array shorter than variables throws into the Catch below.
                For iVariable As Integer = 0 To variables.Length - 1
                    If variables(iVariable) = nomVariable Then
                        valeurVariable = valeurs(iVariable)
                        Exit For
                    End If
                Next iVariable

                ' One part means plain substitution through ToString. Two parts, such as "n,
                ' number", add nothing for the region.
                If paramètres.Length = 1 Then
                    sRetour &= valeurVariable.ToString()
                ElseIf Not paramètres.Length < 3 Then
                    Dim typeVariable As String = paramètres(1).Trim

                    ' Option texts may contain commas, so the options are rebuilt by joining every
                    ' part from the lowest index at 2 or above whose part holds a '{', up to the
                    ' last part. Example: "n, plural, one{a, b} other{c}" splits into four parts;
                    ' index 2 holds " one{a", so the options become " one{a, b} other{c}". The
                    ' start value of 99 keeps the join loop idle when no earlier part holds a '{'.
                    Dim formatICU As String = paramètres(paramètres.Length - 1)
                    Dim indexDébutParam As Integer = 99
                    For indexParamètre As Integer = paramètres.Length - 2 To 2 Step -1
                        If paramètres(indexParamètre).Contains("{") Then
                            indexDébutParam = indexParamètre
                        End If
                    Next

                    For indexParamètre As Integer = paramètres.Length - 2 To indexDébutParam Step -1
                        formatICU = paramètres(indexParamètre) & "," & formatICU
                    Next

                    ' Splitting on both brace kinds puts keys at even indexes and messages at odd
                    ' ones: "one{a} other{c}" gives "one", "a", " other", "c" and a trailing empty
                    ' part.
                    Dim listeValeursPossibles As String() = formatICU.Trim.Split(New Char() {"{"c, "}"c}) '{message1, valeur1, message2, valeur2, message3}

                    If typeVariable = "select" Then

                        Dim done As Boolean = False
                        ' Keys are trimmed and compared exactly to the value's text, so case must
                        ' match, and the first matching key wins.
                        For idSélecteur As Integer = 0 To listeValeursPossibles.Length - 1 Step 2
                            If listeValeursPossibles(idSélecteur).Trim = valeurVariable.ToString Then
                                If Not listeValeursPossibles.Length < idSélecteur + 2 Then
                                    sRetour &= listeValeursPossibles(idSélecteur + 1)
                                    done = True
                                    Exit For
                                End If
                            End If
                        Next idSélecteur

                        ' The split ends with an empty part, so "other" is the third part from the end.
                        If Not done AndAlso listeValeursPossibles.Length > 2 Then
                            If listeValeursPossibles(listeValeursPossibles.Length - 3).Trim = "other" Then
                                sRetour &= listeValeursPossibles(listeValeursPossibles.Length - 2)
                            End If
                        End If

                    ElseIf typeVariable = "plural" OrElse typeVariable = "selectordinal" Then

                        ' Val turns the value into a number and gives 0 for text that does not
                        ' start with one. selectordinal goes through the same cardinal rules as
                        ' plural.
                        Dim valeurAvecNbDecimaux As Single = Val(valeurVariable)

                        Dim texteChoisi As String = ""
                        ' Options are tried in order. An exact "=N" match, or a keyword that holds
                        ' for the language, stops the loop, while "other" only records its text
                        ' and lets later options override it. With idLangue "ru" and the value 3,
                        ' "=0{a} one{b} few{c} other{d}" gives c.
                        For idSélecteur As Integer = 0 To listeValeursPossibles.Length - 1 Step 2
                            If listeValeursPossibles(idSélecteur).Trim.StartsWith("=") Then
                                'numeric
                                If valeurAvecNbDecimaux = CSng(Val(listeValeursPossibles(idSélecteur).Trim.Replace("=", ""))) Then
                                    texteChoisi = listeValeursPossibles(idSélecteur + 1)
                                    Exit For
                                End If
                            Else

                                Select Case listeValeursPossibles(idSélecteur).Trim
                                    Case "zero", "none"
                                        'zero, one, two, few, many, other
                                        If ICUValeurEstSélecteur(SélecteurICU.zero, valeurAvecNbDecimaux, idLangue) Then
                                            texteChoisi = listeValeursPossibles(idSélecteur + 1)
                                            Exit For
                                        End If
                                    Case "one"
                                        If ICUValeurEstSélecteur(SélecteurICU.one, valeurAvecNbDecimaux, idLangue) Then
                                            texteChoisi = listeValeursPossibles(idSélecteur + 1)
                                            Exit For
                                        End If
                                    Case "two"
                                        If ICUValeurEstSélecteur(SélecteurICU.two, valeurAvecNbDecimaux, idLangue) Then
                                            texteChoisi = listeValeursPossibles(idSélecteur + 1)
                                            Exit For
                                        End If
                                    Case "few"
                                        If ICUValeurEstSélecteur(SélecteurICU.few, valeurAvecNbDecimaux, idLangue) Then
                                            texteChoisi = listeValeursPossibles(idSélecteur + 1)
                                            Exit For
                                        End If
                                    Case "many"
                                        If ICUValeurEstSélecteur(SélecteurICU.many, valeurAvecNbDecimaux, idLangue) Then
                                            texteChoisi = listeValeursPossibles(idSélecteur + 1)
                                            Exit For
                                        End If
                                    Case "other"
                                        texteChoisi = listeValeursPossibles(idSélecteur + 1)
                                End Select

                            End If

                        Next idSélecteur

                        ' '#' in the chosen text becomes the original value's text, not the parsed
                        ' number. If no option matched, nothing is added.
                        sRetour &= texteChoisi.Replace("#", valeurVariable.ToString)

                    End If

                End If

                ' Copies the literal text between this region's closing brace and the next
                ' region's opening brace.
                If idRégionVariableICU < listeDébutsIndicesRégionsICU.Count - 1 Then
                    sRetour &= s.Substring(listeFinsIndicesRégionsICU(idRégionVariableICU) + 1, listeDébutsIndicesRégionsICU(idRégionVariableICU + 1) - listeFinsIndicesRégionsICU(idRégionVariableICU) - 1)
                End If

            Next idRégionVariableICU

            'if must not be transformed
            If listeFinsIndicesRégionsICU(listeFinsIndicesRégionsICU.Count - 1) < s.Length Then
                ' The last end index always lies inside the string, so the text after it, possibly
                ' empty, is added.
                sRetour &= Right(s, s.Length - listeFinsIndicesRégionsICU(listeFinsIndicesRégionsICU.Count - 1) - 1)
            End If

            If sRetour.Contains("\\\") Then
                ' Turns the escape placeholders back into plain '{', '}' and '#'.
                sRetour = sRetour.Replace("\\\1", "{").Replace("\\\2", "}").Replace("\\\3", "#")
            End If

        Catch ex As Exception
            ' Any exception shows the escaped template and the error in a message box, and the
            ' text built so far is returned.
            MsgBox("MessageFormatICU" & vbNewLine & s & vbNewLine & ex.ToString)
        End Try

        listeDébutsIndicesRégionsICU = Nothing
        listeFinsIndicesRégionsICU = Nothing

        Return sRetour

    End Function

    ''' <summary>
    ''' Transforme une image en tableau de bytes
    ''' </summary>
    ''' <param name="img"></param>
    ''' <param name="imgFormat">format d'encodage de l'image (Ex : ImageFormat.Bmp,	ImageFormat.Emf, ImageFormat.Exif, ImageFormat.Gif, ImageFormat.Jpeg, ImageFormat.Png, ImageFormat.Tiff, ImageFormat.Wmf)</param>
    Public Function ImageToByteArray(img As Image, imgFormat As ImageFormat) As Byte()

        ' The image is encoded in the requested format rather than its source format, so the bytes
        ' depend on imgFormat.
        Using ms As New MemoryStream                 ' Convert Image to byte []
            img.Save(ms, imgFormat) ' enregistre l'image dans une collection d'octets depuis un objet stream
            Return ms.ToArray 'retourne le tableau d'octets depuis l'objet stream
        End Using

    End Function

    ''' <summary>
    ''' Transforme une image en texte base 64
    ''' </summary>
    ''' <param name="img"></param>
    ''' <param name="imgFormat">format d'encodage de l'image (Ex : ImageFormat.Bmp,	ImageFormat.Emf, ImageFormat.Exif, ImageFormat.Gif, ImageFormat.Jpeg, ImageFormat.Png, ImageFormat.Tiff, ImageFormat.Wmf)</param>
    ''' <returns></returns>
    Public Function ImageToBase64(img As Image, imgFormat As ImageFormat) As String

        Return Convert.ToBase64String(ImageToByteArray(img, imgFormat))

    End Function

    ''' <summary>
    ''' Retourne une image à partir de bytes
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    Public Function ByteArrayToImage(data As Byte()) As Image

        ' The stream stays open because Image.FromStream needs its stream for as long as the image
        ' is used.
        Dim ms As New MemoryStream(data)
        Return Image.FromStream(ms)

    End Function

    ''' <summary>
    ''' Retourne une image à partir d'un texte base 64
    ''' </summary>
    ''' <param name="text">texte contenant l'encodage base 64 de l'image</param>
    ''' <returns></returns>
    Public Function Base64ToImage(text As String) As Image

        ' Convert.FromBase64String throws a FormatException on text that is not valid base 64.
        Return ByteArrayToImage(Convert.FromBase64String(text))

    End Function

    ''' <summary>
    ''' Transforme un libellé en question selon la langue
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    Public Function LabelToQuestion(s As String) As String

        ' Nothing gives an empty string rather than a lone question mark.
        If s Is Nothing Then
            Return ""
        Else
            ' French puts a space before the mark, and Spanish wraps the text in an inverted and a
            ' normal mark: "Nom" gives "Nom ?" in fr, "¿Nom?" in es and "Nom?" elsewhere.
            Select Case My.Settings.langue.ToLower
                Case "fr"
                    Return s & " ?"
                Case "es"
                    Return "¿" & s & "?"
                Case Else
                    Return s & "?"
            End Select
        End If

    End Function

    ''' <summary>
    ''' Indique si la langue de traduction s'écrit de droite à gauche
    ''' </summary>
    ''' <returns></returns>
    Public Function TraductionEnLangueDroiteAGauche() As Boolean

        Dim langue As String = My.Settings.langue.ToLower

        ' Sets the shared field to an empty string so StartsWith can be called on it. This change
        ' stays in place for other code that reads the field.
        If IdLangueTraductionsNiveau2 Is Nothing Then
            IdLangueTraductionsNiveau2 = ""
        End If

        ' The result is right to left when either the level-2 translation id or the application
        ' language is he, ar, ur or fa. The level-2 id also accepts region variants such as
        ' "ar-EG", but for he only "he-IL", and it is compared case-sensitively while the setting
        ' is lowered.
        Return IdLangueTraductionsNiveau2 = "he" OrElse IdLangueTraductionsNiveau2 = "he-IL" OrElse langue = "he" OrElse
               IdLangueTraductionsNiveau2 = "ar" OrElse IdLangueTraductionsNiveau2.StartsWith("ar-") OrElse langue = "ar" OrElse
               IdLangueTraductionsNiveau2 = "ur" OrElse IdLangueTraductionsNiveau2.StartsWith("ur-") OrElse langue = "ur" OrElse
               IdLangueTraductionsNiveau2 = "fa" OrElse IdLangueTraductionsNiveau2.StartsWith("fa-") OrElse langue = "fa"

    End Function

    Public Sub ImprimerTexteBrut(texte As String, titreDoc As String)
        ' Kept in a module field because each PrintPage call consumes it page by page, so only one
        ' text can be previewed at a time. Each print run (the preview, then printing from it)
        ' starts again from the whole text.
        _stringToPrint = texte
        Dim pd As New System.Drawing.Printing.PrintDocument()
        pd.DocumentName = titreDoc
        AddHandler pd.BeginPrint, Sub() _stringToPrint = texte
        AddHandler pd.PrintPage, AddressOf PrintDocumentTexteBrut_PrintPage

        ' The preview dialog renders the document through the handlers above and blocks until it
        ' is closed; both objects are disposed afterwards.
        Dim diag As New PrintPreviewDialog
        diag.ClientSize = New System.Drawing.Size(800, 600)
        diag.Document = pd
        diag.ShowDialog()
        diag.Dispose()
        pd.Dispose()

    End Sub

    Private Sub PrintDocumentTexteBrut_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim charsFitted As Integer = 0
        Dim linesFilled As Integer = 0
        Dim font = SystemFonts.DefaultFont
        ' MeasureString, using the margin size and the same typographic format as DrawString,
        ' reports how many characters fit on this page. DrawString then lays out all the remaining
        ' text in the margin rectangle, where the overflow is clipped.
        e.Graphics.MeasureString(_stringToPrint, font,
                e.MarginBounds.Size, StringFormat.GenericTypographic,
                charsFitted, linesFilled)
        e.Graphics.DrawString(_stringToPrint, font, Brushes.Black,
            e.MarginBounds, StringFormat.GenericTypographic)
        ' The fitted characters are dropped so the next page starts where this one ended: with
        ' 5000 characters left and 3000 fitted, the next page gets the last 2000.
        _stringToPrint = _stringToPrint.Substring(charsFitted)
        e.HasMorePages = _stringToPrint.Length > 0
    End Sub

    Public Sub TraiteURLGenialpHTTPSOuPas(ByRef url As String)
        ' With the flag set to True, every "http:" anywhere in the URL becomes "https:". An https
        ' URL is left unchanged, since "https:" does not contain "http:".
        Dim HTTPS As Boolean = True

        If HTTPS Then
            url = url.Replace("http:", "https:")
        Else
            url = url.Replace("https:", "http:")
        End If
    End Sub

    Public Sub TraiteURLEvnoliaHTTPSOuPas(ByRef url As String)
        ' Delegates to the routine above, so both apply the same scheme rewriting.
        TraiteURLGenialpHTTPSOuPas(url)
    End Sub

    ''' <summary>
    ''' Permet de télécharger un fichier
    ''' 
    ''' CALLBACK : http://microsoft.public.dotnet.framework.drawing.narkive.com/2Hfx7OTb/background-download-of-image-using-system-net-webclient
    ''' </summary>
    ''' <param name="adresse"></param>
    ''' <param name="cheminSvg"></param>
    Public Function TéléchargerFichier(adresse As String, cheminSvg As String, Optional login As String = "", Optional mdp As String = "",
                              Optional callback As System.ComponentModel.AsyncCompletedEventHandler = Nothing,
                                       Optional ByRef erreur As String = Nothing, Optional headers As String = Nothing, Optional dataPOST As String = Nothing) As Boolean
        Try
            ' Credentials are set only for a nonempty login.
            Dim wc As New System.Net.WebClient

            If login IsNot Nothing AndAlso login.Length > 0 Then
                wc.Credentials = New System.Net.NetworkCredential(login, mdp)
            End If

            ' These ServicePointManager settings apply to the whole process, so they affect every
            ' later connection, not just this WebClient; TLS 1.2 becomes the only protocol
            ' offered.
            System.Net.ServicePointManager.Expect100Continue = True
            ' [06/03/2019] The client and server cannot communicate, because they do not possess a common algorithm.
            'https://stackoverflow.com/questions/10904522/the-client-and-server-cannot-communicate-because-they-do-not-possess-a-common-a
            'http://www.techtrics.com/2016/02/tls-1-2-enable-c-net/
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            If headers IsNot Nothing AndAlso headers.Length > 0 Then
                ' headers holds one "Name: value" pair per CRLF-separated line, and blank lines
                ' are skipped.
                For Each ligneHeader As String In Split(headers, vbCrLf)
                    If ligneHeader.Trim.Length > 0 Then
                        wc.Headers.Add(ligneHeader)
                    End If
                Next ligneHeader
            End If

            If callback Is Nothing Then
                If dataPOST IsNot Nothing Then
                    ' Without a callback the call blocks. A POST body encoded with the system
                    ' default code page is sent and the response bytes are written to cheminSvg;
                    ' otherwise a plain GET download writes the file.
                    Dim octetsPOST As Byte() = Encoding.Default.GetBytes(dataPOST)
                    Dim octetsRéponse As Byte() = wc.UploadData(adresse, "POST", octetsPOST)
                    System.IO.File.WriteAllBytes(cheminSvg, octetsRéponse)
                Else
                    wc.DownloadFile(adresse, cheminSvg)
                End If
            Else
                If dataPOST IsNot Nothing Then
                Else
                    ' With a callback the download runs in the background and True is returned at
                    ' once, so success or failure reaches the callback, not the return value.
                    RemoveHandler wc.DownloadFileCompleted, callback
                    AddHandler wc.DownloadFileCompleted, callback

                    wc.DownloadFileAsync(New Uri(adresse), cheminSvg)
                End If
            End If

            Return True
        Catch ex As Exception
            ' erreur receives the message only when the caller passed a string that is not
            ' Nothing.
            If erreur IsNot Nothing Then
                erreur = ex.Message
            End If
            Try
                ' For a WebException the server's response body is added to the message. Any
                ' failure while reading it, such as there being no response at all, is ignored.
                If TypeOf (ex) Is System.Net.WebException Then
                    Dim reader As StreamReader = New StreamReader(DirectCast(ex, WebException).Response.GetResponseStream())
                    erreur &= " - " & reader.ReadToEnd
                End If
            Catch ex2 As Exception
            End Try
            Return False
        End Try
    End Function

End Module

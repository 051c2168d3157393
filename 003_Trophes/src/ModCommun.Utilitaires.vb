' Collects independent helpers for the ModCommun module: picking a local IPv4 address, scoring
' string similarity, placing forms on screens, testing for Nothing or DBNull, converting colors to
' and from hex text with alpha, and showing a modal single-choice dialog. The helpers keep no
' shared state; the only internal links are GetLocalIP falling back on IsPrivateIP,
' EnsureFormOnScreen relying on IsOnScreen, and CouleurToHTMLRGBA producing the "#RRGGBBAA" text
' that CouleurFromHTMLRGBA reads back.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Math
Imports System.Linq
Imports System.Globalization
Imports DevExpress
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils

Partial Public Module ModCommun

    Public Function GetLocalIP() As String
        Dim TmpAdr As String = String.Empty

        Dim tmpPrefered As Boolean = False
        Dim premièreIPv4 As String = String.Empty
        Dim tmpStr192 As String = String.Empty

        Try
            For Each tmpAdapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                Try
                    If tmpAdapter.GetIPProperties().GatewayAddresses.Count > 0 Then
                        Dim tmpIPprop As GatewayIPAddressInformation = tmpAdapter.GetIPProperties().GatewayAddresses.Item(0)
                        If Not tmpIPprop Is Nothing AndAlso Not tmpIPprop.Address.ToString.Equals("0.0.0.0") Then
                            ' By De Morgan, the negated chain keeps Wireless80211, Ethernet,
                            ' Ethernet3Megabit, FastEthernetFx and FastEthernetT adapters, and the
                            ' OrElse also admits GigabitEthernet.
                            If Not (tmpAdapter.NetworkInterfaceType <> NetworkInterfaceType.Wireless80211 AndAlso tmpAdapter.NetworkInterfaceType <> NetworkInterfaceType.Ethernet AndAlso tmpAdapter.NetworkInterfaceType <> NetworkInterfaceType.Ethernet3Megabit AndAlso tmpAdapter.NetworkInterfaceType <> NetworkInterfaceType.FastEthernetFx AndAlso tmpAdapter.NetworkInterfaceType <> NetworkInterfaceType.FastEthernetT) OrElse tmpAdapter.NetworkInterfaceType = NetworkInterfaceType.GigabitEthernet Then
                                For Each tmpUniIpAddr As UnicastIPAddressInformation In tmpAdapter.GetIPProperties().UnicastAddresses
                                    ' Per-address and per-adapter errors are swallowed so that one
                                    ' faulty interface does not stop the scan of the others.
                                    Try
                                        If tmpUniIpAddr.Address.AddressFamily = AddressFamily.InterNetwork Then
                                            If tmpUniIpAddr.Address.ToString = TmpAdr Then tmpPrefered = True
                                            ' The first IPv4 address found across all kept
                                            ' adapters is remembered as the last-resort
                                            ' non-loopback answer.
                                            If premièreIPv4.Length = 0 Then premièreIPv4 = tmpUniIpAddr.Address.ToString
                                            ' Each later 192.168 address overwrites the previous
                                            ' one, so the last one met wins and takes priority
                                            ' over the first IPv4 when choosing the result.
                                            If tmpUniIpAddr.Address.ToString.StartsWith("192.168") Then tmpStr192 = tmpUniIpAddr.Address.ToString
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
            If TmpAdr.Length > 0 AndAlso Not tmpPrefered Then
                Dim tmpEntry As IPHostEntry = System.Net.Dns.GetHostEntry(Dns.GetHostName)
                For Each tmpAddr As IPAddress In tmpEntry.AddressList
                    If tmpAddr.AddressFamily = Net.Sockets.AddressFamily.InterNetwork AndAlso tmpAddr.ToString = TmpAdr Then tmpPrefered = True
                Next
            End If
            If tmpPrefered AndAlso TmpAdr.Length > 0 AndAlso TmpAdr <> "255.255.255.255" Then
                Return TmpAdr
            ElseIf tmpStr192.Length > 0 Then
                Return tmpStr192
            ElseIf premièreIPv4.Length > 0 Then
                Return premièreIPv4
            End If
            ' Reached only when no kept adapter yielded an IPv4 address.
            Return "127.0.0.1"
        Catch ex As Exception
            MsgErreur("GetLocalIP - " & ex.Message)
            If tmpPrefered AndAlso TmpAdr.Length > 0 AndAlso TmpAdr <> "255.255.255.255" Then
                Return TmpAdr
            ElseIf tmpStr192.Length > 0 Then
                Return tmpStr192
            Else
                ' In this fallback the DNS host entry is scanned: the first public IPv4 address is
                ' returned at once, otherwise the last private one, or an empty string when the
                ' host has no IPv4 address.
                Dim tmpHost As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(Dns.GetHostName)
                Dim ipPrivée As String = ""
                For Each tmpIP As System.Net.IPAddress In tmpHost.AddressList
                    If tmpIP.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                        If IsPrivateIP(tmpIP.ToString) Then
                            ipPrivée = tmpIP.ToString()
                        Else
                            Return tmpIP.ToString()
                        End If
                    End If
                Next
                Return ipPrivée
            End If
        End Try
    End Function

    Private Function IsPrivateIP(CheckIP As String) As Boolean
        Try
            Dim estPrivée As Boolean = False
            ' The octet text is converted implicitly to Integer; text with no dot or non-numeric
            ' octets throws, and the catch makes the result False.
            Dim octet1 As Integer = CheckIP.Substring(0, CheckIP.IndexOf("."))
            Dim octet2 As Integer = CheckIP.Split(New Char() {"."c})(1)
            Select Case octet1
                Case 10
                    estPrivée = True
                Case 172
                    If octet2 >= 16 And octet2 <= 31 Then estPrivée = True
                Case 192
                    If octet2 = 168 Then estPrivée = True
            End Select
            Return estPrivée
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns the smallest of three values; on ties the earlier argument is kept, which does not
    ''' change the value.
    ''' </summary>
    Private Function Minimum3(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer) As Integer
        Dim tmp As Integer = a
        If b < tmp Then tmp = b
        If c < tmp Then tmp = c
        Return tmp
    End Function

    ''' <summary>
    ''' Computes the edit distance with the full dynamic-programming matrix, where d(i, j) is the
    ''' cost of turning the first i characters of s into the first j characters of t; e.g. "kitten"
    ''' and "sitting" give 3 (two substitutions, one insertion). Comparison is case-sensitive and
    ''' ordinal per Char.
    ''' </summary>
    Public Function LevenshteinDistance(s As String, t As String) As Integer
        ' create the matrix, containing info about the insertions, deletions and replacements
        Dim m As Integer = s.Length()
        Dim n As Integer = t.Length()
        ' VB array bounds are upper indexes, so this allocates rows 0..m+1 and columns 0..n+1;
        ' only 0..m and 0..n are used.
        Dim d(m + 1, n + 1) As Integer
        Dim i, j As Integer
        Dim cost As Integer
        ' An empty string needs every character of the other inserted, so its length is the
        ' distance; this also skips building the matrix.
        If (m = 0) Then
            Return n
        ElseIf (n = 0) Then
            Return m
        End If
        ' initialize the firsts row of matrix: all letters need to be deleted
        i = 0
        While i <= m
            d(i, 0) = i
            i += 1
        End While

        ' initialize the firsts column of matrix: all letters need to be inserted
        j = 0
        While j <= n
            d(0, j) = j
            j += 1
        End While
        i = 1
        While i <= m

            j = 1
            While j <= n

                ' if the characters are equal, then no replacement is necessary
                If (t.Chars(j - 1) = s.Chars(i - 1)) Then
                    cost = 0
                Else
                    cost = 1
                End If
                ' collect minimum distance for insertions, deletions and replacements. 
                ' the distances increase/decrease with each letter that needs to be changed. 
                d(i, j) = Math.Min(Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + cost)
                j += 1
            End While
            i += 1
        End While
        Return d(m, n)
    End Function

    ''' <summary>
    ''' Returns a Jaro-Winkler similarity where larger means closer: 1 for equal strings or when the
    ''' keyword appears inside prmCompareTo, 0 when no character matches. Example "MARTHA" against
    ''' "MARHTA": window 2, 6 common, 2 out-of-place halved to 1, Jaro (1 + 1 + 5/6) / 3 = 0.9444,
    ''' prefix 3, result 0.9444 + 0.3 × 0.0556 = 0.9611.
    ''' </summary>
    Public Function JaroWinklerDistance(prmKeyword As String, prmCompareTo As String, Optional casseDéjàGérée As Boolean = False) As Double
        'https://fr.wikipedia.org/wiki/Similarité_de_Jaro_et_Jaro-Winkler 
        Dim CmpLen As Integer
        Dim KeyLen As Integer
        Dim curKeyPos As Integer
        Dim curCmpPos As Integer
        Dim FromPos As Integer
        Dim ToPos As Integer
        Dim NumCommonChars As Integer
        Dim NumTransChars As Integer
        Dim Index As Integer
        Dim SameMaxCount As Integer
        Dim tmpRep As Double
        ' Callers that already trimmed and upper-cased both strings pass True to skip this work;
        ' otherwise the comparison would be case- and space-sensitive.
        If Not casseDéjàGérée Then
            prmCompareTo = UCase(Trim(prmCompareTo))
            prmKeyword = UCase(Trim(prmKeyword))
        End If
        If prmCompareTo = prmKeyword Then Return 1
        'first look if the substring can found with direct compare
        If InStr(1, prmCompareTo, prmKeyword) > 0 Then Return 1

        CmpLen = Len(prmCompareTo)
        KeyLen = Len(prmKeyword)
        If CmpLen < KeyLen Then
            ' The match window is half the longer length minus one; the Double result is rounded
            ' to Integer with banker's rounding, so a length of 5 gives 2 and a length of 7 gives
            ' 2.
            Index = KeyLen / 2 - 1
        Else
            Index = CmpLen / 2 - 1
        End If
        For curKeyPos = 1 To KeyLen
            'calculate interval to search
            'ToPos needs to calculated firt because of FromPos limitation to 1
            ToPos = curKeyPos + Index
            ' look not to far
            If curKeyPos <= Index Then
                FromPos = 1
            Else
                FromPos = curKeyPos - Index
            End If
            For curCmpPos = FromPos To ToPos
                If Mid(prmKeyword, curKeyPos, 1) = Mid(prmCompareTo, curCmpPos, 1) Then
                    ' chars which are the same but in a different order
                    ' are transposed Characters
                    If curKeyPos = curCmpPos Then
                        NumCommonChars = NumCommonChars + 1
                    Else
                        NumCommonChars = NumCommonChars + 1
                        NumTransChars = NumTransChars + 1
                    End If
                    ' Only the first equal character inside the window is counted for each keyword
                    ' character.
                    Exit For
                End If
            Next
        Next
        ' faster than / 2
        NumTransChars = NumTransChars \ 2

        If NumCommonChars > 0 Then
            'count of same chars at the beginning of both string
            For curKeyPos = 1 To 4
                If Mid(prmKeyword, curKeyPos, 1) = Mid(prmCompareTo, curKeyPos, 1) Then
                    SameMaxCount += 1
                Else
                    Exit For
                End If
            Next
            'calculate distance % same characters %
            tmpRep = (NumCommonChars / KeyLen + NumCommonChars / CmpLen + _
                      (NumCommonChars - NumTransChars) / NumCommonChars) / 3
            ' bonus points for SameMaxCount same characters
            If SameMaxCount > 0 Then
                Return tmpRep + 0.1 * SameMaxCount * (1 - tmpRep)
            Else
                Return tmpRep
            End If
        Else
            'no common characters, no distance for this key
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Moves the form onto the first non-primary screen found and maximizes it there; with a single
    ''' screen the form is left untouched.
    ''' </summary>
    Public Sub EnvoiFenêtreSurEcranSecondaire(aForm As Form)
        If Screen.AllScreens.Length = 1 Then Exit Sub
        For Each tmpScreen As Screen In Screen.AllScreens
            If Not tmpScreen.Primary Then
                ' Bounds are set before maximizing so that Windows maximizes the form on the
                ' screen that now contains it.
                aForm.SetBounds(tmpScreen.Bounds.Left, tmpScreen.Bounds.Top, tmpScreen.Bounds.Width, tmpScreen.Bounds.Height)
                aForm.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sums the area of the rectangle that falls inside each screen's working area and requires at
    ''' least MinPercentOnScreen of its own area; e.g. a 1000×500 form with 100000 visible pixels
    ''' passes exactly at the default 0.2.
    ''' </summary>
    Private Function IsOnScreen(Rec As Rectangle, Optional MinPercentOnScreen As Single = 0.2) As Boolean
        Dim tmp As Single = 0
        For Each S As Screen In Screen.AllScreens
            Dim Insersection As Rectangle = Rectangle.Intersect(Rec, S.WorkingArea)
            If Insersection.Width <> 0 And Insersection.Height <> 0 Then
                tmp += Insersection.Width * Insersection.Height
            End If
        Next
        Return tmp >= Rec.Width * Rec.Height * MinPercentOnScreen
    End Function

    ''' <summary>
    ''' When less than the required share of the form is visible, only its location moves, to the
    ''' top-left corner of the primary screen; its size is kept.
    ''' </summary>
    Public Sub EnsureFormOnScreen(F As Form)
        If Not IsOnScreen(New Rectangle(F.Location, F.Size)) Then
            For Each S As Screen In Screen.AllScreens
                If S.Primary Then
                    F.Location = New Point(S.Bounds.Left, S.Bounds.Top)
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' An empty string is neither Nothing nor DBNull, so it returns False.
    ''' </summary>
    Public Function IsNullEmpty(thisVariant As Object) As Boolean
        ' Documentation Microsoft : https://msdn.microsoft.com/en-us/library/k4tc6f0c.aspx
        ' Exemple IsNullEmpty(tmpObj)
        ' Utilisation : Fonction équivalente au IsNullEmpty natif si ce n'est qu'elle gère aussi DbNull (donc gère mieux des variables TypeObjet que le natif)
        ' son utilisation systématique est recommandée à condition de contrôler qu'il n'y a pas d'erreur, ce qui est peu probable
        Return IsNothing(thisVariant) Or IsDBNull(thisVariant)
    End Function

    ''' <summary>
    ''' Both bounds are inclusive; when min is greater than max the result is False for any value.
    ''' </summary>
    Public Function EstDansIntervalleCompris(valeur As Single, min As Single, max As Single) As Boolean
        Return valeur >= min AndAlso valeur <= max
    End Function

    ''' <summary>
    ''' Fully transparent black, which includes Color.Empty, is written as an empty string; opaque
    ''' colors go through ColorTranslator.ToHtml, which can yield a color name instead of hex;
    ''' others are written as "#RRGGBBAA" with alpha last, e.g. alpha 128 red gives "#FF000080".
    ''' </summary>
    Public Function CouleurToHTMLRGBA(couleur As Color) As String
        If couleur.A = 0 AndAlso couleur.R = 0 AndAlso couleur.G = 0 AndAlso couleur.B = 0 Then
            Return ""
        ElseIf couleur.A = 255 Then
            Return System.Drawing.ColorTranslator.ToHtml(couleur)
        Else
            Return "#" & couleur.R.ToString("X2") & couleur.G.ToString("X2") & couleur.B.ToString("X2") & couleur.A.ToString("X2")
        End If
    End Function

    Public Function CouleurFromHTMLRGBA(couleur As String) As Color
        Dim r, g, b, a As Integer
        Try
            If couleur Is Nothing OrElse couleur.Length = 0 Then Return Color.Empty
            ' Seven-character "#RRGGBB" values and anything without a leading "#", such as named
            ' colors, are left to ColorTranslator.FromHtml; its exceptions end in the catch and
            ' yield Color.Empty.
            If couleur.Length = 7 OrElse Not couleur.StartsWith("#") Then
                Return System.Drawing.ColorTranslator.FromHtml(couleur)
            ElseIf couleur.Length = 9 Then
                ' Nine characters are read as RRGGBBAA, the order written by CouleurToHTMLRGBA; a
                ' pair that fails to parse leaves that component at 0.
                Integer.TryParse(couleur.Substring(1, 2), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, r)
                Integer.TryParse(couleur.Substring(3, 2), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, g)
                Integer.TryParse(couleur.Substring(5, 2), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, b)
                Integer.TryParse(couleur.Substring(7, 2), Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, a)
                Return Color.FromArgb(a, r, g, b)
            End If
        Catch ex As Exception
            Return Color.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns the zero-based index of the option chosen in a modal dialog with one radio button
    ''' per option, or -1 when the dialog is not closed with OK.
    ''' </summary>
    Public Function DialogueChoix(titre As String, options As String()) As Integer
        ' Creation de la fenêtre avec AutoSizeMode
        Dim xtraFrmDialogue As New XtraFormDialog() With {.Text = titre, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink,
            .StartPosition = FormStartPosition.CenterParent, .ShowInTaskbar = False, .ShowIcon = False, .FormBorderStyle = FormBorderStyle.FixedDialog,
            .Font = SystemFonts.MessageBoxFont, .MinimizeBox = False, .MaximizeBox = False,
            .Padding = New Padding(20, 20, 20, 10)}
        Dim y As Integer = 20
        Dim counter As Integer = 0
        ' manipulation classique des fenêtres
        Dim radioButtons As New List(Of System.Windows.Forms.RadioButton)
        Dim btnCancel As DevExpress.XtraEditors.SimpleButton
        Dim btnOK As DevExpress.XtraEditors.SimpleButton

        For Each s As String In options
            ' The option index is stored in Tag and read back after the dialog closes; the first
            ' option starts checked, and y moves down to each button's bottom so the buttons
            ' stack.
            Dim rb As New System.Windows.Forms.RadioButton() With {.Text = s, .Tag = counter, .AutoSize = True, .Left = 12, .Top = y, .Checked = counter = 0, .Padding = New Padding(10)}
            xtraFrmDialogue.Controls.Add(rb)
            radioButtons.Add(rb)
            y = rb.Bottom
            counter += 1
        Next

        ' Ajouter boutons
        btnCancel = New DevExpress.XtraEditors.SimpleButton() With {
            .Text = ChargerChaîne(110),
            .Width = 75, .Height = 23,
            .Left = xtraFrmDialogue.ClientSize.Width - 180,
            .Top = y + 16
        }
        btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        xtraFrmDialogue.Controls.Add(btnCancel)

        btnOK = New DevExpress.XtraEditors.SimpleButton() With {
            .Text = ChargerChaîne(111),
            .Width = 75, .Height = 23,
            .Left = btnCancel.Right + 6,
            .Top = btnCancel.Top
        }
        btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        xtraFrmDialogue.Controls.Add(btnOK)
        ' Escape triggers Cancel and Enter triggers OK through these properties.
        xtraFrmDialogue.CancelButton = btnCancel
        xtraFrmDialogue.AcceptButton = btnOK
        ' Show dialog
        Try
            If xtraFrmDialogue.ShowDialog() <> DialogResult.OK Then Return -1
            For Each r As System.Windows.Forms.RadioButton In radioButtons
                If r.Checked Then
                    Return CInt(r.Tag)
                End If
            Next
            ' Reached after OK when no radio button exists, i.e. with an empty options array.
            Return -1
        Finally
            ' The form is disposed however the dialog ends, including the early returns above.
            xtraFrmDialogue.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Event handler meant to be attached to a button: it finds the form holding the sender, sets
    ''' its result to OK and closes it; a sender that is not a Control throws InvalidCastException.
    ''' </summary>
    Public Sub ABoutonOKDialogue_Click(sender As Object, e As EventArgs)
        Dim tmpForm As Form = CType(sender, Control).FindForm()
        tmpForm.DialogResult = DialogResult.OK
        tmpForm.Close()
        tmpForm = Nothing
    End Sub

    Public Sub ABoutonAnnulerDialogue_Click(sender As Object, e As EventArgs)
        Dim tmpForm As Form = CType(sender, Control).FindForm()
        tmpForm.DialogResult = DialogResult.Cancel
        tmpForm.Close()
        tmpForm = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when valeur is positive, when idLangue is a non-empty string, or when the
    ''' selector is SélecteurICU.many; e.g. valeur 0, an empty idLangue and any other selector give
    ''' False.
    ''' </summary>
    Private Function ICUValeurEstSélecteurOrdinal(sélecteur As SélecteurICU, valeur As Single, idLangue As String) As Boolean
        If valeur > 0 Then
            Return True
        ElseIf idLangue > "" Then
            Return True
        ElseIf sélecteur = SélecteurICU.many Then
            Return True
        Else
            Return False
        End If
    End Function

End Module

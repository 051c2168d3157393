' Edits a time value, optionally preceded by a day label taken from the repository item's Jours
' list, and keeps it as normalized text. Strings given to EditValue or Temps go through Parse,
' which turns a raw date-stamped or hh'h'mm''ss string into "day label, no-break space, H:mm:ss",
' while reads return the stored form through GetTempsBrutPourStockage. When the caret is on the
' day label, Up/Down and double click cycle through the days, and a tooltip shows the matching
' date. On focus an empty editor can be pre-filled with the first day label or a remembered hour
' prefix, and lost focus clears an hour prefix that got no digit.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Public Class TempsBrutEdit
    Inherits DevExpress.XtraEditors.TextEdit


    ''' <summary>
    ''' Obtient le nom unique qui identifie l'editeur DevExpress utilisé par la classe TempsBrutEdit.
    ''' </summary>
    Public Overrides ReadOnly Property EditorTypeName As String
        Get
            Return "TempsBrutEdit"
        End Get
    End Property

    ''' <summary>
    ''' Obtient les propriétés qui définissent l'apparence et le comportement du contrôle
    ''' TempsBrutEdit.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Shadows ReadOnly Property Properties As RepositoryItemTempsBrutEdit
        Get
            Return TryCast(MyBase.Properties, RepositoryItemTempsBrutEdit)
        End Get
    End Property


    ''' <summary>
    ''' The type initializer runs before the first instance is built, so the editor type is
    ''' registered before any constructor touches Properties.
    ''' </summary>
    Shared Sub New()
        RepositoryItemTempsBrutEdit.RegisterTempsBrutEdit()
    End Sub

    Public Sub New()
        MyBase.New()

        ' The repository item is given a back reference to this editor instance.
        Properties.Editor = Me

        ' The current and previous values are set straight in the base fields, so the editor
        ' starts as "" without passing through Parse.
        fEditValue = ""
        fOldEditValue = fEditValue

    End Sub

    ''' <summary>
    ''' Raised only around direct Text writes; while it is set, the EditValue setter first stores
    ''' the value unchanged.
    ''' </summary>
    Private ModeTexte As Boolean
    ''' <summary>
    ''' While set, the EditValue getter returns the base value as it is instead of the stored form.
    ''' </summary>
    Private ModeTexteValeurBrute As Boolean

    ''' <summary>
    ''' Obtient/définit la valeur éditée de l'éditeur TempsBrutEdit.
    ''' Avec saisie du jour : "1 10:05"
    ''' Sans saisie du jour : "10:05"
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Property EditValue As Object
        Get
            If ModeTexteValeurBrute Then
                Return MyBase.EditValue
            Else
                ' In normal mode reads return the stored form of the value, not the displayed
                ' text.
                Return Properties.GetTempsBrutPourStockage(MyBase.EditValue)
            End If
        End Get
        Set(ByVal value As System.Object)

            If ModeTexte Then
                MyBase.EditValue = value
            End If

            ' Only strings are parsed; Nothing or any other type leaves "" in the base value,
            ' which is how Clear empties the editor.
            If TypeOf value Is String Then

                MyBase.EditValue = Parse(CStr(value), Properties.AvecSaisieJour, Properties.DateMini)

            Else
                MyBase.EditValue = ""
            End If

        End Set
    End Property

    Public PréfixeJour As String = ""

    Public Property Temps As String
        Get
            Return Properties.GetTempsBrutPourStockage(MyBase.EditValue)
        End Get
        Set(value As String)
            If value Is Nothing OrElse value.Length = 0 Then
                Clear()
            Else
                MyBase.EditValue = Parse(value, Properties.AvecSaisieJour, Properties.DateMini)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Le temps vaut Nothing ?
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            ' Any digit, including 0, makes the value non-empty, whereas the focus and validation
            ' handlers look only for digits 1 to 9.
            Return Not Me.EditValue.ToString Like "*[0123456789]*"
        End Get
    End Property

    ''' <summary>
    ''' Corrige la valeur de me.EditValue.
    ''' </summary>
    ''' <param name="str">Texte à corriger</param>
    ''' <returns>Texte corrigé</returns>
    Public Function Parse(str As String, avecSaisieJour As Boolean, dateMini As Date) As String

        Dim rtn As String = ""
        Dim avecDate As Boolean

        Try

            If str Is Nothing OrElse str.Length = 0 Then
                Return ""
            End If

            ' Text without the two-digits, h, two-digits, apostrophe, two-digits pattern is
            ' returned unchanged, so text already in H:mm form passes through.
            If Not str Like "*##h##'##*" Then
                Return str
            End If

            ' A "D" after the first character marks a date-stamped value, which is read by
            ' GetDateHeureDepuisChaîneTempsBrut.
            avecDate = str.IndexOf("D") > 0
            Dim d As Date
            If avecDate Then
                d = GetDateHeureDepuisChaîneTempsBrut(str)
            End If

            If avecSaisieJour Then
                If avecDate Then
                    ' A date before DateMini falls back to the first day label.
                    If d.Date < dateMini.Date Then

                        rtn = Properties.Jours(0)

                    Else

                        ' Day number is the day count from DateMini plus one, capped at
                        ' cNbJoursCourseMax; a date two days after DateMini gives 3, so Jours(2),
                        ' and ten days after gives 7, so Jours(6).
                        Dim jour As Integer = CInt(DateDiff(DateInterval.Day, dateMini.Date, d.Date) + 1)
                        If jour > TempsBrutHelper.cNbJoursCourseMax Then
                            jour = TempsBrutHelper.cNbJoursCourseMax
                        End If
                        rtn = Properties.Jours(jour - 1)

                    End If

                Else
                    ' Without a date part the first day label is used.
                    rtn = Properties.Jours(0)
                End If


                rtn &= TempsBrutHelper.cSéparateurJour
            End If

            If str IsNot Nothing AndAlso str.Length > 0 Then
                Dim heure As String = str
                If avecDate Then

                    ' Hours are not padded but minutes and seconds are, so 9:05:07 stays
                    ' "9:05:07"; milliseconds are added only when non-zero and padded to three
                    ' digits, so 5 ms gives ",005".
                    heure = d.Hour.ToString & ":" & IIf(d.Minute < 10, "0", "").ToString & d.Minute.ToString & ":" & IIf(d.Second < 10, "0", "").ToString & d.Second.ToString
                    If d.Millisecond > 0 Then
                        heure &= "," & IIf(d.Millisecond < 10, "0", "").ToString & IIf(d.Millisecond < 100, "0", "").ToString & d.Millisecond.ToString
                    End If

                Else
                    ' Without a date the h and apostrophe marks become colons, so "10h05'30"
                    ' becomes "10:05:30".
                    heure = heure.Replace("h", ":")
                    heure = heure.Replace("'", ":")
                End If
                rtn &= heure

            End If

        Catch ex As Exception
            ' On an error the text built so far is returned; a bad date fails before anything is
            ' appended, so the result is "".
            Return rtn
        End Try
        Return rtn

    End Function

    Private Function GetDateHeureDepuisChaîneTempsBrut(tempsBrut As String) As DateTime

        ' Reads fixed positions: year from characters 0 to 3, month at 4, day at 6, hour at 9,
        ' minute at 12 and second at 15; Val takes the leading digits, and an out-of-range part
        ' throws in the Date constructor.
        Dim rtn As New Date(CInt(Val(Microsoft.VisualBasic.Left(tempsBrut, 4))), CInt(Val(tempsBrut.Substring(4, 2))), CInt(Val(tempsBrut.Substring(6, 2))), CInt(Val(tempsBrut.Substring(9, 2))), CInt(Val(tempsBrut.Substring(12, 2))), CInt(Val(tempsBrut.Substring(15, 2))))
        If tempsBrut.IndexOf(",") > 0 Then
            ' The digits after the comma are a fraction of a second: one digit is tenths and two
            ' are hundredths, so ",5" adds 500 ms and ",25" adds 250 ms.
            Dim millisecondes As String = Microsoft.VisualBasic.Right(tempsBrut, tempsBrut.Length - tempsBrut.IndexOf(",") - 1)
            Dim m As Double = Val(millisecondes)
            If millisecondes.Length = 1 Then
                m = m * 100
            ElseIf millisecondes.Length = 2 Then
                m = m * 10
            End If
            rtn = rtn.AddMilliseconds(m)
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Double clic
    ''' </summary>
    Private Sub TempsBrutEdit_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick

        ' Double click acts as an Up key press, so it moves to the next day label when the caret
        ' is on the day part.
        TempsBrutEdit_KeyDown(sender, New KeyEventArgs(Keys.Up))

    End Sub

    Private Sub TempsBrutEdit_TextChanged(sender As Object, e As EventArgs) Handles MyBase.TextChanged

        Try
            If Properties.AvecSaisieJour Then

                Dim jourActuel As String = ""
                ' The day label is the text before the no-break space; with no separator the
                ' tooltip is cleared.
                If Text.IndexOf(TempsBrutHelper.cSéparateurJour) <> -1 Then
                    jourActuel = Microsoft.VisualBasic.Left(Text, Text.IndexOf(TempsBrutHelper.cSéparateurJour))
                End If
                If jourActuel.Length = 0 Then
                    Me.ToolTip = ""
                Else
                    For i = 0 To Properties.Jours.Length - 1
                        If Properties.Jours(i) = jourActuel Then
                            ' The index of the label in Jours is the day offset from DateMini,
                            ' shown as a short date; an unknown label leaves the tooltip as it
                            ' was.
                            Me.ToolTip = Format(DateAdd(DateInterval.Day, i, Properties.DateMini), "d")
                            Exit For
                        End If
                    Next
                End If
            Else
                If Me.ToolTip.Length > 0 Then
                    Me.ToolTip = ""
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    Protected Overrides Sub OnMaskBox_GotFocus(sender As Object, e As EventArgs)
        MyBase.OnMaskBox_GotFocus(sender, e)
        ' Reset on every focus so lost focus clears only a prefix written during this focus.
        PréfixeHeurePrésenté = False
        If Properties.RappelerPréfixe AndAlso IsEmpty Then
            If Properties.AvecSaisieJour Then
                ' Both flags are raised so the Text writes below bypass the normal getter, and
                ' Finally lowers them even if a write throws.
                ModeTexte = True
                ModeTexteValeurBrute = True
                Me.SuspendLayout()
                Try
                    Me.Text = Properties.Jours(0) & "1"
                    Me.Text = Properties.Jours(0) & " "
                Finally
                    Me.ResumeLayout()
                    ModeTexteValeurBrute = False
                    ModeTexte = False
                End Try
                Me.SelectionLength = 0
                ' The caret goes just after the day label and separator, ready for the time.
                Me.SelectionStart = (Properties.Jours(0) & TempsBrutHelper.cSéparateurJour).Length
            Else
                If PréfixeHeure IsNot Nothing AndAlso PréfixeHeure.Length > 0 Then
                    ' SetHeures writes "hh:", so selecting one character at index 3 puts the first
                    ' minute digit under the caret.
                    SetHeures(PréfixeHeure)
                    Me.SelectionStart = 3
                    Me.SelectionLength = 1
                    PréfixeHeurePrésenté = True
                End If
            End If
        End If
    End Sub

    Dim PréfixeHeurePrésenté As Boolean

    Protected Overrides Sub OnMaskBox_LostFocus(sender As Object, e As EventArgs)
        If Properties.RappelerPréfixe Then
            If Properties.AvecSaisieJour Then
            Else
                If PréfixeHeure IsNot Nothing AndAlso PréfixeHeure.Length > 0 Then
                    ' If only the recalled prefix is present and no digit 1 to 9 was typed, the
                    ' editor is emptied so the prefix is not kept as a value.
                    If PréfixeHeurePrésenté AndAlso Not Me.Text.Replace(PréfixeHeure, "") Like "*[123456789]*" Then
                        Clear()
                    End If
                End If
            End If
        End If

        MyBase.OnMaskBox_LostFocus(sender, e)
    End Sub

    Private Sub TempsBrutEdit_InvalidValue(sender As Object, e As DevExpress.XtraEditors.Controls.InvalidValueExceptionEventArgs) Handles Me.InvalidValue

        If Properties.AvecSaisieJour Then

            ' With day entry, a non-empty text holding no digit 1 to 9 (only a day label or zeros)
            ' is dropped without an error.
            If Text.Length > 0 AndAlso Not Text Like "*[123456789]*" Then
                e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.NoAction
                Clear()
                Return
            End If

        End If

        ' Without day entry, any text without a digit 1 to 9, empty text included, is cleared
        ' without an error.
        If Not Properties.AvecSaisieJour AndAlso Not Text Like "*[123456789]*" Then
            e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.NoAction
            Clear()

        Else

            ' Minutes or seconds above 59 raise the exception; any other text with a digit 1 to 9
            ' is accepted as entered.
            If Text.Length > 0 AndAlso HeuresMinutesOuSecondesInvalides() Then
                e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.ThrowException
                Return
            End If

            If Text.Length > 0 AndAlso Text Like "*[123456789]*" Then
                e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.Ignore
                Return
            End If

        End If

    End Sub

    Private Sub TempsBrutEdit_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating

        ' Cancelling keeps the focus in the editor until minutes and seconds are in range.
        If HeuresMinutesOuSecondesInvalides() Then
            e.Cancel = True
        End If

    End Sub

    Private Function HeuresMinutesOuSecondesInvalides() As Boolean

        Try

            ' Only the time-only mode is checked; with day entry this always returns False.
            If Not Properties.AvecSaisieJour Then
                Dim t As String = Me.Temps
                If t.Trim.Length > 0 Then
                    ' Splitting on h, ', comma and ":" puts seconds in elts(2). Without seconds
                    ' only the minutes are checked. Hours are not bounded here.
                    Dim elts() As String = t.Split(New Char() {CChar(TempsBrutHelper.cMasqueHeure), CChar(TempsBrutHelper.cMasqueMinute), CChar(TempsBrutHelper.cMasqueSeconde), ":"c})
                    Dim _heures, _minutes, _secondes As Integer
                    _heures = CInt(Val(elts(0)))
                    _minutes = CInt(Val(elts(1)))
                    ' For "10:75" the minutes are 75, so the result is True; text with no
                    ' separator makes elts(1) fail, the error is swallowed and the result is
                    ' False.
                    If elts.Length > 2 Then _secondes = CInt(Val(elts(2)))

                    If _minutes > 59 OrElse _secondes > 59 Then
                        Return True
                    End If
                End If

            End If

        Catch ex As Exception
        End Try

        Return False

    End Function

    Public Sub Clear()
        ' Nothing is not a string, so the setter stores "".
        EditValue = Nothing
    End Sub

    Public Sub SetHeures(heures As String)

        ' Only exactly two numeric characters are accepted, such as "08" or "14".
        If heures.Length <> 2 OrElse Not IsNumeric(heures) Then
            Exit Sub
        End If

        ' Hours above 23 are refused only with day entry; in time-only mode "25" is still written.
        If Val(heures) > 23 AndAlso Properties.AvecSaisieJour Then
            Exit Sub
        End If

        If Properties.AvecSaisieJour Then
        Else

            ' The repository item's flag stays raised for the whole assignment and is lowered in
            ' Finally even if the setter throws.
            Properties.SetHeuresEnCours = True
            Try
                Me.EditValue = heures & ":"
            Finally
                Properties.SetHeuresEnCours = False
            End Try

        End If

    End Sub

    Private Sub TempsBrutEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Only Up and Down are handled, and only when the caret is on the day part.
        If e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down Then Exit Sub

        Try
            If CurseurSurJour Then

                Dim jourActuel As String = ""
                If Text.IndexOf(TempsBrutHelper.cSéparateurJour) <> -1 Then
                    jourActuel = Microsoft.VisualBasic.Left(Text, Text.IndexOf(TempsBrutHelper.cSéparateurJour))
                End If
                Dim nouvJour As String = ""
                Dim nouvJourFormaté As String = ""
                If e.KeyCode = Keys.Up Then
                    ' Up moves to the next label; if the current one is the last or is not found,
                    ' it wraps to Jours(0).
                    nouvJour = Properties.Jours(0)
                    nouvJourFormaté = Properties.JoursFormatés(0)
                    For i = 0 To Properties.Jours.Length - 2
                        If jourActuel = Properties.Jours(i) Then
                            nouvJour = Properties.Jours(i + 1)
                            nouvJourFormaté = Properties.JoursFormatés(i + 1)
                            Exit For
                        End If
                    Next

                ElseIf e.KeyCode = Keys.Down Then

                    ' Down moves to the previous label; if the current one is the first or is not
                    ' found, it wraps to the last label.
                    nouvJour = Properties.Jours(Properties.Jours.Length - 1)
                    nouvJourFormaté = Properties.JoursFormatés(Properties.Jours.Length - 1)
                    For i = Properties.Jours.Length - 1 To 1 Step -1
                        If jourActuel = Properties.Jours(i) Then
                            nouvJour = Properties.Jours(i - 1)
                            nouvJourFormaté = Properties.JoursFormatés(i - 1)
                            Exit For
                        End If
                    Next

                End If

                Dim valeur As String = EditValue.ToString()
                Dim reste As String = ""
                ' When the stored value holds a time, its first nine characters are replaced by
                ' the formatted day and "D", and the result goes back through Parse; otherwise
                ' only the day label is written as raw text.
                If valeur.Length > 9 Then
                    reste = Microsoft.VisualBasic.Right(valeur, valeur.Length - 9)
                    valeur = nouvJourFormaté & "D" & reste
                    EditValue = valeur
                Else
                    ModeTexte = True
                    ModeTexteValeurBrute = True
                    Me.SuspendLayout()
                    Try
                        Me.Text = nouvJour & "1"
                        Me.Text = nouvJour & " "
                    Finally
                        Me.ResumeLayout()
                        ModeTexteValeurBrute = False
                        ModeTexte = False
                    End Try
                End If
                ' The new day label is selected and the key press is suppressed, so repeated
                ' Up/Down keep cycling.
                Me.SelectionStart = 0
                Me.SelectionLength = Text.IndexOf(TempsBrutHelper.cSéparateurJour)
                e.SuppressKeyPress = True
                Exit Sub

            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub TempsBrutEdit_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown

    End Sub

    Public ReadOnly Property CurseurSurJour As Boolean
        Get
            ' True when day entry is on and no separator is typed yet, or when the caret is before
            ' the separator.
            Return (Properties.AvecSaisieJour AndAlso Me.Text.IndexOf(TempsBrutHelper.cSéparateurJour) = -1) OrElse Me.SelectionStart < Me.Text.IndexOf(TempsBrutHelper.cSéparateurJour)
        End Get
    End Property

    Private Sub TempsBrutEdit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        If CurseurSurJour Then
            Exit Sub
        End If

        Select Case e.KeyChar
            Case "0"c
                ' A typed zero counts as a deliberate entry, so a time like "14:00" is not cleared
                ' on lost focus even though it has no digit 1 to 9.
                PréfixeHeurePrésenté = False
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Mémorise le préfixe actuel de l'heure. Exemple : 
    ''' Si EditValue = "14:20" ou EditValue = "14:20:00", le préfixe est "14".
    ''' </summary>
    Public Sub SetPréfixe()

        Try

            If Properties.AvecSaisieJour Then

            Else
                ' Only a two-digit leading hour is kept: "14:20" gives "14", while "9:05" gives
                ' "9:", which is not numeric and leaves "".
                PréfixeHeure = Microsoft.VisualBasic.Left(Me.Temps, 2)
                If Not IsNumeric(PréfixeHeure) Then
                    PréfixeHeure = ""
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Filled by SetPréfixe and written back on focus by SetHeures when RappelerPréfixe is on and
    ''' the editor is empty.
    ''' </summary>
    Public PréfixeHeure As String = ""

    Private Sub TempsBrutEdit_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        Try

            If (e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9) OrElse (e.KeyCode >= Keys.NumPad0 AndAlso e.KeyCode <= Keys.NumPad9) Then
            End If

        Catch ex As Exception

        End Try

    End Sub

End Class

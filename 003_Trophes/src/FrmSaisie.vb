' Shows a modal dialog that asks the user for one value, using a plain or multiline text box, a
' time editor, a date editor or a combo list depending on the flags passed to Saisie. Saisie
' stores the chosen mode in private fields, shows the matching editor, sizes the form and then
' blocks on ShowDialog. The OK handler checks the entry, copies the text and marks the input as
' validated. Only after the dialog closes does Saisie read the matching editor back into its ByRef
' outputs. The current-time button fills the editors and then runs the same OK path.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports System.Management

Friend Class FrmSaisie
    Inherits ModCommun.XtraFormDialog


#Region "Déclarations"
    ''' <summary>
    ''' Only CmdOk_Click sets this to True. Saisie resets it before showing the form, so Cancel or
    ''' the close box leaves it False.
    ''' </summary>
    Private mSaisieValidée As Boolean
    Private mSaisieEntier As Boolean
    Private mSaisieTemps As Boolean
    Private mSaisieDateEtHeure As Boolean
    Private mSaisieDateSansHeure As Boolean
    Private mSaisieMultiligne As Boolean
    Private mSaisieCombo As Boolean
    ''' <summary>
    ''' Holds the text of the plain or multiline box, copied when OK is pressed.
    ''' </summary>
    Private mValeurSaisie As String
    Private mTempsSaisi As String
    ''' <summary>
    ''' Public so callers can tell whether the current-time button closed the dialog. Saisie resets
    ''' it on each call.
    ''' </summary>
    Public HeurePCSaisie As Boolean
#End Region

#Region "Form"

    Private Sub FrmSaisie_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub

#End Region

#Region "Saisie"

    ''' <summary>
    ''' Returns True only after a validated OK. The time mode takes precedence over the date modes,
    ''' the date modes over the combo, and the combo over plain text. Date modes write dtSaisie and
    ''' the other modes write chaîneSaisie. On cancel, no ByRef argument is written.
    ''' </summary>
    Function Saisie(ByVal invite As String,
                    ByRef chaîneSaisie As String,
                    Optional ByVal titre As String = "",
                    Optional ByVal entierUniquement As Boolean = False,
                    Optional ByVal valeurInitiale As String = "",
                    Optional ByVal temps As Boolean = False,
                    Optional ByVal multiLigne As Boolean = False,
                    Optional ByVal dateEtHeure As Boolean = False,
                    Optional ByVal listeValeursCombo() As String = Nothing,
                    Optional ByRef dtSaisie As Date = cDateNulle,
                    Optional ByRef heurePCSélectionnée As Boolean = False,
                    Optional ByVal tempsAsTimeSpan As Boolean = False,
                    Optional ByVal dateSansHeure As Boolean = False) As Boolean

        ModCommun.Internationalisation(Me)
        mSaisieEntier = entierUniquement
        mSaisieTemps = temps
        mSaisieDateEtHeure = dateEtHeure
        mSaisieDateSansHeure = dateSansHeure
        mSaisieCombo = listeValeursCombo IsNot Nothing
        mSaisieMultiligne = multiLigne

        HeurePCSaisie = False
        HtmlText = IIf(titre = "", Application.ProductName, titre).ToString
        lbInvite.Text = invite
        ' Adds " :" unless the trimmed prompt already ends with a colon, so "Name" is shown as
        ' "Name :".
        If invite IsNot Nothing AndAlso invite.Length > 0 AndAlso Not invite.Trim.EndsWith(":") Then lbInvite.Text &= " :"
        ' Widens the form 10 pixels at a time until the label's right edge fits in the client
        ' area.
        While lbInvite.Right > ClientSize.Width
            Width += 10
        End While
        txtSaisie.Text = valeurInitiale
        txtSaisie.SelectAll()
        ' The plain box shows only when no other mode is chosen. The multiline branch below hides
        ' it again.
        txtSaisie.Visible = Not mSaisieTemps AndAlso Not mSaisieDateEtHeure AndAlso Not mSaisieDateSansHeure AndAlso Not mSaisieCombo
        txtTemps.Visible = mSaisieTemps
        txtTemps.Properties.AvecSaisieJour = True
        txtTemps.Properties.AvecSaisieJour = False
        If mSaisieTemps Then
            ' A time string the editor rejects is ignored, and the editor keeps its default.
            Try
                txtTemps.Text = valeurInitiale
            Catch ex As Exception
            End Try
        End If
        If mSaisieDateSansHeure Then edtDateEtHeure.Properties.EditMask = "D"
        edtDateEtHeure.Visible = mSaisieDateEtHeure OrElse mSaisieDateSansHeure
        ' Hidden when tempsAsTimeSpan is set, even in the time or date modes.
        btnHeurePC.Visible = (mSaisieTemps OrElse mSaisieDateEtHeure) AndAlso Not tempsAsTimeSpan
        cboSaisieCombo.Visible = mSaisieCombo
        txtSaisieMultilignes.Visible = multiLigne
        If multiLigne Then
            txtSaisie.Visible = False
            txtSaisieMultilignes.Text = valeurInitiale
            txtSaisieMultilignes.SelectAll()
            Height = 180
        Else
            Height = 123
        End If
        If mSaisieCombo Then
            cboSaisieCombo.Properties.Items.Clear()
            cboSaisieCombo.Properties.Items.AddRange(listeValeursCombo)
        End If
        If mSaisieDateEtHeure OrElse mSaisieDateSansHeure Then
            Try
                ' Only dates whose year is later than three years before the current year are
                ' preloaded. Older dates leave the editor at its own value.
                If dtSaisie.Year > Now.Year - 3 Then edtDateEtHeure.DateTime = dtSaisie
            Catch ex As Exception
            End Try
        End If

        mSaisieValidée = False

        ' Blocks until a button handler or the user closes the form.
        ShowDialog()

        If mSaisieValidée Then
            If mValeurSaisie Is Nothing Then mValeurSaisie = ""
            If mTempsSaisi Is Nothing Then mTempsSaisi = ""
            If mSaisieTemps Then
                ' Reads the editor's Temps property directly rather than mTempsSaisi.
                chaîneSaisie = txtTemps.Temps
            ElseIf mSaisieDateEtHeure OrElse mSaisieDateSansHeure Then
                dtSaisie = edtDateEtHeure.DateTime
            ElseIf mSaisieCombo Then
                chaîneSaisie = cboSaisieCombo.Text
            Else
                chaîneSaisie = mValeurSaisie
            End If
            heurePCSélectionnée = HeurePCSaisie
        End If

        Return mSaisieValidée

    End Function

    Private Sub CmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click
        Close()
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click

        mValeurSaisie = txtSaisie.Text
        If mSaisieMultiligne Then mValeurSaisie = txtSaisieMultilignes.Text
        If mSaisieTemps Then
            mTempsSaisi = txtTemps.Temps
            ' An invalid time shows a message and leaves the dialog open without validating.
            If Not ModCommun.HeureValide(mTempsSaisi) Then
                MsgBox(ModCommun.ChargerChaîne(10004))
                Exit Sub
            End If
        End If
        mSaisieValidée = True
        Close()

    End Sub

    Private Sub TxtSaisie_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSaisie.KeyPress,
     txtSaisieMultilignes.KeyPress, txtTemps.KeyPress
        ' txtTemps is handled here and in TxtTemps_KeyPress, so the same integer filter runs twice
        ' for it.
        If mSaisieEntier Or mSaisieTemps Then ModCommun.MasqueSaisieEntier(e, False)
    End Sub

    Private Sub TxtTemps_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTemps.KeyPress
        ModCommun.MasqueSaisieEntier(e, False)
    End Sub

    Private Sub BtnHeurePC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHeurePC.Click
        txtTemps.Text = ModCommun.FormateTempsDepuisDate(Now, True, True)
        ' Builds the date from its parts, so milliseconds are dropped.
        If mSaisieDateEtHeure Then edtDateEtHeure.DateTime = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second)
        HeurePCSaisie = True
        ' Goes through the OK handler so the generated time gets the same validity check.
        CmdOk_Click(cmdOk, New EventArgs)
    End Sub

    Private Sub EdtDateEtHeure_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles edtDateEtHeure.KeyPress
        ModCommun.MasqueSaisieEntier(e, False)
    End Sub

#End Region

    Private Sub FrmSaisie_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            ' Each visible editor takes focus in turn, so the last visible one keeps it. Any focus
            ' error is ignored.
            If txtSaisie.Visible Then
                txtSaisie.Focus()
                txtSaisie.SelectAll()
            End If
            If txtSaisieMultilignes.Visible Then txtSaisieMultilignes.Focus()
            If txtTemps.Visible Then txtTemps.Focus()
            If cboSaisieCombo.Visible Then cboSaisieCombo.Focus()
        Catch ex As Exception

        End Try
    End Sub

End Class

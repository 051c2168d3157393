' A user control shows one trophy épreuve: its path, and its public name or its plain name when no
' public name is set. Hover buttons let the user rename it, change its path or remove it. Init
' must run after Epreuve is assigned. Renaming is done here and reported to the main form, while
' clicks, path changes and removal are raised as events for the owner. Resize and SizeChanged
' handlers keep the labels bounded and the buttons beside them.
Imports System.Windows.Forms
Imports System.Drawing
Imports ModVariablesTrophées

Public Class CtlEtapeTrophée

    Public Event Clic(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event Suppression(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ModifChemin(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Only stored through Sélectionnée; nothing in this control reads it.
    ''' </summary>
    Private p_Sélectionnée As Boolean    'True si l'epreuve est sélectionnée

    Public Epreuve As TEpreuveTrophée

    Public Sub Init()

        lblChemin.Text = Epreuve.chemin

        If Epreuve.nomPub IsNot Nothing AndAlso Epreuve.nomPub.Length > 0 Then
            lblNomEpreuve.Text = Epreuve.nomPub
        Else
            lblNomEpreuve.Text = Epreuve.Nom
        End If

        FrmMainTrophées.ToolTipController1.SetToolTip(btnChemin, ChargerChaîne(2028)) 'Modifier le chemin
        FrmMainTrophées.ToolTipController1.SetToolTip(btnSupprimer, ChargerChaîne(1023)) 'Supprimer l'épreuve du trophée

        Internationalisation(Me.Controls)

        ' At this point the ToolTip holds a numeric string id, which CInt converts before the
        ' loaded string replaces it.
        btnNomEpreuve.ToolTip = ChargerChaîne(CInt(btnNomEpreuve.ToolTip))
        btnChemin.ToolTip = ChargerChaîne(CInt(btnChemin.ToolTip))

    End Sub

    Public Property Sélectionnée As Boolean
        Get
            Return p_Sélectionnée
        End Get
        Set(ByVal Value As Boolean)
            p_Sélectionnée = Value
        End Set
    End Property

    ''' <summary>
    ''' Clicks on either label or the background are raised with Me as sender, so the owner knows
    ''' which step was clicked.
    ''' </summary>
    Private Sub ACtl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNomEpreuve.Click, lblChemin.Click, MyBase.Click
        RaiseEvent Clic(Me, e)
    End Sub

    Private Sub BtnNomEpreuve_Click(sender As Object, e As EventArgs) Handles btnNomEpreuve.Click
        ' 1025 Nom public de l'épreuve

        Dim nomSaisi As String = ""    'On ne lui passe pas de valeur
        ' A True result means the entry was confirmed, with the typed text in nomSaisi.
        If FrmSaisie.Saisie(lblNomEpreuve.Text, nomSaisi) Then

            ' A blank or whitespace-only entry keeps the current name.
            If nomSaisi.Trim.Length = 0 Then Exit Sub

            'Modification du nom de l'épreuve
            Me.Epreuve.nomPub = nomSaisi.Trim
            lblNomEpreuve.Text = nomSaisi.Trim

            FrmMainTrophées.TrophéeModifié()

        End If
    End Sub

    Private Sub BtnChemin_Click(sender As Object, e As EventArgs) Handles btnChemin.Click
        RaiseEvent ModifChemin(Me, e)
    End Sub

    Private Sub BtnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
        RaiseEvent Suppression(Me, e)
    End Sub

    Private Sub CtlEtapeTrophée_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        ' Each My.Resources access returns a new image, so Using disposes it after drawing.
        Using img As Image = My.Resources.fichier_clax_32
            e.Graphics.DrawImage(img, 17, 8, img.Width, img.Height)
        End Using

    End Sub

    Private Sub CtlEtapeTrophée_MouseEnter(sender As Object, e As EventArgs) Handles MyBase.MouseEnter, lblNomEpreuve.MouseEnter, lblChemin.MouseEnter, btnNomEpreuve.MouseEnter, btnChemin.MouseEnter, btnSupprimer.MouseEnter
        'Etape sélectionnée
        btnChemin.Visible = True
        btnNomEpreuve.Visible = True
        btnSupprimer.Visible = True

    End Sub

    ''' <summary>
    ''' MouseLeave also fires when the cursor moves onto a child control, so the buttons stay
    ''' visible while a child is under the cursor.
    ''' </summary>
    Private Sub CtlEtapeTrophée_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave, lblNomEpreuve.MouseLeave, lblChemin.MouseLeave, btnNomEpreuve.MouseLeave, btnChemin.MouseLeave, btnSupprimer.MouseLeave
        'Etape non sélectionnée

        If Me.GetChildAtPoint(Me.PointToClient(Cursor.Position)) Is Nothing Then

            btnChemin.Visible = False
            btnNomEpreuve.Visible = False
            btnSupprimer.Visible = False
            BackColor = Color.Empty

        End If
    End Sub

    Private Sub CtlEtapeTrophée_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' A height of 0 leaves the name's height unbounded. For example, Width 400 and Left 50 cap
        ' its width at 310.
        lblNomEpreuve.MaximumSize = New Size(Me.Width - lblNomEpreuve.Left - 40, 0)
        lblChemin.MaximumSize = New Size(Me.Width - lblChemin.Left - 40, lblChemin.MaximumSize.Height)
    End Sub

    Private Sub Lbl_SizeChanged(sender As Object, e As EventArgs) Handles lblNomEpreuve.SizeChanged, lblChemin.SizeChanged
        ' Fires when a label grows or shrinks, so each button stays 20 px right of its label.
        btnNomEpreuve.Left = lblNomEpreuve.Right + 20
        btnChemin.Left = lblChemin.Right + 20
        btnSupprimer.Left = btnNomEpreuve.Right + 12
    End Sub

End Class

' Shows a value as a link label and swaps in a spin editor or a text editor, chosen by Numérique,
' when the label is clicked or focused. Edit creates the editor once, seeds it from the backing
' fields and records the value to restore on Escape. Validating writes the edited value back to
' the label. ProcessCmdKey undoes the edit on Escape. The property setters keep the backing
' fields, the editor and the label in step.
Imports System.ComponentModel

Public Class CtlLinkEdit

    ''' <summary>
    ''' Backing fields hold the bounds and values until the matching editor exists; Edit copies them
    ''' into a new editor.
    ''' </summary>
    Private _minimum As Decimal
    Private _maximum As Decimal
    Private _valeurNumérique As Decimal
    Private _valeurTexte As String

    Private WithEvents EdtNumerique As DevExpress.XtraEditors.SpinEdit
    Private WithEvents EdtChaine As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' The editor's value when Edit last ran, boxed as Decimal or String; Escape puts it back.
    ''' </summary>
    Private ValeurInitiale As Object

    Public Property Numérique() As Boolean
    Public Property AvecDécimales() As Boolean

    ''' <summary>
    ''' Once the spinner exists the getter reads it, not the field, and CInt rounds to even, so 2.5
    ''' reads as 2 and 3.5 as 4.
    ''' </summary>
    Public Property ValeurNumérique As Integer
        Get
            If EdtNumerique Is Nothing Then
                Return CInt(_valeurNumérique)
            Else
                Return CInt(EdtNumerique.Value)
            End If
        End Get
        Set(value As Integer)
            _valeurNumérique = value
            If Not EdtNumerique Is Nothing Then
                ' The spinner is moved to its minimum, then to its maximum, and only then to the
                ' requested value, which is the one it keeps.
                EdtNumerique.Value = EdtNumerique.Properties.MinValue
                EdtNumerique.Value = EdtNumerique.Properties.MaxValue
                EdtNumerique.Value = value
            End If
            lklMain.Text = value.ToString
        End Set
    End Property

    Public Property ValeurTexte As String
        Get
            If EdtChaine Is Nothing Then
                Return _valeurTexte
            Else
                Return EdtChaine.Text
            End If
        End Get
        Set(value As String)
            ' In numeric mode text assignments are ignored, leaving the field, the editor and the
            ' label unchanged.
            If Numérique Then Exit Property
            _valeurTexte = value
            If Not EdtChaine Is Nothing Then
                EdtChaine.Text = value
            End If
            ' Nothing shows as an empty label.
            If value Is Nothing Then
                lklMain.Text = ""
            Else
                lklMain.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Bounds apply to an existing spinner at once; otherwise Edit applies them when it creates the
    ''' spinner.
    ''' </summary>
    Public Property Maximum As Decimal
        Get
            Return _maximum
        End Get
        Set(value As Decimal)
            _maximum = value
            If Not EdtNumerique Is Nothing Then
                EdtNumerique.Properties.MaxValue = value
            End If
        End Set
    End Property

    Public Property Minimum As Decimal
        Get
            Return _minimum
        End Get
        Set(value As Decimal)
            _minimum = value
            If Not EdtNumerique Is Nothing Then
                EdtNumerique.Properties.MinValue = value
            End If
        End Set
    End Property

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Try
            ' Escape during an edit restores the snapshot, hides the editor, shows the label and
            ' returns True so the key goes no further. The label needs no reset because only
            ' Validating writes edited values to it. Any exception is swallowed and the key falls
            ' through to the base handler.
            If keyData = Keys.Escape Then
                If IsEditing Then
                    ' Echappe
                    If Not EdtNumerique Is Nothing Then
                        ' numérique
                        If Not ValeurInitiale Is Nothing Then EdtNumerique.Value = CDec(ValeurInitiale)
                        EdtNumerique.Visible = False
                    End If
                    If Not EdtChaine Is Nothing Then
                        ' texte
                        If Not ValeurInitiale Is Nothing Then EdtChaine.Text = ValeurInitiale.ToString
                        EdtChaine.Visible = False
                    End If
                    lklMain.Visible = True
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public ReadOnly Property IsEditing As Boolean
        Get
            ' True when either editor has been created and is visible.
            Return (Not EdtNumerique Is Nothing AndAlso EdtNumerique.Visible) OrElse
                (Not EdtChaine Is Nothing AndAlso EdtChaine.Visible)
        End Get
    End Property

    Private Sub EdtNumerique_KeyPress(sender As Object, e As KeyPressEventArgs) Handles EdtNumerique.KeyPress
        ' Every key press on the spinner goes to MasqueSaisieEntier with False.
        MasqueSaisieEntier(e, False)
    End Sub

    Private Sub EdtNumerique_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles EdtNumerique.Validating
        ' e.Cancel is never set, so focus can always leave, and the edited value is committed to
        ' the label.
        lklMain.Text = EdtNumerique.Value.ToString
        EdtNumerique.Hide()
        lklMain.Show()
    End Sub

    Private Sub EdtChaine_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles EdtChaine.Validating
        lklMain.Text = EdtChaine.Text
        EdtChaine.Hide()
        lklMain.Show()
    End Sub

    Public Sub Edit()
        ' Each editor is created on the first Edit only; later calls reuse it without reseeding,
        ' so it keeps its last value.
        If Numérique Then
            If EdtNumerique Is Nothing Then
                EdtNumerique = New DevExpress.XtraEditors.SpinEdit
                EdtNumerique.Location = New System.Drawing.Point(0, 0)
                EdtNumerique.Width = Me.Width
                EdtNumerique.Margin = New System.Windows.Forms.Padding(0)
                EdtNumerique.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                Me.Controls.Add(EdtNumerique)

                EdtNumerique.Properties.MinValue = _minimum
                EdtNumerique.Properties.MaxValue = _maximum
                EdtNumerique.Properties.IsFloatValue = AvecDécimales
                EdtNumerique.Value = _valeurNumérique

                EdtNumerique.BringToFront()
            End If
            ' Escape restores the value held when this edit began.
            ValeurInitiale = EdtNumerique.Value
            EdtNumerique.Show()
            EdtNumerique.Focus()
        Else
            If EdtChaine Is Nothing Then
                EdtChaine = New DevExpress.XtraEditors.TextEdit
                EdtChaine.Location = New System.Drawing.Point(0, 0)
                EdtChaine.Width = Me.Width
                ' Only the text editor is anchored to stretch with the control; the spinner keeps
                ' the width set here.
                EdtChaine.Anchor = AnchorStyles.Left Or AnchorStyles.Right
                EdtChaine.Margin = New System.Windows.Forms.Padding(0)

                EdtChaine.Text = _valeurTexte

                Me.Controls.Add(EdtChaine)

                EdtChaine.BringToFront()
            End If
            ' As for the spinner, Escape restores the text held when this edit began.
            ValeurInitiale = EdtChaine.Text
            EdtChaine.Show()
            EdtChaine.Focus()
            EdtChaine.SelectAll()
        End If
        ' The label stays hidden until Validating or Escape shows it again.
        lklMain.Visible = False
    End Sub

    Private Sub LklMain_FocusOuClic(sender As Object, e As EventArgs) Handles lklMain.GotFocus, lklMain.Click
        Edit()
        ' After entering edit mode, the control raises its own GotFocus so its handlers run even
        ' though focus moved to the inner editor.
        Me.OnGotFocus(New System.EventArgs())
    End Sub

End Class

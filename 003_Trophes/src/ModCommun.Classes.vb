Option Strict Off
Option Explicit On

Imports System.Text
Imports System.IO
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Globalization
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Reflection
Imports DevExpress.Utils.Filtering.Internal

Partial Public Module ModCommun

    <Obfuscation(Exclude:=True)>
    Public Class TLecteurRFID
        Public Property Id As Integer
        Public Property Fabricant As String
        Public Property Nom As String
        Public Property NumSérie As String
        Public Property IP As String
        Public Property Modèle As String
    End Class

    Public Class DevExpressCustomFilterUIElementLocalizer
        Inherits FilterUIElementResXLocalizer

        'Permet de mettre à jour les traductions des critères proposés dans les panels de filtrage, qui sont des panels XtraFiltering.
        Public Overrides Function GetLocalizedString(id As FilterUIElementLocalizerStringId) As String


            Dim st As String = Nothing
            Select Case id
                Case FilterUIElementLocalizerStringId.CustomFilterDlgCaption
                    st = ChargerChaîne(347)
                Case FilterUIElementLocalizerStringId.CustomFilterDlgFilterLabel
                    st = ChargerChaîne(325)
                Case FilterUIElementLocalizerStringId.CustomFilterDlgRowLabel
                    st = ChargerChaîne(345)
                Case FilterUIElementLocalizerStringId.FB_IncludingStartValue
                    st = ChargerChaîne(317)
                Case FilterUIElementLocalizerStringId.FB_BetweenStartValue
                    st = ChargerChaîne(319)
                Case FilterUIElementLocalizerStringId.FB_BetweenEndValue
                    st = ChargerChaîne(320)
                Case FilterUIElementLocalizerStringId.FB_Blanks
                    st = ChargerChaîne(366)
                Case FilterUIElementLocalizerStringId.FB_DateTipsToday
                    st = ChargerChaîne(4393)
                Case FilterUIElementLocalizerStringId.FB_Today
                    st = ChargerChaîne(4393)
                Case FilterUIElementLocalizerStringId.ApplyFilter
                    st = ChargerChaîne(115)
                Case FilterUIElementLocalizerStringId.Value
                    st = ChargerChaîne(351)
                Case FilterUIElementLocalizerStringId.Edit
                    st = ChargerChaîne(356)
                Case FilterUIElementLocalizerStringId.FB_Is
                    st = ChargerChaîne(336)
                Case FilterUIElementLocalizerStringId.FB_IsNot
                    st = ChargerChaîne(344)
                Case FilterUIElementLocalizerStringId.FB_CriteriaOperatorOr
                    st = ChargerChaîne(346)
                Case FilterUIElementLocalizerStringId.FB_CriteriaOperatorAnd
                    st = ChargerChaîne(347)
                Case FilterUIElementLocalizerStringId.FB_LastFifteenDays
                    st = ChargerChaîne(378)
                Case FilterUIElementLocalizerStringId.FB_BeforeToday
                    st = ChargerChaîne(379)
                Case FilterUIElementLocalizerStringId.FB_AfterToday
                    st = ChargerChaîne(380)
                ' These ids leave st empty, so they fall through to the library's own text below.
                Case FilterUIElementLocalizerStringId.FB_BeginsWith
                Case FilterUIElementLocalizerStringId.FB_EndsWith
                Case FilterUIElementLocalizerStringId.FB_Contains
                Case FilterUIElementLocalizerStringId.FB_DoesNotContain
                Case FilterUIElementLocalizerStringId.FB_IsLessThan
                Case FilterUIElementLocalizerStringId.FB_IsGreaterThan
                Case FilterUIElementLocalizerStringId.FB_LessThanOrEqualTo
                Case FilterUIElementLocalizerStringId.FB_GreaterThanOrEqualTo
                Case Else
                    Return MyBase.GetLocalizedString(id)
            End Select
            ' A missing or empty resource string also falls back to the library's text instead of
            ' a blank caption.
            If st IsNot Nothing AndAlso st.Length > 0 Then
                Return st
            End If
            Return MyBase.GetLocalizedString(id)
        End Function
    End Class

    ''' <summary>
    ''' PositionableStreamReader permet de disposer d'une StreamReader positionnable pour gérer les tailles de fichiers variables lors de la lecture.
    '''  i.e.: faire des sauts ou lire N caractères d'une chaine qd on ne connait pas la longueur à l'avance (caractères multibits)
    ''' </summary>
    Public Class PositionableStreamReader
        Inherits StreamReader
        'Position courante
        Private _position As Long

        'Nombre de caractères utilisés entre chaque ligne. Par défaut chr(13) & chr (10). (13 & 10)
        Private ReadOnly _nbCharFinLigne As Integer
        ''' <summary>
        ''' nbCharFinLigne is added to a byte count, so it must be the marker's size in bytes in the
        ''' file's encoding: 2 for CR LF in UTF-8, 4 in UTF-16.
        ''' </summary>
        Public Sub New(fileName As String, enc As Encoding, nbCharFinLigne As Integer)
            MyBase.New(fileName, enc)
            _nbCharFinLigne = nbCharFinLigne
            ' initialise to the length of the preamble
            If IsPreamble() Then _position = CurrentEncoding.GetPreamble().Length
        End Sub

        ''' <summary>
        ''' Reads straight from BaseStream before the reader has buffered anything, then seeks back
        ''' to 0. An encoding with an empty preamble gives True with a length of 0. A file shorter
        ''' than the preamble gives False, since ReadByte returns -1 at the end.
        ''' </summary>
        Public Function IsPreamble() As Boolean
            Dim preamble As Byte() = CurrentEncoding.GetPreamble()
            Dim reallyIsPreamble As Boolean = True
            For i As Integer = 0 To preamble.Length - 1
                Dim thisByte As Integer = BaseStream.ReadByte()
                If preamble(i) <> thisByte Then
                    reallyIsPreamble = False
                    Exit For
                End If
            Next i
            Position = 0
            Return reallyIsPreamble
        End Function

        Public Property Position As Long
            Get
                ' Returns the count built up by ReadLine rather than BaseStream.Position, which
                ' runs ahead of the text handed out because StreamReader fills its buffer in
                ' blocks.
                Return _position
            End Get
            Set(value As Long)
                ' The count returned by the getter follows the stream to its new place.
                _position = value
                BaseStream.Seek(value, SeekOrigin.Begin)
                ' Without discarding, the next read would return characters already buffered from
                ' the old position.
                DiscardBufferedData() ' important
            End Set
        End Property

        Public Overrides Function ReadLine() As String
            Dim line As String = MyBase.ReadLine()

            If line IsNot Nothing Then
                ' ReadLine strips the end-of-line marker, so the line's byte count in the current
                ' encoding is added first and the marker size from the constructor afterwards.
                ' With UTF-8 and a marker of 2, the line "été" advances the position by 5 + 2 = 7
                ' bytes.
                _position += CurrentEncoding.GetByteCount(line)
                _position += _nbCharFinLigne
            End If

            ' i assume the ReadLine method eats up eol marker.
            ' if you take this into account
            ' lenght of eol marker should be
            ' [Environment.NewLine].Length i suppose these days
            ' it can be [Environment.NewLine].Length but depends
            ' what eol-marker you use for your files. using chr(13)
            ' & chr(10) is literal. above mentioned is portable
            ' since you can expect newline convention to be that of
            ' current platform
            Return line
        End Function

    End Class

    ''' <summary>
    ''' TDragDropOrdreGrille
    ''' contient des fonctions utiles à permettre le déplacement par Drag & drop d'une ligne dans un GridView
    '''--> pour cela, il faut renseigner la collection via la propriété (liste d'objets) dans le même ordre qu'affichée dans le gridview pour que la réordonnance appliquée ensuite à la grille s'applique aussi à la collection; --> call TDragDropOrdreGrille
    ''' </summary>
    Public Class TDragDropOrdreGrille(Of TypeObjet)
        Public Event OrdreModifié()

        'variable utilisée pour que la fct qdu drop ne soit executée qu'après un MouseMove où le drag est détecté. L'idée :  Quand on drop dans la grille, si la grille avait le focus avant (par ex pour sélectionner un enreg), on drop un enreg, Ce qui fait que à la fois le MouseDown de la grille et le dragdrop sont executés donc l'ordre des enreg modifié => le click ferait qu'on switcherait la position des lignes si on a simplement cliqué sans faire de drag.
        Private downHitInfo As GridHitInfo = Nothing

        'référence au gridView sur lequel on veut permettre le drag & drop de réordonnance
        Private WithEvents grille As GridView

        'référence au gridControl
        Private WithEvents controleGrille As GridControl

        '[Co-existance particulière] Cas de l'épreuve et des Propositions en même temps:
        'Lorsque cette variable est initialisée à True, cela déclenche des conditions particulières
        'pour gérer la réordonnance de la catégorie d'épreuves directement liée à une épreuve.
        '=> le comportement lorsqu'on drag une ligne n'est pas le même que sur les propositions d'une même catégorie.
        Private modifEpreuve As Boolean

        'liste des objets du gridview (ie le DataSource de la grille), modifiée au fur et à mesure que les lignes sont drag & dropped.
        Public Collection As List(Of TypeObjet)

        Public Sub New(grille As GridView, aCollection As List(Of TypeObjet), Optional modifEpreuve As Boolean = False)
            Me.grille = grille
            Me.controleGrille = grille.GridControl
            Me.Collection = aCollection
            Me.modifEpreuve = modifEpreuve

            ' Without AllowDrop the DragOver and DragDrop handlers never run.
            controleGrille.AllowDrop = True
        End Sub

        ''' <summary>
        ''' ADroppableGridControl_DragDrop
        ''' driven by gridcontrol, the reciever. according to drop code, we can extract DraggedRowHitInfo sender, determine source row, destination row and arrange records in our data source based on this info.
        ''' </summary>
        Private Sub ADroppableGridControl_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles controleGrille.DragDrop
            ' DragDrop only fires when the last DragOver set Move, which needs a GridHitInfo over
            ' a different, ordinary row.
            Dim DraggedRowHitInfo As GridHitInfo = TryCast(e.Data.GetData(GetType(GridHitInfo)), GridHitInfo)
            Dim targetHitInfo As GridHitInfo = grille.CalcHitInfo(grille.GridControl.PointToClient(New Point(e.X, e.Y)))

            Dim sourceRowHandle As Integer = DraggedRowHitInfo.RowHandle
            Dim targetRowHandle As Integer = targetHitInfo.RowHandle

            If sourceRowHandle = targetRowHandle Then
                Exit Sub
            End If

            MoveRow(sourceRowHandle, targetRowHandle)

            grille.RefreshData()
            ' After the move the dragged object sits at the target index, so focusing targetRow
            ' keeps it selected.
            grille.FocusedRowHandle = targetRowHandle
            grille.ClearSelection()
            grille.SelectRow(targetRowHandle)
            grille.MakeRowVisible(targetRowHandle, False)
        End Sub


        ''' <summary>
        ''' ADroppableGridControl_DragOver
        ''' the driver here is also the gridcontrol. Determine where we are during dragging operation. Inspect information in sender and grid view.
        ''' </summary>
        Private Sub ADroppableGridControl_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles controleGrille.DragOver
            If e.Data.GetDataPresent(GetType(GridHitInfo)) Then
                Dim DraggedRowHitInfo As GridHitInfo = TryCast(e.Data.GetData(GetType(GridHitInfo)), GridHitInfo)
                If DraggedRowHitInfo Is Nothing Then
                    Return
                End If

                Dim targetHitInfo As GridHitInfo = grille.CalcHitInfo(grille.GridControl.PointToClient(New Point(e.X, e.Y)))
                ' The new-item row has no entry in Collection, so it is never a drop target.
                If targetHitInfo.InRow AndAlso targetHitInfo.RowHandle <> DraggedRowHitInfo.RowHandle AndAlso targetHitInfo.RowHandle <> DevExpress.XtraGrid.GridControl.NewItemRowHandle Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End Sub

        ''' <summary>
        ''' ADraggableRowView_MouseDown
        ''' occurs when we pressed the mouse button on the Grid View with intention to Drag something. We should evaluate during this press operation, that teh button clicked was left one. Define gridHitInfo variable based on X and Y and check, whether we are in a row, and not in a custom row position.
        ''' </summary>
        Private Sub ADraggableRowView_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grille.MouseDown
            'reset hte hit info on opening gesture:
            downHitInfo = Nothing

            ' Clearing first means a press with another button, with a modifier key or outside a
            ' row leaves no pending drag.
            Dim hitInfo As GridHitInfo = CType(sender, GridView).CalcHitInfo(New Point(e.X, e.Y))

            If Control.ModifierKeys <> Keys.None Then Return
            If e.Button = MouseButtons.Left AndAlso hitInfo.InRow AndAlso hitInfo.RowHandle <> DevExpress.XtraGrid.GridControl.NewItemRowHandle Then
                downHitInfo = hitInfo
            End If
        End Sub

        ''' <summary>
        '''ADraggableRowView_MouseMove
        '''Executée lorsque la sourie 1) a été enfoncée; 2) bouge;
        ''' </summary>
        Private Sub ADraggableRowView_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grille.MouseMove
            If e.Button <> MouseButtons.Left Then Return

            'Si on n'a pas cliqué sur la ligne de la grille (mais qu'elle a le focus), on ne démarre pas un drag. Evite que le mouveement de souris impacte le champ de recherche incrémental de la grille par ex.
            If downHitInfo Is Nothing Then Return
            ' The drag starts only once the pointer leaves a DragSize rectangle centred on the
            ' press point. With a 4 × 4 size that means more than 2 pixels in either direction, so
            ' a plain click never reorders rows.
            Dim dragSize = SystemInformation.DragSize
            Dim dragRect As New Rectangle(
                New Point(downHitInfo.HitPoint.X - dragSize.Width \ 2,
                          downHitInfo.HitPoint.Y - dragSize.Height \ 2),
                dragSize)

            If Not dragRect.Contains(New Point(e.X, e.Y)) Then
                'Création d'un drag & drop.
                CType(sender, GridView).GridControl.DoDragDrop(downHitInfo, DragDropEffects.All)
                downHitInfo = Nothing
            End If
        End Sub

        ''' <summary>
        ''' SourceIndex: Indice de la ligne drag & dropped.
        ''' TargetIndex: indice vers où la ligne drag & dropped (c'est-à-dire où on drop la ligne)
        ''' </summary>
        Private Sub MoveRow(ByVal sourceRow As Integer, ByVal targetRow As Integer)
            'déplacement de la ligne source vers la ligne cible
            Dim targetObj As TypeObjet = grille.GetRow(targetRow)
            Dim sourceObj As TypeObjet = grille.GetRow(sourceRow)

            ' Row handles are used as indexes into Collection, so the list must hold the rows in
            ' display order, with no sorting, grouping or filtering in the grid. The item is
            ' removed before it is inserted at the target index. With A B C D, dragging 0 onto 2
            ' gives B C A D, and dragging 3 onto 1 gives A D B C. A row moved down lands after the
            ' target row and a row moved up lands before it.
            Collection.RemoveAt(sourceRow)

            '([∆] Co-existence du tri sur les propositions et l'épreuve)
            'Si c'est la catégorie d'épreuves modifiée et qu'elle est affichée en même temps que les propositions, alors
            'on "laisse" cette épreuvbe au même "endroit" (ie en haut donc au 1er indice) car elle dit être au dessus des propositions; donc lorsqu'on remonte ou descend une proposition "à 0" (ie juste en dessous de la catégorie dans ce cas) avec qu'ltle elle reste en place à 0 et la proposition passe juste en dessous de la catégorie. (et ainsi de suite).
            Collection.Insert(targetRow, sourceObj)

            ' Raised after the list is reordered but before the caller refreshes the grid, so
            ' handlers see the new order while the grid still shows the old one.
            RaiseEvent OrdreModifié()
        End Sub
    End Class

    ''' <summary>
    '''TMessageBoxNonModale
    '''Classe utile pour remplacer une MessageBox (modale), qui "bloquait" complètement le logiciel, par une messagebox (non modale) qui permet d'utiliser d'autres fenêtres de l"application pendant qu'elle est affichée.
    ''' </summary>
    Public Class TMessageBoxNonModale
        'actions qui seront exécutées sur OK
        Private actionSurOk As Action
        Private F As XtraFormDialog

        Public Sub Show(titre As String, info As String, actionSurOK As Action, frmParente As Form)
            F = New XtraFormDialog With {
                .HtmlText = titre
                }
            F.AutoSize = True
            F.AutoSizeMode = AutoSizeMode.GrowAndShrink
            F.StartPosition = FormStartPosition.Manual
            F.ShowInTaskbar = False
            F.ShowIcon = False
            F.FormBorderStyle = FormBorderStyle.FixedDialog
            F.Font = SystemFonts.MessageBoxFont
            F.MinimizeBox = False
            F.MaximizeBox = False
            F.Padding = New Padding(20, 20, 20, 10)

            Dim curH As Integer = 20
            Dim lblMsg As New DevExpress.XtraEditors.LabelControl
            lblMsg.Text = info
            lblMsg.AutoSize = True
            ' A height of 0 leaves the height free, so the text wraps at 400 pixels and the label
            ' grows downward.
            lblMsg.MaximumSize = New Size(400, 0)
            lblMsg.Left = 20
            lblMsg.Top = curH
            lblMsg.Parent = F
            lblMsg.AllowHtmlString = True

            curH = lblMsg.Bottom + 20

            Dim btnOK As New DevExpress.XtraEditors.SimpleButton With {
                .Text = ChargerChaîne(333),
                .Width = 75,
                .Height = 23,
                .Left = F.ClientSize.Width - 180,
                .Top = curH + 16,
                .DialogResult = DialogResult.OK
            }
            F.Controls.Add(btnOK)

            Dim btnContinuer As New DevExpress.XtraEditors.SimpleButton With {
                .Text = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(ChargerChaîne(327)),
                .Width = 75,
                .Height = 23,
                .Left = btnOK.Right + 6,
                .Top = btnOK.Top,
                .DialogResult = DialogResult.OK
            }
            F.Controls.Add(btnContinuer)

            Dim btnAnnuler As New DevExpress.XtraEditors.SimpleButton With {
                .Text = ChargerChaîne(110),
                .Width = 75,
                .Height = 23,
                .Left = btnContinuer.Right + 6,
                .Top = btnOK.Top,
                .DialogResult = DialogResult.Cancel
            }
            F.Controls.Add(btnAnnuler)
            F.CancelButton = btnAnnuler
            ' Enter clicks OK and so runs the action; Escape clicks Annuler.
            F.AcceptButton = btnOK

            Me.actionSurOk = actionSurOK
            AddHandler btnOK.Click, AddressOf BtnOk_Click
            AddHandler btnAnnuler.Click, AddressOf ABoutonAnnulerDialogue_Click

            ' Continuer shares the cancel handler, not BtnOk_Click, so it never runs actionSurOk
            ' despite its OK DialogResult.
            AddHandler btnContinuer.Click, AddressOf ABoutonAnnulerDialogue_Click

            AddHandler F.FormClosed, AddressOf F_Closed

            If frmParente IsNot Nothing Then
                ' Centres the dialog on the parent. A parent at (100, 100) sized 800 × 600 and a
                ' 300 × 150 dialog give (350, 325).
                F.Location = New Point(frmParente.Location.X + (frmParente.Width / 2) - F.Width / 2, frmParente.Location.Y + (frmParente.Height / 2) - (F.Height / 2))
            End If

            ' Show with an owner returns at once and keeps the dialog above the parent without
            ' blocking other windows. actionSurOk runs later, from BtnOk_Click.
            F.Show(frmParente)
        End Sub

        Private Sub BtnOk_Click(sender As Object, e As EventArgs)
            If actionSurOk IsNot Nothing Then
                actionSurOk()
            End If

            ' The action runs before Close, so if it throws the dialog stays open.
            F.Close()
        End Sub

        Private Sub F_Closed(sender As Object, e As FormClosedEventArgs)
            If F IsNot Nothing Then
                F.Dispose()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' TTamponExécution
    ''' Classe qui sert à vérifier qqes propriétés et "bloquer" l'appel d'un Action s'il y a un réapppel pendant qu'elle est "off limits".
    ''' --> Pour des trucs qui tournent en fond; on sait que seul le dernier appel est PITIE important, donc pas besoin de le continuer, et on reprogramme simplement un appel après le délai redevenu normal.
    ''' </summary>
    Public Class TTamponExécution
        '!! pour verifier que c'était la dernière action prévue, on utilise une date; si on appelle l'action 2x d'affilés, elle peut ne pas s'exécuter pendant un délai de "bloquage" => entre temps, l'horloge de l'heure a avancé; 
        Private DernièreExécution As Date 'date de la dernière exécution.

        ''' <summary>
        ''' Tick, Interval and Enabled are those of the Windows Forms timer, so the deferred action
        ''' runs on the UI thread.
        ''' </summary>
        Private WithEvents TimerDélai As Timer 'timer activé durant la période de délai pendant laquelle l'exécution est bloquée.

        'Action à exécuter avec ce Tampon.
        Public Action As System.Action

        'Fréquence maximale (min quoi) à laquelle on veut exécuter l'action ( ms)
        Public Property FréquenceMaxEnMs As Integer

        ''' <summary>
        ''' Exécute une Action avec une fréquence limitée. Si l'appel est trop rapproché du précédent, il est reprogrammé après le délai.
        ''' </summary>
        Public Sub ExécuterAction(Optional forcer As Boolean = False)
            ' A Date left at its default means the action has never run, so the first call runs at
            ' once. forcer skips the throttle but leaves a pending timer running, so the action
            ' can run again when it ticks.
            If Not forcer AndAlso DernièreExécution <> Nothing AndAlso (Now - DernièreExécution).TotalMilliseconds < FréquenceMaxEnMs Then
                ' Only one deferred run is kept: while the timer is enabled, further early calls
                ' do nothing.
                If TimerDélai Is Nothing Then
                    TimerDélai = New Timer
                End If
                'On est trop tôt : on lance un timer si ce n'est pas déjà fait qui sera dans le temps imparti et donc l'action sera effectuée plus tard.
                If TimerDélai.Enabled = False Then
                    ' This is the remaining wait. With FréquenceMaxEnMs = 500 and a last run 120
                    ' ms ago, the timer is set to 380 ms. If the conversion to Integer fails, the
                    ' value stays 0.
                    Dim écartFrequence As Integer = 0
                    'Si écart de moins d'1 ms, on continue qd même.
                    Try
                        écartFrequence = FréquenceMaxEnMs - (Now - DernièreExécution).TotalMilliseconds
                    Catch ex As Exception

                    End Try
                    ' Timer.Interval must be greater than 0, and a value above the period means
                    ' the clock went back, so both cases use the full period.
                    If écartFrequence <= 0 OrElse écartFrequence > FréquenceMaxEnMs Then
                        écartFrequence = FréquenceMaxEnMs
                    End If
                    TimerDélai.Interval = écartFrequence
                    TimerDélai.Enabled = True
                End If
            Else
                DernièreExécution = Now()
                'On appelle notre action car on est dans le délai.
                If Action IsNot Nothing Then
                    Action.Invoke()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Executée qd le timer "délai" est ouvert (ie la période pendant laquelle l'action n'est pas exécutable).
        ''' </summary>
        Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles TimerDélai.Tick
            If TimerDélai IsNot Nothing Then
                ' Stopped first so each deferred run happens once.
                TimerDélai.Stop()
            End If
            ' Stamping the time here also throttles calls that follow the deferred run.
            DernièreExécution = Now()
            'On appelle notre action alors que le délai est ouvert.
            If Action IsNot Nothing Then
                Action.Invoke()
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Ajoute la capacité de focus à un Panel.
    ''' </summary>
    Partial Public Class SelectablePanel
        Inherits Panel
        Implements ISelectablePanelInterface

        ''' <summary>
        ''' Crée une instance d'un SelectablePanel
        ''' </summary>
        Public Sub New(Optional ByVal DoubleBuffered As Boolean = False,
        Optional ByVal UserPaint As Boolean = False)
            MyBase.New()

            ' A Panel is not selectable by default. This style and TabStop let it take focus by
            ' click and by Tab.
            SetStyle(ControlStyles.Selectable, True)
            If UserPaint Then
                ' With UserPaint the double buffer is always on, so DoubleBuffered only matters
                ' without it.
                SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                        Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            Else
                If DoubleBuffered Then
                    SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                End If
            End If

            TabStop = True

        End Sub

        ''' <summary>
        '''  Donne le focus à ce SelectablePanel lorsque l'utilisateur clique dessus.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            ' Focus is taken before the base raises MouseDown, so handlers already see the panel
            ' focused.
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        '''  Pour éviter que le panel cotntenant se colle au haut à gauche quand le sous panel reçoit un focus
        ''' </summary>
        Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
            ' Returning the current location instead of the base value keeps the scroll position
            ' when a child gets focus.
            Return DisplayRectangle.Location
        End Function

        ' Make Sure That all keys are Used in This Control
        Protected Overrides Function IsInputKey(ByVal keydata As Keys) As Boolean
            ' Arrow keys would otherwise move focus to another control; returning True delivers
            ' them to this panel's key events.
            If keydata = Keys.Down OrElse keydata = Keys.Up Then
                Return True
            End If
            If keydata = Keys.Left OrElse keydata = Keys.Right Then
                Return True
            End If
            Return MyBase.IsInputKey(keydata)
        End Function

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' Repainted on entering and leaving so painting can reflect the focus change.
            Invalidate()
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Invalidate()
            MyBase.OnLeave(e)
        End Sub

        Public Event MouseWheelZoom As EventHandler(Of MouseEventArgs) Implements ISelectablePanelInterface.MouseWheelZoom

    End Class

End Module

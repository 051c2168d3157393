' Stand-in for DevExpress (XtraEditors): written on System.Windows.Forms from the calls of this project's code.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Interface IDXMenuManager
    End Interface

    Public Enum FormShowMode
        [Default]
        AsDialog
    End Enum

    Public Enum ImageLocation
        [Default]
        MiddleLeft
    End Enum

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    ''' The tool tips of the editors' ToolTip properties.
    Friend Module InfoBulles
        Private fBulle As ToolTip

        Private ReadOnly Property Bulle As ToolTip
            Get
                If fBulle Is Nothing Then fBulle = New ToolTip()
                Return fBulle
            End Get
        End Property

        Friend Sub Afficher(ctl As Control, texte As String)
            Bulle.SetToolTip(ctl, texte)
        End Sub

        ''' Shows an error text under the control for a few seconds.
        Friend Sub Signaler(ctl As Control, texte As String)
            If ctl.IsHandleCreated Then Bulle.Show(texte, ctl, 0, ctl.Height, 3000)
        End Sub
    End Module

    ''' Which repository item class each editor uses, by EditorTypeName.
    Public NotInheritable Class EditorRegistry
        Private Sub New()
        End Sub

        Private Shared ReadOnly Types As New Dictionary(Of String, Type) From {
            {"TextEdit", GetType(RepositoryItemTextEdit)},
            {"MemoEdit", GetType(RepositoryItemMemoEdit)},
            {"ComboBoxEdit", GetType(RepositoryItemComboBox)},
            {"DateEdit", GetType(RepositoryItemDateEdit)},
            {"SpinEdit", GetType(RepositoryItemSpinEdit)},
            {"CheckEdit", GetType(RepositoryItemCheckEdit)},
            {"ProgressBarControl", GetType(RepositoryItemProgressBar)}}

        ''' Registers (or replaces) the repository item class of an editor.
        Public Shared Sub Register(editorTypeName As String, repositoryItemType As Type)
            SyncLock Types
                Types(editorTypeName) = repositoryItemType
            End SyncLock
        End Sub

        Public Shared Function IsRegistered(editorTypeName As String) As Boolean
            SyncLock Types
                Return Types.ContainsKey(editorTypeName)
            End SyncLock
        End Function

        ''' A new repository item for the editor, or Nothing when its name is not registered.
        Public Shared Function CreateRepositoryItem(editorTypeName As String) As RepositoryItem
            Dim t As Type = Nothing
            SyncLock Types
                If Not Types.TryGetValue(editorTypeName, t) Then Return Nothing
            End SyncLock
            Return CType(Activator.CreateInstance(t), RepositoryItem)
        End Function
    End Class

    Public MustInherit Class BaseControl
        Inherits Control

        Private fToolTip As String = ""

        Public Property ToolTip As String
            Get
                Return fToolTip
            End Get
            Set(value As String)
                fToolTip = If(value, "")
                OnToolTipChanged()
            End Set
        End Property

        Protected Overridable Sub OnToolTipChanged()
            InfoBulles.Afficher(Me, fToolTip)
        End Sub
    End Class

    ''' Base of the editors: an edit value, settings (Properties) made by the registry from
    ''' EditorTypeName, and the InvalidValue event raised when validation fails.
    Public MustInherit Class BaseEdit
        Inherits BaseControl

        Protected fEditValue As Object
        Protected fOldEditValue As Object
        Private ReadOnly fProperties As RepositoryItem
        Private fBorderStyle As BorderStyles

        Public Event InvalidValue As InvalidValueExceptionEventHandler
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            fProperties = EditorRegistry.CreateRepositoryItem(EditorTypeName)
            If fProperties IsNot Nothing Then fProperties.SetOwner(Me)
        End Sub

        Public Overridable ReadOnly Property EditorTypeName As String
            Get
                Return "BaseEdit"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return fProperties
            End Get
        End Property

        Public Property MenuManager As Object

        Public Property BorderStyle As BorderStyles
            Get
                Return fBorderStyle
            End Get
            Set(value As BorderStyles)
                fBorderStyle = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Overridable Property EditValue As Object
            Get
                Return fEditValue
            End Get
            Set(value As Object)
                If Object.Equals(fEditValue, value) Then Return
                fEditValue = value
                OnEditValueChanged()
            End Set
        End Property

        Protected Overridable Sub OnEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' Called when a setting of Properties changes, to show it.
        Protected Friend Overridable Sub OnPropertiesChanged()
        End Sub

        ''' Hidden while it holds the focus, the editor gives it on at once, so its Leave comes now.
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible OrElse Not ContainsFocus OrElse Parent Is Nothing Then Return
            Dim conteneur = TryCast(Parent.GetContainerControl(), Control)
            If conteneur IsNot Nothing Then conteneur.SelectNextControl(Me, True, True, True, True)
        End Sub

        ''' When a Validating handler cancels, InvalidValue is raised and its ExceptionMode
        ''' applied: DisplayError shows the error text, NoAction keeps the value silently (both
        ''' keep the focus), Ignore restores the value held before the edit, ThrowException throws.
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            MyBase.OnValidating(e)
            If Not e.Cancel Then
                fOldEditValue = fEditValue
                Return
            End If
            Dim args As New InvalidValueExceptionEventArgs(Localizer.Active.GetLocalizedString(StringId.InvalidValue), EditValue)
            RaiseEvent InvalidValue(Me, args)
            Select Case args.ExceptionMode
                Case ExceptionMode.DisplayError
                    InfoBulles.Signaler(Me, args.ErrorText)
                Case ExceptionMode.Ignore
                    e.Cancel = False
                    fEditValue = fOldEditValue
                    OnEditValueChanged()
                Case ExceptionMode.ThrowException
                    Throw args.Exception
            End Select
        End Sub
    End Class

    ''' A text editor: a text box (the mask box) inside the control. Typed text goes into the
    ''' overridable EditValue; a new EditValue is shown as text.
    Public Class TextEdit
        Inherits BaseEdit

        Private ReadOnly fMaskBox As Control
        Private fDepuisSaisie As Boolean
        Private fEcriture As Boolean

        Public Sub New()
            MyBase.New()
            fMaskBox = CreateMaskBox()
            fMaskBox.Dock = DockStyle.Fill
            AddHandler fMaskBox.TextChanged, AddressOf MaskBox_TextChanged
            AddHandler fMaskBox.GotFocus, AddressOf OnMaskBox_GotFocus
            AddHandler fMaskBox.LostFocus, AddressOf OnMaskBox_LostFocus
            AddHandler fMaskBox.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler fMaskBox.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler fMaskBox.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler fMaskBox.PreviewKeyDown, Sub(s, e) OnPreviewKeyDown(e)
            AddHandler fMaskBox.Click, Sub(s, e) OnClick(e)
            AddHandler fMaskBox.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler fMaskBox.MouseEnter, Sub(s, e) OnMouseEnter(e)
            AddHandler fMaskBox.MouseLeave, Sub(s, e) OnMouseLeave(e)
            Controls.Add(fMaskBox)
            Size = New Size(100, 20)
            OnPropertiesChanged()
        End Sub

        Public Overrides ReadOnly Property EditorTypeName As String
            Get
                Return "TextEdit"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return TryCast(MyBase.Properties, RepositoryItemTextEdit)
            End Get
        End Property

        ''' The inner control that takes the typing.
        Protected Overridable Function CreateMaskBox() As Control
            Return New TextBox()
        End Function

        Protected ReadOnly Property MaskBox As Control
            Get
                Return fMaskBox
            End Get
        End Property

        ''' The text shown for an edit value.
        Protected Overridable Function GetDisplayText(value As Object) As String
            ' DisplayFormat is applied even while the editor has the focus, and EditFormat is
            ' never read. DevExpress formats the text with EditFormat while the value is being
            ' edited.
            If Properties IsNot Nothing Then Return Properties.DisplayFormat.GetDisplayText(value)
            If value Is Nothing Then Return ""
            Return value.ToString()
        End Function

        Public Overrides Property Text As String
            Get
                If fMaskBox Is Nothing Then Return MyBase.Text
                Return fMaskBox.Text
            End Get
            Set(value As String)
                If fMaskBox Is Nothing Then
                    MyBase.Text = value
                Else
                    EditValue = value
                End If
            End Set
        End Property

        Protected Overrides Sub OnEditValueChanged()
            If Not fDepuisSaisie Then
                fOldEditValue = fEditValue
                ShowEditValue()
            End If
            MyBase.OnEditValueChanged()
        End Sub

        ''' Shows the edit value in the mask box.
        Protected Sub ShowEditValue()
            Dim texte As String = GetDisplayText(fEditValue)
            If fMaskBox Is Nothing OrElse fMaskBox.Text = texte Then Return
            fEcriture = True
            Try
                fMaskBox.Text = texte
            Finally
                fEcriture = False
            End Try
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub MaskBox_TextChanged(sender As Object, e As EventArgs)
            If fEcriture Then Return
            fDepuisSaisie = True
            Try
                EditValue = fMaskBox.Text
            Finally
                fDepuisSaisie = False
            End Try
            OnTextChanged(e)
        End Sub

        Protected Overridable Sub OnMaskBox_GotFocus(sender As Object, e As EventArgs)
            fOldEditValue = fEditValue
        End Sub

        ''' On leaving, the text becomes the display text of the edit value.
        Protected Overridable Sub OnMaskBox_LostFocus(sender As Object, e As EventArgs)
            ShowEditValue()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            fMaskBox.Focus()
        End Sub

        ''' Escape gives back the value held when the editor got the focus.
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Escape AndAlso Not e.Handled Then EditValue = fOldEditValue
        End Sub

        Protected Overrides Sub OnToolTipChanged()
            MyBase.OnToolTipChanged()
            InfoBulles.Afficher(fMaskBox, ToolTip)
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            Dim tb = TryCast(fMaskBox, TextBoxBase)
            ' Every border style other than NoBorder gives the text box a sunken Fixed3D border,
            ' so Simple looks sunken here. In DevExpress, Simple is a thin flat line.
            If tb IsNot Nothing Then tb.BorderStyle = If(BorderStyle = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.Fixed3D)
        End Sub

        Public Property SelectionStart As Integer
            Get
                If TypeOf fMaskBox Is TextBoxBase Then Return CType(fMaskBox, TextBoxBase).SelectionStart
                If TypeOf fMaskBox Is ComboBox Then Return CType(fMaskBox, ComboBox).SelectionStart
                Return 0
            End Get
            Set(value As Integer)
                If TypeOf fMaskBox Is TextBoxBase Then CType(fMaskBox, TextBoxBase).SelectionStart = value
                If TypeOf fMaskBox Is ComboBox Then CType(fMaskBox, ComboBox).SelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                If TypeOf fMaskBox Is TextBoxBase Then Return CType(fMaskBox, TextBoxBase).SelectionLength
                If TypeOf fMaskBox Is ComboBox Then Return CType(fMaskBox, ComboBox).SelectionLength
                Return 0
            End Get
            Set(value As Integer)
                If TypeOf fMaskBox Is TextBoxBase Then CType(fMaskBox, TextBoxBase).SelectionLength = value
                If TypeOf fMaskBox Is ComboBox Then CType(fMaskBox, ComboBox).SelectionLength = value
            End Set
        End Property

        Public Sub SelectAll()
            If TypeOf fMaskBox Is TextBoxBase Then CType(fMaskBox, TextBoxBase).SelectAll()
            If TypeOf fMaskBox Is ComboBox Then CType(fMaskBox, ComboBox).SelectAll()
        End Sub
    End Class

    Public Class MemoEdit
        Inherits TextEdit

        Public Overrides ReadOnly Property EditorTypeName As String
            Get
                Return "MemoEdit"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return TryCast(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property

        Protected Overrides Function CreateMaskBox() As Control
            Return New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical}
        End Function
    End Class

    ''' A date editor: EditValue is a Date (or Nothing when empty), shown with Properties.EditMask
    ''' (Mask.EditMask), else DisplayFormat, else "G".
    Public Class DateEdit
        Inherits TextEdit

        Public Overrides ReadOnly Property EditorTypeName As String
            Get
                Return "DateEdit"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return TryCast(MyBase.Properties, RepositoryItemDateEdit)
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return MyBase.EditValue
            End Get
            Set(value As Object)
                If TypeOf value Is String Then
                    Dim d As Date
                    If Date.TryParse(CStr(value), d) Then value = d Else value = Nothing
                ElseIf Not TypeOf value Is Date Then
                    value = Nothing
                End If
                MyBase.EditValue = value
            End Set
        End Property

        Public Property DateTime As Date
            Get
                If TypeOf EditValue Is Date Then Return CDate(EditValue)
                Return Date.MinValue
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property

        Protected Overrides Function GetDisplayText(value As Object) As String
            If Not TypeOf value Is Date Then Return ""
            Dim format As String = Properties.EditMask
            If String.IsNullOrEmpty(format) Then format = Properties.DisplayFormat.FormatString
            ' With neither EditMask nor a DisplayFormat string, the date is shown with "G" (date
            ' and time). DevExpress's DateEdit defaults to the short date pattern instead.
            If String.IsNullOrEmpty(format) Then format = "G"
            Try
                Return CDate(value).ToString(format)
            Catch ex As FormatException
                Return CDate(value).ToString("G")
            End Try
        End Function

        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            ShowEditValue()
        End Sub
    End Class

    ''' A numeric editor: Value stays within Properties.MinValue..MaxValue and never throws; the
    ''' Up and Down keys step it by one.
    Public Class SpinEdit
        Inherits TextEdit

        Public Sub New()
            MyBase.New()
            fEditValue = 0D
            ShowEditValue()
        End Sub

        Public Overrides ReadOnly Property EditorTypeName As String
            Get
                Return "SpinEdit"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemSpinEdit
            Get
                Return TryCast(MyBase.Properties, RepositoryItemSpinEdit)
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return MyBase.EditValue
            End Get
            Set(value As Object)
                Dim d As Decimal
                If TypeOf value Is String Then
                    ' Text that is not a number leaves EditValue unchanged while the typed text
                    ' stays in the box until the focus leaves. DevExpress's numeric mask would not
                    ' accept such keys.
                    If Not Decimal.TryParse(CStr(value), d) Then Return
                ElseIf value Is Nothing OrElse TypeOf value Is DBNull Then
                    d = 0D
                Else
                    d = Convert.ToDecimal(value)
                End If
                MyBase.EditValue = Properties.CheckValue(d)
            End Set
        End Property

        Public Property Value As Decimal
            Get
                Return Convert.ToDecimal(EditValue)
            End Get
            Set(value As Decimal)
                EditValue = value
            End Set
        End Property

        Protected Overrides Function GetDisplayText(value As Object) As String
            Dim d As Decimal = Convert.ToDecimal(If(value, 0D))
            If Not Properties.IsFloatValue Then Return Decimal.Round(d).ToString("0")
            Return d.ToString()
        End Function

        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            If Properties Is Nothing OrElse fEditValue Is Nothing Then Return
            MyBase.EditValue = Properties.CheckValue(Convert.ToDecimal(fEditValue))
            ShowEditValue()
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                ' The step is fixed at one and there are no spin buttons. DevExpress steps by
                ' Properties.Increment, which this stub's repository item lacks, and also draws up
                ' and down buttons.
                Value = Value + If(e.KeyCode = Keys.Up, 1D, -1D)
                ShowEditValue()
                e.Handled = True
            End If
        End Sub
    End Class

    ''' A combo box editor: Properties.Items are its list; DisableTextEditor allows list items only.
    Public Class ComboBoxEdit
        Inherits TextEdit

        Public Overrides ReadOnly Property EditorTypeName As String
            Get
                Return "ComboBoxEdit"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return TryCast(MyBase.Properties, RepositoryItemComboBox)
            End Get
        End Property

        Private fRemplissage As Boolean

        Protected Overrides Function CreateMaskBox() As Control
            Dim cbo As New ComboBox
            ' Picking an item stores its text as EditValue, so EditValue is always a string here.
            ' DevExpress's ComboBoxEdit keeps the selected item object itself as EditValue.
            AddHandler cbo.SelectedIndexChanged, Sub(s, e) If Not fRemplissage Then EditValue = cbo.Text
            Return cbo
        End Function

        ''' The list is refilled from Properties.Items; the edit value stays and is shown again.
        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim cbo = TryCast(MaskBox, ComboBox)
            If cbo Is Nothing OrElse Properties Is Nothing Then Return
            Dim texte As String = GetDisplayText(fEditValue)
            fRemplissage = True
            Try
                cbo.BeginUpdate()
                cbo.Items.Clear()
                For Each o In Properties.Items
                    cbo.Items.Add(o)
                Next
                cbo.DropDownStyle = If(Properties.TextEditStyle = TextEditStyles.DisableTextEditor, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
                cbo.EndUpdate()
                If cbo.DropDownStyle = ComboBoxStyle.DropDownList Then
                    cbo.SelectedIndex = cbo.FindStringExact(texte)
                ElseIf cbo.Text <> texte Then
                    cbo.Text = texte
                End If
            Finally
                fRemplissage = False
            End Try
        End Sub
    End Class

    ''' A check box editor. Text is Properties.Caption; AutoWidth sizes it to its caption;
    ''' RadioGroupIndex >= 0 makes it a radio button among its siblings of the same index.
    Public Class CheckEdit
        Inherits BaseEdit

        Private ReadOnly fCase As CheckBox

        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New()
            ' CheckBoxOptions.Style and SvgColorChecked are never read, so the box is always a
            ' plain Windows check box. DevExpress draws toggle or radio glyphs for the SVG styles.
            fCase = New CheckBox With {.AutoCheck = False, .Dock = DockStyle.Fill}
            AddHandler fCase.Click, AddressOf Case_Click
            AddHandler fCase.CheckedChanged, AddressOf Case_CheckedChanged
            AddHandler fCase.MouseEnter, Sub(s, e) OnMouseEnter(e)
            AddHandler fCase.MouseLeave, Sub(s, e) OnMouseLeave(e)
            Controls.Add(fCase)
            fEditValue = False
            Size = New Size(75, 19)
        End Sub

        Public Overrides ReadOnly Property EditorTypeName As String
            Get
                Return "CheckEdit"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return TryCast(MyBase.Properties, RepositoryItemCheckEdit)
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                Return fCase.Checked
            End Get
            Set(value As Boolean)
                fCase.Checked = value
            End Set
        End Property

        Public Overrides Property EditValue As Object
            Get
                ' EditValue is always a Boolean here. DevExpress maps it through
                ' Properties.ValueChecked and ValueUnchecked, which this stub does not have, and
                ' can also show a grayed state.
                Return fCase.Checked
            End Get
            Set(value As Object)
                Checked = value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso CBool(value)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                If fCase IsNot Nothing Then fCase.Text = value
                AjusterLargeur()
            End Set
        End Property

        Private Sub Case_Click(sender As Object, e As EventArgs)
            If Properties IsNot Nothing AndAlso Properties.RadioGroupIndex >= 0 Then
                Checked = True
            Else
                Checked = Not Checked
            End If
            OnClick(e)
        End Sub

        Private Sub Case_CheckedChanged(sender As Object, e As EventArgs)
            fEditValue = fCase.Checked
            If fCase.Checked AndAlso Properties IsNot Nothing AndAlso Properties.RadioGroupIndex >= 0 AndAlso Parent IsNot Nothing Then
                For Each ctl As Control In Parent.Controls
                    Dim autre = TryCast(ctl, CheckEdit)
                    If autre IsNot Nothing AndAlso autre IsNot Me AndAlso autre.Properties IsNot Nothing AndAlso autre.Properties.RadioGroupIndex = Properties.RadioGroupIndex Then autre.Checked = False
                Next
            End If
            RaiseEvent CheckedChanged(Me, e)
            OnEditValueChanged()
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            AjusterLargeur()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            AjusterLargeur()
        End Sub

        Private Function LargeurAuto() As Integer
            Return TextRenderer.MeasureText(fCase.Text, Font).Width + 24
        End Function

        Private Sub AjusterLargeur()
            If fCase IsNot Nothing AndAlso Properties IsNot Nothing AndAlso Properties.AutoWidth Then Width = LargeurAuto()
        End Sub

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            If fCase IsNot Nothing AndAlso Properties IsNot Nothing AndAlso Properties.AutoWidth Then width = LargeurAuto()
            MyBase.SetBoundsCore(x, y, width, height, specified)
        End Sub

        Protected Overrides Sub OnToolTipChanged()
            MyBase.OnToolTipChanged()
            InfoBulles.Afficher(fCase, ToolTip)
        End Sub
    End Class

    ''' A progress bar: EditValue is the position, Properties.Minimum..Maximum the range.
    Public Class ProgressBarControl
        Inherits BaseEdit

        Private ReadOnly fBarre As ProgressBar

        Public Sub New()
            MyBase.New()
            fBarre = New ProgressBar With {.Dock = DockStyle.Fill}
            Controls.Add(fBarre)
            fEditValue = 0
            Size = New Size(100, 18)
        End Sub

        Public Overrides ReadOnly Property EditorTypeName As String
            Get
                Return "ProgressBarControl"
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemProgressBar
            Get
                Return TryCast(MyBase.Properties, RepositoryItemProgressBar)
            End Get
        End Property

        Public Property Position As Integer
            Get
                Return fBarre.Value
            End Get
            Set(value As Integer)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub OnEditValueChanged()
            Afficher()
            MyBase.OnEditValueChanged()
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            Afficher()
        End Sub

        Private Sub Afficher()
            If fBarre Is Nothing OrElse Properties Is Nothing Then Return
            fBarre.Minimum = Math.Min(Properties.Minimum, Properties.Maximum)
            fBarre.Maximum = Math.Max(Properties.Minimum, Properties.Maximum)
            Dim p As Integer
            Try
                p = Convert.ToInt32(If(fEditValue, 0))
            Catch ex As Exception
                p = 0
            End Try
            fBarre.Value = Math.Min(Math.Max(p, fBarre.Minimum), fBarre.Maximum)
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label

        Private fAutoSizeMode As LabelAutoSizeMode

        Public Sub New()
            AutoSize = True
        End Sub

        ''' <summary>
        ''' This setting is only stored, so any tags in Text are shown as typed. DevExpress renders
        ''' HTML-like tags such as bold when AllowHtmlString is True.
        ''' </summary>
        Public Property AllowHtmlString As Boolean
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject

        ''' None keeps the size; otherwise the label grows with its text (within MaximumSize).
        Public Shadows Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return fAutoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                fAutoSizeMode = value
                ' Vertical and Horizontal both turn on WinForms AutoSize, which widens the label
                ' to one line unless MaximumSize limits it. DevExpress's Vertical mode keeps the
                ' width and wraps the text, growing only in height.
                AutoSize = value <> LabelAutoSizeMode.None
            End Set
        End Property
    End Class

    Public Class HyperlinkLabelControl
        Inherits LabelControl

        ''' <summary>
        ''' Only the colour and the hand cursor imitate a link. LinkBehavior is stored but never
        ''' applied, and there is no HyperlinkClick event as DevExpress has.
        ''' </summary>
        Public Sub New()
            ForeColor = Color.Blue
            Cursor = Cursors.Hand
        End Sub

        Public Property LinkBehavior As LinkBehavior
    End Class

    Public Class SimpleButtonImageOptions
        Inherits DevExpress.Utils.ImageOptions

        Private ReadOnly fBouton As Button
        Private fLocation As ImageLocation

        Friend Sub New(bouton As Button)
            fBouton = bouton
        End Sub

        Public Overrides Property Image As Image
            Get
                Return fBouton.Image
            End Get
            Set(value As Image)
                fBouton.Image = value
            End Set
        End Property

        Public Property AllowGlyphSkinning As DevExpress.Utils.DefaultBoolean

        Public Property Location As ImageLocation
            Get
                Return fLocation
            End Get
            Set(value As ImageLocation)
                fLocation = value
                If value = ImageLocation.MiddleLeft Then
                    fBouton.ImageAlign = ContentAlignment.MiddleLeft
                    fBouton.TextImageRelation = TextImageRelation.ImageBeforeText
                End If
            End Set
        End Property
    End Class

    ''' A push button (usable as AcceptButton / CancelButton), with a ToolTip text.
    Public Class SimpleButton
        Inherits Button

        Private fToolTip As String = ""

        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions(Me)
        End Sub

        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        ''' <summary>
        ''' PaintStyle is only stored, so Light leaves the usual button frame in place. DevExpress
        ''' draws a Light button without a frame until the mouse is over it.
        ''' </summary>
        Public Property PaintStyle As PaintStyles

        Public Property ToolTip As String
            Get
                Return fToolTip
            End Get
            Set(value As String)
                fToolTip = If(value, "")
                InfoBulles.Afficher(Me, fToolTip)
            End Set
        End Property
    End Class

    Public Class FormIconOptions
        Private ReadOnly fForm As Form

        Friend Sub New(form As Form)
            fForm = form
        End Sub

        Public Property Icon As Icon
            Get
                Return fForm.Icon
            End Get
            Set(value As Icon)
                If value IsNot Nothing Then fForm.Icon = value
            End Set
        End Property
    End Class

    ''' A form whose title is HtmlText (tags removed).
    Public Class XtraForm
        Inherits Form

        Private fHtmlText As String = ""

        Public Sub New()
            IconOptions = New FormIconOptions(Me)
        End Sub

        Public ReadOnly Property IconOptions As FormIconOptions

        Public Property HtmlText As String
            Get
                Return fHtmlText
            End Get
            Set(value As String)
                fHtmlText = If(value, "")
                ' The title gets the text with every tag removed and no formatting at all.
                ' DevExpress renders the tags' formatting in the form's caption.
                Text = System.Text.RegularExpressions.Regex.Replace(fHtmlText, "<[^>]*>", "")
            End Set
        End Property

        Protected Overridable ReadOnly Property ShowMode As FormShowMode
            Get
                Return FormShowMode.Default
            End Get
        End Property
    End Class

End Namespace

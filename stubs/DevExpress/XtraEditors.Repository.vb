' Stand-in for DevExpress (XtraEditors.Repository): written on System.Windows.Forms from the calls of this project's code.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors.Repository

    ''' Settings of an editor; an editor's Properties, or a grid column's editor on its own.
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Private fInit As Integer

        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Appearance As New AppearanceObject

        ''' The editor whose Properties this is (Nothing for a stand-alone item).
        Public ReadOnly Property OwnerEdit As BaseEdit

        Friend Sub SetOwner(edit As BaseEdit)
            _OwnerEdit = edit
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            fInit += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If fInit > 0 Then fInit -= 1
            OnPropertiesChanged()
        End Sub

        ''' Tells the owner editor that a setting changed, so that it shows it.
        Protected Sub OnPropertiesChanged()
            If fInit = 0 AndAlso OwnerEdit IsNot Nothing Then OwnerEdit.OnPropertiesChanged()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public ReadOnly Property Mask As New DevExpress.XtraEditors.Mask.MaskProperties
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Private fTextEditStyle As TextEditStyles

        ''' <summary>
        ''' No editor here draws these buttons or reads their Kind. In DevExpress each one appears
        ''' as a button at the editor's edge.
        ''' </summary>
        Public ReadOnly Property Buttons As New EditorButtonCollection

        ''' <summary>
        ''' Only ComboBoxEdit reads this setting here. In DevExpress, DisableTextEditor also stops
        ''' typing in the other button editors, such as DateEdit and SpinEdit.
        ''' </summary>
        Public Property TextEditStyle As TextEditStyles
            Get
                Return fTextEditStyle
            End Get
            Set(value As TextEditStyles)
                fTextEditStyle = value
                OnPropertiesChanged()
            End Set
        End Property
    End Class

    ''' Items of a combo box; each change is shown by the owner editor.
    Public Class ComboBoxItemCollection
        Inherits DevExpress.Utils.NotifyingCollection(Of Object)

        Public Sub New(changed As Action)
            MyBase.New(changed)
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit

        Public ReadOnly Property Items As ComboBoxItemCollection

        Public Sub New()
            Items = New ComboBoxItemCollection(AddressOf OnPropertiesChanged)
        End Sub
    End Class

    ''' Limits of a spin editor; MinValue = MaxValue = 0 means no limit.
    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit

        Private fMin, fMax As Decimal
        Private fIsFloatValue As Boolean = True

        Public Property MinValue As Decimal
            Get
                Return fMin
            End Get
            Set(value As Decimal)
                fMin = value
                If fMax < fMin Then fMax = fMin
                OnPropertiesChanged()
            End Set
        End Property

        Public Property MaxValue As Decimal
            Get
                Return fMax
            End Get
            Set(value As Decimal)
                fMax = value
                If fMin > fMax Then fMin = fMax
                OnPropertiesChanged()
            End Set
        End Property

        Public Property IsFloatValue As Boolean
            Get
                Return fIsFloatValue
            End Get
            Set(value As Boolean)
                fIsFloatValue = value
                OnPropertiesChanged()
            End Set
        End Property

        ''' The value brought within the limits, and to a whole number without IsFloatValue.
        Public Function CheckValue(value As Decimal) As Decimal
            If Not IsFloatValue Then value = Decimal.Round(value)
            If fMin <> 0 OrElse fMax <> 0 Then value = Math.Min(Math.Max(value, fMin), fMax)
            Return value
        End Function
    End Class

    Public Enum CalendarView
        [Default]
        Vista
    End Enum

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit

        ''' <summary>
        ''' These three calendar settings are only stored, and no calendar drops down in this stub.
        ''' DevExpress's DateEdit opens a calendar from its button.
        ''' </summary>
        Public Property CalendarTimeEditing As DefaultBoolean
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit
        Public Property CalendarView As CalendarView
        Public Property VistaDisplayMode As DefaultBoolean

        ''' The format of the date shown and typed (a .NET date format such as "G" or "D").
        Public Property EditMask As String
            Get
                Return Mask.EditMask
            End Get
            Set(value As String)
                Mask.EditMask = value
                OnPropertiesChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Private fMin As Integer
        Private fMax As Integer = 100

        Public Property Minimum As Integer
            Get
                Return fMin
            End Get
            Set(value As Integer)
                fMin = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return fMax
            End Get
            Set(value As Integer)
                fMax = value
                OnPropertiesChanged()
            End Set
        End Property
    End Class

    Public Class CheckBoxOptions
        Public Property Style As CheckBoxStyle
        Public Property SvgColorChecked As Color
    End Class

    ''' Settings of a check editor; Caption is the editor's Text.
    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private fCaption As String = ""
        Private fAutoWidth As Boolean
        Private fRadioGroupIndex As Integer = -1

        Public ReadOnly Property CheckBoxOptions As New CheckBoxOptions

        Public Property Caption As String
            Get
                If OwnerEdit IsNot Nothing Then Return OwnerEdit.Text
                Return fCaption
            End Get
            Set(value As String)
                fCaption = value
                If OwnerEdit IsNot Nothing Then OwnerEdit.Text = value
            End Set
        End Property

        Public Property AutoWidth As Boolean
            Get
                Return fAutoWidth
            End Get
            Set(value As Boolean)
                fAutoWidth = value
                OnPropertiesChanged()
            End Set
        End Property

        ''' Check editors of one parent sharing an index >= 0 act as radio buttons.
        Public Property RadioGroupIndex As Integer
            Get
                Return fRadioGroupIndex
            End Get
            Set(value As Integer)
                fRadioGroupIndex = value
                OnPropertiesChanged()
            End Set
        End Property
    End Class

End Namespace

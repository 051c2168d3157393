<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSaisie
    Inherits ModCommun.XtraFormDialog

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtSaisie = New DevExpress.XtraEditors.TextEdit()
        Me.cmdAnnuler = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSaisieMultilignes = New DevExpress.XtraEditors.MemoEdit()
        Me.lbInvite = New DevExpress.XtraEditors.LabelControl()
        Me.btnHeurePC = New DevExpress.XtraEditors.SimpleButton()
        Me.edtDateEtHeure = New DevExpress.XtraEditors.DateEdit()
        Me.cboSaisieCombo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtTemps = New Zalsavex.CustomEditors.TempsBrutEdit.TempsBrutEdit()
        CType(Me.txtSaisie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSaisieMultilignes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtDateEtHeure.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtDateEtHeure.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSaisieCombo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTemps.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSaisie
        '
        Me.txtSaisie.Location = New System.Drawing.Point(9, 25)
        Me.txtSaisie.Name = "txtSaisie"
        Me.txtSaisie.Size = New System.Drawing.Size(292, 20)
        Me.txtSaisie.TabIndex = 1
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(228, 59)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(73, 28)
        Me.cmdAnnuler.TabIndex = 502
        Me.cmdAnnuler.Text = "110"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(148, 59)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(74, 28)
        Me.cmdOk.TabIndex = 500
        Me.cmdOk.Text = "111"
        '
        'txtSaisieMultilignes
        '
        Me.txtSaisieMultilignes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaisieMultilignes.Location = New System.Drawing.Point(9, 25)
        Me.txtSaisieMultilignes.Name = "txtSaisieMultilignes"
        Me.txtSaisieMultilignes.Size = New System.Drawing.Size(292, 73)
        Me.txtSaisieMultilignes.TabIndex = 3
        Me.txtSaisieMultilignes.Visible = False
        '
        'lbInvite
        '
        Me.lbInvite.AllowHtmlString = True
        Me.lbInvite.Location = New System.Drawing.Point(9, 6)
        Me.lbInvite.Name = "lbInvite"
        Me.lbInvite.Size = New System.Drawing.Size(5, 13)
        Me.lbInvite.TabIndex = 6
        Me.lbInvite.Text = "L"
        '
        'btnHeurePC
        '
        Me.btnHeurePC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHeurePC.Location = New System.Drawing.Point(31, 59)
        Me.btnHeurePC.Name = "btnHeurePC"
        Me.btnHeurePC.Size = New System.Drawing.Size(111, 28)
        Me.btnHeurePC.TabIndex = 501
        Me.btnHeurePC.Text = "121"
        Me.btnHeurePC.Visible = False
        '
        'edtDateEtHeure
        '
        Me.edtDateEtHeure.EditValue = Nothing
        Me.edtDateEtHeure.Location = New System.Drawing.Point(9, 25)
        Me.edtDateEtHeure.Name = "edtDateEtHeure"
        Me.edtDateEtHeure.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtDateEtHeure.Properties.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.[True]
        Me.edtDateEtHeure.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.edtDateEtHeure.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.edtDateEtHeure.Properties.DisplayFormat.FormatString = "G"
        Me.edtDateEtHeure.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.edtDateEtHeure.Properties.EditFormat.FormatString = "G"
        Me.edtDateEtHeure.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.edtDateEtHeure.Properties.Mask.EditMask = "G"
        Me.edtDateEtHeure.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[True]
        Me.edtDateEtHeure.Size = New System.Drawing.Size(244, 20)
        Me.edtDateEtHeure.TabIndex = 9
        Me.edtDateEtHeure.Visible = False
        '
        'cboSaisieCombo
        '
        Me.cboSaisieCombo.Location = New System.Drawing.Point(9, 24)
        Me.cboSaisieCombo.Name = "cboSaisieCombo"
        Me.cboSaisieCombo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSaisieCombo.Size = New System.Drawing.Size(244, 20)
        Me.cboSaisieCombo.TabIndex = 10
        Me.cboSaisieCombo.Visible = False
        '
        'txtTemps
        '
        Me.txtTemps.EditValue = ""
        Me.txtTemps.Location = New System.Drawing.Point(10, 24)
        Me.txtTemps.Name = "txtTemps"
        Me.txtTemps.Properties.DateMini = New Date(CType(0, Long))
        Me.txtTemps.Properties.DisplayFormat.FormatString = "(0?\d|1\d|2[0-3]):[0-5]\d:[0-5]\d,\d?\d?\d?"
        Me.txtTemps.Properties.EditFormat.FormatString = "(0?\d|1\d|2[0-3]):[0-5]\d:[0-5]\d,\d?\d?\d?"
        Me.txtTemps.Properties.Mask.AutoComplete = DevExpress.XtraEditors.Mask.AutoCompleteType.Strong
        Me.txtTemps.Properties.Mask.EditMask = "(0?\d|1\d|2[0-3]):[0-5]\d:[0-5]\d,\d?\d?\d?"
        Me.txtTemps.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.RegEx
        Me.txtTemps.Properties.Mask.PlaceHolder = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTemps.Properties.NbDécimales = -1
        Me.txtTemps.Properties.RappelerPréfixe = False
        Me.txtTemps.Size = New System.Drawing.Size(291, 20)
        Me.txtTemps.TabIndex = 503
        Me.txtTemps.Temps = ""
        Me.txtTemps.Visible = False
        '
        'FrmSaisie
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(313, 94)
        Me.Controls.Add(Me.txtTemps)
        Me.Controls.Add(Me.cboSaisieCombo)
        Me.Controls.Add(Me.edtDateEtHeure)
        Me.Controls.Add(Me.btnHeurePC)
        Me.Controls.Add(Me.txtSaisie)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.txtSaisieMultilignes)
        Me.Controls.Add(Me.lbInvite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSaisie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.txtSaisie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSaisieMultilignes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtDateEtHeure.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtDateEtHeure.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSaisieCombo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTemps.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents txtSaisie As DevExpress.XtraEditors.TextEdit
    Private WithEvents cmdAnnuler As DevExpress.XtraEditors.SimpleButton
    Private WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Private WithEvents lbInvite As DevExpress.XtraEditors.LabelControl
    Private WithEvents txtSaisieMultilignes As DevExpress.XtraEditors.MemoEdit
    Private WithEvents btnHeurePC As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents edtDateEtHeure As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cboSaisieCombo As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents txtTemps As Zalsavex.CustomEditors.TempsBrutEdit.TempsBrutEdit
End Class

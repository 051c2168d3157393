<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDoublonsTrophées
    Inherits ModCommun.XtraFormDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.DSDoublons = New System.Data.DataSet()
        Me.DTDoublons = New System.Data.DataTable()
        Me.colNom1 = New System.Data.DataColumn()
        Me.colNom2 = New System.Data.DataColumn()
        Me.colEpreuves1 = New System.Data.DataColumn()
        Me.colEpreuves2 = New System.Data.DataColumn()
        Me.colDateNaissance1 = New System.Data.DataColumn()
        Me.colDateNaissance2 = New System.Data.DataColumn()
        Me.colDoublonEliminé = New System.Data.DataColumn()
        Me.grDoublons = New DevExpress.XtraGrid.GridControl()
        Me.gvDoublons = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcolNom1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolNom2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolEpreuves1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolEpreuves2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolDateNaiss1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolDateNaiss2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcolEliminé = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnEliminerDoublonsSélectionnés = New DevExpress.XtraEditors.SimpleButton()
        Me.chkAfficherEliminés = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.DSDoublons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTDoublons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grDoublons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDoublons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(580, 289)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(115, 26)
        Me.btnOK.TabIndex = 504
        Me.btnOK.Text = "111"
        '
        'DSDoublons
        '
        Me.DSDoublons.DataSetName = "NewDataSet"
        Me.DSDoublons.Tables.AddRange(New System.Data.DataTable() {Me.DTDoublons})
        '
        'DTDoublons
        '
        Me.DTDoublons.Columns.AddRange(New System.Data.DataColumn() {Me.colNom1, Me.colNom2, Me.colEpreuves1, Me.colEpreuves2, Me.colDateNaissance1, Me.colDateNaissance2, Me.colDoublonEliminé})
        Me.DTDoublons.TableName = "Doublons"
        '
        'colNom1
        '
        Me.colNom1.ColumnName = "Nom1"
        '
        'colNom2
        '
        Me.colNom2.ColumnName = "Nom2"
        '
        'colEpreuves1
        '
        Me.colEpreuves1.ColumnName = "Epreuves1"
        '
        'colEpreuves2
        '
        Me.colEpreuves2.ColumnName = "Epreuves2"
        '
        'colDateNaissance1
        '
        Me.colDateNaissance1.ColumnName = "DateNaiss1"
        '
        'colDateNaissance2
        '
        Me.colDateNaissance2.ColumnName = "DateNaiss2"
        '
        'colDoublonEliminé
        '
        Me.colDoublonEliminé.ColumnName = "Eliminé"
        Me.colDoublonEliminé.DataType = GetType(Boolean)
        Me.colDoublonEliminé.DefaultValue = False
        '
        'grDoublons
        '
        Me.grDoublons.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grDoublons.DataMember = "Doublons"
        Me.grDoublons.DataSource = Me.DSDoublons
        Me.grDoublons.Location = New System.Drawing.Point(12, 39)
        Me.grDoublons.MainView = Me.gvDoublons
        Me.grDoublons.Name = "grDoublons"
        Me.grDoublons.Size = New System.Drawing.Size(709, 240)
        Me.grDoublons.TabIndex = 505
        Me.grDoublons.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDoublons, Me.GridView2})
        '
        'gvDoublons
        '
        Me.gvDoublons.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcolNom1, Me.gcolNom2, Me.gcolEpreuves1, Me.gcolEpreuves2, Me.gcolDateNaiss1, Me.gcolDateNaiss2, Me.gcolEliminé})
        Me.gvDoublons.GridControl = Me.grDoublons
        Me.gvDoublons.Name = "gvDoublons"
        Me.gvDoublons.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvDoublons.OptionsBehavior.Editable = False
        Me.gvDoublons.OptionsSelection.MultiSelect = True
        Me.gvDoublons.OptionsView.ShowAutoFilterRow = True
        Me.gvDoublons.OptionsView.ShowGroupPanel = False
        Me.gvDoublons.OptionsView.ShowIndicator = False
        '
        'gcolNom1
        '
        Me.gcolNom1.Caption = "148"
        Me.gcolNom1.FieldName = "Nom1"
        Me.gcolNom1.Name = "gcolNom1"
        Me.gcolNom1.Visible = True
        Me.gcolNom1.VisibleIndex = 0
        Me.gcolNom1.Width = 132
        '
        'gcolNom2
        '
        Me.gcolNom2.Caption = "148"
        Me.gcolNom2.FieldName = "Nom2"
        Me.gcolNom2.Name = "gcolNom2"
        Me.gcolNom2.Visible = True
        Me.gcolNom2.VisibleIndex = 1
        Me.gcolNom2.Width = 118
        '
        'gcolEpreuves1
        '
        Me.gcolEpreuves1.Caption = "2004"
        Me.gcolEpreuves1.FieldName = "Epreuves1"
        Me.gcolEpreuves1.Name = "gcolEpreuves1"
        Me.gcolEpreuves1.Visible = True
        Me.gcolEpreuves1.VisibleIndex = 2
        Me.gcolEpreuves1.Width = 134
        '
        'gcolEpreuves2
        '
        Me.gcolEpreuves2.Caption = "2004"
        Me.gcolEpreuves2.FieldName = "Epreuves2"
        Me.gcolEpreuves2.Name = "gcolEpreuves2"
        Me.gcolEpreuves2.Visible = True
        Me.gcolEpreuves2.VisibleIndex = 3
        Me.gcolEpreuves2.Width = 140
        '
        'gcolDateNaiss1
        '
        Me.gcolDateNaiss1.Caption = "158"
        Me.gcolDateNaiss1.FieldName = "DateNaiss1"
        Me.gcolDateNaiss1.Name = "gcolDateNaiss1"
        Me.gcolDateNaiss1.Visible = True
        Me.gcolDateNaiss1.VisibleIndex = 4
        Me.gcolDateNaiss1.Width = 81
        '
        'gcolDateNaiss2
        '
        Me.gcolDateNaiss2.Caption = "158"
        Me.gcolDateNaiss2.FieldName = "DateNaiss2"
        Me.gcolDateNaiss2.Name = "gcolDateNaiss2"
        Me.gcolDateNaiss2.Visible = True
        Me.gcolDateNaiss2.VisibleIndex = 5
        Me.gcolDateNaiss2.Width = 83
        '
        'gcolEliminé
        '
        Me.gcolEliminé.Caption = "1026"
        Me.gcolEliminé.FieldName = "Eliminé"
        Me.gcolEliminé.Name = "gcolEliminé"
        Me.gcolEliminé.Visible = True
        Me.gcolEliminé.VisibleIndex = 6
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.grDoublons
        Me.GridView2.Name = "GridView2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 506
        Me.Label1.Text = "2023"
        '
        'btnEliminerDoublonsSélectionnés
        '
        Me.btnEliminerDoublonsSélectionnés.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEliminerDoublonsSélectionnés.Location = New System.Drawing.Point(293, 289)
        Me.btnEliminerDoublonsSélectionnés.Name = "btnEliminerDoublonsSélectionnés"
        Me.btnEliminerDoublonsSélectionnés.Size = New System.Drawing.Size(281, 26)
        Me.btnEliminerDoublonsSélectionnés.TabIndex = 507
        Me.btnEliminerDoublonsSélectionnés.Text = "1027"
        '
        'chkAfficherEliminés
        '
        Me.chkAfficherEliminés.AutoSize = True
        Me.chkAfficherEliminés.Location = New System.Drawing.Point(427, 16)
        Me.chkAfficherEliminés.Name = "chkAfficherEliminés"
        Me.chkAfficherEliminés.Size = New System.Drawing.Size(50, 17)
        Me.chkAfficherEliminés.TabIndex = 508
        Me.chkAfficherEliminés.Text = "1028"
        Me.chkAfficherEliminés.Properties.AutoWidth = True
        '
        'FrmDoublonsTrophées
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(733, 323)
        Me.Controls.Add(Me.chkAfficherEliminés)
        Me.Controls.Add(Me.btnEliminerDoublonsSélectionnés)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grDoublons)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "FrmDoublonsTrophées"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.DSDoublons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTDoublons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grDoublons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDoublons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DSDoublons As DataSet
    Friend WithEvents DTDoublons As DataTable
    Friend WithEvents colNom1 As DataColumn
    Friend WithEvents colNom2 As DataColumn
    Friend WithEvents colEpreuves1 As DataColumn
    Friend WithEvents colEpreuves2 As DataColumn
    Friend WithEvents grDoublons As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDoublons As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Label1 As Label
    Friend WithEvents gcolNom1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolNom2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolEpreuves1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolEpreuves2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDateNaissance1 As DataColumn
    Friend WithEvents colDateNaissance2 As DataColumn
    Friend WithEvents gcolDateNaiss1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcolDateNaiss2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDoublonEliminé As DataColumn
    Friend WithEvents gcolEliminé As DevExpress.XtraGrid.Columns.GridColumn
    Private WithEvents btnEliminerDoublonsSélectionnés As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkAfficherEliminés As DevExpress.XtraEditors.CheckEdit
End Class

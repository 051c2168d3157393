<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlEtapeTrophée
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CtlEtapeTrophée))
        Me.lblNomEpreuve = New DevExpress.XtraEditors.LabelControl()
        Me.lblChemin = New DevExpress.XtraEditors.LabelControl()
        Me.btnNomEpreuve = New DevExpress.XtraEditors.SimpleButton()
        Me.btnChemin = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSupprimer = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblNomEpreuve
        '
        Me.lblNomEpreuve.Appearance.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomEpreuve.Appearance.Options.UseFont = True
        Me.lblNomEpreuve.AutoEllipsis = True
        Me.lblNomEpreuve.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblNomEpreuve.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNomEpreuve.Location = New System.Drawing.Point(60, 5)
        Me.lblNomEpreuve.Name = "lblNomEpreuve"
        Me.lblNomEpreuve.Size = New System.Drawing.Size(43, 16)
        Me.lblNomEpreuve.TabIndex = 1
        Me.lblNomEpreuve.Text = "Label1"
        '
        'lblChemin
        '
        Me.lblChemin.AutoEllipsis = True
        Me.lblChemin.Location = New System.Drawing.Point(60, 22)
        Me.lblChemin.MaximumSize = New System.Drawing.Size(0, 30)
        Me.lblChemin.Name = "lblChemin"
        Me.lblChemin.Size = New System.Drawing.Size(31, 13)
        Me.lblChemin.TabIndex = 1
        Me.lblChemin.Text = "Label1"
        '
        'btnNomEpreuve
        '
        Me.btnNomEpreuve.ImageOptions.Image = CType(resources.GetObject("btnNomEpreuve.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNomEpreuve.Location = New System.Drawing.Point(297, 4)
        Me.btnNomEpreuve.Name = "btnNomEpreuve"
        Me.btnNomEpreuve.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnNomEpreuve.Size = New System.Drawing.Size(23, 20)
        Me.btnNomEpreuve.TabIndex = 7
        Me.btnNomEpreuve.ToolTip = "1025"
        Me.btnNomEpreuve.Visible = False
        '
        'btnChemin
        '
        Me.btnChemin.ImageOptions.Image = CType(resources.GetObject("btnChemin.ImageOptions.Image"), System.Drawing.Image)
        Me.btnChemin.Location = New System.Drawing.Point(297, 22)
        Me.btnChemin.Name = "btnChemin"
        Me.btnChemin.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnChemin.Size = New System.Drawing.Size(23, 20)
        Me.btnChemin.TabIndex = 8
        Me.btnChemin.ToolTip = "1024"
        Me.btnChemin.Visible = False
        '
        'btnSupprimer
        '
        Me.btnSupprimer.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnSupprimer.ImageOptions.Image = CType(resources.GetObject("btnSupprimer.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSupprimer.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSupprimer.Location = New System.Drawing.Point(384, 4)
        Me.btnSupprimer.Name = "btnSupprimer"
        Me.btnSupprimer.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.btnSupprimer.Size = New System.Drawing.Size(20, 20)
        Me.btnSupprimer.TabIndex = 9
        Me.btnSupprimer.Text = "  "
        Me.btnSupprimer.Visible = False
        '
        'CtlEtapeTrophée
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnSupprimer)
        Me.Controls.Add(Me.btnChemin)
        Me.Controls.Add(Me.btnNomEpreuve)
        Me.Controls.Add(Me.lblChemin)
        Me.Controls.Add(Me.lblNomEpreuve)
        Me.Name = "CtlEtapeTrophée"
        Me.Size = New System.Drawing.Size(426, 50)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblNomEpreuve As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblChemin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnNomEpreuve As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnChemin As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSupprimer As DevExpress.XtraEditors.SimpleButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CtlLinkEdit
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lklMain = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.SuspendLayout()
        '
        'lklMain
        '
        Me.lklMain.Appearance.Options.UseTextOptions = True
        Me.lklMain.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lklMain.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lklMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lklMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lklMain.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lklMain.Location = New System.Drawing.Point(0, 0)
        Me.lklMain.Name = "lklMain"
        Me.lklMain.Padding = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lklMain.Size = New System.Drawing.Size(42, 20)
        Me.lklMain.TabIndex = 0
        Me.lklMain.TabStop = True
        Me.lklMain.Text = "1"
        '
        'CtlLinkEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.lklMain)
        Me.Name = "CtlLinkEdit"
        Me.Size = New System.Drawing.Size(42, 20)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lklMain As DevExpress.XtraEditors.HyperlinkLabelControl
End Class

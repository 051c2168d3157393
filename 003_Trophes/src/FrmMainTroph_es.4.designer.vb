Partial Class FrmMainTrophées
    Inherits DevExpress.XtraBars.ToolbarForm.ToolbarForm

End Class

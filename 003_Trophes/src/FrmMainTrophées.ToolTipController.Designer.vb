Partial Class FrmMainTrophées
    Inherits DevExpress.XtraBars.ToolbarForm.ToolbarForm

    Public WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
End Class

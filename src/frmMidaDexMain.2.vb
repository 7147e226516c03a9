Partial Public Class frmMidaDexMain
    Inherits System.Windows.Forms.RibbonForm

End Class

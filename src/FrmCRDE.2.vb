Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form


End Class

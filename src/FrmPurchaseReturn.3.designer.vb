Partial Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form

End Class

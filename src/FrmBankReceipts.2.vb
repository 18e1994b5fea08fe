Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

End Class

Partial Class FrmPurchase
    Inherits System.Windows.Forms.Form

    Friend WithEvents dtpRefDte As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpGpDte As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpLrDte As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpGrnDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdDosPrint As System.Windows.Forms.Button
End Class

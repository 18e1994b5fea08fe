Partial Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdCommissionClose As System.Windows.Forms.Button
    Friend WithEvents CmdCommissionSave As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents dtLinkDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdCommissionClear As System.Windows.Forms.Button
    Friend WithEvents dtInvoiceDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtInvNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtVehicleNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox

End Class

Partial Class FrmRGA
    Inherits System.Windows.Forms.Form

    Friend WithEvents CmbCustName As IBISComboBox.IBISComboBox
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents DtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTipRGA As System.Windows.Forms.ToolTip
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DtpRGADate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents txtRgaNo As System.Windows.Forms.TextBox
    Friend WithEvents DtpLRDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtLRNo As System.Windows.Forms.TextBox
    Friend WithEvents txtRgaValue As System.Windows.Forms.TextBox
    Friend WithEvents flxList As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents cmdCreditNote As System.Windows.Forms.Button
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents TxtRGAAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtCrNoteNo As System.Windows.Forms.TextBox
    Friend WithEvents fgDet As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents CmbProduct As IBISComboBox.IBISComboBox
    Friend WithEvents CmbReason As IBISComboBox.IBISComboBox
    Friend WithEvents CmbInvoice As IBISComboBox.IBISComboBox
    Friend WithEvents TxtRetQty As System.Windows.Forms.TextBox
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents txtBatchNumber As System.Windows.Forms.TextBox

    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
    Friend WithEvents TxtTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrice As System.Windows.Forms.TextBox
    Friend WithEvents TxtMrp As System.Windows.Forms.TextBox
    Friend WithEvents TxtRetFree As System.Windows.Forms.TextBox
    Friend WithEvents TxtInvQty As System.Windows.Forms.TextBox
    Friend WithEvents TxtInvFree As System.Windows.Forms.TextBox
    Friend WithEvents GrpFooter As System.Windows.Forms.GroupBox
    Friend WithEvents lblApproval As System.Windows.Forms.Label
    Friend WithEvents TxtStatus As System.Windows.Forms.TextBox
    Friend WithEvents ChkIsVAT As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class

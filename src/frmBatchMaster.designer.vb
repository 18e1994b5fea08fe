Partial Class frmBatchMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblRate5 As System.Windows.Forms.Label
    Friend WithEvents lvwLocation As System.Windows.Forms.ListView
    Friend WithEvents lstState As System.Windows.Forms.ListView
    Friend WithEvents txtrate8 As System.Windows.Forms.TextBox
    Friend WithEvents txtrate5 As System.Windows.Forms.TextBox
    Friend WithEvents txtrate7 As System.Windows.Forms.TextBox
    Friend WithEvents txtrate6 As System.Windows.Forms.TextBox
    Friend WithEvents txtrate4 As System.Windows.Forms.TextBox
    Friend WithEvents txtrate3 As System.Windows.Forms.TextBox
    Friend WithEvents txtrate2 As System.Windows.Forms.TextBox
    Friend WithEvents txtrate1 As System.Windows.Forms.TextBox
    Friend WithEvents txttrf As System.Windows.Forms.TextBox
    Friend WithEvents icmbmanuf_type As IBISComboBox.IBISComboBox
    Friend WithEvents txtnrp As System.Windows.Forms.TextBox
    Friend WithEvents txtued As System.Windows.Forms.TextBox
    Friend WithEvents medexp_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents medmfg_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents icmbmanuf_name As IBISComboBox.IBISComboBox
    Friend WithEvents txtmrp As System.Windows.Forms.TextBox
    Friend WithEvents txtbatch_id As System.Windows.Forms.TextBox
    Friend WithEvents txtprod_name As System.Windows.Forms.TextBox
    Friend WithEvents txtmfg_name As System.Windows.Forms.TextBox
    Friend WithEvents fraEntry As System.Windows.Forms.GroupBox
    Friend WithEvents chkTaxPaid As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl1 As System.Windows.Forms.Label
    Friend WithEvents cmdLocations As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents LblSearch As System.Windows.Forms.Label
    Friend WithEvents txtrate As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtSearchBatch_No As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbProdCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents icmbState As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents grpBatch As System.Windows.Forms.GroupBox
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents dgvBatch As System.Windows.Forms.DataGridView
    Friend WithEvents ChkProdUCP As System.Windows.Forms.CheckBox
End Class

Partial Class FrmRateEdit
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtrate As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txttrf As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents icmbmanuf_type As IBISComboBox.IBISComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtnrp As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtued As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents medexp_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents medmfg_date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBatch As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents icmbmanuf_name As IBISComboBox.IBISComboBox
    Friend WithEvents txtmrp As System.Windows.Forms.TextBox
    Friend WithEvents txtbatch_id As System.Windows.Forms.TextBox
    Friend WithEvents txtprod_name As System.Windows.Forms.TextBox
    Friend WithEvents txtmfg_name As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents fgrBatch As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents icmbprod_name As IBISComboBox.IBISComboBox
    Friend WithEvents IbisLocation As IBISComboBox.IBISComboBox
    Friend WithEvents txtSearchBatch_No As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbProdCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents icmbState As System.Windows.Forms.ComboBox
    Friend WithEvents CmdEdit As System.Windows.Forms.Button

End Class

Partial Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbTaxType As IBISComboBox.IBISComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbProdName As IBISComboBox.IBISComboBox
    Friend WithEvents cmdTeamDataView As System.Windows.Forms.Button
    Friend WithEvents cmbLocation As IBISComboBox.IBISComboBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblCustCode As System.Windows.Forms.Label
    Friend WithEvents flxTax As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmbDivision As IBISComboBox.IBISComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdGetProducts As System.Windows.Forms.Button
    Friend WithEvents txtExcisePer As System.Windows.Forms.TextBox
    Friend WithEvents txtExcAbtPer As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbAnalysisName As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAttributeName As System.Windows.Forms.ComboBox
    Friend WithEvents TxtIGST As System.Windows.Forms.TextBox
    Friend WithEvents TxtSGST As System.Windows.Forms.TextBox
    Friend WithEvents TxtCGST As System.Windows.Forms.TextBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
End Class

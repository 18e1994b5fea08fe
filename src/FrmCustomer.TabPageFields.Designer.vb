Partial Class FrmCustomer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Friend WithEvents RdbTaxOnMaster As System.Windows.Forms.RadioButton
    Friend WithEvents LblTaxOn As System.Windows.Forms.Label
    Friend WithEvents icmbCust_STax As IBISComboBox.IBISComboBox
    Friend WithEvents tpLegal As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TXTEMAILID As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TXTTEL_NO2 As System.Windows.Forms.TextBox
    Friend WithEvents TXTTEL_NO1 As System.Windows.Forms.TextBox
    Friend WithEvents TXTADDRESS2 As System.Windows.Forms.TextBox
    Friend WithEvents TXTADDRESS1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TXTCUTOMERNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CMBCUSTOMERTYPE As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdLegalAddtolist As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrdDetails As System.Windows.Forms.DataGridView
    Friend WithEvents tpHierarchy As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrvCustHierarchy As System.Windows.Forms.DataGridView
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtbGSTNo As System.Windows.Forms.TextBox
    Friend WithEvents CmbbGSTType As System.Windows.Forms.ComboBox
    Friend WithEvents CmbdGSTType As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtdGSTNo As System.Windows.Forms.TextBox
    Friend WithEvents lblMTMargin As System.Windows.Forms.Label
    Friend WithEvents txtMTMargin As System.Windows.Forms.TextBox
    Friend WithEvents txtStckMargin As System.Windows.Forms.TextBox
    Friend WithEvents lblStckMargin As System.Windows.Forms.Label
    Friend WithEvents tpMTMargin As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dgrdMTMargin As System.Windows.Forms.DataGridView
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtbDistance As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtdDistance As System.Windows.Forms.TextBox
    Friend WithEvents GrpRegistration As System.Windows.Forms.GroupBox
#End Region

End Class

Partial Class frmBonusMaster
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents chkOrderBased As System.Windows.Forms.CheckBox
	Friend WithEvents chkIsExclusive As System.Windows.Forms.CheckBox
	Friend WithEvents medupto_dt As System.Windows.Forms.DateTimePicker
	Friend WithEvents medfrom_dt As System.Windows.Forms.DateTimePicker
	Friend WithEvents txtGrace_period As System.Windows.Forms.TextBox
	Friend WithEvents lblDeactivate As System.Windows.Forms.Label
	Friend WithEvents chkprod_id As System.Windows.Forms.CheckBox
	Friend WithEvents chkacc_id As System.Windows.Forms.CheckBox
	Friend WithEvents optDespatchDate As System.Windows.Forms.RadioButton
	Friend WithEvents optOrderDate As System.Windows.Forms.RadioButton
	Friend WithEvents lblSearch As System.Windows.Forms.Label
	Friend WithEvents lblSearchCriteria As System.Windows.Forms.Label
	Friend WithEvents flxList As AxMSFlexGridLib.AxMSFlexGrid
	Friend WithEvents tabBonus As System.Windows.Forms.TabControl
	Friend WithEvents txtFromslab As System.Windows.Forms.TextBox
	Friend WithEvents txtUptoSlab As System.Windows.Forms.TextBox
	Friend WithEvents txtBaseValue As System.Windows.Forms.TextBox
	Friend WithEvents txtFreeValue As System.Windows.Forms.TextBox
	Friend WithEvents txtDiscRate As System.Windows.Forms.TextBox
	Friend WithEvents txtDiscPrice As System.Windows.Forms.TextBox
    Friend WithEvents chkScheme_Multiple As System.Windows.Forms.CheckBox
    Friend WithEvents frascheme_base_dt As System.Windows.Forms.GroupBox
    Friend WithEvents CmbIsActive As System.Windows.Forms.ComboBox
    Friend WithEvents lblDoctor As System.Windows.Forms.Label
    Friend WithEvents txtInvValue As System.Windows.Forms.TextBox
    Friend WithEvents lblInvValue As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CmbLobCode As System.Windows.Forms.ComboBox
    Friend WithEvents ChkUEDDisc As System.Windows.Forms.CheckBox
    Friend WithEvents lblBonus As System.Windows.Forms.Label
#End Region
End Class

Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports BLRULES
Imports SNDDP4.FoxproSqlFunctions
Imports DosPrinting.PrintFile
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCustomer
	Inherits System.Windows.Forms.Form
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Every control field below is declared WithEvents, so event handlers can attach to it with a
    ''' Handles clause. Friend access lets any code in the same assembly reach these controls
    ''' directly, not just this form.
    ''' </summary>
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These seven command buttons share one GroupBox. Because the fields are WithEvents, assigning
    ''' a different Button instance to a field moves any Handles-bound click handler to the new
    ''' instance.
    ''' </summary>
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    ''' <summary>
    ''' sstabMain holds two pages, sstabDetails and sstabList. tabCustomerDet is a separate, nested
    ''' TabControl whose pages are General, Address, Registration and, further down, tpLegal,
    ''' tpHierarchy and tpMTMargin.
    ''' </summary>
    Friend WithEvents sstabMain As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents GrpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents General As System.Windows.Forms.TabPage
    Friend WithEvents Address As System.Windows.Forms.TabPage
    Friend WithEvents Registration As System.Windows.Forms.TabPage
    Friend WithEvents tabCustomerDet As System.Windows.Forms.TabControl
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblCity As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lbldcity As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip component can hold a tip for any number of controls on the form, and each tip is
    ''' registered per control.
    ''' </summary>
    Friend WithEvents ToolTipCustomer As System.Windows.Forms.ToolTip
    Friend WithEvents TxtCustCode As System.Windows.Forms.TextBox
    Friend WithEvents lblCustCode As System.Windows.Forms.Label
    Friend WithEvents txtacc_name As System.Windows.Forms.TextBox
    ''' <summary>
    ''' IBISComboBox fields sit alongside plain System.Windows.Forms.ComboBox fields such as
    ''' cmbbCity and CMBCUSTOMERTYPE. Code that works on combo boxes here must use whichever type
    ''' the field declares, because the two are not interchangeable.
    ''' </summary>
    Friend WithEvents icmbloc_id As IBISComboBox.IBISComboBox
    Friend WithEvents icmbTeam As IBISComboBox.IBISComboBox
    Friend WithEvents icmb3cust_type_id As IBISComboBox.IBISComboBox
    Friend WithEvents txtDepositPeriod As System.Windows.Forms.TextBox
    Friend WithEvents txtcust_credit_days As System.Windows.Forms.TextBox
    Friend WithEvents txtcust_credit_limit As System.Windows.Forms.TextBox
    Friend WithEvents txtClearancePeriod As System.Windows.Forms.TextBox
	''' <summary>
	''' A class-level Dim declares a Private field. These fields start at their type defaults: 0 for
	''' Integer and Double, False for Boolean, and Nothing for String and the reference types.
	''' </summary>
	Dim IntRows As Integer
	''' <summary>
	''' String fields declared with Dim start as Nothing, not as an empty string. Code that calls a
	''' String method on one before it is assigned raises a NullReferenceException, although
	''' comparing it with "" using = treats Nothing as equal.
	''' </summary>
	Dim gstrLastRegionAttribute As String
	Dim gstrLastMarketingAttribute As String
	Dim FieldOfficer As Boolean
    Dim gdblInterestRate As Double
    Dim SystemFSORatio As Boolean
    Dim FSO_Caption As String
	Dim mblnTeamChanges As Boolean
	''' <summary>
	''' _StrMode is Private and starts as Nothing, so nothing outside this class can read it
	''' directly.
	''' </summary>
	Private _StrMode As String
	''' <summary>
	''' These seven Private flags all start False and stay False until code in this class assigns
	''' them.
	''' </summary>
	Private mblnCanAdd As Boolean
	Private mblnCanEdit As Boolean
	Private mblnCanSave As Boolean
	Private mblnCanFind As Boolean
	Private mblnCanDelete As Boolean
	Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    Dim gstrTaxDiscAutoGenerated As String
	Dim gstrShowBankBook As String
    ''' <summary>
    ''' strMnuItem is the only Public field declared here. Code outside the assembly can read it or
    ''' set it on a form instance at any time, and it is Nothing until assigned.
    ''' </summary>
    Public strMnuItem As String
    Dim gstrSpecialDiscount As String
    Dim gstrShowTaxTypeOnCustMaster As String
    Dim gblnFillCityFromCMSMaster As Boolean
    Dim gstrProdAttribute As String
    Dim gstrViewLegalTabinCustomerMaster As String
    Dim gstrViewHierarchyTabinCustomerMaster As String
    Dim gstrMTPrice As String
    Dim gstrViewMTMarginTabinCustomerMaster As String

End Class

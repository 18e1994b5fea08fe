Imports System.Data.SqlClient
Imports System.Math
Imports BusinessServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that event handlers in the form's code can attach to these controls
    ''' through Handles clauses. Friend makes them reachable from any code in the same assembly, not
    ''' just this form. Each field stays Nothing until the designer setup in the constructor assigns
    ''' it.
    ''' </summary>
    Friend WithEvents lblChqAmt As System.Windows.Forms.Label
    Friend WithEvents txtchqAmt As System.Windows.Forms.TextBox
    Friend WithEvents ToolTipOrderEntry As System.Windows.Forms.ToolTip
    Friend WithEvents txtCashDisc As System.Windows.Forms.TextBox
    Friend WithEvents chkCashDisc As System.Windows.Forms.CheckBox
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents lblNoOfProducts As System.Windows.Forms.Label
    Friend WithEvents CmdDOSPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblChqNo As System.Windows.Forms.Label
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents lblPfCustInst As System.Windows.Forms.Label
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents CmdGetProducts As System.Windows.Forms.Button
    Friend WithEvents chkSpecialPrice As System.Windows.Forms.CheckBox
    Friend WithEvents chkOctroi As System.Windows.Forms.CheckBox
    Friend WithEvents lblProdCatg As System.Windows.Forms.Label
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents DtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpOrderDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblRefNoDate As System.Windows.Forms.Label
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents lblDocNoDate As System.Windows.Forms.Label
    Friend WithEvents cmdSchemeStatus As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdStockStatus As System.Windows.Forms.Button
    Friend WithEvents txtOrderValue As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents sstabMain As System.Windows.Forms.TabControl
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents cmbCustLocName As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCustLocCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPfCustInst As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProdCatg As System.Windows.Forms.ComboBox
    Friend WithEvents dgrdFind As System.Windows.Forms.DataGridView
    Friend WithEvents dgrdOrder As System.Windows.Forms.DataGridView
    Friend WithEvents cmbStnTypeTaxForm As ComboBox
    Friend WithEvents lblStnTypeTaxForm As Label
    Friend WithEvents TxtCreditDays As TextBox
    Friend WithEvents LblCreditDays As Label

#Region "Declaration"
    ''' <summary>
    ''' Visual Basic sets Boolean fields to False at construction, so each of these flags reads
    ''' False until form code sets it.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' These three Public strings can be set from outside the form. They start as Nothing rather
    ''' than an empty string, so code reading them must allow for that.
    ''' </summary>
    Public mstrDocType As String
    Public mstrDocSubType As String
    Public mstrMnuItem As String
    ''' <summary>
    ''' strSTNType, strStateID and mstrStateID are three separate fields. Setting one does not
    ''' change the others.
    ''' </summary>
    Private strSTNType As String
    Private mstrMode As String
    Private mdblCashDiscPer As Double
    Private strStateID As String
    ''' <summary>
    ''' Each DataTable is created along with the form, so it is empty but never Nothing. These
    ''' initializers run before the constructor body, so code can add columns or rows without a null
    ''' check.
    ''' </summary>
    Private mdtProduct As New DataTable
    Private mdtStnTypeTaxForm As New DataTable
    Private mdtStatus As New DataTable
    Private mdtOrdDetTemplate As New DataTable
    Private mdtCustDetails As New DataTable
    Private mdtLob As New DataTable
    Private mdtInstPrice As New DataTable
    Private mdtOrdDet As New DataTable
    ''' <summary>
    ''' Go by the declared type, not the prefix: gstrFreeQtyforInv, gstrIsProformaInvoice and
    ''' gstrISSpPriceMandatory are Boolean, while gblnIsChequeNoVisible is String.
    ''' </summary>
    Private gstrFreeQtyforInv As Boolean
    Private gblnValidateCustActiveForProdDivision As Boolean
    Private gstrLastDayofMonth As String
    Private gstrIsProformaInvoice As Boolean
    Private gblnInvProdCategoryRequired As Boolean
    Private gstrISSpPriceEditable As String
    Private gblnTerritoryMandatoryForProdDivision As Boolean
    Private gblnTerritoryMandatoryForLoginDivision As Boolean
    Private gstrChqAmtInOrderEntry As String
    Private gblnIsChequeNoVisible As String
    Private gstrSpecialPriceforStn As String
    Private gstrCategoryType As String
    Private gstrInvProdCategory As String
    Private gstrTaxOnProductCategory As String
    Private gstrCashDiscAtOrderEntry As String
    Private gblnCustomerCitywise As Boolean
    Private gstrAllowDecimalInQty As String
    Private gstrAllowhundredPercentInFreeQty As String
    Private gblnBlockOrderIfLRPending As Boolean
    Private gstrInstitutionLobs As String
    Private gstrISSpPriceMandatory As Boolean
    Private mstrCustTypeID As String
    Private mstrStateID As String
    Private mstrTaxBase As String
    ''' <summary>
    ''' Double fields start at 0. Any comparison against these limits sees 0 until they are
    ''' assigned.
    ''' </summary>
    Private mdblMinDispLimit As Double
    Private mdblMaxDispLimit As Double
    Private gstrCustomerBasedDoctor As String
    Private gstrCreditDays As String
    ''' <summary>
    ''' _StrMode and mstrMode are distinct fields. A value stored in one is not seen through the
    ''' other.
    ''' </summary>
    Private _StrMode As String
#End Region

    ''' <summary>
    ''' InitializeComponent creates and lays out the controls declared above. Code that touches a
    ''' control must run after this call, or it will meet a Nothing reference.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base class cleanup runs even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only when disposing is True, which means Dispose was
            ' called explicitly. The check on components covers forms where the designer never
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form's Dispose releases the window handle and its child controls. It must
            ' run exactly once, whichever path the Try takes.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

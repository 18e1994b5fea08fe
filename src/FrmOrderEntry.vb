Imports System.Windows
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System
Imports DOSPrinting
Imports POSDOSPRINT
Imports Microsoft.Reporting.WinForms

Partial Public Class FrmOrderEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events, and the
    ''' binding follows the field, so assigning a new control to one of these fields moves the
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents sstabDetails As System.Windows.Forms.TabPage
    Friend WithEvents sstabList As System.Windows.Forms.TabPage
    Friend WithEvents sstabMain As System.Windows.Forms.TabControl
    Friend WithEvents GrpMain As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DtpOrderDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpRefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' The customer, product, category, tax form, doctor, field staff and code pickers use the
    ''' IBISComboBox.IBISComboBox type rather than System.Windows.Forms.ComboBox, so their
    ''' properties and events are those of that type.
    ''' </summary>
    Friend WithEvents CmbCustName As IBISComboBox.IBISComboBox
    Friend WithEvents chkOctroi As System.Windows.Forms.CheckBox
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents txtOrderValue As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtInformation As System.Windows.Forms.TextBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents chkSpecialPrice As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Both grids are ActiveX wrappers around the MSFlexGrid COM control, so that control must be
    ''' registered on the machine or the form cannot be created.
    ''' </summary>
    Friend WithEvents grdOrder As AxMSFlexGridLib.AxMSFlexGrid

    ''' <summary>
    ''' Form-level state is shared by every handler in the class: Boolean fields start False, String
    ''' fields start as Nothing, and Integer fields start at 0 until code assigns them.
    ''' </summary>
    Dim _blnAddFlag As Boolean
    Dim _StrMode As String
    Dim blnEnter_Cell As Boolean
    ''' <summary>
    ''' The explicit 0 matches the Integer default, so the first grid column index is 0 both before
    ''' and after construction.
    ''' </summary>
    Dim IntGrdCol As Integer = 0
    ''' <summary>
    ''' BlnFreeQty holds True or False (Not BlnFreeQty negates it; as text "True" Not would fail),
    ''' so it is typed Boolean despite the String-typed BlnSTNFreeQty below.
    ''' </summary>
    Dim BlnFreeQty As Boolean
    Dim gStrLoc As String
    Dim gstrLastDayofMonth As String
    ''' <summary>
    ''' gstrIsProformaInvoice and gblnInvProdCategoryRequired are Booleans, so they default to
    ''' False.
    ''' </summary>
    Private gstrIsProformaInvoice As Boolean
    Private gblnInvProdCategoryRequired As Boolean
    ''' <summary>
    ''' The DataSet is created with each form instance, so every open order screen has its own empty
    ''' container rather than sharing one.
    ''' </summary>
    Private objTempDataSet As New DataSet
    Dim gstrISSpPriceEditable As String
    Dim gstrSpPriceEditableForSpProdOnlyElder As String
    Private _strTranType As String
    ''' <summary>
    ''' gstrSubTranType and gstrDocType are Public, so code outside the form can set or read them on
    ''' a form instance.
    ''' </summary>
    Public gstrSubTranType As String
    Public gstrDocType As String
    Private gstrCashTradeDiscCustwise As String
    Dim gstrTerritoryMandatory As String
    Private gstrFSOInOrderEntry As String
    Private gstrLastMarketingAttribute As String
    Private gstrPacklistAcrossLOB As String
    Private gstrChqAmtInOrderEntry As String
    ''' <summary>
    ''' gblnIsChequeNoVisible and gblnIsChequeMandatoryForOrder are Strings despite their prefix, so
    ''' they hold text and start as Nothing.
    ''' </summary>
    Dim gblnIsChequeNoVisible As String
    Dim gblnIsChequeMandatoryForOrder As String
    Dim gstrChequeNoLength As String
    Dim gstrSpecialPriceforStn As String
    Dim gstrCategoryType As String
    Dim gstrInvProdCategory As String
    Dim gstrTaxOnProductCategory As String
    Dim gstrCashDiscAtOrderEntry As String
    Dim gstrValidateDispatchLimit As String
    Dim gstrDisplayOrderValue As String
    Dim gstrCustomerBasedDoctor As String
    Private strSTNType As String
    ''' <summary>
    ''' The seven mblnCan flags all start False, so every permission they record stays off until
    ''' code sets it True.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' strMnuItem is Public, so callers can assign it on the form instance.
    ''' </summary>
    Public strMnuItem As String
    Dim gblnCustomerCitywise As Boolean
    Dim strState_ID As String
    Dim dblCashDiscPer As Double
    ''' <summary>
    ''' gblnIsShowSTNTypeInOrderEntry is a String, unlike the Boolean flags declared around it.
    ''' </summary>
    Dim gblnIsShowSTNTypeInOrderEntry As String
    Dim gstrAllowDecimalInQty As String
    Dim gstrAllowhundredpercentInFreeQty As String
    ''' <summary>
    ''' gblnBlockOrderIfLRPending and gblnPopupforDD are Booleans, so both start False.
    ''' </summary>
    Dim gblnBlockOrderIfLRPending As Boolean
    Dim gstrInstitutionLobs As String
    Dim gblnPopupforDD As Boolean
    Dim gstrApprovalMandatoryFreeLimit As String
    Dim gstrBillToAgency As String
    ''' <summary>
    ''' gstrAdditionalDisc and gstrCreditDays are Booleans despite their prefix, so they default to
    ''' False, not Nothing.
    ''' </summary>
    Dim gstrAdditionalDisc As Boolean
    Dim gstrCreditDays As Boolean
    Dim gblncheckDLNoExpired As Boolean
    Dim gblnCashDiscEditableAtOrderEntry As Boolean
    Dim gstrDoctorListOnOrderDetails As String
    Dim gstrLastDayOfMonthCheckServerDateORLoginDate As String
    ''' <summary>
    ''' gstrFillAlllocationInSTN and gstrFreeQtyforStn are Booleans, while BlnSTNFreeQty below is a
    ''' String, so the two prefixes do not tell the types apart.
    ''' </summary>
    Dim gstrFillAlllocationInSTN As Boolean
    Dim gstrFreeQtyforStn As Boolean
    Dim BlnSTNFreeQty As String

    ''' <summary>
    ''' InitializeComponent runs first, so the controls exist before any other code in the form
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On the finalizer path it is False,
        ' and the managed component container is then left alone.
        If disposing Then
            ' components stays Nothing when no designer component was added to it, so the check
            ' avoids calling Dispose on a null reference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own window and controls are released
        ' even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub
End Class

Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any code holding the form instance can set these public fields. Until assigned, the Booleans
    ''' are False, the Doubles zero and the Strings Nothing.
    ''' </summary>
    Public ViewArap As Boolean
    Public ViewAnalysis As Boolean

    Public ViewTransactID As String

    Public ViewSeqID As String
    Public InvDocId As String
    Public InvDocDate As Date
    Public CallArapTrasaction As String
    Public AccLobID As String
    Public AccountId As String
    Public accountname As String
    Public InvNo As String
    Public AccAmount As Double

    Public CallArapFromAmtOrDeduc As String
    Public mdblCashDiscount As Double
    Public mdblFinalARAPAmount As Double
    Public gblnCashDiscountForARAP As Boolean
    Public StrMode As String
    Public docno As String
    ''' <summary>
    ''' The explicit False matches the Boolean default, so every new instance starts with this flag
    ''' cleared.
    ''' </summary>
    Public BlnCancelValue As Boolean = False

    ''' <summary>
    ''' Because this text box is declared WithEvents, its Handles clauses attach when an instance is
    ''' assigned to the field and detach when the field is replaced or cleared.
    ''' </summary>
    Friend WithEvents txtCashDiscPer As System.Windows.Forms.TextBox

    Private gstrAutoAdustmentsofReceipts As String
    Public OverDueDays As String
    Public ReceiptCheqDate As Date
    Private gstrIntDBNTOnChqDt As String
    Private IntRows As Integer
    ''' <summary>
    ''' Each form instance gets its own empty DataSet at construction, so members can add tables to
    ''' it without a null check. Unlike dstARAP, it is not Nothing at start.
    ''' </summary>
    Private madoArapInsertDataRs As DataSet = New DataSet
    ''' <summary>
    ''' This flag starts True, not at the Boolean default of False.
    ''' </summary>
    Private blnIsInEnterCell As Boolean = True
    Private gblnSingleInvoice As Boolean
    Private strInvoiceid As String
    Private strBCDD As String
    Private mstrflxDCRow As String
    Private DblTotalDebits As Double
    Private DblTotalCredits As Double
    Private DblAdjustableAmt As Double
    Private mDblBalAmt As Double
    Private gblnCashDiscPerForARAP As Boolean
    Private gblnDBInterestOnOverDueAdjust As Boolean
    ''' <summary>
    ''' With no initializer, this stays Nothing until something assigns it. Friend access lets other
    ''' code in the same assembly read or replace it.
    ''' </summary>
    Friend dstARAP As DataSet
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True, which means an explicit Dispose
        ' call. On the finalizer path they are left alone.
        If disposing Then
            ' The check skips the call when components is Nothing, so Dispose does not throw a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs whatever the value of disposing, so the base Form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAccountName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GrpButton As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblAmt As System.Windows.Forms.Label
    Friend WithEvents txtTotDebitBal As System.Windows.Forms.TextBox
    Friend WithEvents txtTotCreditBal As System.Windows.Forms.TextBox
    Friend WithEvents txtTotAdjustableAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtAdjustedAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtTotBalanceAmt As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalAdjustDebits As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalAdjustCredits As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The grid is hosted through the AxMSFlexGridLib ActiveX wrapper, so its properties and events
    ''' come from that COM control rather than a native Windows Forms grid.
    ''' </summary>
    Friend WithEvents flxArap As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents txtCashDiscount As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblReceiptPayment As System.Windows.Forms.Label
    Friend WithEvents lblTotDebitBal As System.Windows.Forms.Label
    Friend WithEvents lblTotCreditBal As System.Windows.Forms.Label
    Friend WithEvents lblAdjustableAmt As System.Windows.Forms.Label
    Friend WithEvents lblTotals As System.Windows.Forms.Label
    Friend WithEvents lblTotAdjustedAmt As System.Windows.Forms.Label
    Friend WithEvents lblTotDebitAmt As System.Windows.Forms.Label
    Friend WithEvents txtDebitAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtCreditAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblBankDetails As System.Windows.Forms.Label
    Friend WithEvents ToolTipArap As System.Windows.Forms.ToolTip
#End Region
End Class

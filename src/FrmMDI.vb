Option Strict Off
Option Explicit On 
Imports BusLogic
Imports Microsoft.Win32
Imports System.IO.File
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Web.HttpUtility
Imports System.Data.SqlClient

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These instance strings start as Nothing until some code assigns them. In VB an equality test
    ''' against "" treats Nothing as empty, so an unset path compares equal to "". Option Strict Off
    ''' also lets non-string values be assigned here with implicit conversion at run time.
    ''' </summary>
    Private mstrQueryBuilderExePath As String
    Private mstrReportFolderPath As String
    Private mstrReportCaption As String
    Private mstrDSNName As String
    Private mstrReportExePath As String

    ''' <summary>
    ''' A WithEvents field lets handler methods attach through Handles clauses. Assigning a new
    ''' MenuItem to the field moves those handlers to the new item, and assigning Nothing detaches
    ''' them.
    ''' </summary>
    Friend WithEvents mnuProductOctroi As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDoctor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDemandDraft As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRgaApproval As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Both flags default to False until code sets them, so anything that reads them before
    ''' assignment sees the off state.
    ''' </summary>
    Private mblnAutoMonthClose As Boolean
    Private mblnAutoCustMonthClose As Boolean
    ''' <summary>
    ''' This Double defaults to 0 for each new form instance.
    ''' </summary>
    Private mDblStatus As Double
    Friend WithEvents mnuIbis As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamDocument As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamEntryExpiry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamEntryShortage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamEntryExcess As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamEntrySample As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamEntryBreakage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSamEntryBatchTransfer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFRCDocument As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFrcEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFrcEntrySA As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Generically numbered items like this one are declared the same way as the named ones. Their
    ''' role comes only from where they are placed in the menu tree and from any handler wired to
    ''' them.
    ''' </summary>
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRptPayInSlip As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIssueToScrap As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRGAFrc As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPurchaseReturn As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSchemeDisc As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFrcLrUpdation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIssueToLocation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIssueReceived As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangePassword As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRoadPermit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserRights As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGroupRights As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBankReco As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPayments As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBPProperCheques As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuJV As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPayinSlip As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPDC As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChqDeposit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLocation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCashMemo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCMOrderEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCMPackList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCMOrderProcess As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSchemeEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDivisionTransfer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNPriceDiff As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNonSaleableSTN As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNonSaleableGRN As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpening As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStockOpBal As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIntransitChq As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIntransitCheques As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This is an instance field, not a Shared one, despite its prefix. Each FrmMDI object has its
    ''' own copy, it starts as Nothing, and any code holding a reference to the form can read or
    ''' overwrite it because it is Public.
    ''' </summary>
    Public gstrMandatory As String
    Friend WithEvents mnuCNDNApproval As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A class-level Dim is Private, so this flag is visible only inside FrmMDI. Like the similar
    ''' flag declared with an explicit Private at the end of this block, it defaults to False.
    ''' </summary>
    Dim gblnApprovalForMiscCRNote As Boolean
    Friend WithEvents mnuCNReuqest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMiscCNRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDNRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMiscDNRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSalesTarget As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRetailSales As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBatchRate As System.Windows.Forms.MenuItem
    Friend WithEvents MnuMultipleScheme As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuickSales As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBatchHoldQtyWise As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBatchHoldGlobal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRgaRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDueDate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPerformance As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMfgExpDateUpdation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackListInvNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuApproval As System.Windows.Forms.MenuItem
    Friend WithEvents mnuApprovalMatrix As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInvOrdEntryNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDocApproval As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNPORequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNSTORequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNDiscRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNSchDiscRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNPDRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDNPURequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDNSTORequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDNIntRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStnOrdEntryNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChequeUpdation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRGANew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRGARequestNew As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This label is a plain field without designer placement shown here. Its text stays at
    ''' whatever value is assigned at run time.
    ''' </summary>
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolBarButton raises no Click event of its own. A press surfaces through the owning
    ''' ToolBar's ButtonClick event, so a handler must compare the event's Button argument with this
    ''' field to react to it.
    ''' </summary>
    Friend WithEvents TbRefreshDashBoard As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Controls inside a TableLayoutPanel take their position from the cell they are assigned to,
    ''' or from the order they are added. The order of these field declarations has no effect on
    ''' layout.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' The dashboard grids and labels are declared out of numeric order. Pairing a grid with its
    ''' label relies on the shared number in their names, not on where they appear in this list.
    ''' </summary>
    Friend WithEvents dgrdDashBoard6 As System.Windows.Forms.DataGridView
    Friend WithEvents dgrdDashBoard4 As System.Windows.Forms.DataGridView
    Friend WithEvents lblDashBoard6 As System.Windows.Forms.Label
    Friend WithEvents lblDashBoard1 As System.Windows.Forms.Label
    Friend WithEvents dgrdDashBoard1 As System.Windows.Forms.DataGridView
    Friend WithEvents dgrdDashBoard7 As System.Windows.Forms.DataGridView
    Friend WithEvents lblDashBoard2 As System.Windows.Forms.Label
    Friend WithEvents lblDashBoard5 As System.Windows.Forms.Label
    Friend WithEvents dgrdDashBoard5 As System.Windows.Forms.DataGridView
    Friend WithEvents lblDashBoard4 As System.Windows.Forms.Label
    Friend WithEvents lblDashBoard3 As System.Windows.Forms.Label
    Friend WithEvents dgrdDashBoard3 As System.Windows.Forms.DataGridView
    Friend WithEvents dgrdDashBoard2 As System.Windows.Forms.DataGridView
    Friend WithEvents lblDashBoard7 As System.Windows.Forms.Label
    ''' <summary>
    ''' Menu items declared WithEvents but given no handler still display and can hold submenus.
    ''' Selecting one then does nothing beyond opening its children.
    ''' </summary>
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMIS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMISAttributes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMISEmpHierarchy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRTGSCheques As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRAJV As System.Windows.Forms.MenuItem
    Friend WithEvents menuFGoods As System.Windows.Forms.MenuItem
    Friend WithEvents menuFGoodsEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFGoodsApproval As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMIASalesTarget As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDoctorFreeLimit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFForm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCForm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMISCustomer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenNClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEmployee As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNPriceDiffNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNPDRequestNew As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPurchaseReturnRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChqClearance As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBounceLetter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuConfirmation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBounceReceipts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDispatchConfirmation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdministrator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLRUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommission As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommissionMaster As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderCommission As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommissionPay As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPayment As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMonthCloseController As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAdvancePayment As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIntransitImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBatchImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNPDRequestInsti As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCNPriceDiffInsti As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTNOrder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTNPacklist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTNOrderProcess As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This flag is explicitly Private and defaults to False. Its counterpart for the credit side
    ''' is declared with Dim above.
    ''' </summary>
    Private gblnApprovalForMiscDBNote As Boolean
#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class

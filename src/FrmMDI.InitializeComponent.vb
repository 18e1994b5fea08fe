Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuTransaction = New System.Windows.Forms.MenuItem
        Me.mnuSales = New System.Windows.Forms.MenuItem
        Me.mnuSaleOrder = New System.Windows.Forms.MenuItem
        Me.mnuInvOrdEntryNew = New System.Windows.Forms.MenuItem
        Me.mnuSalePacklist = New System.Windows.Forms.MenuItem
        Me.mnuPackListInvNew = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnusi = New System.Windows.Forms.MenuItem
        Me.mnupl = New System.Windows.Forms.MenuItem
        Me.mnuIN = New System.Windows.Forms.MenuItem
        Me.mnuOrderEntryForStockist = New System.Windows.Forms.MenuItem
        Me.mnuSalesStockistPacklist = New System.Windows.Forms.MenuItem
        Me.mnuOrderProcessStockistInv = New System.Windows.Forms.MenuItem
        Me.mnuOrderEntryForRetailer = New System.Windows.Forms.MenuItem
        Me.mnuSalesRetailorPacklist = New System.Windows.Forms.MenuItem
        Me.mnuOrderProcessRetailorInv = New System.Windows.Forms.MenuItem
        Me.mnuCashMemo = New System.Windows.Forms.MenuItem
        Me.mnuCMOrderEntry = New System.Windows.Forms.MenuItem
        Me.mnuCMPackList = New System.Windows.Forms.MenuItem
        Me.mnuCMOrderProcess = New System.Windows.Forms.MenuItem
        Me.mnuNoTaxSales = New System.Windows.Forms.MenuItem
        Me.mnuNoTaxSalesOrder = New System.Windows.Forms.MenuItem
        Me.mnuNoTaxSalesPacklist = New System.Windows.Forms.MenuItem
        Me.mnuNoTaxSalesOrderProcess = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuRetailInvoice = New System.Windows.Forms.MenuItem
        Me.mnuRetailOrderProcess = New System.Windows.Forms.MenuItem
        Me.mnuRetailSales = New System.Windows.Forms.MenuItem
        Me.mnuQuickSales = New System.Windows.Forms.MenuItem
        Me.mnuTransfer = New System.Windows.Forms.MenuItem
        Me.mnuTrfOrder = New System.Windows.Forms.MenuItem
        Me.mnuStnOrdEntryNew = New System.Windows.Forms.MenuItem
        Me.mnuTrfPackList = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuSTNOrder = New System.Windows.Forms.MenuItem
        Me.mnuSTNPacklist = New System.Windows.Forms.MenuItem
        Me.mnuSTNOrderProcess = New System.Windows.Forms.MenuItem
        Me.mnuSTNGSOrderEntry = New System.Windows.Forms.MenuItem
        Me.mnuSTNGSPacklist = New System.Windows.Forms.MenuItem
        Me.mnuSTNGSOrderProcess = New System.Windows.Forms.MenuItem
        Me.mnuSTN01OrderEntry = New System.Windows.Forms.MenuItem
        Me.mnuSTN01Packlist = New System.Windows.Forms.MenuItem
        Me.mnuSTN01OrderProcess = New System.Windows.Forms.MenuItem
        Me.mnuNonSaleableSTNwithTaxes = New System.Windows.Forms.MenuItem
        Me.mnuNSOrderEntry = New System.Windows.Forms.MenuItem
        Me.mnuNSPackList = New System.Windows.Forms.MenuItem
        Me.mnuNSOrderProcess = New System.Windows.Forms.MenuItem
        Me.mnuIssueToLocation = New System.Windows.Forms.MenuItem
        Me.mnuIssueReceived = New System.Windows.Forms.MenuItem
        Me.mnuNonSaleableSTN = New System.Windows.Forms.MenuItem
        Me.mnuNonSaleableGRN = New System.Windows.Forms.MenuItem
        Me.mnuDivisionTransfer = New System.Windows.Forms.MenuItem
        Me.mnuRGA = New System.Windows.Forms.MenuItem
        Me.mnuRGANew = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuPurchase = New System.Windows.Forms.MenuItem
        Me.mnuInterDepot = New System.Windows.Forms.MenuItem
        Me.mnuFactory = New System.Windows.Forms.MenuItem
        Me.mnuNonSaleablePurchase = New System.Windows.Forms.MenuItem
        Me.mnuFForm = New System.Windows.Forms.MenuItem
        Me.mnuCForm = New System.Windows.Forms.MenuItem
        Me.MnuPurchaseReturn = New System.Windows.Forms.MenuItem
        Me.mnuSam = New System.Windows.Forms.MenuItem
        Me.mnuSamDocument = New System.Windows.Forms.MenuItem
        Me.mnuSamDocumentShortage = New System.Windows.Forms.MenuItem
        Me.mnuSamDocumentExcess = New System.Windows.Forms.MenuItem
        Me.mnuSamDocumentSample = New System.Windows.Forms.MenuItem
        Me.mnuSamDocumentBreakage = New System.Windows.Forms.MenuItem
        Me.mnuSamDocumentExpiry = New System.Windows.Forms.MenuItem
        Me.mnuSamDocumentBatchTransfer = New System.Windows.Forms.MenuItem
        Me.mnuSamEntry = New System.Windows.Forms.MenuItem
        Me.mnuSamEntryShortage = New System.Windows.Forms.MenuItem
        Me.mnuSamEntryExcess = New System.Windows.Forms.MenuItem
        Me.mnuSamEntrySample = New System.Windows.Forms.MenuItem
        Me.mnuSamEntryBreakage = New System.Windows.Forms.MenuItem
        Me.mnuSamEntryExpiry = New System.Windows.Forms.MenuItem
        Me.mnuSamEntryBatchTransfer = New System.Windows.Forms.MenuItem
        Me.mnuIssueToScrap = New System.Windows.Forms.MenuItem
        Me.mnuFrc = New System.Windows.Forms.MenuItem
        Me.mnuFRCDocument = New System.Windows.Forms.MenuItem
        Me.mnuFRCDocumentSa = New System.Windows.Forms.MenuItem
        Me.mnuFrcEntry = New System.Windows.Forms.MenuItem
        Me.mnuFrcEntrySA = New System.Windows.Forms.MenuItem
        Me.mnuRGAFrc = New System.Windows.Forms.MenuItem
        Me.menuFGoods = New System.Windows.Forms.MenuItem
        Me.menuFGoodsEntry = New System.Windows.Forms.MenuItem
        Me.mnuFGoodsApproval = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuReceipts = New System.Windows.Forms.MenuItem
        Me.mnuProperCheques = New System.Windows.Forms.MenuItem
        Me.mnuPostDated = New System.Windows.Forms.MenuItem
        Me.mnuBlankCheques = New System.Windows.Forms.MenuItem
        Me.mnuDemandDraft = New System.Windows.Forms.MenuItem
        Me.mnuRTGSCheques = New System.Windows.Forms.MenuItem
        Me.mnuIntransitCheques = New System.Windows.Forms.MenuItem
        Me.mnuBounceReceipts = New System.Windows.Forms.MenuItem
        Me.mnuPayments = New System.Windows.Forms.MenuItem
        Me.mnuBPProperCheques = New System.Windows.Forms.MenuItem
        Me.mnuPayment = New System.Windows.Forms.MenuItem
        Me.mnuAdvancePayment = New System.Windows.Forms.MenuItem
        Me.mnucredit = New System.Windows.Forms.MenuItem
        Me.mnuCNMiscellaneous = New System.Windows.Forms.MenuItem
        Me.mnuTaxCNMiscellaneous = New System.Windows.Forms.MenuItem
        Me.mnuCNRGA = New System.Windows.Forms.MenuItem
        Me.mnuCNPO = New System.Windows.Forms.MenuItem
        Me.mnuCNSTO = New System.Windows.Forms.MenuItem
        Me.mnuCNDiscount = New System.Windows.Forms.MenuItem
        Me.MnuSchemeDisc = New System.Windows.Forms.MenuItem
        Me.mnuCNPriceDiff = New System.Windows.Forms.MenuItem
        Me.mnuCNPriceDiffNew = New System.Windows.Forms.MenuItem
        Me.mnuCNPriceDiffInsti = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuDNMiscellaneousD = New System.Windows.Forms.MenuItem
        Me.mnuTaxDNMiscellaneousD = New System.Windows.Forms.MenuItem
        Me.mnuDNPU = New System.Windows.Forms.MenuItem
        Me.mnuDNSTU = New System.Windows.Forms.MenuItem
        Me.mnuDNI = New System.Windows.Forms.MenuItem
        Me.mnuJobWorkServiceInvoice = New System.Windows.Forms.MenuItem
        Me.mnuDNClaimSettlement = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuMatching = New System.Windows.Forms.MenuItem
        Me.mnuJV = New System.Windows.Forms.MenuItem
        Me.mnuRAJV = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuPayinSlip = New System.Windows.Forms.MenuItem
        Me.mnuRptPayInSlip = New System.Windows.Forms.MenuItem
        Me.mnuPDC = New System.Windows.Forms.MenuItem
        Me.mnuChqDeposit = New System.Windows.Forms.MenuItem
        Me.mnuChequeUpdation = New System.Windows.Forms.MenuItem
        Me.mnuChqClearance = New System.Windows.Forms.MenuItem
        Me.mnuBankReco = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuOpening = New System.Windows.Forms.MenuItem
        Me.mnuStockOpBal = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuMaster = New System.Windows.Forms.MenuItem
        Me.mnuCustMstr = New System.Windows.Forms.MenuItem
        Me.mnuCustomer = New System.Windows.Forms.MenuItem
        Me.mnuDoctor = New System.Windows.Forms.MenuItem
        Me.mnuDoctorFreeLimit = New System.Windows.Forms.MenuItem
        Me.mnuTransporter = New System.Windows.Forms.MenuItem
        Me.mnuSpecialPrice = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuProduct = New System.Windows.Forms.MenuItem
        Me.mnuProdAnal = New System.Windows.Forms.MenuItem
        Me.mnuProductTax = New System.Windows.Forms.MenuItem
        Me.mnuProductCST = New System.Windows.Forms.MenuItem
        Me.mnuProductOctroi = New System.Windows.Forms.MenuItem
        Me.mnuProductMapping = New System.Windows.Forms.MenuItem
        Me.mnuBatchRate = New System.Windows.Forms.MenuItem
        Me.mnuBatchPrice = New System.Windows.Forms.MenuItem
        Me.mnuBatchPriceEdit = New System.Windows.Forms.MenuItem
        Me.mnuMfgExpDateUpdation = New System.Windows.Forms.MenuItem
        Me.mnuProductScheme = New System.Windows.Forms.MenuItem
        Me.MnuMultipleScheme = New System.Windows.Forms.MenuItem
        Me.mnuSchemeEntry = New System.Windows.Forms.MenuItem
        Me.mnuAccounting = New System.Windows.Forms.MenuItem
        Me.mnuBankBook = New System.Windows.Forms.MenuItem
        Me.mnuBlankChq = New System.Windows.Forms.MenuItem
        Me.mnuPostDtChq = New System.Windows.Forms.MenuItem
        Me.mnuIntransitChq = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuFieldHeirarchy = New System.Windows.Forms.MenuItem
        Me.mnuSalesHeirarchy = New System.Windows.Forms.MenuItem
        Me.mnuEmployee = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuState = New System.Windows.Forms.MenuItem
        Me.mnuLocation = New System.Windows.Forms.MenuItem
        Me.mnuReasonMaster = New System.Windows.Forms.MenuItem
        Me.mnuReceiverMst = New System.Windows.Forms.MenuItem
        Me.mnuSalesTaxForm = New System.Windows.Forms.MenuItem
        Me.mnuRoadPermit = New System.Windows.Forms.MenuItem
        Me.mnuSupplier = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuSalesTarget = New System.Windows.Forms.MenuItem
        Me.mnuProcess = New System.Windows.Forms.MenuItem
        Me.mnuOrderProcessINV = New System.Windows.Forms.MenuItem
        Me.mnuOrderProcessSTN = New System.Windows.Forms.MenuItem
        Me.MnuFrcLrUpdation = New System.Windows.Forms.MenuItem
        Me.mnuDispatchConfirmation = New System.Windows.Forms.MenuItem
        Me.mnuBatchHold = New System.Windows.Forms.MenuItem
        Me.mnuBatchHoldQtyWise = New System.Windows.Forms.MenuItem
        Me.mnuBatchHoldLocwise = New System.Windows.Forms.MenuItem
        Me.mnuBatchHoldGlobal = New System.Windows.Forms.MenuItem
        Me.mnuDueDate = New System.Windows.Forms.MenuItem
        Me.mnuPerformance = New System.Windows.Forms.MenuItem
        Me.mnuOSVAT = New System.Windows.Forms.MenuItem
        Me.mnuIncentive = New System.Windows.Forms.MenuItem
        Me.mnuBounceLetter = New System.Windows.Forms.MenuItem
        Me.mnuConfirmation = New System.Windows.Forms.MenuItem
        Me.mnuMonthClose = New System.Windows.Forms.MenuItem
        Me.mnuRequest = New System.Windows.Forms.MenuItem
        Me.mnuRgaRequest = New System.Windows.Forms.MenuItem
        Me.mnuRGARequestNew = New System.Windows.Forms.MenuItem
        Me.MnuPurchaseReturnRequest = New System.Windows.Forms.MenuItem
        Me.mnuCNReuqest = New System.Windows.Forms.MenuItem
        Me.mnuMiscCNRequest = New System.Windows.Forms.MenuItem
        Me.mnuTaxMiscCNRequest = New System.Windows.Forms.MenuItem
        Me.mnuCNPORequest = New System.Windows.Forms.MenuItem
        Me.mnuCNSTORequest = New System.Windows.Forms.MenuItem
        Me.mnuCNDiscRequest = New System.Windows.Forms.MenuItem
        Me.mnuCNSchDiscRequest = New System.Windows.Forms.MenuItem
        Me.mnuCNPDRequest = New System.Windows.Forms.MenuItem
        Me.mnuCNPDRequestNew = New System.Windows.Forms.MenuItem
        Me.mnuCNPDRequestInsti = New System.Windows.Forms.MenuItem
        Me.mnuDNRequest = New System.Windows.Forms.MenuItem
        Me.mnuMiscDNRequest = New System.Windows.Forms.MenuItem
        Me.mnuTaxMiscDNRequest = New System.Windows.Forms.MenuItem
        Me.mnuDNPURequest = New System.Windows.Forms.MenuItem
        Me.mnuDNSTORequest = New System.Windows.Forms.MenuItem
        Me.mnuDNIntRequest = New System.Windows.Forms.MenuItem
        Me.mnuApproval = New System.Windows.Forms.MenuItem
        Me.mnuDocApproval = New System.Windows.Forms.MenuItem
        Me.MnuOrderApp = New System.Windows.Forms.MenuItem
        Me.mnuRgaApproval = New System.Windows.Forms.MenuItem
        Me.mnuCNDNApproval = New System.Windows.Forms.MenuItem
        Me.mnuApprovalMatrix = New System.Windows.Forms.MenuItem
        Me.mnuMIS = New System.Windows.Forms.MenuItem
        Me.mnuMISAttributes = New System.Windows.Forms.MenuItem
        Me.mnuMISEmpHierarchy = New System.Windows.Forms.MenuItem
        Me.mnuMISCustomer = New System.Windows.Forms.MenuItem
        Me.mnuMIASalesTarget = New System.Windows.Forms.MenuItem
        Me.mnuCommission = New System.Windows.Forms.MenuItem
        Me.mnuCommissionMaster = New System.Windows.Forms.MenuItem
        Me.mnuOrderCommission = New System.Windows.Forms.MenuItem
        Me.mnuCommissionPay = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuChangePassword = New System.Windows.Forms.MenuItem
        Me.mnuUserRights = New System.Windows.Forms.MenuItem
        Me.mnuGroupRights = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.QueryBuilder = New System.Windows.Forms.MenuItem
        Me.mnuExport = New System.Windows.Forms.MenuItem
        Me.mnuImport = New System.Windows.Forms.MenuItem
        Me.mnuIntransitImport = New System.Windows.Forms.MenuItem
        Me.mnuBatchImport = New System.Windows.Forms.MenuItem
        Me.mnuAdministrator = New System.Windows.Forms.MenuItem
        Me.mnuLRUpdate = New System.Windows.Forms.MenuItem
        Me.mnuMonthCloseController = New System.Windows.Forms.MenuItem
        Me.mnuOpenNClose = New System.Windows.Forms.MenuItem
        Me.mnuIbis = New System.Windows.Forms.MenuItem
        Me.mnuReports = New System.Windows.Forms.MenuItem
        Me.mnuWindow = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.TbMenu = New System.Windows.Forms.ToolBar
        Me.TbExit = New System.Windows.Forms.ToolBarButton
        Me.TbCalc = New System.Windows.Forms.ToolBarButton
        Me.TbExplorer = New System.Windows.Forms.ToolBarButton
        Me.TbWord = New System.Windows.Forms.ToolBarButton
        Me.TbExcel = New System.Windows.Forms.ToolBarButton
        Me.TbRefreshDashBoard = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ssbar = New System.Windows.Forms.StatusBar
        Me.ssbarCompName = New System.Windows.Forms.StatusBarPanel
        Me.ssbarLOB = New System.Windows.Forms.StatusBarPanel
        Me.ssbarLocation = New System.Windows.Forms.StatusBarPanel
        Me.ssbarPeriod = New System.Windows.Forms.StatusBarPanel
        Me.ssbarLogDate = New System.Windows.Forms.StatusBarPanel
        Me.ssbarUser = New System.Windows.Forms.StatusBarPanel
        Me.ssbarServer = New System.Windows.Forms.StatusBarPanel
        Me.ssbarDatabase = New System.Windows.Forms.StatusBarPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblDashBoard1 = New System.Windows.Forms.Label
        Me.dgrdDashBoard1 = New System.Windows.Forms.DataGridView
        Me.lblDashBoard2 = New System.Windows.Forms.Label
        Me.dgrdDashBoard2 = New System.Windows.Forms.DataGridView
        Me.lblDashBoard3 = New System.Windows.Forms.Label
        Me.dgrdDashBoard3 = New System.Windows.Forms.DataGridView
        Me.lblDashBoard4 = New System.Windows.Forms.Label
        Me.dgrdDashBoard4 = New System.Windows.Forms.DataGridView
        Me.lblDashBoard5 = New System.Windows.Forms.Label
        Me.dgrdDashBoard5 = New System.Windows.Forms.DataGridView
        Me.lblDashBoard6 = New System.Windows.Forms.Label
        Me.dgrdDashBoard6 = New System.Windows.Forms.DataGridView
        Me.lblDashBoard7 = New System.Windows.Forms.Label
        Me.dgrdDashBoard7 = New System.Windows.Forms.DataGridView
        CType(Me.ssbarCompName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssbarLOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssbarLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssbarPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssbarLogDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssbarUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssbarServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssbarDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgrdDashBoard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdDashBoard2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdDashBoard3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdDashBoard4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdDashBoard5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdDashBoard6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdDashBoard7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTransaction, Me.mnuMaster, Me.mnuProcess, Me.mnuRequest, Me.mnuApproval, Me.mnuMIS, Me.mnuCommission, Me.mnuTools, Me.mnuReports, Me.mnuWindow, Me.mnuHelp})
        '
        'mnuTransaction
        '
        Me.mnuTransaction.Index = 0
        Me.mnuTransaction.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSales, Me.mnuTransfer, Me.mnuRGA, Me.mnuRGANew, Me.MenuItem2, Me.MnuPurchaseReturn, Me.mnuSam, Me.mnuFrc, Me.menuFGoods, Me.MenuItem6, Me.mnuReceipts, Me.mnuPayments, Me.mnucredit, Me.MenuItem7, Me.MenuItem8, Me.mnuMatching, Me.mnuJV, Me.mnuRAJV, Me.MenuItem9, Me.MenuItem5, Me.mnuOpening, Me.MenuItem3, Me.mnuExit})
        Me.mnuTransaction.Text = "&Transaction"
        '
        'mnuSales
        '
        Me.mnuSales.Index = 0
        Me.mnuSales.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSaleOrder, Me.mnuInvOrdEntryNew, Me.mnuSalePacklist, Me.mnuPackListInvNew, Me.MenuItem1, Me.mnuCashMemo, Me.mnuNoTaxSales, Me.MenuItem15, Me.mnuRetailSales, Me.mnuQuickSales})
        Me.mnuSales.Text = "&Sales"
        '
        'mnuSaleOrder
        '
        Me.mnuSaleOrder.Index = 0
        Me.mnuSaleOrder.Tag = "FrmOrderEntry"
        Me.mnuSaleOrder.Text = "Order Entry"
        '
        'mnuInvOrdEntryNew
        '
        Me.mnuInvOrdEntryNew.Index = 1
        Me.mnuInvOrdEntryNew.Tag = "frmOrderEntryNew"
        Me.mnuInvOrdEntryNew.Text = "Order Entry (New)"
        '
        'mnuSalePacklist
        '
        Me.mnuSalePacklist.Index = 2
        Me.mnuSalePacklist.Tag = "FrmPackList"
        Me.mnuSalePacklist.Text = "Packlist"
        '
        'mnuPackListInvNew
        '
        Me.mnuPackListInvNew.Index = 3
        Me.mnuPackListInvNew.Tag = "frmPacklistNew"
        Me.mnuPackListInvNew.Text = "Packlist (New)"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnusi, Me.mnupl, Me.mnuIN, Me.mnuOrderEntryForStockist, Me.mnuSalesStockistPacklist, Me.mnuOrderProcessStockistInv, Me.mnuOrderEntryForRetailer, Me.mnuSalesRetailorPacklist, Me.mnuOrderProcessRetailorInv})
        Me.MenuItem1.Text = "Invoice Series"
        '
        'mnusi
        '
        Me.mnusi.Index = 0
        Me.mnusi.Tag = "FrmOrderEntry"
        Me.mnusi.Text = "Order Entry (Invoice)"
        '
        'mnupl
        '
        Me.mnupl.Index = 1
        Me.mnupl.Tag = "frmPacklistNew"
        Me.mnupl.Text = "Packlist (Invoice)"
        '
        'mnuIN
        '
        Me.mnuIN.Index = 2
        Me.mnuIN.Tag = "FrmOrderProcess"
        Me.mnuIN.Text = "Order Process (Invoice)"
        '
        'mnuOrderEntryForStockist
        '
        Me.mnuOrderEntryForStockist.Index = 3
        Me.mnuOrderEntryForStockist.Tag = "FrmOrderEntry"
        Me.mnuOrderEntryForStockist.Text = "Order Entry (Stockist Invoice)"
        '
        'mnuSalesStockistPacklist
        '
        Me.mnuSalesStockistPacklist.Index = 4
        Me.mnuSalesStockistPacklist.Tag = "frmPacklistNew"
        Me.mnuSalesStockistPacklist.Text = "Packlist (Stockist Invoice)"
        '
        'mnuOrderProcessStockistInv
        '
        Me.mnuOrderProcessStockistInv.Index = 5
        Me.mnuOrderProcessStockistInv.Tag = "FrmOrderProcess"
        Me.mnuOrderProcessStockistInv.Text = "Order Process (Stockist Invoice)"
        '
        'mnuOrderEntryForRetailer
        '
        Me.mnuOrderEntryForRetailer.Index = 6
        Me.mnuOrderEntryForRetailer.Tag = "FrmOrderEntry"
        Me.mnuOrderEntryForRetailer.Text = "Order Entry (Retailer Invoice)"
        '
        'mnuSalesRetailorPacklist
        '
        Me.mnuSalesRetailorPacklist.Index = 7
        Me.mnuSalesRetailorPacklist.Tag = "frmPacklistNew"
        Me.mnuSalesRetailorPacklist.Text = "Packlist (Retailer Invoice)"
        '
        'mnuOrderProcessRetailorInv
        '
        Me.mnuOrderProcessRetailorInv.Index = 8
        Me.mnuOrderProcessRetailorInv.Tag = "FrmOrderProcess"
        Me.mnuOrderProcessRetailorInv.Text = "Order Process (Retailer Invoice)"
        '
        'mnuCashMemo
        '
        Me.mnuCashMemo.Index = 5
        Me.mnuCashMemo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCMOrderEntry, Me.mnuCMPackList, Me.mnuCMOrderProcess})
        Me.mnuCashMemo.Text = "Cash Memo"
        '
        'mnuCMOrderEntry
        '
        Me.mnuCMOrderEntry.Index = 0
        Me.mnuCMOrderEntry.Tag = "FrmOrderEntry"
        Me.mnuCMOrderEntry.Text = "Order Entry (Cash Memo)"
        '
        'mnuCMPackList
        '
        Me.mnuCMPackList.Index = 1
        Me.mnuCMPackList.Tag = "FrmPackList"
        Me.mnuCMPackList.Text = "Packlist (Cash Memo)"
        '
        'mnuCMOrderProcess
        '
        Me.mnuCMOrderProcess.Index = 2
        Me.mnuCMOrderProcess.Tag = "FrmOrderProcess"
        Me.mnuCMOrderProcess.Text = "Order Process (Cash Memo)"
        '
        'mnuNoTaxSales
        '
        Me.mnuNoTaxSales.Index = 6
        Me.mnuNoTaxSales.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNoTaxSalesOrder, Me.mnuNoTaxSalesPacklist, Me.mnuNoTaxSalesOrderProcess})
        Me.mnuNoTaxSales.Text = "No Tax Invoice"
        '
        'mnuNoTaxSalesOrder
        '
        Me.mnuNoTaxSalesOrder.Index = 0
        Me.mnuNoTaxSalesOrder.Tag = "frmOrderEntryNew"
        Me.mnuNoTaxSalesOrder.Text = "Order Entry (No Tax Invoice)"
        '
        'mnuNoTaxSalesPacklist
        '
        Me.mnuNoTaxSalesPacklist.Index = 1
        Me.mnuNoTaxSalesPacklist.Tag = "frmPacklistNew"
        Me.mnuNoTaxSalesPacklist.Text = "Packlist (No Tax Invoice)"
        '
        'mnuNoTaxSalesOrderProcess
        '
        Me.mnuNoTaxSalesOrderProcess.Index = 2
        Me.mnuNoTaxSalesOrderProcess.Tag = "FrmOrderProcess"
        Me.mnuNoTaxSalesOrderProcess.Text = "Order Process (No Tax Invoice)"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 7
        Me.MenuItem15.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRetailInvoice, Me.mnuRetailOrderProcess})
        Me.MenuItem15.Text = "Retail Invoice"
        '
        'mnuRetailInvoice
        '
        Me.mnuRetailInvoice.Index = 0
        Me.mnuRetailInvoice.Tag = "FrmQuickInvoice"
        Me.mnuRetailInvoice.Text = "Retail Sales Invoice"
        '
        'mnuRetailOrderProcess
        '
        Me.mnuRetailOrderProcess.Index = 1
        Me.mnuRetailOrderProcess.Tag = "FrmOrderProcess"
        Me.mnuRetailOrderProcess.Text = "Order Process (Retail Invoice)"
        '
        'mnuRetailSales
        '
        Me.mnuRetailSales.Index = 8
        Me.mnuRetailSales.Tag = "FrmRetailOrderEntry"
        Me.mnuRetailSales.Text = "Retail Sales"
        '
        'mnuQuickSales
        '
        Me.mnuQuickSales.Index = 9
        Me.mnuQuickSales.Tag = "FrmQuickInvoice"
        Me.mnuQuickSales.Text = "Quick Sales Invoice"
        '
        'mnuTransfer
        '
        Me.mnuTransfer.Index = 1
        Me.mnuTransfer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTrfOrder, Me.mnuStnOrdEntryNew, Me.mnuTrfPackList, Me.MenuItem10, Me.mnuNonSaleableSTNwithTaxes, Me.mnuIssueToLocation, Me.mnuIssueReceived, Me.mnuNonSaleableSTN, Me.mnuNonSaleableGRN, Me.mnuDivisionTransfer})
        Me.mnuTransfer.Text = "Stock T&ransfer"
        '
        'mnuTrfOrder
        '
        Me.mnuTrfOrder.Index = 0
        Me.mnuTrfOrder.Tag = "FrmOrderEntry"
        Me.mnuTrfOrder.Text = "Order Entry"
        '
        'mnuStnOrdEntryNew
        '
        Me.mnuStnOrdEntryNew.Index = 1
        Me.mnuStnOrdEntryNew.Tag = "frmOrderEntryNew"
        Me.mnuStnOrdEntryNew.Text = "Order Entry (New)"
        '
        'mnuTrfPackList
        '
        Me.mnuTrfPackList.Index = 2
        Me.mnuTrfPackList.Tag = "FrmPackList"
        Me.mnuTrfPackList.Text = "Packlist"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSTNOrder, Me.mnuSTNPacklist, Me.mnuSTNOrderProcess, Me.mnuSTNGSOrderEntry, Me.mnuSTNGSPacklist, Me.mnuSTNGSOrderProcess, Me.mnuSTN01OrderEntry, Me.mnuSTN01Packlist, Me.mnuSTN01OrderProcess})
        Me.MenuItem10.Text = "Stock Transfer Note (STN)"
        '
        'mnuSTNOrder
        '
        Me.mnuSTNOrder.Index = 0
        Me.mnuSTNOrder.Tag = "FrmOrderEntry"
        Me.mnuSTNOrder.Text = "Order Entry (STN)"
        '
        'mnuSTNPacklist
        '
        Me.mnuSTNPacklist.Index = 1
        Me.mnuSTNPacklist.Tag = "frmPacklistNew"
        Me.mnuSTNPacklist.Text = "Packlist (STN)"
        '
        'mnuSTNOrderProcess
        '
        Me.mnuSTNOrderProcess.Index = 2
        Me.mnuSTNOrderProcess.Tag = "FrmOrderProcess"
        Me.mnuSTNOrderProcess.Text = "Order Process (STN)"
        '
        'mnuSTNGSOrderEntry
        '
        Me.mnuSTNGSOrderEntry.Index = 3
        Me.mnuSTNGSOrderEntry.Tag = "FrmOrderEntry"
        Me.mnuSTNGSOrderEntry.Text = "Order Entry (STN - GS Series)"
        '
        'mnuSTNGSPacklist
        '
        Me.mnuSTNGSPacklist.Index = 4
        Me.mnuSTNGSPacklist.Tag = "frmPacklistNew"
        Me.mnuSTNGSPacklist.Text = "Packlist (STN - GS Series)"
        '
        'mnuSTNGSOrderProcess
        '
        Me.mnuSTNGSOrderProcess.Index = 5
        Me.mnuSTNGSOrderProcess.Tag = "FrmOrderProcess"
        Me.mnuSTNGSOrderProcess.Text = "Order Process (STN - GS Series)"
        '
        'mnuSTN01OrderEntry
        '
        Me.mnuSTN01OrderEntry.Index = 6
        Me.mnuSTN01OrderEntry.Tag = "FrmOrderEntry"
        Me.mnuSTN01OrderEntry.Text = "Order Entry (Non-Scheduled STN)"
        '
        'mnuSTN01Packlist
        '
        Me.mnuSTN01Packlist.Index = 7
        Me.mnuSTN01Packlist.Tag = "frmPacklistNew"
        Me.mnuSTN01Packlist.Text = "Packlist (Non-Scheduled STN)"
        '
        'mnuSTN01OrderProcess
        '
        Me.mnuSTN01OrderProcess.Index = 8
        Me.mnuSTN01OrderProcess.Tag = "FrmOrderProcess"
        Me.mnuSTN01OrderProcess.Text = "Order Process (Non-Scheduled STN)"
        '
        'mnuNonSaleableSTNwithTaxes
        '
        Me.mnuNonSaleableSTNwithTaxes.Index = 4
        Me.mnuNonSaleableSTNwithTaxes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNSOrderEntry, Me.mnuNSPackList, Me.mnuNSOrderProcess})
        Me.mnuNonSaleableSTNwithTaxes.Text = "Non Saleable STN (With Taxes)"
        '
        'mnuNSOrderEntry
        '
        Me.mnuNSOrderEntry.Index = 0
        Me.mnuNSOrderEntry.Tag = "FrmOrderEntry"
        Me.mnuNSOrderEntry.Text = "Order Entry (Non Saleable STN)"
        '
        'mnuNSPackList
        '
        Me.mnuNSPackList.Index = 1
        Me.mnuNSPackList.Tag = "frmPacklistNew"
        Me.mnuNSPackList.Text = "Packlist (Non Saleable STN)"
        '
        'mnuNSOrderProcess
        '
        Me.mnuNSOrderProcess.Index = 2
        Me.mnuNSOrderProcess.Tag = "FrmOrderProcess"
        Me.mnuNSOrderProcess.Text = "Order Process (Non Saleable STN)"
        '
        'mnuIssueToLocation
        '
        Me.mnuIssueToLocation.Index = 5
        Me.mnuIssueToLocation.Tag = "frmIssueToScrap"
        Me.mnuIssueToLocation.Text = "Nonsaleable Stock Transfer"
        '
        'mnuIssueReceived
        '
        Me.mnuIssueReceived.Index = 6
        Me.mnuIssueReceived.Tag = "frmIssueToScrap"
        Me.mnuIssueReceived.Text = "Nonsaleable Stock Receipts"
        '
        'mnuNonSaleableSTN
        '
        Me.mnuNonSaleableSTN.Index = 7
        Me.mnuNonSaleableSTN.Tag = "FrmNonSaleableSTN"
        Me.mnuNonSaleableSTN.Text = "Nonsaleable Stock Transfer Note"
        '
        'mnuNonSaleableGRN
        '
        Me.mnuNonSaleableGRN.Index = 8
        Me.mnuNonSaleableGRN.Tag = "FrmNonSaleableSTN"
        Me.mnuNonSaleableGRN.Text = "Nonsaleable Stock Receipt Note"
        '
        'mnuDivisionTransfer
        '
        Me.mnuDivisionTransfer.Index = 9
        Me.mnuDivisionTransfer.Tag = "FrmDivisionTransfer"
        Me.mnuDivisionTransfer.Text = "Division Transfer"
        '
        'mnuRGA
        '
        Me.mnuRGA.Index = 2
        Me.mnuRGA.Tag = "FrmRGA"
        Me.mnuRGA.Text = "Sales &Returns"
        '
        'mnuRGANew
        '
        Me.mnuRGANew.Index = 3
        Me.mnuRGANew.Tag = "frmRgaNew"
        Me.mnuRGANew.Text = "Sales Returns (New)"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPurchase, Me.mnuInterDepot, Me.mnuFactory, Me.mnuNonSaleablePurchase, Me.mnuFForm, Me.mnuCForm})
        Me.MenuItem2.Text = "&Goods Receipt Note"
        '
        'mnuPurchase
        '
        Me.mnuPurchase.Index = 0
        Me.mnuPurchase.Tag = "FrmPurchase"
        Me.mnuPurchase.Text = "Purchase"
        '
        'mnuInterDepot
        '
        Me.mnuInterDepot.Index = 1
        Me.mnuInterDepot.Tag = "FrmPurchase"
        Me.mnuInterDepot.Text = "Inter Depot"
        '
        'mnuFactory
        '
        Me.mnuFactory.Index = 2
        Me.mnuFactory.Tag = "FrmPurchase"
        Me.mnuFactory.Text = "Factory"
        '
        'mnuNonSaleablePurchase
        '
        Me.mnuNonSaleablePurchase.Index = 3
        Me.mnuNonSaleablePurchase.Tag = "FrmPurchase"
        Me.mnuNonSaleablePurchase.Text = "Non Saleable Purchase"
        '
        'mnuFForm
        '
        Me.mnuFForm.Index = 4
        Me.mnuFForm.Tag = "FrmFForm"
        Me.mnuFForm.Text = "F Form"
        '
        'mnuCForm
        '
        Me.mnuCForm.Index = 5
        Me.mnuCForm.Tag = "FrmFForm"
        Me.mnuCForm.Text = "C Form"
        '
        'MnuPurchaseReturn
        '
        Me.MnuPurchaseReturn.Index = 5
        Me.MnuPurchaseReturn.Tag = "FrmPurchaseReturn"
        Me.MnuPurchaseReturn.Text = "Purchase Returns"
        '
        'mnuSam
        '
        Me.mnuSam.Index = 6
        Me.mnuSam.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSamDocument, Me.mnuSamEntry, Me.mnuIssueToScrap})
        Me.mnuSam.Text = "Stock &Adjustment"
        '
        'mnuSamDocument
        '
        Me.mnuSamDocument.Index = 0
        Me.mnuSamDocument.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSamDocumentShortage, Me.mnuSamDocumentExcess, Me.mnuSamDocumentSample, Me.mnuSamDocumentBreakage, Me.mnuSamDocumentExpiry, Me.mnuSamDocumentBatchTransfer})
        Me.mnuSamDocument.Text = "SAM Document"
        '
        'mnuSamDocumentShortage
        '
        Me.mnuSamDocumentShortage.Index = 0
        Me.mnuSamDocumentShortage.Tag = "FrmSam"
        Me.mnuSamDocumentShortage.Text = "Shortage"
        '
        'mnuSamDocumentExcess
        '
        Me.mnuSamDocumentExcess.Index = 1
        Me.mnuSamDocumentExcess.Tag = "FrmSam"
        Me.mnuSamDocumentExcess.Text = "Excess"
        '
        'mnuSamDocumentSample
        '
        Me.mnuSamDocumentSample.Index = 2
        Me.mnuSamDocumentSample.Tag = "FrmSam"
        Me.mnuSamDocumentSample.Text = "Sample"
        '
        'mnuSamDocumentBreakage
        '
        Me.mnuSamDocumentBreakage.Index = 3
        Me.mnuSamDocumentBreakage.Tag = "FrmSam"
        Me.mnuSamDocumentBreakage.Text = "Breakage"
        '
        'mnuSamDocumentExpiry
        '
        Me.mnuSamDocumentExpiry.Index = 4
        Me.mnuSamDocumentExpiry.Tag = "FrmSam"
        Me.mnuSamDocumentExpiry.Text = "Expiry"
        '
        'mnuSamDocumentBatchTransfer
        '
        Me.mnuSamDocumentBatchTransfer.Index = 5
        Me.mnuSamDocumentBatchTransfer.Tag = "FrmSam"
        Me.mnuSamDocumentBatchTransfer.Text = "Batch Transfer"
        '
        'mnuSamEntry
        '
        Me.mnuSamEntry.Index = 1
        Me.mnuSamEntry.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSamEntryShortage, Me.mnuSamEntryExcess, Me.mnuSamEntrySample, Me.mnuSamEntryBreakage, Me.mnuSamEntryExpiry, Me.mnuSamEntryBatchTransfer})
        Me.mnuSamEntry.Text = "SAM Entry (Approval)"
        '
        'mnuSamEntryShortage
        '
        Me.mnuSamEntryShortage.Index = 0
        Me.mnuSamEntryShortage.Tag = "FrmSam"
        Me.mnuSamEntryShortage.Text = "Shortage"
        '
        'mnuSamEntryExcess
        '
        Me.mnuSamEntryExcess.Index = 1
        Me.mnuSamEntryExcess.Tag = "FrmSam"
        Me.mnuSamEntryExcess.Text = "Excess"
        '
        'mnuSamEntrySample
        '
        Me.mnuSamEntrySample.Index = 2
        Me.mnuSamEntrySample.Tag = "FrmSam"
        Me.mnuSamEntrySample.Text = "Sample"
        '
        'mnuSamEntryBreakage
        '
        Me.mnuSamEntryBreakage.Index = 3
        Me.mnuSamEntryBreakage.Tag = "FrmSam"
        Me.mnuSamEntryBreakage.Text = "Breakage"
        '
        'mnuSamEntryExpiry
        '
        Me.mnuSamEntryExpiry.Index = 4
        Me.mnuSamEntryExpiry.Tag = "FrmSam"
        Me.mnuSamEntryExpiry.Text = "Expiry"
        '
        'mnuSamEntryBatchTransfer
        '
        Me.mnuSamEntryBatchTransfer.Index = 5
        Me.mnuSamEntryBatchTransfer.Tag = "FrmSam"
        Me.mnuSamEntryBatchTransfer.Text = "Batch Transfer"
        '
        'mnuIssueToScrap
        '
        Me.mnuIssueToScrap.Index = 2
        Me.mnuIssueToScrap.Tag = "frmIssueToScrap"
        Me.mnuIssueToScrap.Text = "Issue To Scrap"
        '
        'mnuFrc
        '
        Me.mnuFrc.Index = 7
        Me.mnuFrc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFRCDocument, Me.mnuFrcEntry, Me.mnuRGAFrc})
        Me.mnuFrc.Text = "&FRC"
        '
        'mnuFRCDocument
        '
        Me.mnuFRCDocument.Index = 0
        Me.mnuFRCDocument.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFRCDocumentSa})
        Me.mnuFRCDocument.Text = "FRC Document"
        '
        'mnuFRCDocumentSa
        '
        Me.mnuFRCDocumentSa.Index = 0
        Me.mnuFRCDocumentSa.Tag = "FrmSam"
        Me.mnuFRCDocumentSa.Text = "Stand Alone FRC"
        '
        'mnuFrcEntry
        '
        Me.mnuFrcEntry.Index = 1
        Me.mnuFrcEntry.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFrcEntrySA})
        Me.mnuFrcEntry.Text = "FRC Entry (Approval)"
        '
        'mnuFrcEntrySA
        '
        Me.mnuFrcEntrySA.Index = 0
        Me.mnuFrcEntrySA.Tag = "FrmSam"
        Me.mnuFrcEntrySA.Text = "Stand Alone FRC Entry"
        '
        'mnuRGAFrc
        '
        Me.mnuRGAFrc.Index = 2
        Me.mnuRGAFrc.Tag = "FrmSam"
        Me.mnuRGAFrc.Text = "Sales Return To Free Replacement"
        '
        'menuFGoods
        '
        Me.menuFGoods.Index = 8
        Me.menuFGoods.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuFGoodsEntry, Me.mnuFGoodsApproval})
        Me.menuFGoods.Text = "Finished Goods"
        '
        'menuFGoodsEntry
        '
        Me.menuFGoodsEntry.Index = 0
        Me.menuFGoodsEntry.Tag = "FrmEntryFinishedGoods"
        Me.menuFGoodsEntry.Text = "Finished Goods Entry"
        '
        'mnuFGoodsApproval
        '
        Me.mnuFGoodsApproval.Index = 1
        Me.mnuFGoodsApproval.Tag = "FrmFinishedGoodsApproval"
        Me.mnuFGoodsApproval.Text = "Finished Goods Approval"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 9
        Me.MenuItem6.Text = "-"
        '
        'mnuReceipts
        '
        Me.mnuReceipts.Index = 10
        Me.mnuReceipts.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProperCheques, Me.mnuPostDated, Me.mnuBlankCheques, Me.mnuDemandDraft, Me.mnuRTGSCheques, Me.mnuIntransitCheques, Me.mnuBounceReceipts})
        Me.mnuReceipts.Text = "Re&ceipts"
        '
        'mnuProperCheques
        '
        Me.mnuProperCheques.Index = 0
        Me.mnuProperCheques.Tag = "FrmBankReceipts"
        Me.mnuProperCheques.Text = "Proper Cheque"
        '
        'mnuPostDated
        '
        Me.mnuPostDated.Index = 1
        Me.mnuPostDated.Tag = "FrmBankReceipts"
        Me.mnuPostDated.Text = "Post Dated Cheques"
        '
        'mnuBlankCheques
        '
        Me.mnuBlankCheques.Index = 2
        Me.mnuBlankCheques.Tag = "FrmBankReceipts"
        Me.mnuBlankCheques.Text = "Blank Cheque"
        '
        'mnuDemandDraft
        '
        Me.mnuDemandDraft.Index = 3
        Me.mnuDemandDraft.Tag = "FrmBankReceipts"
        Me.mnuDemandDraft.Text = "Demand Draft"
        '
        'mnuRTGSCheques
        '
        Me.mnuRTGSCheques.Index = 4
        Me.mnuRTGSCheques.Tag = "FrmBankReceipts"
        Me.mnuRTGSCheques.Text = "RTGS / NEFT Cheque"
        '
        'mnuIntransitCheques
        '
        Me.mnuIntransitCheques.Index = 5
        Me.mnuIntransitCheques.Tag = "FrmBankReceipts"
        Me.mnuIntransitCheques.Text = "Intransit Cheques"
        '
        'mnuBounceReceipts
        '
        Me.mnuBounceReceipts.Index = 6
        Me.mnuBounceReceipts.Tag = "FrmReceipts"
        Me.mnuBounceReceipts.Text = "Bounce Receipts"
        '
        'mnuPayments
        '
        Me.mnuPayments.Index = 11
        Me.mnuPayments.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBPProperCheques, Me.mnuPayment, Me.mnuAdvancePayment})
        Me.mnuPayments.Text = "&Payments"
        '
        'mnuBPProperCheques
        '
        Me.mnuBPProperCheques.Index = 0
        Me.mnuBPProperCheques.Tag = "FrmBankPayments"
        Me.mnuBPProperCheques.Text = "Bank Payments"
        '
        'mnuPayment
        '
        Me.mnuPayment.Index = 1
        Me.mnuPayment.Tag = "FrmPayment"
        Me.mnuPayment.Text = "Payment"
        '
        'mnuAdvancePayment
        '
        Me.mnuAdvancePayment.Index = 2
        Me.mnuAdvancePayment.Tag = "FrmAdvancePayment"
        Me.mnuAdvancePayment.Text = "Advance Payment"
        '
        'mnucredit
        '
        Me.mnucredit.Index = 12
        Me.mnucredit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCNMiscellaneous, Me.mnuTaxCNMiscellaneous, Me.mnuCNRGA, Me.mnuCNPO, Me.mnuCNSTO, Me.mnuCNDiscount, Me.MnuSchemeDisc, Me.mnuCNPriceDiff, Me.mnuCNPriceDiffNew, Me.mnuCNPriceDiffInsti})
        Me.mnucredit.Text = "Credit &Note"
        '
        'mnuCNMiscellaneous
        '
        Me.mnuCNMiscellaneous.Index = 0
        Me.mnuCNMiscellaneous.Tag = "FrmCNDN"
        Me.mnuCNMiscellaneous.Text = "Miscellaneous (No Tax)"
        '
        'mnuTaxCNMiscellaneous
        '
        Me.mnuTaxCNMiscellaneous.Index = 1
        Me.mnuTaxCNMiscellaneous.Tag = "FrmCNDN"
        Me.mnuTaxCNMiscellaneous.Text = "Miscellaneous (With Tax)"
        '
        'mnuCNRGA
        '
        Me.mnuCNRGA.Index = 2
        Me.mnuCNRGA.Tag = "FrmCRDE"
        Me.mnuCNRGA.Text = "Sales Returns"
        '
        'mnuCNPO
        '
        Me.mnuCNPO.Index = 3
        Me.mnuCNPO.Tag = "FrmCRDE"
        Me.mnuCNPO.Text = "Price Overcharge"
        '
        'mnuCNSTO
        '
        Me.mnuCNSTO.Index = 4
        Me.mnuCNSTO.Tag = "FrmCRDE"
        Me.mnuCNSTO.Text = "Sales Tax Overcharge"
        '
        'mnuCNDiscount
        '
        Me.mnuCNDiscount.Index = 5
        Me.mnuCNDiscount.Tag = "FrmCRDE"
        Me.mnuCNDiscount.Text = "Scheme Discount"
        '
        'MnuSchemeDisc
        '
        Me.MnuSchemeDisc.Index = 6
        Me.MnuSchemeDisc.Tag = "FrmCRDE"
        Me.MnuSchemeDisc.Text = "Scheme Discount (Customerwise)"
        '
        'mnuCNPriceDiff
        '
        Me.mnuCNPriceDiff.Index = 7
        Me.mnuCNPriceDiff.Tag = "FrmCRDE"
        Me.mnuCNPriceDiff.Text = "Price Difference"
        '
        'mnuCNPriceDiffNew
        '
        Me.mnuCNPriceDiffNew.Index = 8
        Me.mnuCNPriceDiffNew.Tag = "FrmCRDENew"
        Me.mnuCNPriceDiffNew.Text = "Price Difference (New)"
        '
        'mnuCNPriceDiffInsti
        '
        Me.mnuCNPriceDiffInsti.Index = 9
        Me.mnuCNPriceDiffInsti.Tag = "FrmCRDE_InstNew"
        Me.mnuCNPriceDiffInsti.Text = "Price Difference (Institution)"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 13
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDNMiscellaneousD, Me.mnuTaxDNMiscellaneousD, Me.mnuDNPU, Me.mnuDNSTU, Me.mnuDNI, Me.mnuJobWorkServiceInvoice, Me.mnuDNClaimSettlement})
        Me.MenuItem7.Text = "&Debit Note"
        '
        'mnuDNMiscellaneousD
        '
        Me.mnuDNMiscellaneousD.Index = 0
        Me.mnuDNMiscellaneousD.Tag = "FrmCNDN"
        Me.mnuDNMiscellaneousD.Text = "Miscellaneous (No Tax)"
        '
        'mnuTaxDNMiscellaneousD
        '
        Me.mnuTaxDNMiscellaneousD.Index = 1
        Me.mnuTaxDNMiscellaneousD.Tag = "FrmCNDN"
        Me.mnuTaxDNMiscellaneousD.Text = "Miscellaneous (With Tax)"
        '
        'mnuDNPU
        '
        Me.mnuDNPU.Index = 2
        Me.mnuDNPU.Tag = "FrmCRDE"
        Me.mnuDNPU.Text = "Price Undercharge"
        '
        'mnuDNSTU
        '
        Me.mnuDNSTU.Index = 3
        Me.mnuDNSTU.Tag = "FrmCRDE"
        Me.mnuDNSTU.Text = "Sales Tax Undercharge"
        '
        'mnuDNI
        '
        Me.mnuDNI.Index = 4
        Me.mnuDNI.Tag = "FrmCRDE"
        Me.mnuDNI.Text = "Interest"
        '
        'mnuJobWorkServiceInvoice
        '
        Me.mnuJobWorkServiceInvoice.Index = 5
        Me.mnuJobWorkServiceInvoice.Tag = "FrmCNDN"
        Me.mnuJobWorkServiceInvoice.Text = "Job Work Service Invoice"
        '
        'mnuDNClaimSettlement
        '
        Me.mnuDNClaimSettlement.Index = 6
        Me.mnuDNClaimSettlement.Tag = "FrmClaimSettlement"
        Me.mnuDNClaimSettlement.Text = "Claim Settlement"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 14
        Me.MenuItem8.Text = "-"
        '
        'mnuMatching
        '
        Me.mnuMatching.Index = 15
        Me.mnuMatching.Tag = "FrmMatching"
        Me.mnuMatching.Text = "&Matching"
        '
        'mnuJV
        '
        Me.mnuJV.Index = 16
        Me.mnuJV.Tag = "FrmJournalEntry"
        Me.mnuJV.Text = "&Journal Voucher"
        '
        'mnuRAJV
        '
        Me.mnuRAJV.Index = 17
        Me.mnuRAJV.Tag = "FrmRAJournalVoucher"
        Me.mnuRAJV.Text = "RA Journal Voucher"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 18
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPayinSlip, Me.mnuRptPayInSlip, Me.mnuPDC, Me.mnuChqDeposit, Me.mnuChequeUpdation, Me.mnuChqClearance, Me.mnuBankReco})
        Me.MenuItem9.Text = "&Bank / Cheques"
        '
        'mnuPayinSlip
        '
        Me.mnuPayinSlip.Index = 0
        Me.mnuPayinSlip.Tag = "FrmGeneratePayinslipNo"
        Me.mnuPayinSlip.Text = "Generate Pay-in Slip No."
        '
        'mnuRptPayInSlip
        '
        Me.mnuRptPayInSlip.Index = 1
        Me.mnuRptPayInSlip.Tag = "Report"
        Me.mnuRptPayInSlip.Text = "Pay-in Slip Report"
        '
        'mnuPDC
        '
        Me.mnuPDC.Index = 2
        Me.mnuPDC.Tag = "FrmPDCheques"
        Me.mnuPDC.Text = "Post Dated Cheques"
        '
        'mnuChqDeposit
        '
        Me.mnuChqDeposit.Index = 3
        Me.mnuChqDeposit.Tag = "FrmPDCAdjustments"
        Me.mnuChqDeposit.Text = "Cheque Deposit"
        '
        'mnuChequeUpdation
        '
        Me.mnuChequeUpdation.Index = 4
        Me.mnuChequeUpdation.Tag = "FrmChqNoUpdate"
        Me.mnuChequeUpdation.Text = "Cheque No. Updation"
        '
        'mnuChqClearance
        '
        Me.mnuChqClearance.Index = 5
        Me.mnuChqClearance.Tag = "FrmChqClearance"
        Me.mnuChqClearance.Text = "Cheque Clearance"
        '
        'mnuBankReco
        '
        Me.mnuBankReco.Index = 6
        Me.mnuBankReco.Tag = "frmBankReco"
        Me.mnuBankReco.Text = "Bank Reconciliation"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 19
        Me.MenuItem5.Text = "-"
        '
        'mnuOpening
        '
        Me.mnuOpening.Index = 20
        Me.mnuOpening.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStockOpBal})
        Me.mnuOpening.Text = "&Opening"
        '
        'mnuStockOpBal
        '
        Me.mnuStockOpBal.Index = 0
        Me.mnuStockOpBal.Tag = "FrmStockOpBal"
        Me.mnuStockOpBal.Text = "Stock Opening Balance"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 21
        Me.MenuItem3.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 22
        Me.mnuExit.Text = "E&xit"
        '
        'mnuMaster
        '
        Me.mnuMaster.Index = 1
        Me.mnuMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCustMstr, Me.MenuItem4, Me.mnuAccounting, Me.MenuItem11, Me.MenuItem12, Me.MenuItem14, Me.mnuSalesTarget})
        Me.mnuMaster.Text = "&Master"
        '
        'mnuCustMstr
        '
        Me.mnuCustMstr.Index = 0
        Me.mnuCustMstr.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCustomer, Me.mnuDoctor, Me.mnuDoctorFreeLimit, Me.mnuTransporter, Me.mnuSpecialPrice})
        Me.mnuCustMstr.Text = "&Customer"
        '
        'mnuCustomer
        '
        Me.mnuCustomer.Index = 0
        Me.mnuCustomer.Tag = "FrmCustomer"
        Me.mnuCustomer.Text = "Customer"
        '
        'mnuDoctor
        '
        Me.mnuDoctor.Index = 1
        Me.mnuDoctor.Tag = "frmDoctor"
        Me.mnuDoctor.Text = "Doctor"
        '
        'mnuDoctorFreeLimit
        '
        Me.mnuDoctorFreeLimit.Index = 2
        Me.mnuDoctorFreeLimit.Tag = "FrmDoctorFreeLimit"
        Me.mnuDoctorFreeLimit.Text = "Doctor Free Value Limit"
        '
        'mnuTransporter
        '
        Me.mnuTransporter.Index = 3
        Me.mnuTransporter.Tag = "FrmTransporter"
        Me.mnuTransporter.Text = "Transporter"
        '
        'mnuSpecialPrice
        '
        Me.mnuSpecialPrice.Index = 4
        Me.mnuSpecialPrice.Tag = "frmRateInsti"
        Me.mnuSpecialPrice.Text = "Special Price"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProduct, Me.mnuProdAnal, Me.mnuProductTax, Me.mnuProductCST, Me.mnuProductOctroi, Me.mnuProductMapping, Me.mnuBatchRate, Me.mnuBatchPrice, Me.mnuBatchPriceEdit, Me.mnuMfgExpDateUpdation, Me.mnuProductScheme, Me.MnuMultipleScheme, Me.mnuSchemeEntry})
        Me.MenuItem4.Text = "&Product"
        '
        'mnuProduct
        '
        Me.mnuProduct.Index = 0
        Me.mnuProduct.Tag = "FrmProductMaster"
        Me.mnuProduct.Text = "Product"
        '
        'mnuProdAnal
        '
        Me.mnuProdAnal.Index = 1
        Me.mnuProdAnal.Tag = "FrmProductAnalysis"
        Me.mnuProdAnal.Text = "Product Analysis"
        '
        'mnuProductTax
        '
        Me.mnuProductTax.Index = 2
        Me.mnuProductTax.Tag = "FrmProdInfo"
        Me.mnuProductTax.Text = "Product Tax Details"
        '
        'mnuProductCST
        '
        Me.mnuProductCST.Index = 3
        Me.mnuProductCST.Tag = "frmProductCST"
        Me.mnuProductCST.Text = "Product Tax (CST)"
        '
        'mnuProductOctroi
        '
        Me.mnuProductOctroi.Index = 4
        Me.mnuProductOctroi.Tag = "frmProductOctroi"
        Me.mnuProductOctroi.Text = "Product Octroi"
        '
        'mnuProductMapping
        '
        Me.mnuProductMapping.Index = 5
        Me.mnuProductMapping.Tag = "frmProductMapping"
        Me.mnuProductMapping.Text = "Product Mapping"
        '
        'mnuBatchRate
        '
        Me.mnuBatchRate.Index = 6
        Me.mnuBatchRate.Tag = "frmBatchMaster"
        Me.mnuBatchRate.Text = "Batch Master"
        '
        'mnuBatchPrice
        '
        Me.mnuBatchPrice.Index = 7
        Me.mnuBatchPrice.Tag = "FrmBatchPrice"
        Me.mnuBatchPrice.Text = "Batch Price"
        '
        'mnuBatchPriceEdit
        '
        Me.mnuBatchPriceEdit.Index = 8
        Me.mnuBatchPriceEdit.Tag = "FrmRateEdit"
        Me.mnuBatchPriceEdit.Text = "Edit Batch Price"
        '
        'mnuMfgExpDateUpdation
        '
        Me.mnuMfgExpDateUpdation.Index = 9
        Me.mnuMfgExpDateUpdation.Tag = "FrmBatchMfgExpUpdate"
        Me.mnuMfgExpDateUpdation.Text = "Batch Mfg / Exp Date Updation"
        '
        'mnuProductScheme
        '
        Me.mnuProductScheme.Index = 10
        Me.mnuProductScheme.Tag = "frmBonusMaster"
        Me.mnuProductScheme.Text = "Product Scheme"
        '
        'MnuMultipleScheme
        '
        Me.MnuMultipleScheme.Index = 11
        Me.MnuMultipleScheme.Tag = "FrmMultiSchemeMaster"
        Me.MnuMultipleScheme.Text = "Multiple Scheme"
        '
        'mnuSchemeEntry
        '
        Me.mnuSchemeEntry.Index = 12
        Me.mnuSchemeEntry.Tag = "FrmSchemeMaster"
        Me.mnuSchemeEntry.Text = "Scheme Entry"
        '
        'mnuAccounting
        '
        Me.mnuAccounting.Index = 2
        Me.mnuAccounting.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBankBook, Me.mnuBlankChq, Me.mnuPostDtChq, Me.mnuIntransitChq})
        Me.mnuAccounting.Text = "&Accounting"
        '
        'mnuBankBook
        '
        Me.mnuBankBook.Index = 0
        Me.mnuBankBook.Tag = "FrmBankBook"
        Me.mnuBankBook.Text = "Bank Book"
        '
        'mnuBlankChq
        '
        Me.mnuBlankChq.Index = 1
        Me.mnuBlankChq.Tag = "FrmBlankCheques"
        Me.mnuBlankChq.Text = "Blank Cheques"
        '
        'mnuPostDtChq
        '
        Me.mnuPostDtChq.Index = 2
        Me.mnuPostDtChq.Tag = "FrmBlankCheques"
        Me.mnuPostDtChq.Text = "Post Dated Cheques"
        '
        'mnuIntransitChq
        '
        Me.mnuIntransitChq.Index = 3
        Me.mnuIntransitChq.Tag = "FrmBlankCheques"
        Me.mnuIntransitChq.Text = "Intransit Cheques"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFieldHeirarchy, Me.mnuSalesHeirarchy, Me.mnuEmployee})
        Me.MenuItem11.Text = "&Hierarchy"
        '
        'mnuFieldHeirarchy
        '
        Me.mnuFieldHeirarchy.Index = 0
        Me.mnuFieldHeirarchy.Tag = "frmMkthHierarchy"
        Me.mnuFieldHeirarchy.Text = "Field Hierarchy"
        '
        'mnuSalesHeirarchy
        '
        Me.mnuSalesHeirarchy.Index = 1
        Me.mnuSalesHeirarchy.Tag = "frmMkthHierarchy"
        Me.mnuSalesHeirarchy.Text = "Sales Hierarchy"
        '
        'mnuEmployee
        '
        Me.mnuEmployee.Index = 2
        Me.mnuEmployee.Tag = "frmEmployee"
        Me.mnuEmployee.Text = "Employee"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 4
        Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuState, Me.mnuLocation, Me.mnuReasonMaster, Me.mnuReceiverMst, Me.mnuSalesTaxForm, Me.mnuRoadPermit, Me.mnuSupplier})
        Me.MenuItem12.Text = "&General"
        '
        'mnuState
        '
        Me.mnuState.Index = 0
        Me.mnuState.Tag = "FrmState"
        Me.mnuState.Text = "States"
        '
        'mnuLocation
        '
        Me.mnuLocation.Index = 1
        Me.mnuLocation.Tag = "FrmLocation"
        Me.mnuLocation.Text = "Location"
        '
        'mnuReasonMaster
        '
        Me.mnuReasonMaster.Index = 2
        Me.mnuReasonMaster.Tag = "FrmReasonMaster"
        Me.mnuReasonMaster.Text = "Reason"
        '
        'mnuReceiverMst
        '
        Me.mnuReceiverMst.Index = 3
        Me.mnuReceiverMst.Tag = "FrmReasonMaster"
        Me.mnuReceiverMst.Text = "Receiver"
        '
        'mnuSalesTaxForm
        '
        Me.mnuSalesTaxForm.Index = 4
        Me.mnuSalesTaxForm.Tag = "frmSalesTaxMaster"
        Me.mnuSalesTaxForm.Text = "Sales Tax Form"
        '
        'mnuRoadPermit
        '
        Me.mnuRoadPermit.Index = 5
        Me.mnuRoadPermit.Tag = "frmRoadPermit"
        Me.mnuRoadPermit.Text = "Road Permit"
        '
        'mnuSupplier
        '
        Me.mnuSupplier.Index = 6
        Me.mnuSupplier.Tag = "frmSupplier"
        Me.mnuSupplier.Text = "Supplier"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 5
        Me.MenuItem14.Text = "-"
        '
        'mnuSalesTarget
        '
        Me.mnuSalesTarget.Index = 6
        Me.mnuSalesTarget.Tag = "FrmTarget"
        Me.mnuSalesTarget.Text = "Sales Target"
        '
        'mnuProcess
        '
        Me.mnuProcess.Index = 2
        Me.mnuProcess.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOrderProcessINV, Me.mnuOrderProcessSTN, Me.MnuFrcLrUpdation, Me.mnuDispatchConfirmation, Me.mnuBatchHold, Me.mnuDueDate, Me.mnuPerformance, Me.mnuOSVAT, Me.mnuIncentive, Me.mnuBounceLetter, Me.mnuMonthClose})
        Me.mnuProcess.Text = "&Process"
        '
        'mnuOrderProcessINV
        '
        Me.mnuOrderProcessINV.Index = 0
        Me.mnuOrderProcessINV.Tag = "FrmOrderProcess"
        Me.mnuOrderProcessINV.Text = "Order Process (Invoice)"
        '
        'mnuOrderProcessSTN
        '
        Me.mnuOrderProcessSTN.Index = 1
        Me.mnuOrderProcessSTN.Tag = "FrmOrderProcess"
        Me.mnuOrderProcessSTN.Text = "Order Process (Stock Transfer)"
        '
        'MnuFrcLrUpdation
        '
        Me.MnuFrcLrUpdation.Index = 2
        Me.MnuFrcLrUpdation.Tag = "FrmFRCLrUpdate"
        Me.MnuFrcLrUpdation.Text = "Order Process (FRC)"
        '
        'mnuDispatchConfirmation
        '
        Me.mnuDispatchConfirmation.Index = 3
        Me.mnuDispatchConfirmation.Tag = "FrmDispatchConfirmation"
        Me.mnuDispatchConfirmation.Text = "Dispatch Confirmation"
        '
        'mnuBatchHold
        '
        Me.mnuBatchHold.Index = 4
        Me.mnuBatchHold.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBatchHoldQtyWise, Me.mnuBatchHoldLocwise, Me.mnuBatchHoldGlobal})
        Me.mnuBatchHold.Text = "Batch Hold"
        '
        'mnuBatchHoldQtyWise
        '
        Me.mnuBatchHoldQtyWise.Index = 0
        Me.mnuBatchHoldQtyWise.Tag = "FrmBatchHold"
        Me.mnuBatchHoldQtyWise.Text = "Quantity-wise"
        '
        'mnuBatchHoldLocwise
        '
        Me.mnuBatchHoldLocwise.Index = 1
        Me.mnuBatchHoldLocwise.Tag = "FrmBatchHold"
        Me.mnuBatchHoldLocwise.Text = "Location-wise"
        '
        'mnuBatchHoldGlobal
        '
        Me.mnuBatchHoldGlobal.Index = 2
        Me.mnuBatchHoldGlobal.Tag = "FrmBatchHold"
        Me.mnuBatchHoldGlobal.Text = "Global"
        '
        'mnuDueDate
        '
        Me.mnuDueDate.Index = 5
        Me.mnuDueDate.Tag = "FrmDueDate"
        Me.mnuDueDate.Text = "Due Date"
        '
        'mnuPerformance
        '
        Me.mnuPerformance.Index = 6
        Me.mnuPerformance.Tag = "FrmPerformance"
        Me.mnuPerformance.Text = "Performance"
        '
        'mnuOSVAT
        '
        Me.mnuOSVAT.Index = 7
        Me.mnuOSVAT.Tag = "FrmOSVat"
        Me.mnuOSVAT.Text = "OS-VAT with Held"
        '
        'mnuIncentive
        '
        Me.mnuIncentive.Index = 8
        Me.mnuIncentive.Tag = "FrmIncentive"
        Me.mnuIncentive.Text = "Incentive"
        '
        'mnuBounceLetter
        '
        Me.mnuBounceLetter.Index = 9
        Me.mnuBounceLetter.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConfirmation})
        Me.mnuBounceLetter.Text = "Bounce / Confirmation Letters"
        '
        'mnuConfirmation
        '
        Me.mnuConfirmation.Index = 0
        Me.mnuConfirmation.Tag = "FrmConfirmationLetter"
        Me.mnuConfirmation.Text = "Confirmation Letter"
        '
        'mnuMonthClose
        '
        Me.mnuMonthClose.Index = 10
        Me.mnuMonthClose.Text = "Month Close"
        '
        'mnuRequest
        '
        Me.mnuRequest.Index = 3
        Me.mnuRequest.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRgaRequest, Me.mnuRGARequestNew, Me.MnuPurchaseReturnRequest, Me.mnuCNReuqest, Me.mnuDNRequest})
        Me.mnuRequest.Text = "Re&quest"
        '
        'mnuRgaRequest
        '
        Me.mnuRgaRequest.Index = 0
        Me.mnuRgaRequest.Tag = "FrmRGA"
        Me.mnuRgaRequest.Text = "Sales Returns Request"
        '
        'mnuRGARequestNew
        '
        Me.mnuRGARequestNew.Index = 1
        Me.mnuRGARequestNew.Tag = "frmRgaNew"
        Me.mnuRGARequestNew.Text = "Sales Returns Request (New)"
        '
        'MnuPurchaseReturnRequest
        '
        Me.MnuPurchaseReturnRequest.Index = 2
        Me.MnuPurchaseReturnRequest.Tag = "FrmPurchaseReturn"
        Me.MnuPurchaseReturnRequest.Text = "Purchase Returns Request"
        '
        'mnuCNReuqest
        '
        Me.mnuCNReuqest.Index = 3
        Me.mnuCNReuqest.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMiscCNRequest, Me.mnuTaxMiscCNRequest, Me.mnuCNPORequest, Me.mnuCNSTORequest, Me.mnuCNDiscRequest, Me.mnuCNSchDiscRequest, Me.mnuCNPDRequest, Me.mnuCNPDRequestNew, Me.mnuCNPDRequestInsti})
        Me.mnuCNReuqest.Text = "Credit Note Request"
        '
        'mnuMiscCNRequest
        '
        Me.mnuMiscCNRequest.Index = 0
        Me.mnuMiscCNRequest.Tag = "FrmCNDN"
        Me.mnuMiscCNRequest.Text = "Miscellaneous (No Tax)"
        '
        'mnuTaxMiscCNRequest
        '
        Me.mnuTaxMiscCNRequest.Index = 1
        Me.mnuTaxMiscCNRequest.Tag = "FrmCNDN"
        Me.mnuTaxMiscCNRequest.Text = "Miscellaneous (With Tax)"
        '
        'mnuCNPORequest
        '
        Me.mnuCNPORequest.Index = 2
        Me.mnuCNPORequest.Tag = "FrmCRDE"
        Me.mnuCNPORequest.Text = "Price Overcharged"
        '
        'mnuCNSTORequest
        '
        Me.mnuCNSTORequest.Index = 3
        Me.mnuCNSTORequest.Tag = "FrmCRDE"
        Me.mnuCNSTORequest.Text = "Sales Tax Overcharged"
        '
        'mnuCNDiscRequest
        '
        Me.mnuCNDiscRequest.Index = 4
        Me.mnuCNDiscRequest.Tag = "FrmCRDE"
        Me.mnuCNDiscRequest.Text = "Scheme Discount"
        '
        'mnuCNSchDiscRequest
        '
        Me.mnuCNSchDiscRequest.Index = 5
        Me.mnuCNSchDiscRequest.Tag = "FrmCRDE"
        Me.mnuCNSchDiscRequest.Text = "Scheme Discount (Customerwise)"
        '
        'mnuCNPDRequest
        '
        Me.mnuCNPDRequest.Index = 6
        Me.mnuCNPDRequest.Tag = "FrmCRDE"
        Me.mnuCNPDRequest.Text = "Price Difference"
        '
        'mnuCNPDRequestNew
        '
        Me.mnuCNPDRequestNew.Index = 7
        Me.mnuCNPDRequestNew.Tag = "FrmCRDENew"
        Me.mnuCNPDRequestNew.Text = "Price Difference (New)"
        '
        'mnuCNPDRequestInsti
        '
        Me.mnuCNPDRequestInsti.Index = 8
        Me.mnuCNPDRequestInsti.Tag = "FrmCRDE_InstNew"
        Me.mnuCNPDRequestInsti.Text = "Price Difference (Institution)"
        '
        'mnuDNRequest
        '
        Me.mnuDNRequest.Index = 4
        Me.mnuDNRequest.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMiscDNRequest, Me.mnuTaxMiscDNRequest, Me.mnuDNPURequest, Me.mnuDNSTORequest, Me.mnuDNIntRequest})
        Me.mnuDNRequest.Text = "Debit Note Request"
        '
        'mnuMiscDNRequest
        '
        Me.mnuMiscDNRequest.Index = 0
        Me.mnuMiscDNRequest.Tag = "FrmCNDN"
        Me.mnuMiscDNRequest.Text = "Miscellaneous (No Tax)"
        '
        'mnuTaxMiscDNRequest
        '
        Me.mnuTaxMiscDNRequest.Index = 1
        Me.mnuTaxMiscDNRequest.Tag = "FrmCNDN"
        Me.mnuTaxMiscDNRequest.Text = "Miscellaneous (With Tax)"
        '
        'mnuDNPURequest
        '
        Me.mnuDNPURequest.Index = 2
        Me.mnuDNPURequest.Tag = "FrmCRDE"
        Me.mnuDNPURequest.Text = "Price Undercharge"
        '
        'mnuDNSTORequest
        '
        Me.mnuDNSTORequest.Index = 3
        Me.mnuDNSTORequest.Tag = "FrmCRDE"
        Me.mnuDNSTORequest.Text = "Sales Tax Undercharge"
        '
        'mnuDNIntRequest
        '
        Me.mnuDNIntRequest.Index = 4
        Me.mnuDNIntRequest.Tag = "FrmCRDE"
        Me.mnuDNIntRequest.Text = "Interest"
        '
        'mnuApproval
        '
        Me.mnuApproval.Index = 4
        Me.mnuApproval.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDocApproval, Me.MnuOrderApp, Me.mnuRgaApproval, Me.mnuCNDNApproval, Me.mnuApprovalMatrix})
        Me.mnuApproval.Text = "Appro&val"
        '
        'mnuDocApproval
        '
        Me.mnuDocApproval.Index = 0
        Me.mnuDocApproval.Tag = "FrmApproval"
        Me.mnuDocApproval.Text = "Document Approval"
        '
        'MnuOrderApp
        '
        Me.MnuOrderApp.Index = 1
        Me.MnuOrderApp.Tag = "FrmOrderApproval"
        Me.MnuOrderApp.Text = "Sales Order"
        '
        'mnuRgaApproval
        '
        Me.mnuRgaApproval.Index = 2
        Me.mnuRgaApproval.Tag = "FrmOrderApproval"
        Me.mnuRgaApproval.Text = "Sales Return"
        '
        'mnuCNDNApproval
        '
        Me.mnuCNDNApproval.Index = 3
        Me.mnuCNDNApproval.Tag = "FrmOrderApproval"
        Me.mnuCNDNApproval.Text = "Credit / Debit Note"
        '
        'mnuApprovalMatrix
        '
        Me.mnuApprovalMatrix.Index = 4
        Me.mnuApprovalMatrix.Tag = "FrmApprovalMatrix"
        Me.mnuApprovalMatrix.Text = "Approval Matrix"
        '
        'mnuMIS
        '
        Me.mnuMIS.Index = 5
        Me.mnuMIS.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMISAttributes, Me.mnuMISEmpHierarchy, Me.mnuMISCustomer, Me.mnuMIASalesTarget})
        Me.mnuMIS.Text = "M&IS"
        '
        'mnuMISAttributes
        '
        Me.mnuMISAttributes.Index = 0
        Me.mnuMISAttributes.Tag = "FrmHierarchy"
        Me.mnuMISAttributes.Text = "Attributes"
        '
        'mnuMISEmpHierarchy
        '
        Me.mnuMISEmpHierarchy.Index = 1
        Me.mnuMISEmpHierarchy.Tag = "FrmHierarchy"
        Me.mnuMISEmpHierarchy.Text = "Employee Hierarchy"
        '
        'mnuMISCustomer
        '
        Me.mnuMISCustomer.Index = 2
        Me.mnuMISCustomer.Tag = "FrmMISCustomerHierarchy"
        Me.mnuMISCustomer.Text = "Customer Hierarchy"
        '
        'mnuMIASalesTarget
        '
        Me.mnuMIASalesTarget.Index = 3
        Me.mnuMIASalesTarget.Tag = "FrmMISTarget"
        Me.mnuMIASalesTarget.Text = "MIS Sales Target"
        '
        'mnuCommission
        '
        Me.mnuCommission.Index = 6
        Me.mnuCommission.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCommissionMaster, Me.mnuOrderCommission, Me.mnuCommissionPay})
        Me.mnuCommission.Text = "&BDSS"
        '
        'mnuCommissionMaster
        '
        Me.mnuCommissionMaster.Index = 0
        Me.mnuCommissionMaster.Tag = "FrmCommisionMaster"
        Me.mnuCommissionMaster.Text = "BDSS Master"
        '
        'mnuOrderCommission
        '
        Me.mnuOrderCommission.Index = 1
        Me.mnuOrderCommission.Tag = "frmOrderCommission"
        Me.mnuOrderCommission.Text = "Order BDSS"
        '
        'mnuCommissionPay
        '
        Me.mnuCommissionPay.Index = 2
        Me.mnuCommissionPay.Tag = "FrmCommissionPayment"
        Me.mnuCommissionPay.Text = "BDSS Payment"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 7
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangePassword, Me.mnuUserRights, Me.mnuGroupRights, Me.MenuItem13, Me.QueryBuilder, Me.mnuExport, Me.mnuImport, Me.mnuIntransitImport, Me.mnuBatchImport, Me.mnuAdministrator, Me.mnuIbis})
        Me.mnuTools.Text = "T&ools"
        '
        'mnuChangePassword
        '
        Me.mnuChangePassword.Index = 0
        Me.mnuChangePassword.Tag = "FrmChangePassword"
        Me.mnuChangePassword.Text = "Change Password"
        '
        'mnuUserRights
        '
        Me.mnuUserRights.Index = 1
        Me.mnuUserRights.Tag = "frmUserRights"
        Me.mnuUserRights.Text = "User Rights"
        '
        'mnuGroupRights
        '
        Me.mnuGroupRights.Index = 2
        Me.mnuGroupRights.Tag = "frmGroupRights"
        Me.mnuGroupRights.Text = "Group Rights"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 3
        Me.MenuItem13.Tag = "FrmReportsRights"
        Me.MenuItem13.Text = "Report Rights"
        '
        'QueryBuilder
        '
        Me.QueryBuilder.Index = 4
        Me.QueryBuilder.Tag = "frmQueryParameter"
        Me.QueryBuilder.Text = "Query Builder"
        '
        'mnuExport
        '
        Me.mnuExport.Index = 5
        Me.mnuExport.Text = "Export Data"
        '
        'mnuImport
        '
        Me.mnuImport.Index = 6
        Me.mnuImport.Text = "Import HO Data"
        '
        'mnuIntransitImport
        '
        Me.mnuIntransitImport.Index = 7
        Me.mnuIntransitImport.Tag = "FrmIntransitImport"
        Me.mnuIntransitImport.Text = "Intransit Data Import"
        '
        'mnuBatchImport
        '
        Me.mnuBatchImport.Index = 8
        Me.mnuBatchImport.Tag = "FrmBatchImport"
        Me.mnuBatchImport.Text = "Batch Import"
        '
        'mnuAdministrator
        '
        Me.mnuAdministrator.Index = 9
        Me.mnuAdministrator.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuLRUpdate, Me.mnuMonthCloseController, Me.mnuOpenNClose})
        Me.mnuAdministrator.Text = "Administrator"
        '
        'mnuLRUpdate
        '
        Me.mnuLRUpdate.Index = 0
        Me.mnuLRUpdate.Tag = "frmUpdateLR"
        Me.mnuLRUpdate.Text = "LR Update"
        '
        'mnuMonthCloseController
        '
        Me.mnuMonthCloseController.Index = 1
        Me.mnuMonthCloseController.Tag = "FrmMonthCloseController"
        Me.mnuMonthCloseController.Text = "Month Close Controller"
        '
        'mnuOpenNClose
        '
        Me.mnuOpenNClose.Index = 2
        Me.mnuOpenNClose.Tag = "frmOrderOpenClose"
        Me.mnuOpenNClose.Text = "Order Open / Close"
        '
        'mnuIbis
        '
        Me.mnuIbis.Index = 10
        Me.mnuIbis.Tag = "frmIBIS"
        Me.mnuIbis.Text = "IBIS"
        '
        'mnuReports
        '
        Me.mnuReports.Index = 8
        Me.mnuReports.Tag = "FrmReports"
        Me.mnuReports.Text = "&Reports"
        '
        'mnuWindow
        '
        Me.mnuWindow.Index = 9
        Me.mnuWindow.MdiList = True
        Me.mnuWindow.Text = "&Window"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 10
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 0
        Me.mnuAbout.Tag = "FrmAbout"
        Me.mnuAbout.Text = "&About"
        '
        'TbMenu
        '
        Me.TbMenu.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.TbMenu.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TbExit, Me.TbCalc, Me.TbExplorer, Me.TbWord, Me.TbExcel, Me.TbRefreshDashBoard})
        Me.TbMenu.DropDownArrows = True
        Me.TbMenu.ImageList = Me.ImageList1
        Me.TbMenu.Location = New System.Drawing.Point(0, 0)
        Me.TbMenu.Name = "TbMenu"
        Me.TbMenu.ShowToolTips = True
        Me.TbMenu.Size = New System.Drawing.Size(1016, 28)
        Me.TbMenu.TabIndex = 1
        Me.TbMenu.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'TbExit
        '
        Me.TbExit.Name = "TbExit"
        Me.TbExit.Text = "Exit"
        Me.TbExit.ToolTipText = "Exit"
        '
        'TbCalc
        '
        Me.TbCalc.Name = "TbCalc"
        Me.TbCalc.Text = "Calculator"
        Me.TbCalc.ToolTipText = "Calculator"
        '
        'TbExplorer
        '
        Me.TbExplorer.Name = "TbExplorer"
        Me.TbExplorer.Text = "Explorer"
        Me.TbExplorer.ToolTipText = "Internet Explorer"
        '
        'TbWord
        '
        Me.TbWord.Name = "TbWord"
        Me.TbWord.Text = "Word"
        Me.TbWord.ToolTipText = "Microsoft Word"
        '
        'TbExcel
        '
        Me.TbExcel.Name = "TbExcel"
        Me.TbExcel.Text = "Excel"
        Me.TbExcel.ToolTipText = "Microsoft Excel"
        '
        'TbRefreshDashBoard
        '
        Me.TbRefreshDashBoard.Name = "TbRefreshDashBoard"
        Me.TbRefreshDashBoard.Text = "Refresh"
        Me.TbRefreshDashBoard.ToolTipText = "Refresh Dashboard"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ssbar
        '
        Me.ssbar.Location = New System.Drawing.Point(0, 658)
        Me.ssbar.Name = "ssbar"
        Me.ssbar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.ssbarCompName, Me.ssbarLOB, Me.ssbarLocation, Me.ssbarPeriod, Me.ssbarLogDate, Me.ssbarUser, Me.ssbarServer, Me.ssbarDatabase})
        Me.ssbar.ShowPanels = True
        Me.ssbar.Size = New System.Drawing.Size(1016, 22)
        Me.ssbar.TabIndex = 2
        '
        'ssbarCompName
        '
        Me.ssbarCompName.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.ssbarCompName.Name = "ssbarCompName"
        Me.ssbarCompName.Text = "Company"
        Me.ssbarCompName.ToolTipText = "Company (click to change)"
        '
        'ssbarLOB
        '
        Me.ssbarLOB.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ssbarLOB.Name = "ssbarLOB"
        Me.ssbarLOB.Text = "LOB"
        Me.ssbarLOB.ToolTipText = "Line of business (click to change)"
        '
        'ssbarLocation
        '
        Me.ssbarLocation.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ssbarLocation.Name = "ssbarLocation"
        Me.ssbarLocation.Text = "Location"
        Me.ssbarLocation.ToolTipText = "Location (click to change)"
        '
        'ssbarPeriod
        '
        Me.ssbarPeriod.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ssbarPeriod.Name = "ssbarPeriod"
        Me.ssbarPeriod.Text = "Period"
        Me.ssbarPeriod.ToolTipText = "Accounting period"
        '
        'ssbarLogDate
        '
        Me.ssbarLogDate.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ssbarLogDate.Name = "ssbarLogDate"
        Me.ssbarLogDate.Text = "Login Date"
        Me.ssbarLogDate.ToolTipText = "Login date"
        '
        'ssbarUser
        '
        Me.ssbarUser.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ssbarUser.Name = "ssbarUser"
        Me.ssbarUser.Text = "User"
        Me.ssbarUser.ToolTipText = "User"
        '
        'ssbarServer
        '
        Me.ssbarServer.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ssbarServer.Name = "ssbarServer"
        Me.ssbarServer.Text = "Server"
        Me.ssbarServer.ToolTipText = "Server"
        '
        'ssbarDatabase
        '
        Me.ssbarDatabase.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.ssbarDatabase.Name = "ssbarDatabase"
        Me.ssbarDatabase.Text = "Database"
        Me.ssbarDatabase.ToolTipText = "Database"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblUserName, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDashBoard1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDashBoard2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dgrdDashBoard1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dgrdDashBoard2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDashBoard3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDashBoard4, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.dgrdDashBoard3, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.dgrdDashBoard4, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDashBoard5, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDashBoard6, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.dgrdDashBoard5, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.dgrdDashBoard6, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDashBoard7, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.dgrdDashBoard7, 0, 8)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 28)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1016, 630)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblUserName, 2)
        Me.lblUserName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Maroon
        Me.lblUserName.Location = New System.Drawing.Point(9, 6)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.lblUserName.Size = New System.Drawing.Size(998, 22)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "Welcome"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDashBoard1
        '
        Me.lblDashBoard1.AutoSize = True
        Me.lblDashBoard1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashBoard1.ForeColor = System.Drawing.Color.Navy
        Me.lblDashBoard1.Location = New System.Drawing.Point(9, 48)
        Me.lblDashBoard1.Name = "lblDashBoard1"
        Me.lblDashBoard1.Padding = New System.Windows.Forms.Padding(0, 6, 0, 2)
        Me.lblDashBoard1.Size = New System.Drawing.Size(80, 21)
        Me.lblDashBoard1.TabIndex = 1
        Me.lblDashBoard1.Text = "DashBoard 1"
        Me.lblDashBoard1.Visible = False
        '
        'lblDashBoard2
        '
        Me.lblDashBoard2.AutoSize = True
        Me.lblDashBoard2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashBoard2.ForeColor = System.Drawing.Color.Navy
        Me.lblDashBoard2.Location = New System.Drawing.Point(514, 48)
        Me.lblDashBoard2.Name = "lblDashBoard2"
        Me.lblDashBoard2.Padding = New System.Windows.Forms.Padding(0, 6, 0, 2)
        Me.lblDashBoard2.Size = New System.Drawing.Size(80, 21)
        Me.lblDashBoard2.TabIndex = 2
        Me.lblDashBoard2.Text = "DashBoard 2"
        Me.lblDashBoard2.Visible = False
        '
        'dgrdDashBoard1
        '
        Me.dgrdDashBoard1.AllowUserToAddRows = False
        Me.dgrdDashBoard1.AllowUserToDeleteRows = False
        Me.dgrdDashBoard1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdDashBoard1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDashBoard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdDashBoard1.Location = New System.Drawing.Point(9, 68)
        Me.dgrdDashBoard1.Name = "dgrdDashBoard1"
        Me.dgrdDashBoard1.ReadOnly = True
        Me.dgrdDashBoard1.RowHeadersVisible = False
        Me.dgrdDashBoard1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdDashBoard1.Size = New System.Drawing.Size(499, 120)
        Me.dgrdDashBoard1.TabIndex = 3
        '
        'dgrdDashBoard2
        '
        Me.dgrdDashBoard2.AllowUserToAddRows = False
        Me.dgrdDashBoard2.AllowUserToDeleteRows = False
        Me.dgrdDashBoard2.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdDashBoard2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDashBoard2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdDashBoard2.Location = New System.Drawing.Point(514, 68)
        Me.dgrdDashBoard2.Name = "dgrdDashBoard2"
        Me.dgrdDashBoard2.ReadOnly = True
        Me.dgrdDashBoard2.RowHeadersVisible = False
        Me.dgrdDashBoard2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdDashBoard2.Size = New System.Drawing.Size(499, 120)
        Me.dgrdDashBoard2.TabIndex = 4
        '
        'lblDashBoard3
        '
        Me.lblDashBoard3.AutoSize = True
        Me.lblDashBoard3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashBoard3.ForeColor = System.Drawing.Color.Navy
        Me.lblDashBoard3.Location = New System.Drawing.Point(9, 88)
        Me.lblDashBoard3.Name = "lblDashBoard3"
        Me.lblDashBoard3.Padding = New System.Windows.Forms.Padding(0, 6, 0, 2)
        Me.lblDashBoard3.Size = New System.Drawing.Size(80, 21)
        Me.lblDashBoard3.TabIndex = 5
        Me.lblDashBoard3.Text = "DashBoard 3"
        Me.lblDashBoard3.Visible = False
        '
        'lblDashBoard4
        '
        Me.lblDashBoard4.AutoSize = True
        Me.lblDashBoard4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashBoard4.ForeColor = System.Drawing.Color.Navy
        Me.lblDashBoard4.Location = New System.Drawing.Point(514, 88)
        Me.lblDashBoard4.Name = "lblDashBoard4"
        Me.lblDashBoard4.Padding = New System.Windows.Forms.Padding(0, 6, 0, 2)
        Me.lblDashBoard4.Size = New System.Drawing.Size(80, 21)
        Me.lblDashBoard4.TabIndex = 6
        Me.lblDashBoard4.Text = "DashBoard 4"
        Me.lblDashBoard4.Visible = False
        '
        'dgrdDashBoard3
        '
        Me.dgrdDashBoard3.AllowUserToAddRows = False
        Me.dgrdDashBoard3.AllowUserToDeleteRows = False
        Me.dgrdDashBoard3.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdDashBoard3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDashBoard3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdDashBoard3.Location = New System.Drawing.Point(9, 108)
        Me.dgrdDashBoard3.Name = "dgrdDashBoard3"
        Me.dgrdDashBoard3.ReadOnly = True
        Me.dgrdDashBoard3.RowHeadersVisible = False
        Me.dgrdDashBoard3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdDashBoard3.Size = New System.Drawing.Size(499, 120)
        Me.dgrdDashBoard3.TabIndex = 7
        '
        'dgrdDashBoard4
        '
        Me.dgrdDashBoard4.AllowUserToAddRows = False
        Me.dgrdDashBoard4.AllowUserToDeleteRows = False
        Me.dgrdDashBoard4.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdDashBoard4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDashBoard4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdDashBoard4.Location = New System.Drawing.Point(514, 108)
        Me.dgrdDashBoard4.Name = "dgrdDashBoard4"
        Me.dgrdDashBoard4.ReadOnly = True
        Me.dgrdDashBoard4.RowHeadersVisible = False
        Me.dgrdDashBoard4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdDashBoard4.Size = New System.Drawing.Size(499, 120)
        Me.dgrdDashBoard4.TabIndex = 8
        '
        'lblDashBoard5
        '
        Me.lblDashBoard5.AutoSize = True
        Me.lblDashBoard5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashBoard5.ForeColor = System.Drawing.Color.Navy
        Me.lblDashBoard5.Location = New System.Drawing.Point(9, 128)
        Me.lblDashBoard5.Name = "lblDashBoard5"
        Me.lblDashBoard5.Padding = New System.Windows.Forms.Padding(0, 6, 0, 2)
        Me.lblDashBoard5.Size = New System.Drawing.Size(80, 21)
        Me.lblDashBoard5.TabIndex = 9
        Me.lblDashBoard5.Text = "DashBoard 5"
        Me.lblDashBoard5.Visible = False
        '
        'lblDashBoard6
        '
        Me.lblDashBoard6.AutoSize = True
        Me.lblDashBoard6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashBoard6.ForeColor = System.Drawing.Color.Navy
        Me.lblDashBoard6.Location = New System.Drawing.Point(514, 128)
        Me.lblDashBoard6.Name = "lblDashBoard6"
        Me.lblDashBoard6.Padding = New System.Windows.Forms.Padding(0, 6, 0, 2)
        Me.lblDashBoard6.Size = New System.Drawing.Size(80, 21)
        Me.lblDashBoard6.TabIndex = 10
        Me.lblDashBoard6.Text = "DashBoard 6"
        Me.lblDashBoard6.Visible = False
        '
        'dgrdDashBoard5
        '
        Me.dgrdDashBoard5.AllowUserToAddRows = False
        Me.dgrdDashBoard5.AllowUserToDeleteRows = False
        Me.dgrdDashBoard5.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdDashBoard5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDashBoard5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdDashBoard5.Location = New System.Drawing.Point(9, 148)
        Me.dgrdDashBoard5.Name = "dgrdDashBoard5"
        Me.dgrdDashBoard5.ReadOnly = True
        Me.dgrdDashBoard5.RowHeadersVisible = False
        Me.dgrdDashBoard5.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdDashBoard5.Size = New System.Drawing.Size(499, 120)
        Me.dgrdDashBoard5.TabIndex = 11
        '
        'dgrdDashBoard6
        '
        Me.dgrdDashBoard6.AllowUserToAddRows = False
        Me.dgrdDashBoard6.AllowUserToDeleteRows = False
        Me.dgrdDashBoard6.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdDashBoard6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDashBoard6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdDashBoard6.Location = New System.Drawing.Point(514, 148)
        Me.dgrdDashBoard6.Name = "dgrdDashBoard6"
        Me.dgrdDashBoard6.ReadOnly = True
        Me.dgrdDashBoard6.RowHeadersVisible = False
        Me.dgrdDashBoard6.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdDashBoard6.Size = New System.Drawing.Size(499, 120)
        Me.dgrdDashBoard6.TabIndex = 12
        '
        'lblDashBoard7
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDashBoard7, 2)
        Me.lblDashBoard7.AutoSize = True
        Me.lblDashBoard7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashBoard7.ForeColor = System.Drawing.Color.Navy
        Me.lblDashBoard7.Location = New System.Drawing.Point(9, 168)
        Me.lblDashBoard7.Name = "lblDashBoard7"
        Me.lblDashBoard7.Padding = New System.Windows.Forms.Padding(0, 6, 0, 2)
        Me.lblDashBoard7.Size = New System.Drawing.Size(80, 21)
        Me.lblDashBoard7.TabIndex = 13
        Me.lblDashBoard7.Text = "DashBoard 7"
        Me.lblDashBoard7.Visible = False
        '
        'dgrdDashBoard7
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgrdDashBoard7, 2)
        Me.dgrdDashBoard7.AllowUserToAddRows = False
        Me.dgrdDashBoard7.AllowUserToDeleteRows = False
        Me.dgrdDashBoard7.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdDashBoard7.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdDashBoard7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdDashBoard7.Location = New System.Drawing.Point(9, 188)
        Me.dgrdDashBoard7.Name = "dgrdDashBoard7"
        Me.dgrdDashBoard7.ReadOnly = True
        Me.dgrdDashBoard7.RowHeadersVisible = False
        Me.dgrdDashBoard7.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdDashBoard7.Size = New System.Drawing.Size(998, 120)
        Me.dgrdDashBoard7.TabIndex = 14
        '
        'FrmMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 680)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TbMenu)
        Me.Controls.Add(Me.ssbar)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu
        Me.Name = "FrmMDI"
        Me.Text = "SALES AND DISTRIBUTION"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ssbarCompName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssbarLOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssbarLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssbarPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssbarLogDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssbarUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssbarServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssbarDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDashBoard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDashBoard2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDashBoard3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDashBoard4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDashBoard5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDashBoard6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgrdDashBoard7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class

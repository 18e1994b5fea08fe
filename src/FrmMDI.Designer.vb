Partial Class FrmMDI
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        gstrMandatory = ""
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTransaction As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents TbMenu As System.Windows.Forms.ToolBar
    Friend WithEvents ssbar As System.Windows.Forms.StatusBar
    Friend WithEvents ssbarCompName As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ssbarLOB As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ssbarLocation As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ssbarPeriod As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ssbarLogDate As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuOrderEntryForStockist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderEntryForRetailer As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSalesStockistPacklist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSalesRetailorPacklist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderProcessStockistInv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderProcessRetailorInv As System.Windows.Forms.MenuItem
    Friend WithEvents mnusi As System.Windows.Forms.MenuItem
    Friend WithEvents mnupl As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIN As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTNGSOrderEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTN01OrderEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTNGSPacklist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTN01Packlist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTNGSOrderProcess As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSTN01OrderProcess As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNoTaxSales As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNoTaxSalesOrder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNoTaxSalesPacklist As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNoTaxSalesOrderProcess As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRetailInvoice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRetailOrderProcess As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOSVAT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIncentive As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNonSaleableSTNwithTaxes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNSOrderEntry As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNSPackList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNSOrderProcess As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBatchHoldLocwise As System.Windows.Forms.MenuItem
    Friend WithEvents mnuJobWorkServiceInvoice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNonSaleablePurchase As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTaxCNMiscellaneous As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTaxDNMiscellaneousD As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTaxMiscCNRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTaxMiscDNRequest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDNClaimSettlement As System.Windows.Forms.MenuItem
End Class

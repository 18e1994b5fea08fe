Partial Class FrmMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents TbCalc As System.Windows.Forms.ToolBarButton
    Friend WithEvents TbExplorer As System.Windows.Forms.ToolBarButton
    Friend WithEvents TbWord As System.Windows.Forms.ToolBarButton
    Friend WithEvents TbExcel As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuMonthClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProcess As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderProcessSTN As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrderProcessINV As System.Windows.Forms.MenuItem
    Friend WithEvents ssbarServer As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ssbarDatabase As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuBatchHold As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProdAnal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProduct As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProductTax As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBatchPrice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProductMapping As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProductScheme As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBatchPriceEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProductCST As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBankBook As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSupplier As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuState As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReasonMaster As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSalesTaxForm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpecialPrice As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFieldHeirarchy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSalesHeirarchy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReceiverMst As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOrderApp As System.Windows.Forms.MenuItem
End Class

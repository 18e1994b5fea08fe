Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports System.Data
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Same flow as the pack list handlers, with FrmOrderEntry as the child and the stock transfer
    ''' codes.
    ''' </summary>
    Private Sub mnuTrfOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrfOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim OrderEntry As New FrmOrderEntry
        OrderEntry.MdiParent = Me
        OrderEntry.TranType = "STN"
        OrderEntry.gstrSubTranType = "ST"
        OrderEntry.gstrDocType = "SOST"
        OrderEntry.strMnuItem = "mnuTrfOrder"
        OrderEntry.Text = "Order Entry(Stock Transfer)"
        OrderEntry.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Uses the invoice codes INV, SI and SOIN, which mnuSalePacklist_Click also passes to its pack
    ''' list screen.
    ''' </summary>
    Private Sub mnuSaleOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaleOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim OrderEntry As New FrmOrderEntry
        OrderEntry.MdiParent = Me
        OrderEntry.TranType = "INV"
        OrderEntry.gstrSubTranType = "SI"
        OrderEntry.gstrDocType = "SOIN"
        OrderEntry.strMnuItem = "mnuSaleOrder"
        OrderEntry.Text = "Order Entry(Invoice)"
        OrderEntry.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Unlike the order and pack list screens, no type codes are passed; blnRGARequest False is the
    ''' only mode flag set on FrmRGA.
    ''' </summary>
    Private Sub mnuRGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRGA.Click
        Me.Cursor = Cursors.AppStarting
        Dim SalReturn As New FrmRGA
        SalReturn.MdiParent = Me
        SalReturn.strMnuItem = "mnuRGA"
        SalReturn.Text = "Sales Returns"
        SalReturn.blnRGARequest = False
        SalReturn.Show()
        Me.Cursor = Cursors.Default
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' The three goods receipt handlers leave the cursor unchanged while the child loads, unlike
    ''' the order and pack list handlers.
    ''' </summary>
    Private Sub mnuPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPurchase.Click
        Dim GRNEntry As New FrmPurchase
        GRNEntry.MdiParent = Me
        GRNEntry.gstrTransferMode = "P" ' P Purchase, F factory, T Interdepot transfer
        ' gblnLocalsap is False for purchase and factory receipts and True only for the
        ' inter-depot receipt.
        GRNEntry.gblnLocalsap = False
        GRNEntry.gDocType = "PGRN"
        GRNEntry.strMnuItem = "mnuPurchase"
        GRNEntry.Text = "Goods Reciept Note(Purchase)"
        GRNEntry.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuInterDepot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInterDepot.Click
        Dim GRNEntry As New FrmPurchase
        GRNEntry.MdiParent = Me
        GRNEntry.gstrTransferMode = "T" ' P Purchase, F factory, T Interdepot transfer
        GRNEntry.gDocType = "TGRN"
        GRNEntry.gblnLocalsap = True
        GRNEntry.strMnuItem = "mnuInterDepot"
        GRNEntry.Text = "Goods Reciept Note(Inter Depot)"
        GRNEntry.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuFactory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFactory.Click
        Dim GRNEntry As New FrmPurchase
        GRNEntry.MdiParent = Me
        GRNEntry.gstrTransferMode = "F" ' P Purchase, F factory, T Interdepot transfer
        GRNEntry.gblnLocalsap = False
        GRNEntry.gDocType = "FGRN"
        GRNEntry.strMnuItem = "mnuFactory"
        GRNEntry.Text = "Goods Reciept Note(Factory)"
        GRNEntry.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    ''' <summary>
    ''' Each stock adjustment handler opens a new FrmSam; its approval flag is reread from
    ''' IbisParameters.xml on every click, while menu visibility was fixed once at load.
    ''' </summary>
    Private Sub mnuShortage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentShortage.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        ' Each adjustment kind passes its own document type, reason and type codes; keep these in
        ' step with the matching ApprovalRequiredForSam key.
        StockAdjustment.mstrdoctype = "SAMH"
        StockAdjustment.mstrSamReason = "A000002"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Shortage")
        StockAdjustment.strMnuItem = "mnuSamDocumentShortage"
        StockAdjustment.Text = "Stock Adjustment Document(Shortage)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuExcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentExcess.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        StockAdjustment.mstrdoctype = "SAMX"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mstrSamReason = "A000003"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Excess")
        StockAdjustment.strMnuItem = "mnuSamDocumentExcess"
        StockAdjustment.Text = "Stock Adjustment Document(Excess)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuBreakage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentBreakage.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        StockAdjustment.mstrdoctype = "SAMD"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mstrSamReason = "A000005"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Breakage")
        StockAdjustment.strMnuItem = "mnuSamDocumentBreakage"
        StockAdjustment.Text = "Stock Adjustment Document(Breakage)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentSample.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        StockAdjustment.mstrdoctype = "SAMS"
        StockAdjustment.mstrSamType = "A"
        StockAdjustment.mstrSamReason = "A000001"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Sample")
        StockAdjustment.strMnuItem = "mnuSamDocumentSample"
        StockAdjustment.Text = "Stock Adjustment Document(Sample)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub
    Private Sub mnuExpiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamDocumentExpiry.Click
        Dim StockAdjustment As New FrmSam
        StockAdjustment.MdiParent = Me
        ' Expiry is the only kind with type E and no mstrSamReason assigned, so FrmSam keeps
        ' whatever value that field already holds.
        StockAdjustment.mstrdoctype = "SAME"
        StockAdjustment.mstrSamType = "E"
        StockAdjustment.mblnApprovalRequiredForSam = CheckApprovalRequiredForSam("Expiry")
        StockAdjustment.strMnuItem = "mnuSamDocumentExpiry"
        StockAdjustment.Text = "Stock Adjustment Document(Expiry)"
        StockAdjustment.Show()
        Call Main.disableMenus(sender, Me)
    End Sub

End Class

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form



    Private Sub mnuIntransitImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntransitImport.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmIntransit As New FrmIntransitImport
        frmIntransit.MdiParent = Me
        frmIntransit.strMnuItem = "mnuIntransitImport"
        frmIntransit.Text = "Intransit Data Import"
        frmIntransit.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub



    ''' <summary>
    ''' This is the credit note price-difference request for institutions. gblnCN True is paired
    ''' with the C-prefixed reason code C000017, and gblnCNDNRequest is set as well. All flags are
    ''' assigned before Show. This handler changes no cursor.
    ''' </summary>
    Private Sub mnuCNPDRequestInsti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPDRequestInsti.Click
        Dim frmCrde As New FrmCRDE_InstNew

        frmCrde.MdiParent = Me
        frmCrde.gstrCDReasonType = "C000017"
        frmCrde.gblnCN = True
        frmCrde.strMnuItem = "mnuCNPDRequestInsti"
        frmCrde.Text = "Credit Note(Price Difference Request Institution(NEW))"
        frmCrde.gblnCNDNRequest = True
        frmCrde.Show()

        Call disableMenus(sender, Me)
    End Sub

    ''' <summary>
    ''' This uses the same form class, reason code C000017 and gblnCN as the request handler above,
    ''' but it leaves gblnCNDNRequest unassigned and passes its own menu key and caption.
    ''' </summary>
    Private Sub mnuCNPriceDiffInsti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPriceDiffInsti.Click
        Dim FrmCRDENEW As New FrmCRDE_InstNew
        FrmCRDENEW.MdiParent = Me
        FrmCRDENEW.gstrCDReasonType = "C000017"
        FrmCRDENEW.gblnCN = True


        FrmCRDENEW.strMnuItem = "mnuCNPriceDiffInsti"
        FrmCRDENEW.Text = "Credit Note(Price Difference Institution(NEW))"


        FrmCRDENEW.gblnCN = True
        FrmCRDENEW.Show()
    End Sub



















    ''' <summary>
    ''' No-tax entry uses frmOrderEntryNew, which receives document type and sub-type through
    ''' mstrDocType and mstrDocSubType and has no TranType assigned. Sub-type NT is repeated by the
    ''' no-tax packlist and process handlers below.
    ''' </summary>
    Private Sub mnuNoTaxSalesOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNoTaxSalesOrder.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmEntry As New frmOrderEntryNew
        frmEntry.MdiParent = Me
        frmEntry.mstrDocType = "SOIN"
        frmEntry.mstrDocSubType = "NT"
        frmEntry.mstrMnuItem = "mnuNoTaxSalesOrder"
        frmEntry.Text = "Order Entry (No Tax Invoice)"
        frmEntry.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub



    ''' <summary>
    ''' Retail invoice opens FrmQuickInvoice with the key mnuQuickSales rather than this handler's
    ''' own item name. The retail process handler below uses sub-type RT.
    ''' </summary>
    Private Sub mnuRetailInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRetailInvoice.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmQuickInv As New FrmQuickInvoice
        frmQuickInv.MdiParent = Me
        frmQuickInv.strMnuItem = "mnuQuickSales"
        frmQuickInv.Text = "RetailSales Invoice"
        frmQuickInv.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub


    ''' <summary>
    ''' The OS-VAT screen is given only a key and caption before Show.
    ''' </summary>
    Private Sub mnuOSVAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOSVAT.Click
        Me.Cursor = Cursors.AppStarting
        Dim frmOSVatHeld As New FrmOSVat
        frmOSVatHeld.MdiParent = Me
        frmOSVatHeld.strMnuItem = "mnuOSVAT"
        frmOSVatHeld.Text = "OS-VAT with Held"
        frmOSVatHeld.Show()
        Me.Cursor = Cursors.Default
        Call disableMenus(sender, Me)
    End Sub




    ''' <summary>
    ''' Job work service invoice reuses the credit and debit note form with the D-prefixed reason
    ''' code D000099, gblnJobWorkInvoice True and sub-type JI. Unlike the miscellaneous handlers, it
    ''' does not assign gblnCN, so that flag keeps whatever value the form gives it.
    ''' </summary>
    Private Sub mnuJobWorkServiceInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJobWorkServiceInvoice.Click
        Dim frmDN As New FrmCNDN
        frmDN.MdiParent = Me
        frmDN.gstrCDReasonType = "D000099"

        frmDN.gblnJobWorkInvoice = True

        frmDN.gstrSubTranType = "JI"
        frmDN.strMnuItem = "mnuJobWorkServiceInvoice"
        frmDN.Text = "Debit Note(Job Work Service Invoice)"
        frmDN.Show()
        Call disableMenus(sender, Me)
    End Sub



    ''' <summary>
    ''' The four miscellaneous handlers pair the reason code with gblnCN: C000001 goes with True for
    ''' credit notes and D000001 with False for debit notes. Sub-type GS is used for direct notes
    ''' and GA for requests, and only the GA handlers also set gblnCNDNRequest True.
    ''' </summary>
    Private Sub mnuTaxCNMiscellaneous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxCNMiscellaneous.Click
        Dim frmCN As New FrmCNDN
        frmCN.MdiParent = Me
        frmCN.gstrCDReasonType = "C000001"
        frmCN.gblnCN = True

        frmCN.gstrSubTranType = "GS"
        frmCN.strMnuItem = "mnuTaxCNMiscellaneous"
        frmCN.Text = "Credit Note(Miscelleanous With Tax)"
        frmCN.Show()
        Call disableMenus(sender, Me)
    End Sub

    Private Sub mnuTaxDNMiscellaneousD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxDNMiscellaneousD.Click
        Dim frmDN As New FrmCNDN
        frmDN.MdiParent = Me
        frmDN.gstrCDReasonType = "D000001"
        frmDN.gblnCN = False

        frmDN.gstrSubTranType = "GS"
        frmDN.strMnuItem = "mnuTaxDNMiscellaneousD"
        frmDN.Text = "Debit Note(Miscelleanous With Tax)"
        frmDN.Show()
        Call disableMenus(sender, Me)
    End Sub

    ''' <summary>
    ''' This uses the same reason code and flag as the direct credit note above, with sub-type GA
    ''' and the request flag.
    ''' </summary>
    Private Sub mnuTaxMiscCNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxMiscCNRequest.Click
        Dim frmCN As New FrmCNDN
        frmCN.MdiParent = Me
        frmCN.gstrCDReasonType = "C000001"
        frmCN.gblnCN = True

        frmCN.gstrSubTranType = "GA"
        frmCN.strMnuItem = "mnuTaxMiscCNRequest"
        frmCN.Text = "Credit Note(Miscelleanous Request With Tax)"
        frmCN.gblnCNDNRequest = True
        frmCN.Show()
        Call disableMenus(sender, Me)
    End Sub

    ''' <summary>
    ''' This is the debit counterpart of the request above: D000001, gblnCN False, sub-type GA and
    ''' gblnCNDNRequest True.
    ''' </summary>
    Private Sub mnuTaxMiscDNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaxMiscDNRequest.Click
        Dim frmDN As New FrmCNDN
        frmDN.MdiParent = Me
        frmDN.gstrCDReasonType = "D000001"
        frmDN.gblnCN = False

        frmDN.gstrSubTranType = "GA"
        frmDN.strMnuItem = "mnuTaxMiscDNRequest"
        frmDN.Text = "Debit Note(Miscelleanous Request With Tax)"
        frmDN.gblnCNDNRequest = True
        frmDN.Show()
        Call disableMenus(sender, Me)
    End Sub

    ''' <summary>
    ''' Claim settlement uses its own form, with document type DBNT and sub-type CS. Like the credit
    ''' and debit note handlers, it changes no cursor.
    ''' </summary>
    Private Sub mnuDNClaimSettlement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDNClaimSettlement.Click
        Dim frmClmStld As New FrmClaimSettlement
        frmClmStld.MdiParent = Me
        frmClmStld.mstrDocType = "DBNT"
        frmClmStld.gstrSubTranType = "CS"
        frmClmStld.strMnuItem = "mnuDNClaimSettlement"
        frmClmStld.Text = "Debit Note(Claim Settlement)"
        frmClmStld.Show()
        Call disableMenus(sender, Me)
    End Sub

End Class

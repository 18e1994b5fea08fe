Imports CALDEMEX.ModGlobal
Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

#Region "Event Declarations"


#Region "Sales"
#Region "Sam Entry"

#Region "Expiry"
    Private Sub mnuSamEntryExpiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryExpiry.Click
        ' CheckApprovalRequiredForSam is asked with a plain key for each adjustment kind. On False
        ' the handler stops before any form exists and directs the user to the document screens
        ' instead.
        If CheckApprovalRequiredForSam("Expiry") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        ' The same FrmSam class serves every adjustment entry menu. Only the document type,
        ' adjustment type, optional reason code, menu name and title set here tell one instance
        ' from another.
        Dim frm As New FrmSam
        frm.MdiParent = Me
        ' No mstrSamReason is set for this kind, so the form keeps its own starting value for it.
        ' Batch transfer and stand alone entries below do the same.
        frm.mstrdoctype = "SAME"
        frm.mstrSamType = "E"
        ' Both approval flags are True on every handler guarded by the approval check. The
        ' return-to-replacement handler further down opens FrmSam with both set to False.
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        ' strMnuItem hands the child the name of the menu item that opened it.
        frm.strMnuItem = "mnuSamEntryExpiry"
        frm.Text = "Stock Adjustment Entry(Expiry)"
        frm.Show()
        ' disableMenus receives the clicked item as sender together with this window, and runs
        ' only after Show has returned.
        disableMenus(sender, Me)
    End Sub
#End Region
#Region "Shortage"
    Private Sub mnuSamEntryShortage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryShortage.Click
        If CheckApprovalRequiredForSam("Shortage") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMH"
        ' Shortage, excess, sample and breakage all use adjustment type A. They are told apart by
        ' document type and reason code: SAMH with A000002 here, SAMX with A000003 for excess,
        ' SAMS with A000001 for sample, SAMD with A000005 for breakage.
        frm.mstrSamReason = "A000002"
        frm.mstrSamType = "A"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryShortage"
        frm.Text = "Stock Adjustment Entry(Shortage)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region
#Region "Excess"
    Private Sub mnuSamEntryExcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryExcess.Click
        If CheckApprovalRequiredForSam("Excess") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMX"
        frm.mstrSamType = "A"
        frm.mstrSamReason = "A000003"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryExcess"
        frm.Text = "Stock Adjustment Entry(Excess)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region
#Region "Sample"
    Private Sub mnuSamEntrySample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntrySample.Click
        If CheckApprovalRequiredForSam("Sample") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMS"
        frm.mstrSamType = "A"
        frm.mstrSamReason = "A000001"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntrySample"
        frm.Text = "Stock Adjustment Entry(Sample)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region
#Region "Breakage"
    Private Sub mnuSamEntryBreakage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryBreakage.Click
        If CheckApprovalRequiredForSam("Breakage") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMD"
        frm.mstrSamType = "A"
        frm.mstrSamReason = "A000005"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryBreakage"
        frm.Text = "Stock Adjustment Entry(Breakage)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region

#Region "Batch Transfer"
    Private Sub mnuSamEntryBatchTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSamEntryBatchTransfer.Click
        If CheckApprovalRequiredForSam("BatchTransfer") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMB"
        ' Batch transfer uses its own adjustment type B and no reason code.
        frm.mstrSamType = "B"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuSamEntryBatchTransfer"
        frm.Text = "Stock Adjustment Entry(Batch Transfer)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region
#Region "Stand Alone FRC Entry"
    Private Sub mnuFrcEntrySA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFrcEntrySA.Click
        If CheckApprovalRequiredForSam("StandAloneFRC") = False Then
            MsgBox("Cannot Load Entry Form as this SAM does not require approval. Please use Sam Documents Instead")
            Exit Sub
        End If
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMF"
        ' Stand alone entry uses adjustment type F, document type SAMF and no reason code.
        frm.mstrSamType = "F"
        frm.mblnApprovalEntry = True
        frm.mblnApprovalRequiredForSam = True
        frm.strMnuItem = "mnuFrcEntrySA"
        frm.Text = "Stock Adjustment Entry(Stand Alone FRC)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region
#End Region



    Private Sub mnuIssueToScrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIssueToScrap.Click
        Dim frm As New frmIssueToScrap
        frm.MdiParent = Me
        frm.TranType = "I"
        frm.strMnuItem = "mnuIssueToScrap"
        frm.Text = "Issue To Scrap"
        frm.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuRGAFrc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRGAFrc.Click
        ' This FrmSam entry skips CheckApprovalRequiredForSam entirely. It sets both approval
        ' flags False, with document type SAMR and adjustment type G.
        Dim frm As New FrmSam
        frm.MdiParent = Me
        frm.mstrdoctype = "SAMR"
        frm.mstrSamType = "G"
        frm.mblnApprovalEntry = False
        frm.mblnApprovalRequiredForSam = False
        frm.strMnuItem = "mnuRGAFrc"
        frm.Text = "Sales Return To Free Replacement"
        frm.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub MnuPurchaseReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPurchaseReturn.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmPurchaseReturn
        frm.MdiParent = Me
        frm.strMnuItem = "MnuPurchaseReturn"
        frm.Text = "Purchase Returns"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub

    Private Sub MnuSchemeDisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSchemeDisc.Click
        ' FrmCRDE is also opened by mnuCNPriceDiff with a different reason code. The reason code
        ' and gblnCN are the only fields that separate the two screens.
        Dim frm As New FrmCRDE
        frm.MdiParent = Me
        frm.gstrCDReasonType = "C000005" 'scheme disc
        frm.gblnCN = True
        frm.strMnuItem = "MnuSchemeDisc"
        frm.Text = "Credit Note(Scheme Discount)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub MnuFrcLrUpdation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFrcLrUpdation.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmFRCLrUpdate
        frm.MdiParent = Me
        frm.strMnuItem = "MnuFrcLrUpdation"
        frm.Text = "Order Process (FRC)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuIssueToLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIssueToLocation.Click
        Dim frm As New frmIssueToScrap
        frm.MdiParent = Me
        frm.TranType = "L"
        frm.strMnuItem = "mnuIssueToLocation"
        frm.Text = "Nonsalable Stock Transfer"
        frm.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuIssueReceived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIssueReceived.Click
        Dim frm As New frmIssueToScrap
        frm.MdiParent = Me
        frm.TranType = "R"
        frm.strMnuItem = "mnuIssueReceived"
        frm.Text = "Nonsalable Stock Receipts"
        frm.Show()
        disableMenus(sender, Me)
    End Sub





    Private Sub mnuBankReco_Click_(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBankReco.Click
        Cursor = Cursors.AppStarting
        Dim frm As New frmBankReco
        frm.MdiParent = Me
        frm.strMnuItem = "mnuBankReco"
        frm.Text = "Bank Reco"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuBPProperCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBPProperCheques.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmBankPayments
        ' Payment mode is fixed by two codes, BP with C. The intransit receipts handler below uses
        ' BR with T on FrmBankReceipts.
        frm.gstrBankRP = "BP"
        frm.gstrBC_PC_DD = "C"
        frm.MdiParent = Me
        frm.strMnuItem = "mnuBPProperCheques"
        frm.Text = "Bank Payments"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub


    Private Sub mnuJV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJV.Click
        Cursor = Cursors.AppStarting
        ' The journal entry screen keeps its own title, since no Text is set here. The pay-in
        ' slip, post-dated cheque and deposit screens below do the same.
        Dim frm As New FrmJournalEntry
        frm.MdiParent = Me
        frm.strMnuItem = "mnuJV"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuPayinSlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPayinSlip.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmGeneratePayinslipNo
        frm.MdiParent = Me
        frm.strMnuItem = "mnuPayinSlip"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub


#Region "Cash Memo"
    Private Sub mnuCMOrderEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCMOrderEntry.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmOrderEntry
        frm.MdiParent = Me
        frm.TranType = "INV"
        ' Order entry and pack list both use sub type CM and document type SOCM for cash memos.
        frm.gstrSubTranType = "CM"
        frm.gstrDocType = "SOCM"
        frm.strMnuItem = "mnuCMOrderEntry"
        frm.Text = "Order Entry(Invoice-CashMemo)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub


    Private Sub mnuCMOrderProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCMOrderProcess.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmOrderProcess
        frm.MdiParent = Me
        frm.TranType = "INV"
        ' Order process uses sub type IC and sets no document type, unlike the other two cash memo
        ' screens.
        frm.gstrSubTranType = "IC"
        frm.strMnuItem = "mnuCMOrderProcess"
        frm.Text = "Order Process(Invoice-CashMemo)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
#End Region
    Private Sub mnuSchemeEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSchemeEntry.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmSchemeMaster
        frm.MdiParent = Me
        frm.strMnuItem = "mnuSchemeEntry"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuDivisionTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDivisionTransfer.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmDivisionTransfer
        frm.MdiParent = Me
        frm.strMnuItem = "mnuDivisionTransfer"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub

#Region "Credit Note"

    Private Sub mnuCNPriceDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNPriceDiff.Click
        Dim frm As New FrmCRDE
        frm.MdiParent = Me
        ' The same FrmCRDE credit-note form as the scheme discount menu, distinguished only by
        ' this reason code and title.
        frm.gstrCDReasonType = "C000017"
        frm.gblnCN = True
        frm.strMnuItem = "mnuCNPriceDiff"
        frm.Text = "Credit Note(Price Difference)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region
#Region "Non Salable"

    Private Sub mnuNonSaleableSTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNonSaleableSTN.Click
        Dim frm As New FrmNonSaleableSTN
        frm.MdiParent = Me
        ' FrmNonSaleableSTN uses L for transfer and R for receipt, the same letters
        ' frmIssueToScrap receives from its own menus.
        frm.TranType = "L"
        frm.strMnuItem = "mnuNonSaleableSTN"
        frm.Text = "Nonsalable Stock Transfer"
        frm.Show()
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuNonSaleableGRN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNonSaleableGRN.Click
        Dim frm As New FrmNonSaleableSTN
        frm.MdiParent = Me
        frm.TranType = "R"
        frm.strMnuItem = "mnuNonSaleableGRN"
        frm.Text = "Nonsalable Stock Receipt"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#End Region

    Private Sub mnuIntransitCheques_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntransitCheques.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmBankReceipts
        frm.MdiParent = Me
        frm.gstrBankRP = "BR"
        ' The same T code selects intransit cheques in FrmBankReceipts, with BR as the receipt
        ' side.
        frm.gstrBC_PC_DD = "T"
        frm.strMnuItem = "mnuIntransitCheques"
        frm.Text = "Bank Reciepts(Intransit Cheques)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuCNDNApproval_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCNDNApproval.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmOrderApproval
        frm.MdiParent = Me
        ' FrmOrderApproval takes its document family from mstrDocType, here CNDN, covering both
        ' credit and debit notes.
        frm.mstrDocType = "CNDN"
        frm.strMnuItem = "mnuCNDNApproval"
        frm.Text = "Approval(Credit/Debit Note)"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub
#End Region
    Private Sub mnuMiscCNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscCNRequest.Click
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        ' The request variant also sets sub type CA and gblnCNDNRequest True.
        frm.gstrCDReasonType = "C000001"
        frm.gblnCN = True
        frm.gstrSubTranType = "CA"
        frm.strMnuItem = "mnuMiscCNRequest"
        frm.Text = "Credit Note(Miscelleanous Request With No Tax)"
        frm.gblnCNDNRequest = True
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMiscCNDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        ' Same form and reason code as the request handler above. gstrSubTranType and
        ' gblnCNDNRequest are not set, so FrmCNDN keeps its own starting values for them.
        frm.gstrCDReasonType = "C000001"
        frm.gblnCN = True
        ' The menu name passed is mnuCNMiscellaneous, not the name of this handler.
        frm.strMnuItem = "mnuCNMiscellaneous"
        frm.Text = "Credit Note(Miscelleanous)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMiscDNRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMiscDNRequest.Click
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        ' gblnCN False puts FrmCNDN on the debit side. Sub type DA mirrors CA on the credit
        ' request.
        frm.gstrCDReasonType = "D000001"
        frm.gblnCN = False
        frm.gstrSubTranType = "DA"
        frm.strMnuItem = "mnuMiscDNRequest"
        frm.Text = "Debit Note(Miscelleanous Request With No Tax)"
        frm.gblnCNDNRequest = True
        frm.Show()
        disableMenus(sender, Me)
    End Sub
    Private Sub mnuMiscDNDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New FrmCNDN
        frm.MdiParent = Me
        frm.gstrCDReasonType = "D000001"
        frm.gblnCN = False
        ' The debit document variant passes mnuDNMiscellaneousD as its menu name and, like the
        ' credit one, leaves the request fields unset.
        frm.strMnuItem = "mnuDNMiscellaneousD"
        frm.Text = "Debit Note(Miscelleanous)"
        frm.Show()
        disableMenus(sender, Me)
    End Sub
#Region "Retail Sale"
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor = Cursors.AppStarting
        Dim frm As New FrmRetailOrderEntry
        frm.MdiParent = Me
        ' This opens the same retail order form as mnuRetailSales, but passes mnuRetailSaleOrder
        ' as its menu name and makes no disableMenus call.
        frm.strMnuItem = "mnuRetailSaleOrder"
        frm.Text = "(Sales)"
        frm.Show()
        Cursor = Cursors.Default
    End Sub
    Private Sub mnuRetailSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRetailSales.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmRetailOrderEntry
        frm.MdiParent = Me
        ' Both retail handlers title the form (Sales). Only the menu name and the disableMenus
        ' call differ.
        frm.strMnuItem = "mnuRetailSales"
        frm.Text = "(Sales)"
        frm.Show()
        disableMenus(sender, Me)
        Cursor = Cursors.Default
    End Sub
#End Region



    Private Sub MnuMultipleScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMultipleScheme.Click
        Cursor = Cursors.AppStarting
        Dim frm As New FrmMultiSchemeMaster
        frm.MdiParent = Me
        frm.strMnuItem = "MnuMultipleScheme"
        frm.Text = "Multiple Scheme Master"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub

    Private Sub mnuQuickSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuickSales.Click
        Cursor = Cursors.AppStarting
        ' FrmQuickInvoice gets only a menu name and title; nothing else is configured before Show.
        Dim frm As New FrmQuickInvoice
        frm.MdiParent = Me
        frm.strMnuItem = "mnuQuickSales"
        frm.Text = "RetailSales Invoice"
        frm.Show()
        Cursor = Cursors.Default
        disableMenus(sender, Me)
    End Sub



#End Region

End Class

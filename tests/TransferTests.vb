' One theory runs twice: ST sends to a location in the depot's own state through the
' stock-transfer screens, and GS sends to another state through the STN screens; only the state
' written into MBDP and the forms used differ. Control passes through four stages in order: order
' entry at the Pune depot, pack-list allocation with Invoice posting an ST document, the order
' process printing it, and then a login at Mumbai whose inter-depot GRN receives it by document
' number. Each stage reads its result back from the database before the next stage starts, and
' several assertions pass Ui.Messages as failure text so that a failing step shows what the forms
' reported.
Imports CALDEMEX

''' <summary>Stock transfers: order, pack list, order process and the receiving location's inter-depot GRN.</summary>
<Collection("UI")>
Public Class TransferTests

    Public Sub New()
        Ui.NewDatabase()
        ' Each run also gets a new print folder, since the order process prints and the printed
        ' text is checked.
        Ui.NewPrintFolder()
    End Sub

    ''' <summary>
    ''' The depot sends two products to another location (ST: a location of its state, from the stock
    ''' transfer screens; GS: of another state, from the STN screens): the order, packed and posted
    ''' as a transfer, printed by the order process, is received by that location's inter-depot GRN.
    ''' </summary>
    <Theory>
    <InlineData("ST", "MH")>
    <InlineData("GS", "GA")>
    Public Sub TransferOrderIsPackedProcessedAndReceived(ByVal strSub As String, ByVal strState As String)
        ' The theory's state argument decides whether MBDP lies in the same state as the sending
        ' depot or in another one.
        Exec("UPDATE SndHoLocation SET LOC_STATE = ? WHERE LOC_ID = 'MBDP'", strState)
        ' Setting every Pune batch to 100 units leaves enough stock to allocate the 10 and 4 units
        ' ordered.
        Exec("UPDATE SndBatch SET QTY = 100 WHERE LOC_ID = 'PNDP'")
        Ui.LoginAtDepot()
        Dim blnSt As Boolean = (strSub = "ST")

        ' Order entry, as mnuTrfOrder / mnuSTNGSOrderEntry open it.
        Dim frmOrd As New FrmOrderEntry With {.TranType = If(blnSt, "STN", "INV"), .gstrSubTranType = strSub, .gstrDocType = If(blnSt, "SOST", "SOIN"), .strMnuItem = If(blnSt, "mnuTrfOrder", "mnuSTNOrder"), .Text = If(blnSt, "Order Entry(Stock Transfer)", "Order Entry(New Stock Transfer Note)")}
        frmOrd.Show()
        Ui.Pump()
        frmOrd.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frmOrd.CmbCustName, "MUMBAI DEPOT")
        frmOrd.CmdGetProducts.PerformClick()
        ' The grid's current cell is placed before the products are entered.
        frmOrd.grdOrder.Row = 1
        frmOrd.grdOrder.Col = 4
        Ui.Pump()
        For Each strLine As String() In {New String() {"PARACETAMOL 500MG TAB", "10"}, New String() {"AMOXYCILLIN 250MG CAP", "4"}}
            Ui.Pick(frmOrd.CmbProduct, strLine(0))
            frmOrd.TxtQty.Text = strLine(1)
            ' Enter on the special-price field adds the product line to the order.
            Raise(frmOrd.TxtSpPrice, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Ui.Pump()
        Next
        Ui.Answer("Yes")
        frmOrd.CmdSave.PerformClick()
        Ui.Pump()
        Dim drOrd As DataRowCollection = Rows("SELECT COMP_DOC_ID, DOC_NO, ACC_ID FROM SndSalesOrder WHERE LOC_ID = 'PNDP'")
        Assert.True(1 = drOrd.Count, String.Join(" | ", Ui.Messages))
        ' The account id of MUMBAI DEPOT filters the pack list, document and GRN queries that
        ' follow.
        Dim strAcc As String = CStr(drOrd(0)("ACC_ID"))
        frmOrd.Close()

        ' Pack list: the receiving location and its order are listed, the allocation saves, Invoice posts the transfer.
        If blnSt Then
            Dim frm As New FrmPackList With {.TranType = "STN", .gstrSubTranType = "ST", .gstrDocType = "SOST", .strMnuItem = "mnuTrfPackList", .Text = "Packlist (Stock Transfer)"}
            frm.Show()
            Ui.Pump()
            frm.sstab.SelectedTab = frm.OrderPackList
            Ui.Pump()
            Ui.Pick(frm.CmbOrdCustName, "MUMBAI DEPOT")
            Ui.Pump()
            Ui.Pick(frm.CmbOrderNo, CStr(drOrd(0)("DOC_NO")))
            frm.cmdViewOrder.PerformClick()
            Ui.Pump()
            Ui.Answer("Yes")
            frm.CmdAllocate.PerformClick()
            Ui.Pump()
            ' There are two detail lines, one for each ordered product.
            Assert.Equal(2, Rows("SELECT * FROM SndPackListDetail d JOIN SndPackList p ON p.PKL_ID = d.PKL_ID WHERE p.ACC_ID = ?", strAcc).Count)
            frm.sstab.SelectedTab = frm.PackListInvoice
            Ui.Pump()
            Ui.Pick(frm.cmbPklCustName, "MUMBAI DEPOT")
            Ui.Pump()
            ' Pack list number 1 is the first one made in the new database.
            Ui.Pick(frm.CmbPklNo, "1")
            frm.CmdViewPkl.PerformClick()
            Ui.Pump()
            frm.CmdInvoice.PerformClick()
            Ui.Pump()
            frm.Close()
        Else
            Dim frm As New frmPacklistNew With {.mstrDocType = "ININ", .gstrSubTranType = "GS", .mstrMnuItem = "mnuSalePacklist", .Text = "Packlist (STN)"}
            frm.Show()
            Ui.Pump()
            frm.cmbOrderAccName.SelectedValue = strAcc
            Ui.Pump()
            Assert.Equal("MUMBAI DEPOT", frm.cmbOrderAccName.Text)
            frm.cmbOrderNo.SelectedValue = drOrd(0)("COMP_DOC_ID")
            frm.cmdViewOrder.PerformClick()
            Ui.Pump()
            Ui.Answer("Yes")
            frm.CmdAllocate.PerformClick()
            Ui.Pump()
            Assert.Equal(2, Rows("SELECT * FROM SndPackListDetail d JOIN SndPackList p ON p.PKL_ID = d.PKL_ID WHERE p.ACC_ID = ?", strAcc).Count)
            frm.tabPackList.SelectedTab = frm.tpPklInv
            Ui.Pump()
            frm.cmbPklAccName.SelectedValue = strAcc
            Ui.Pump()
            frm.cmbPklNo.SelectedIndex = 0
            frm.CmdViewPkl.PerformClick()
            Ui.Pump()
            frm.CmdInvoice.PerformClick()
            Ui.Pump()
            frm.Close()
        End If
        ' Both branches must post exactly one ST document for the account.
        Dim drDoc As DataRowCollection = Rows("SELECT DOC_ID, USER_DOC_NO, DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'ST' AND ACC_ID = ?", strAcc)
        Assert.True(1 = drDoc.Count, String.Join(" | ", Ui.Messages))

        ' Order process (mnuOrderProcessSTN / mnuSTNOrderProcess): the transfer is listed and printed.
        Dim frmOp As New FrmOrderProcess With {.TranType = If(blnSt, "STN", "INV"), .gstrSubTranType = strSub, .strMnuItem = If(blnSt, "mnuOrderProcessSTN", "mnuOrderProcessINV"), .Text = If(blnSt, "Order Process(Stock Transfer)", "Order Process(STN)")}
        frmOp.Show()
        Ui.Pump()
        Ui.Pick(frmOp.CmbLob, "PHARMA")
        Raise(frmOp.CmbLob, "OnValidated")
        Ui.Pick(frmOp.CmbCustName, "MUMBAI DEPOT")
        Ui.Pump()
        frmOp.CmdView.PerformClick()
        Ui.Pump()
        ' Two rows are the header plus the single transfer; setting column 34 to Y marks that
        ' transfer for printing.
        Assert.True(2 = frmOp.FgrInvoice.Rows, String.Join(" | ", Ui.Messages))
        Assert.Equal("MUMBAI DEPOT", frmOp.FgrInvoice.TextMatrix(1, 4))
        frmOp.FgrInvoice.TextMatrix(1, 34) = "Y"
        frmOp.CmdPrint.PerformClick()
        Ui.Pump()
        Dim strText As String = Ui.Printed()
        Assert.Contains("MUMBAI DEPOT", strText)
        ' Each amount is quantity × rate: 4 × 56 = 224 and 10 × 35 = 350.
        Assert.Contains("AMOXYCILLIN 250MG CAP        10X10  AB001      12/27       4     56.00      224.00", strText)   ' the order's transfer rates
        Assert.Contains("PARACETAMOL 500MG TAB        10X10  PB001      12/28      10     35.00      350.00", strText)
        ' The printed net value of 627 must match the DOC_AMT of the GRN checked below.
        Assert.Contains("Net Value       :         627.00", strText)
        frmOp.Close()

        ' The receiving location's inter-depot GRN finds the transfer by its number and takes it into stock.
        Ui.Login("mumbai123", "MUMBAI DEPOT", "MUMBAI")
        Dim frmGrn As New FrmPurchase With {.gstrTransferMode = "T", .gDocType = "TGRN", .gblnLocalsap = True, .strMnuItem = "mnuInterDepot", .Text = "Goods Reciept Note(Inter Depot)"}
        frmGrn.Show()
        Ui.Pump()
        frmGrn.cmdAdd.PerformClick()
        Ui.Pump()
        ' The GRN finds the transfer by the user document number of the posted ST document.
        frmGrn.txtRefNo.Text = CStr(drDoc(0)("USER_DOC_NO"))
        frmGrn.cmdView.PerformClick()
        Ui.Pump()
        ' The transfer's source location shows as PUNE DEPOT.
        Assert.Equal("PUNE DEPOT", frmGrn.cmbSource.Text)
        frmGrn.txtLrNo.Text = "LR-36"
        frmGrn.txtTransporter.Text = "SAFE CARRIERS"
        Ui.Answer("Yes")
        frmGrn.CmdSave.PerformClick()
        Ui.Pump()
        Assert.True(Ui.Messages.Exists(Function(m) m.StartsWith("GRN No. 1 Saved Successfully")), String.Join(" | ", Ui.Messages))
        ' The GRN is stored at MBDP against account LPNDP with the same 627 as the printed net
        ' value.
        Assert.Equal(627.0, CDbl(Rows("SELECT DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'TGRN' AND LOC_ID = 'MBDP' AND ACC_ID = 'LPNDP'")(0)(0)))
        ' Mumbai's batches hold exactly the quantities sent: 10 of PB001 and 4 of AB001.
        Assert.Equal(10.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'MBDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Assert.Equal(4.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'MBDP' AND BATCH_ID = 'AB001'")(0)(0)))
        frmGrn.Close()
    End Sub

End Class

' Drives the pack-list screens end to end against a fresh database for each test. SeedOrder writes
' a customer, two stocked batches with state rates and a pending sales order. The tests then
' allocate that order into a pack list, turn the pack list into an invoice or a stock transfer
' note, reverse it, or use the free-product allocation dialog on its own. Each test logs in first
' and checks its results both in the forms' grids and messages and in the tables the forms write.
' OpenPackList has to run before Allocate, because allocation works on the order tab of a form
' that is already shown and pumped.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Pack lists: the billing dialog, the free-product dialog, FrmPackList and frmPacklistNew.</summary>
<Collection("UI")>
Public Class PackListTests

    Public Sub New()
        ' xUnit builds a new instance of the class for every test, so each test gets its own
        ' database and no seeded rows or document numbers carry over from another test.
        Ui.NewDatabase()
    End Sub

    ''' <summary>A customer, two batches with stock (100 and 50), and a sales order of both products for the customer.</summary>
    Private Shared Sub SeedOrder()
        ' The customer's STATE_ID MH matches the STATE_ID of both batch rate rows below, and its
        ' TAX_BASE L matches the bill base the billing test passes as pstrBillBase.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, STATE_ID, TRADE_DISC) VALUES ('C0101', 'C01', 'HDOF', 'L01', 'CUS101', 'WELLNESS CHEMISTS', 'D', 'PUNE', 'L', 'MH', 0)")
        ' Stock starts at 100 for B101 and 50 for B202. Later assertions expect 90 for B101 after
        ' 10 are invoiced, 46 after 4 of B202 are invoiced, and 30 after 20 of B202 are
        ' transferred.
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, EXP_DATE, QTY) VALUES ('C01', 'L01', 'HDOF', 'P00001', 'B101', '2028-12-01 00:00:00', 100)")
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, EXP_DATE, QTY) VALUES ('C01', 'L01', 'HDOF', 'P00002', 'B202', '2028-12-01 00:00:00', 50)")
        ' The TRF value on B202 (45) is the rate the stock transfer test expects its note to be
        ' valued at, since that order line carries rate 0.
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, NRP, TRF) VALUES ('C01', 'L01', 'HDOF', 'P00001', 'B101', 'MH', 25, 20, 18)")
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, NRP, TRF) VALUES ('C01', 'L01', 'HDOF', 'P00002', 'B202', 'MH', 60, 50, 45)")
        ' The order is dated the login date, passed as a parameter. Status P is what allocation
        ' changes to E and what reversal restores.
        Exec("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, DOC_DATE, ACC_ID, SO_STATUS) VALUES ('HDOF/SO/000101', 'C01', 'L01', 'HDOF', 'INV', 'SOIN', 'SI', '101', ?, 'C0101', 'P')", gStrLoginDate)
        ' The two lines are 10 of P00001 at 20 and 4 of P00002 at 50, which gives 200 + 200 = 400
        ' gross.
        Exec("INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, FREE_QTY, RATE) VALUES ('HDOF/SO/000101', 1, 'P00001', 'L01', 10, 0, 20)")
        Exec("INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, FREE_QTY, RATE) VALUES ('HDOF/SO/000101', 2, 'P00002', 'L01', 4, 0, 50)")
    End Sub

    ''' <summary>The billing dialog in pack-list mode: it draws the elements of the pack list and OK posts the invoice.</summary>
    <Fact>
    Public Sub Billing_PackList_PostsInvoiceAndStock()
        Ui.Login()
        SeedOrder()
        ' The pack list is written directly rather than allocated through FrmPackList, so this
        ' test reaches the billing dialog alone. Its status P is what posting the invoice must
        ' turn into I.
        Exec("INSERT INTO SndPackList (PKL_ID, COM_ID, LOB_ID, LOC_ID, PKL_NO, PKL_DATE, ACC_ID, SO_ID, TRAN_TYPE, STATUS) VALUES ('HDOFPKL-L01-000001', 'C01', 'L01', 'HDOF', 1, ?, 'C0101', 'HDOF/SO/000101', 'INV', 'P')", gStrLoginDate)
        ' The tax rates of 12% and 5% on the two 200 lines give 24 and 10, which is where the 34
        ' of tax in the expected net comes from.
        Exec("INSERT INTO SndPackListDetail (PKL_ID, LINE_NO, SO_ID, PROD_ID, BATCH_ID, QTY, RATE, TAX_PER) VALUES ('HDOFPKL-L01-000001', 1, 'HDOF/SO/000101', 'P00001', 'B101', 10, 20, 12)")
        Exec("INSERT INTO SndPackListDetail (PKL_ID, LINE_NO, SO_ID, PROD_ID, BATCH_ID, QTY, RATE, TAX_PER) VALUES ('HDOFPKL-L01-000001', 2, 'HDOF/SO/000101', 'P00002', 'B202', 4, 50, 5)")
        ' The parameter file carries the customer, pack list, bill base, document types and total
        ' for the billing dialog. It is written before the form is created so the dialog can find
        ' it when it loads.
        IO.File.WriteAllText(gstrFilePath_IbisParameter & "Invoice.xml", "<Invoice><Invoice StrPklCustID=""C0101"" StrPklID=""HDOFPKL-L01-000001"" StrPklCustBillBase=""L"" strPklCustName=""WELLNESS CHEMISTS"" StrPklLOBID=""L01"" CONST_DOCTYPE_SALESINVOICE=""SOIN"" TRANSTYPE=""INV"" SUBTRANSTYPE=""IN"" TotalAmt=""400"" gstrLocState=""24"" /></Invoice>")
        ' These globals stand in for constructor arguments to the billing dialog and must be set
        ' before Show.
        pstrDocID = "HDOFPKL-L01-000001" : pstrBillBase = "L" : pstrACC_ID = "C0101" : pstrDocNo = "1" : pstrDocType = "PLIN" : pstrDocDesc = "WELLNESS CHEMISTS"
        gstrBillingElementsFor = "PackList"
        Dim frm As New FrmBilling
        frm.TranType = "INV"
        frm.Show()
        Ui.Pump()
        ' 200 + 200 = 400 gross, tax 24 + 10 = 34, net 434
        Assert.Equal("434.00", frm.FgrEle.get_TextMatrix(frm.FgrEle.Rows - 1, frm.pintColNetVal))
        ' Pressing OK posts the invoice. The assertions that follow check the document, its two
        ' detail lines, the batch stock, the stock ledger and the pack list's status.
        frm.CmdOK.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT DOC_ID, DOC_TYPE, DOC_SUB_TYPE, ACC_ID, DOC_AMT, ORDER_NO FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'C0101'")
        Assert.Equal(1, dr.Count)
        Assert.Equal(434.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal("HDOF/SO/000101", dr(0)("ORDER_NO"))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("Invoice No. "))
        Assert.Equal(2, Rows("SELECT * FROM SndDocDetail WHERE DOC_ID = ?", dr(0)("DOC_ID")).Count)
        ' 100 - 10 = 90 remains in B101 once the invoice is posted.
        Assert.Equal(90.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'B101'")(0)(0)))
        ' The invoice's own ledger rows for B202 sum to -4, the four sold. The batch's whole
        ' ledger then sums to 46, four below the 50 seeded.
        Assert.Equal(-4.0, CDbl(Rows("SELECT SUM(QTY) FROM SndStockLedger WHERE BATCH_ID = 'B202' AND DOC_ID = ?", dr(0)("DOC_ID"))(0)(0)))
        Assert.Equal(46.0, CDbl(Rows("SELECT SUM(QTY) FROM SndStockLedger WHERE BATCH_ID = 'B202'")(0)(0)))
        Assert.Equal("I", Rows("SELECT STATUS FROM SndPackList WHERE PKL_ID = 'HDOFPKL-L01-000001'")(0)(0))
    End Sub

    ''' <summary>The free-product dialog with one free product batch row (ordered free 5, available 8), as FrmPackList fills it.</summary>
    Private Shared Function OpenFreeProduct(ByVal strAlloc As String) As FrmInvoiceFreeProduct
        ' The grid's column layout is set up before the form is shown. The single data row is
        ' written only after Show and Pump.
        Dim frm As New FrmInvoiceFreeProduct
        frm.flxSettingLoad()
        frm.Show()
        Ui.Pump()
        With frm.FlxDetails
            .Rows = 2
            .TextMatrix(1, 1) = "L01" : .TextMatrix(1, 2) = "PHARMA" : .TextMatrix(1, 3) = "P00001" : .TextMatrix(1, 4) = "P00002"
            .TextMatrix(1, 5) = "AMOX250" : .TextMatrix(1, 6) = "AMOXYCILLIN 250MG CAP" : .TextMatrix(1, 7) = "B202" : .TextMatrix(1, 10) = "01/12/2028"
            ' Column 11 holds 50, column 12 the ordered free quantity 5 and column 13 the
            ' available 8. An allocation of 9 exceeds the 8 available and is refused, while 5 is
            ' accepted.
            .TextMatrix(1, 11) = "50" : .TextMatrix(1, 12) = "5" : .TextMatrix(1, 13) = "8"
            .Row = 1
        End With
        ' The allocation is put both in the editor and in grid column 14, so both hold the same
        ' value whichever one the Allocate handler reads.
        frm.txtStkAllocate.Text = strAlloc
        frm.FlxDetails.TextMatrix(1, 14) = strAlloc
        Return frm
    End Function

    <Fact>
    Public Sub FreeProduct_AllocatesBatchQuantity()
        Ui.Login()
        Dim frm As FrmInvoiceFreeProduct = OpenFreeProduct("5")
        ' The answer is given before the click because the click itself raises the confirmation.
        Ui.Answer("Yes")
        frm.cmdAllocate.PerformClick()
        Ui.Pump()
        ' A successful allocation sets the flag and leaves one result row carrying batch B202 and
        ' a free quantity of 5.
        Assert.True(frm.blnConvertToPacklist)
        Assert.Equal(1, frm.dsFreeProductDetails.Tables(0).Rows.Count)
        Assert.Equal("B202", frm.dsFreeProductDetails.Tables(0).Rows(0)("BatchID"))
        Assert.Equal(5.0, Val(frm.dsFreeProductDetails.Tables(0).Rows(0)("FreeQty")))
    End Sub

    <Fact>
    Public Sub FreeProduct_MoreThanAvailableIsRefused()
        Ui.Login()
        Dim frm As FrmInvoiceFreeProduct = OpenFreeProduct("9")
        Ui.Answer("Yes")
        frm.cmdAllocate.PerformClick()
        Ui.Pump()
        Assert.Contains("Cannot Allocate Qty More Than Available Qty", Ui.Messages)
        ' After a refusal the result data set is never created, so there is nothing for a caller
        ' to add.
        Assert.Null(frm.dsFreeProductDetails)
    End Sub

    <Fact>
    Public Sub FreeProduct_RefusedAllocationStaysOpenToBeCorrected()
        Ui.Login()
        Dim frm As FrmInvoiceFreeProduct = OpenFreeProduct("9")
        Ui.Answer("Yes")
        frm.cmdAllocate.PerformClick()
        Ui.Pump()
        Assert.Contains("Cannot Allocate Qty More Than Available Qty", Ui.Messages)
        ' The refused dialog stays visible. It closes only after an allocation within the 8
        ' available succeeds, as the last assertion shows.
        Assert.True(frm.Visible)
        ' The correction has to change both the editor and column 14, just as OpenFreeProduct sets
        ' them.
        frm.txtStkAllocate.Text = "5"
        frm.FlxDetails.TextMatrix(1, 14) = "5"
        frm.cmdAllocate.PerformClick()
        Ui.Pump()
        Assert.True(frm.blnConvertToPacklist)
        Assert.Equal(5.0, Val(frm.dsFreeProductDetails.Tables(0).Rows(0)("FreeQty")))
        Assert.False(frm.Visible)
    End Sub

    ''' <summary>Presses OK in the billing dialog once it is shown (modally, by the pack list's Invoice button).</summary>
    Private Shared Sub OkBillingWhenShown()
        ' Call this before clicking CmdInvoice, because the billing dialog opens modally and the
        ' click does not return until it is dismissed.
        WhenShown(Of FrmBilling)(Sub(frm) frm.CmdOK.PerformClick())
    End Sub

    Private Shared Function OpenPackList(ByVal strTranType As String, ByVal strSub As String, ByVal strDocType As String, ByVal strMnu As String, ByVal strText As String) As FrmPackList
        ' The transaction type, sub type, document type and menu item together choose sale or
        ' transfer mode, and all of them are assigned before Show.
        Dim frm As New FrmPackList
        frm.TranType = strTranType
        frm.gstrSubTranType = strSub
        frm.gstrDocType = strDocType
        frm.strMnuItem = strMnu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Allocates the customer's pending order into a pack list.</summary>
    Private Shared Sub Allocate(ByVal frm As FrmPackList, ByVal strCustomer As String, ByVal strOrderNo As String)
        ' Each selection is followed by a pump, so the events raised by one choice settle before
        ' the next control is used.
        frm.sstab.SelectedTab = frm.OrderPackList
        Ui.Pump()
        Ui.Pick(frm.CmbOrdCustName, strCustomer)
        Ui.Pump()
        Ui.Pick(frm.CmbOrderNo, strOrderNo)
        frm.cmdViewOrder.PerformClick()
        Ui.Pump()
        ' The Yes goes in before CmdAllocate because the allocation asks for confirmation when
        ' clicked.
        Ui.Answer("Yes")
        frm.CmdAllocate.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub SalePackList_AllocateThenInvoice()
        Ui.Login()
        SeedOrder()
        Dim frm As FrmPackList = OpenPackList("INV", "SI", "SOIN", "mnuSalePacklist", "Packlist (Invoice)")
        Allocate(frm, "WELLNESS CHEMISTS", "101")
        ' Allocation writes one pack list for the customer with document type PLIN, one detail row
        ' for each of the two order lines, and marks the order E.
        Dim drP As DataRowCollection = Rows("SELECT PKL_ID, STATUS, PKL_DOC_TYPE FROM SndPackList WHERE ACC_ID = 'C0101'")
        ' Joining the messages into the failure text shows why an allocation was refused.
        Assert.True(drP.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("PLIN", drP(0)("PKL_DOC_TYPE"))
        Assert.Equal(2, Rows("SELECT * FROM SndPackListDetail WHERE PKL_ID = ?", drP(0)("PKL_ID")).Count)
        Assert.Equal("E", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE COMP_DOC_ID = 'HDOF/SO/000101'")(0)(0))

        frm.sstab.SelectedTab = frm.PackListInvoice
        Ui.Pump()
        Ui.Pick(frm.cmbPklCustName, "WELLNESS CHEMISTS")
        Ui.Pump()
        Ui.Pick(frm.CmbPklNo, "1")
        frm.CmdViewPkl.PerformClick()
        Ui.Pump()
        ' Three rows are the grid's header plus the pack list's two lines.
        Assert.Equal(3, frm.flxPendingOrders.Rows)
        ' This is registered before CmdInvoice because the billing dialog that the click opens is
        ' modal.
        OkBillingWhenShown()
        frm.CmdInvoice.PerformClick()
        Ui.Pump()
        Dim drI As DataRowCollection = Rows("SELECT DOC_ID, DOC_AMT, DOC_SUB_TYPE FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'C0101'")
        Assert.True(drI.Count = 1, String.Join(" | ", Ui.Messages))
        ' The total is the same 434 as in the direct billing test: 400 gross plus 34 tax.
        Assert.Equal(434.0, CDbl(drI(0)("DOC_AMT")))
        Assert.Equal(90.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'B101'")(0)(0)))
        Assert.Equal("I", Rows("SELECT STATUS FROM SndPackList WHERE ACC_ID = 'C0101'")(0)(0))
    End Sub

    <Fact>
    Public Sub TransferPackList_AllocateThenStn()
        Ui.Login()
        SeedOrder()
        ' The receiving party of a transfer is this location rather than an account row. Its state
        ' MH matches the batch rates.
        Exec("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES ('NS01', 'NASIK DEPOT', 'C01', 'MH')")
        Exec("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, DOC_DATE, ACC_ID, SO_STATUS) VALUES ('HDOF/ST/000201', 'C01', 'L01', 'HDOF', 'STN', 'SOST', 'ST', '201', ?, 'NS01', 'P')", gStrLoginDate)
        ' The order asks for 20 of P00002 at rate 0, and the note is expected to be valued at
        ' B202's TRF of 45 instead.
        Exec("INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, FREE_QTY, RATE) VALUES ('HDOF/ST/000201', 1, 'P00002', 'L01', 20, 0, 0)")
        Dim frm As FrmPackList = OpenPackList("STN", "ST", "SOST", "mnuTrfPackList", "Packlist (Stock Transfer)")
        Allocate(frm, "NASIK DEPOT", "201")
        Assert.Equal("PLST", Rows("SELECT PKL_DOC_TYPE FROM SndPackList WHERE ACC_ID = 'NS01'")(0)(0))
        frm.sstab.SelectedTab = frm.PackListInvoice
        Ui.Pump()
        Ui.Pick(frm.cmbPklCustName, "NASIK DEPOT")
        Ui.Pump()
        Ui.Pick(frm.CmbPklNo, "1")
        frm.CmdViewPkl.PerformClick()
        Ui.Pump()
        frm.CmdInvoice.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT DOC_ID, DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'ST' AND ACC_ID = 'NS01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal(20 * 45 * 1.05, CDbl(dr(0)("DOC_AMT")))      ' transfer rate TRF 45, tax 5%
        ' 50 - 20 = 30 is left in B202 after the transfer.
        Assert.Equal(30.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'B202'")(0)(0)))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("STN No. "))
    End Sub

    <Fact>
    Public Sub PackList_OrderNotPickedSavesNothing()
        Ui.Login()
        SeedOrder()
        Dim frm As FrmPackList = OpenPackList("INV", "SI", "SOIN", "mnuSalePacklist", "Packlist (Invoice)")
        frm.sstab.SelectedTab = frm.OrderPackList
        Ui.Pump()
        Ui.Pick(frm.CmbOrdCustName, "WELLNESS CHEMISTS")
        Ui.Pump()
        ' The view button is enabled by hand, so the click reaches its handler with no order
        ' number picked, which is what produces the message.
        frm.cmdViewOrder.Enabled = True
        frm.cmdViewOrder.PerformClick()
        Ui.Pump()
        Assert.Contains("Order No Does Not Exsit In The List", Ui.Messages)
        ' The refusal writes no pack list at all.
        Assert.Equal(0, Rows("SELECT * FROM SndPackList").Count)
    End Sub

    <Fact>
    Public Sub PackList_ReverseGivesTheOrderBack()
        Ui.Login()
        SeedOrder()
        Dim frm As FrmPackList = OpenPackList("INV", "SI", "SOIN", "mnuSalePacklist", "Packlist (Invoice)")
        Allocate(frm, "WELLNESS CHEMISTS", "101")
        frm.sstab.SelectedTab = frm.PackListInvoice
        Ui.Pump()
        Ui.Pick(frm.cmbPklCustName, "WELLNESS CHEMISTS")
        Ui.Pump()
        Ui.Pick(frm.CmbPklNo, "1")
        frm.CmdViewPkl.PerformClick()
        Ui.Pump()
        ' Reversing is expected to cancel the pack list (status C), return the order to P and
        ' bring the sum of allocated quantities on its lines to 0.
        frm.CmdCancelPkL.PerformClick()
        Ui.Pump()
        Assert.Contains("PackList Reversed", Ui.Messages)
        Assert.Equal("C", Rows("SELECT STATUS FROM SndPackList WHERE ACC_ID = 'C0101'")(0)(0))
        Assert.Equal("P", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE COMP_DOC_ID = 'HDOF/SO/000101'")(0)(0))
        Assert.Equal(0.0, CDbl(Rows("SELECT SUM(ALLOCATED_QTY) FROM SndSOD WHERE COMP_DOC_ID = 'HDOF/SO/000101'")(0)(0)))
    End Sub

End Class

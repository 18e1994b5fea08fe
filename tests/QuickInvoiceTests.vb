' Drives the retail quick-invoice screen through its buttons and dialogs, then reads back with SQL
' what the invoice posted. Each test starts from a new database, seeds a depot with two customers
' and priced batches, and logs in there. The helpers then open the form, start an invoice for a
' customer, add product lines and save through the billing dialog, in that order, because each
' step works on the screen state the one before it left. Dialogs that open during a click are
' answered by handlers registered beforehand with WhenShown, and combination packs are added by
' calling the hidden button's click handler directly.
Imports CALDEMEX

''' <summary>Quick (retail) invoices: FrmQuickInvoice with its free-goods and combination-pack dialogs.</summary>
<Collection("UI")>
Public Class QuickInvoiceTests

    ''' <summary>
    ''' Every test gets its own new database, so rows seeded or posted by one test never reach
    ''' another; the xUnit collection keeps these tests from running in parallel with the other UI
    ''' tests.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Quick invoices are refused at the head office: the depot user logs in at the seeded depot,
    ''' which has two retail customers (type 02, in the state) and batches with stock and prices.
    ''' </summary>
    Private Shared Sub LoginAtDepot()
        ' QC001 has no trade discount and QC002 has 10%, so the tests can compare the same
        ' product's rate with and without the discount.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, STATE_ID, CUST_TYPE_ID, TAX_BASE, TRADE_DISC, ACTIVE) VALUES " & _
             "('QC001', 'C01', 'PNDP', 'L01', 'QCARE', 'QUICK CARE PHARMACY', 'D', 'PUNE', 'MH', 2, 'L', 0, 'Y'), " & _
             "('QC002', 'C01', 'PNDP', 'L01', 'SHIV', 'SHIV MEDICALS', 'D', 'PUNE', 'MH', 2, 'L', 10, 'Y')")
        ' QB101 starts with 100 units and QB201 with 50; the stock assertions subtract each
        ' invoice's paid and free quantities from these.
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY) VALUES " & _
             "('C01', 'L01', 'PNDP', 'P00001', 'QB101', '2026-01-01', '2028-12-31', 100), ('C01', 'L01', 'PNDP', 'P00002', 'QB201', '2026-02-01', '2028-06-30', 50)")
        ' Rates are keyed by state MH, the customers' STATE_ID, and the invoice line bills RATE2:
        ' QB101 at 40 and QB201 at 62.
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2) VALUES " & _
             "('C01', 'L01', 'PNDP', 'P00001', 'QB101', 'MH', 56, 50, 45, 35, 38, 40), ('C01', 'L01', 'PNDP', 'P00002', 'QB201', 'MH', 90, 80, 70, 56, 60, 62)")
        ' The login goes to depot PNDP, where every row seeded above was placed.
        Ui.LoginAtDepot()
    End Sub

    ''' <summary>Opens the form as the FrmMDI handlers (mnuRetailInvoice, mnuQuickSales) do.</summary>
    Private Shared Function OpenQuickInvoice() As FrmQuickInvoice
        Dim frm As New FrmQuickInvoice
        ' The menu item and caption are set before Show, so the form starts in the same state as
        ' when it is opened from the menu.
        frm.strMnuItem = "mnuQuickSales"
        frm.Text = "RetailSales Invoice"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add, the customer (name, city), then Get Customer Details.</summary>
    Private Shared Sub StartInvoice(ByVal frm As FrmQuickInvoice, ByVal strCustomer As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        ' The customer is chosen by name and city joined with a comma, the text under which it is
        ' listed.
        Ui.Pick(frm.CmbCustName, strCustomer)
        ' Customer details are fetched only after the pick, as a user would do before adding any
        ' product.
        frm.cmdGetCustDet.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>Product, Get Batch, the batch, the quantity, Add Product.</summary>
    Private Shared Sub AddProduct(ByVal frm As FrmQuickInvoice, ByVal strProduct As String, ByVal strBatch As String, ByVal strQty As String)
        Ui.Pick(frm.CmbProdName, strProduct)
        ' Get Batch fills the batch list for the product just picked, so the batch is chosen only
        ' after it.
        frm.cmdGetBatch.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbBatch, strBatch)
        ' The quantity is typed as text, which lets a test pass an amount above stock to reach the
        ' form's refusal.
        frm.TxtOrdQty.Text = strQty
        frm.cmdAddProduct.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>Save opens the billing dialog, whose OK posts the invoice.</summary>
    Private Shared Sub SaveThroughBilling(ByVal frm As FrmQuickInvoice)
        ' The OK handler is registered before Save is clicked because the billing dialog appears
        ' during that click.
        WhenShown(Of FrmBilling)(Sub(dlg) dlg.CmdOK.PerformClick())
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub RetailInvoiceOfTwoProductsPostsDocumentLinesAndStockAndIsFoundAgain()
        LoginAtDepot()
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "10")
        ' QUICK CARE has no trade discount, so the first line shows QB101's RATE2 of 40 unchanged.
        Assert.Equal("40", frm.dgrdOrder.Rows(0).Cells("RATE").Value.ToString)
        AddProduct(frm, "AMOXYCILLIN 250MG CAP", "QB201", "4")
        ' 648 is the value before tax: 10 x 40 = 400 plus 4 x 62 = 248.
        Assert.Equal("648", frm.txtOrderValue.Text)
        SaveThroughBilling(frm)

        ' 10 x 40 at paracetamol's 12% and 4 x 62 at amoxycillin's 5%: 448 + 260.40, 708.
        Dim dr As DataRowCollection = Rows("SELECT DOC_ID, DOC_SUB_TYPE, DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'QC001'")
        ' Exactly one invoice document for QC001 shows that the save posted once.
        Assert.Equal(1, dr.Count)
        Assert.Equal("RT", dr(0)("DOC_SUB_TYPE"))
        Assert.Equal(708.0, CDbl(dr(0)("DOC_AMT")))
        Dim strDocId As String = CStr(dr(0)("DOC_ID"))
        ' Lines are ordered by LINE_NO, so index 0 is the paracetamol line added first.
        Dim drLines As DataRowCollection = Rows("SELECT PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, TAX_PER FROM SndDocDetail WHERE DOC_ID = ? ORDER BY LINE_NO", strDocId)
        Assert.Equal(2, drLines.Count)
        Assert.Equal("QB101", drLines(0)("BATCH_ID"))
        Assert.Equal(10.0, CDbl(drLines(0)("QTY")))
        Assert.Equal(12.0, CDbl(drLines(0)("TAX_PER")))
        Assert.Equal(5.0, CDbl(drLines(1)("TAX_PER")))
        Assert.Equal(62.0, CDbl(drLines(1)("RATE")))
        ' 100 units seeded less the 10 billed.
        Assert.Equal(90.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'QB101'")(0)(0)))
        ' The stock ledger records the 4 amoxycillin units as an outflow of -4 against this
        ' document.
        Assert.Equal(-4.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ? AND BATCH_ID = 'QB201'", strDocId)(0)(0)))
        ' Element 20 of the document holds the same rounded 708 as DOC_AMT.
        Assert.Equal(708.0, CDbl(Rows("SELECT NET_VAL FROM SndDocElement WHERE DOC_ID = ? AND EL_ID = '20'", strDocId)(0)(0)))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("Invoice No. 1"))
        ' The screen is ready for the next invoice.
        Assert.Equal(0, frm.dgrdOrder.RowCount)
        Assert.True(frm.CmdAdd.Enabled)

        ' A second customer with a 10% trade discount: 5 x 36 at 12% = 201.60, 202.
        StartInvoice(frm, "SHIV MEDICALS, PUNE")
        ' QB101 now holds 90 units, so 5 more are available.
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "5")
        SaveThroughBilling(frm)
        Assert.Equal(202.0, CDbl(Rows("SELECT DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'QC002'")(0)(0)))
        ' 90 less the 5 billed to SHIV MEDICALS.
        Assert.Equal(85.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'QB101'")(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>Each line keeps its own product's octroi (paracetamol 2, amoxycillin none), also once another product is picked and the octroi box is emptied.</summary>
    <Fact>
    Public Sub EachLineKeepsItsOwnProductsOctroi()
        LoginAtDepot()
        ' Only paracetamol gets an octroi row; amoxycillin has none and is expected to show 0.
        Exec("INSERT INTO SndHoProductOctroi (COM_ID, LOB_ID, LOC_ID, PROD_ID, OCTROI) VALUES ('C01', 'L01', 'PNDP', 'P00001', 2)")
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "10")
        AddProduct(frm, "AMOXYCILLIN 250MG CAP", "QB201", "4")
        ' Paracetamol is picked again after both lines exist, so the product boxes change while
        ' the lines must keep their own octroi.
        Ui.Pick(frm.CmbProdName, "PARACETAMOL 500MG TAB")
        ' The first table of the form's data set holds the order lines in the order they were
        ' added.
        Dim dt As DataTable = frm.GetDataSet().Tables(0)
        ' Both lines' octroi are joined into one string, so a failure shows the two values
        ' together.
        Assert.Equal("2 0", dt.Rows(0)("OCT_RATE") & " " & dt.Rows(1)("OCT_RATE"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub QuickSalesWithAFreeGoodsSchemeAllocatesTheFreeUnitsInTheDetailsDialog()
        LoginAtDepot()
        ' One free for every ten of paracetamol at the depot.
        Exec("INSERT INTO SndHoScheme (SCHEME_NO, COM_ID, LOB_ID, SCHEME_TYPE, SCHEME_DESC, FROM_DT, UPTO_DT, PROD_ID, FREE_PROD_ID, LOC_ID, IS_EXCLUSIVE, ISACTIVE) " & _
             "VALUES ('QS0001', 'C01', 'L01', 'S000001', 'PARA 10+1', '2020-01-01', '2099-12-31', 'P00001', 'P00001', 'PNDP', 'Y', 'Y')")
        ' The single slab covers 1 to 1000 ordered units and gives 1 free for each 10 (BASE_VALUE
        ' 10, FREE_VALUE 1).
        Exec("INSERT INTO SndHoSchemeSlab (SCHEME_NO, SLAB_NO, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE, IS_EXCLUSIVE) VALUES ('QS0001', 1, 1, 1000, 10, 1, 'Y')")
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        ' Records how many free-goods rows the dialog offered, read before its Add confirms them.
        Dim intShown As Integer = 0
        WhenShown(Of frmQuickInvoiceDetails)(Sub(dlg)
                                                 intShown = dlg.dgFreeDetails.RowCount
                                                 dlg.cmdAdd.PerformClick()
                                             End Sub)
        ' 20 ordered under the 10 + 1 slab earns 2 free units, which the dialog allocates.
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "20")
        Assert.True(intShown > 0)
        Assert.Equal(1, frm.dgFreeDetails.RowCount)
        ' ALLOC_QTY 2 = 20 / 10 x 1.
        Assert.Equal(2, CInt(frm.dgFreeDetails.Rows(0).Cells("ALLOC_QTY").Value))
        ' The order line is tagged with the scheme that gave its free units.
        Assert.Equal("QS0001", frm.dgrdOrder.Rows(0).Cells("SCHEME_NO").Value)
        SaveThroughBilling(frm)

        ' 20 paid at 40 (800, 12% tax: 896) and 2 free; 22 leave stock.
        Dim dr As DataRow = Rows("SELECT DOC_ID, DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'QC001'")(0)
        Assert.Equal(896.0, CDbl(dr("DOC_AMT")))
        Dim drLine As DataRow = Rows("SELECT QTY, FREE_QTY FROM SndDocDetail WHERE DOC_ID = ?", dr("DOC_ID"))(0)
        Assert.Equal(20.0, CDbl(drLine("QTY")))
        Assert.Equal(2.0, CDbl(drLine("FREE_QTY")))
        ' 100 units less 20 paid and 2 free.
        Assert.Equal(78.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'QB101'")(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>The depot's one-free-for-ten paracetamol scheme, and a second paracetamol batch QB102 (30 in stock, RATE2 50) that the free units may also come from.</summary>
    Private Shared Sub SeedSchemeAndASecondBatch()
        ' The same scheme as in the free-goods test.
        Exec("INSERT INTO SndHoScheme (SCHEME_NO, COM_ID, LOB_ID, SCHEME_TYPE, SCHEME_DESC, FROM_DT, UPTO_DT, PROD_ID, FREE_PROD_ID, LOC_ID, IS_EXCLUSIVE, ISACTIVE) " & _
             "VALUES ('QS0001', 'C01', 'L01', 'S000001', 'PARA 10+1', '2020-01-01', '2099-12-31', 'P00001', 'P00001', 'PNDP', 'Y', 'Y')")
        Exec("INSERT INTO SndHoSchemeSlab (SCHEME_NO, SLAB_NO, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE, IS_EXCLUSIVE) VALUES ('QS0001', 1, 1, 1000, 10, 1, 'Y')")
        ' With 30 units, QB102 can be offered as a second source for the free units.
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY) VALUES ('C01', 'L01', 'PNDP', 'P00001', 'QB102', '2026-03-01', '2028-12-31', 30)")
        ' RATE2 50 is the rate the free-goods dialog shows for QB102 before any trade discount.
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2) VALUES ('C01', 'L01', 'PNDP', 'P00001', 'QB102', 'MH', 70, 60, 55, 45, 48, 50)")
    End Sub

    ''' <summary>Free units offered from another batch show the customer's rate less the trade discount, as those of the scheme's batch do.</summary>
    <Fact>
    Public Sub FreeGoodsFromAnotherBatchShowTheCustomersDiscountedRate()
        LoginAtDepot()
        SeedSchemeAndASecondBatch()
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        ' SHIV MEDICALS carries the 10% trade discount that the rates below are checked against.
        StartInvoice(frm, "SHIV MEDICALS, PUNE")
        Dim strRates As String = ""
        WhenShown(Of frmQuickInvoiceDetails)(Sub(dlg)
                                                 ' Rows 0 and 1 are expected to be QB101 and QB102 in
                                                 ' that order.
                                                 strRates = dlg.dgFreeDetails.Rows(0).Cells("BATCH_ID").Value & " " & dlg.dgFreeDetails.Rows(0).Cells("RATE").Value & ", " & _
                                                            dlg.dgFreeDetails.Rows(1).Cells("BATCH_ID").Value & " " & dlg.dgFreeDetails.Rows(1).Cells("RATE").Value
                                                 dlg.cmdAdd.PerformClick()
                                             End Sub)
        ' 20 ordered earns 2 free units, enough to open the dialog with both batches listed.
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "20")
        ' RATE2 less SHIV MEDICALS' 10%: 40 gives 36 and 50 gives 45.
        Assert.Equal("QB101 36, QB102 45", strRates)
        frm.Close()
    End Sub

    ''' <summary>Free units are whole: of the 9 free with 95 ordered, 4.5 and 5 are refused and the dialog stays; 4 and 5 go to the invoice.</summary>
    <Fact>
    Public Sub FreeGoodsAllocationsInFractionsAreRefused()
        LoginAtDepot()
        SeedSchemeAndASecondBatch()
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        WhenShown(Of frmQuickInvoiceDetails)(Sub(dlg)
                                                 ' 4.5 is tried first; the 4 is typed only if the
                                                 ' dialog is still open after that attempt, that is,
                                                 ' after a refusal.
                                                 For Each strQty As String In New String() {"4.5", "4"}
                                                     ' Once a confirmation is accepted the dialog is no
                                                     ' longer visible and no further values are typed.
                                                     If Not dlg.Visible Then Exit For
                                                     Ui.TypeInCell(dlg.dgFreeDetails, 0, "ALLOC_QTY", strQty)
                                                     ' EndEdit commits each typed cell before the next
                                                     ' edit or the click reads it.
                                                     dlg.dgFreeDetails.EndEdit()
                                                     ' Row 1, QB102, gets 5 each time, so the totals
                                                     ' tried against the 9 free units are 4.5 + 5 and
                                                     ' then 4 + 5.
                                                     Ui.TypeInCell(dlg.dgFreeDetails, 1, "ALLOC_QTY", "5")
                                                     dlg.dgFreeDetails.EndEdit()
                                                     dlg.cmdAdd.PerformClick()
                                                 Next
                                             End Sub)
        ' 95 / 10 gives 9 whole free units; the remaining 5 ordered earn none.
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "95")
        ' The refusal names the product and the batch of the row that held 4.5.
        Assert.Contains("Please enter valid quantity for PARACETAMOL 500MG TAB Color QB101", Ui.Messages)
        ' Only the second attempt, 4 and 5, reached the invoice.
        Assert.Equal("4 5", frm.dgFreeDetails.Rows(0).Cells("ALLOC_QTY").Value & " " & frm.dgFreeDetails.Rows(1).Cells("ALLOC_QTY").Value)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ACombinationPackAddsItsComponentsPaidAndFree()
        LoginAtDepot()
        ' KIT01: two paracetamol and one amoxicillin plus one amoxicillin free.
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, ISCOMBI_PACK) VALUES ('C01', 'L01', 'PQK01', 'KIT01', 'FEVER CARE KIT', 'Y')")
        ' Each pack holds 2 of P00001 from QB101, all paid, and 1 paid plus 1 free of P00002 from
        ' QB201.
        Exec("INSERT INTO SndHoProductCombi (PROD_ID, COMBI_PROD_ID, BATCH_ID, QTY, FREE_QTY) VALUES ('PQK01', 'P00001', 'QB101', 2, 0), ('PQK01', 'P00002', 'QB201', 1, 1)")
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        WhenShown(Of frmQuickInvoiceCombi)(Sub(dlg)
                                               ' SelectedValue takes the pack's PROD_ID, not its
                                               ' code KIT01.
                                               dlg.cmbPackCode.SelectedValue = "PQK01"
                                               dlg.txtQty.Text = "3"
                                               ' View has to come before OK; the test below shows
                                               ' that OK confirms only the pack and quantity last
                                               ' viewed.
                                               dlg.cmdView.PerformClick()
                                               dlg.cmdOk.PerformClick()
                                           End Sub)
        ' The designer hides the Add Pack button (Visible False), so its handler is run as its click would.
        Assert.False(frm.cmdPack.Visible)
        Assert.True(frm.cmdPack.Enabled)
        ' GetMethod returns Nothing if the handler is renamed, and the Invoke then fails with a
        ' null reference.
        GetType(FrmQuickInvoice).GetMethod("cmdPack_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {frm.cmdPack, EventArgs.Empty})
        Ui.Pump()
        ' Three packs give two order lines, one per component, and the free amoxycillin becomes
        ' one free-goods row.
        Assert.Equal(2, frm.dgrdOrder.RowCount)
        Assert.Equal(1, frm.dgFreeDetails.RowCount)
        ' Each line keeps the pack it came from.
        Assert.Equal("PQK01", frm.dgrdOrder.Rows(0).Cells("COMBI_MAIN_ID").Value)
        SaveThroughBilling(frm)

        ' 6 x 40 and 3 x 62 at 12% and 5%: 268.80 + 195.30, 464; 3 paid and 3 free amoxycillin leave stock.
        Dim dr As DataRow = Rows("SELECT DOC_ID, DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'QC001'")(0)
        Assert.Equal(464.0, CDbl(dr("DOC_AMT")))
        ' 50 units less 3 paid and 3 free.
        Assert.Equal(44.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'QB201'")(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>A pack refused because a component is already billed cannot be confirmed, though a pack viewed before it could.</summary>
    <Fact>
    Public Sub APackWithAComponentAlreadyBilledCannotBeConfirmed()
        LoginAtDepot()
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, ISCOMBI_PACK) VALUES ('C01', 'L01', 'PQK01', 'KIT01', 'FEVER CARE KIT', 'Y'), ('C01', 'L01', 'PQK02', 'KIT02', 'AMOXY KIT', 'Y')")
        ' PQK02 holds only amoxycillin, which is not yet billed; PQK01 holds paracetamol, which
        ' the line added next bills.
        Exec("INSERT INTO SndHoProductCombi (PROD_ID, COMBI_PROD_ID, BATCH_ID, QTY, FREE_QTY) VALUES ('PQK01', 'P00001', 'QB101', 2, 0), ('PQK02', 'P00002', 'QB201', 1, 0)")
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        ' Paracetamol QB101 is billed first so that PQK01's component is already in the list.
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "10")
        Dim strOk As String = ""
        WhenShown(Of frmQuickInvoiceCombi)(Sub(dlg)
                                               dlg.cmbPackCode.SelectedValue = "PQK02"
                                               dlg.txtQty.Text = "1"
                                               dlg.cmdView.PerformClick()
                                               ' Viewing PQK02 enables OK, the first True.
                                               strOk = dlg.cmdOk.Enabled.ToString
                                               dlg.cmbPackCode.SelectedValue = "PQK01"
                                               ' Viewing PQK01 then refuses the pack and must
                                               ' disable OK again, although the previous view
                                               ' enabled it.
                                               dlg.cmdView.PerformClick()
                                               strOk &= " " & dlg.cmdOk.Enabled.ToString
                                               ' The dialog is closed without confirming, so
                                               ' nothing is added.
                                               dlg.Close()
                                           End Sub)
        ' As in the combination pack test, the hidden button's handler is called directly.
        GetType(FrmQuickInvoice).GetMethod("cmdPack_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {frm.cmdPack, EventArgs.Empty})
        Ui.Pump()
        ' The refusal comes from viewing PQK01.
        Assert.Contains("Cannot add as product PARACETAMOL 500MG TAB already added in the billed list", Ui.Messages)
        Assert.Equal("True False", strOk)
        frm.Close()
    End Sub

    ''' <summary>After a pack is viewed, choosing another pack or quantity leaves OK waiting for View, so OK cannot confirm the pack the grid still shows.</summary>
    <Fact>
    Public Sub OkWaitsForViewOfThePackAndQuantityChosen()
        LoginAtDepot()
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, ISCOMBI_PACK) VALUES ('C01', 'L01', 'PQK01', 'KIT01', 'FEVER CARE KIT', 'Y'), ('C01', 'L01', 'PQK02', 'KIT02', 'AMOXY KIT', 'Y')")
        Exec("INSERT INTO SndHoProductCombi (PROD_ID, COMBI_PROD_ID, BATCH_ID, QTY, FREE_QTY) VALUES ('PQK01', 'P00001', 'QB101', 2, 0), ('PQK02', 'P00002', 'QB201', 1, 0)")
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        Dim strOk As String = ""
        WhenShown(Of frmQuickInvoiceCombi)(Sub(dlg)
                                               dlg.cmbPackCode.SelectedValue = "PQK02"
                                               dlg.txtQty.Text = "1"
                                               dlg.cmdView.PerformClick()
                                               ' Choosing another pack after a view must disable
                                               ' OK, the first False.
                                               dlg.cmbPackCode.SelectedValue = "PQK01"
                                               strOk = dlg.cmdOk.Enabled.ToString
                                               dlg.cmdView.PerformClick()
                                               ' Changing the quantity after PQK01 is viewed must
                                               ' disable OK too, the second False.
                                               dlg.txtQty.Text = "2"
                                               strOk &= " " & dlg.cmdOk.Enabled.ToString
                                               ' PerformClick does nothing on a disabled button, so
                                               ' the dialog stays open and is closed below.
                                               dlg.cmdOk.PerformClick()
                                               If dlg.Visible Then dlg.Close()
                                           End Sub)
        GetType(FrmQuickInvoice).GetMethod("cmdPack_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {frm.cmdPack, EventArgs.Empty})
        Ui.Pump()
        Assert.Equal("False False", strOk)
        ' No order line was added from either pack.
        Assert.Equal(0, frm.dgrdOrder.RowCount)
        frm.Close()
    End Sub

    <Fact>
    Public Sub MistakesShowTheFormsMessagesAndSaveNothing()
        LoginAtDepot()
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        ' Save with no product lines is refused.
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Nothing to save", Ui.Messages)
        ' 500 is more than QB101's 100 units, so the line is refused.
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "500")
        Assert.Contains("Order Quantity cannot be greater that Available Qunatity", Ui.Messages)
        Assert.Equal(0, frm.dgrdOrder.RowCount)
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'QC001'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub TheHeadOfficeIsRefused()
        ' A plain login at head office instead of the depot.
        Ui.Login()
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Assert.Contains("Transaction entries are not allowed at Head Office ....", Ui.Messages)
        ' Save stays disabled after the refused Add.
        Assert.False(frm.CmdSave.Enabled)
        frm.Close()
    End Sub

    ''' <summary>A quick invoice falls due the customer's credit days (its terms for the team) after its date.</summary>
    <Fact>
    Public Sub InvoiceFallsDueAfterTheCustomersCreditDays()
        ' 30 credit days for QC001 at the depot and team L01.
        Exec("INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_DAYS) VALUES ('QC001', 'L01', 'PNDP', 'C01', 30)")
        LoginAtDepot()
        Dim frm As FrmQuickInvoice = OpenQuickInvoice()
        StartInvoice(frm, "QUICK CARE PHARMACY, PUNE")
        AddProduct(frm, "PARACETAMOL 500MG TAB", "QB101", "10")
        SaveThroughBilling(frm)
        Dim dr As DataRow = Rows("SELECT DOC_DATE, DUE_DATE FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'QC001'")(0)
        ' The due date is compared with the stored document date, so the check holds whatever the
        ' login date is.
        Assert.Equal(CDate(dr("DOC_DATE")).AddDays(30), CDate(dr("DUE_DATE")))
        frm.Close()
    End Sub

End Class

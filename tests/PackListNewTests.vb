' UI tests of frmPacklistNew that take a seeded pending order through allocation into a pack list
' and on to an invoice or stock transfer note. Each test starts on a new database, logs in, seeds
' two products' stock and then an order. Open sets the form's doc type, sub type and menu item
' before showing it, and the sub type decides which parties and orders the form offers. Allocate
' and ViewPackList work the form's two tabs in a user's order: party, then order or pack list,
' then button. Results are checked in SndPackList, SndDocument, SndSalesOrder and SndBatch rows
' and in Ui.Messages.
Imports CALDEMEX

''' <summary>frmPacklistNew: pack lists of invoices, STNs, stockist / retailer / no-tax invoices and non-saleable STNs.</summary>
<Collection("UI")>
Public Class PackListNewTests

    ''' <summary>
    ''' Each test gets its own instance and so its own new database.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Two products (tax 12% and 5%) with a batch each in stock (100 and 50) and rates, and a customer.</summary>
    Private Shared Sub SeedStock()
        ' Product code AZI500 of PN002 is what the missing-rate message names in
        ' Invoice_NoRateSavesNothing.
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, UOM) VALUES ('C01', 'L01', 'PN001', 'CETRI10', 'CETIRIZINE 10MG TAB', 'STRIP'), ('C01', 'L01', 'PN002', 'AZI500', 'AZITHROMYCIN 500MG TAB', 'STRIP')")
        ' With these taxes, 200 of PN001 carries 24 and 200 of PN002 carries 10, which makes the
        ' 434 invoice total.
        Exec("INSERT INTO SndHoProductTax (COM_ID, LOC_ID, PROD_ID, TAX_PER) VALUES ('C01', 'HDOF', 'PN001', 12), ('C01', 'HDOF', 'PN002', 5)")
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, EXP_DATE, QTY) VALUES ('C01', 'L01', 'HDOF', 'PN001', 'NB1', '2028-06-01 00:00:00', 100), ('C01', 'L01', 'HDOF', 'PN002', 'NB2', '2028-06-01 00:00:00', 50)")
        ' NRP (20 and 50) is the invoice rate a line takes when the order gives none, and TRF (18
        ' and 45) the transfer rate. PN002's order rate of 0 shows which one is used: 50 on
        ' invoices, 45 on STNs.
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, NRP, TRF, UED) VALUES ('C01', 'L01', 'HDOF', 'PN001', 'NB1', 'MH', 25, 20, 18, 0), ('C01', 'L01', 'HDOF', 'PN002', 'NB2', 'MH', 60, 50, 45, 0)")
        ' The customer's state MH matches the rates' STATE_ID, so both products are priced for
        ' this customer.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, TAX_BASE, STATE_ID, CUST_TYPE_ID) VALUES ('C0201', 'C01', 'HDOF', 'L01', 'CUS201', 'NEW LIFE PHARMA', 'D', 'L', 'MH', 1)")
    End Sub

    ''' <summary>A pending order (SOIN, sub type strSub) of PN001 x10 at 20 and PN002 x4 (no rate: the batch's).</summary>
    Private Shared Sub SeedOrder(ByVal strId As String, ByVal strNo As String, ByVal strAcc As String, ByVal strSub As String)
        ' The order is dated gStrLoginDate, the session's date, and left pending (P) so the form
        ' lists it for allocation.
        Exec("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, DOC_DATE, ACC_ID, SO_STATUS) VALUES (?, 'C01', 'L01', 'HDOF', 'INV', 'SOIN', ?, ?, ?, ?, 'P')", strId, strSub, strNo, gStrLoginDate, strAcc)
        ' Both placeholders take strId, one for each line row.
        Exec("INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, FREE_QTY, RATE) VALUES (?, 1, 'PN001', 'L01', 10, 0, 20), (?, 2, 'PN002', 'L01', 4, 0, 0)", strId, strId)
    End Sub

    Private Shared Function Open(ByVal strSub As String, ByVal strMnu As String, ByVal strText As String) As frmPacklistNew
        Dim frm As New frmPacklistNew
        ' Every job here uses doc type ININ; only the sub type, menu item and caption differ
        ' between tests.
        frm.mstrDocType = "ININ"
        frm.gstrSubTranType = strSub
        frm.mstrMnuItem = strMnu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Picks the party and order, views the order and allocates it (answering Yes).</summary>
    Private Shared Sub Allocate(ByVal frm As frmPacklistNew, ByVal strAcc As String, ByVal strOrderId As String)
        frm.cmbOrderAccName.SelectedValue = strAcc
        ' The order combo is filled from the chosen party, so the form is pumped before an order
        ' is picked.
        Ui.Pump()
        frm.cmbOrderNo.SelectedValue = strOrderId
        frm.cmdViewOrder.PerformClick()
        Ui.Pump()
        ' Allocation asks to execute the order, so Yes is set before the click.
        Ui.Answer("Yes")
        frm.CmdAllocate.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>Opens the party's first open pack list on the second tab.</summary>
    Private Shared Sub ViewPackList(ByVal frm As frmPacklistNew, ByVal strAcc As String)
        ' The pack-list controls are on the second tab, which is selected before they are used.
        frm.tabPackList.SelectedTab = frm.tpPklInv
        Ui.Pump()
        frm.cmbPklAccName.SelectedValue = strAcc
        Ui.Pump()
        ' Index 0 is the only open pack list in these tests.
        frm.cmbPklNo.SelectedIndex = 0
        frm.CmdViewPkl.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub Invoice_AllocateThenInvoice()
        Ui.Login()
        SeedStock()
        SeedOrder("HDOF/SO/000301", "301", "C0201", "SI")
        Dim frm As frmPacklistNew = Open("IN", "mnuSalePacklist", "Packlist (Invoice)")
        Allocate(frm, "C0201", "HDOF/SO/000301")
        Dim drP As DataRowCollection = Rows("SELECT PKL_ID, TRAN_TYPE, PKL_DOC_TYPE, DOC_SUB_TYPE, STATUS FROM SndPackList WHERE ACC_ID = 'C0201'")
        Assert.True(drP.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("ININ", drP(0)("TRAN_TYPE"))
        ' The invoice job marks its pack list PI, while the invoice it makes is sub type IN.
        Assert.Equal("PI", drP(0)("DOC_SUB_TYPE"))
        Assert.Equal(2, Rows("SELECT * FROM SndPackListDetail WHERE PKL_ID = ?", drP(0)("PKL_ID")).Count)
        ' After allocation the order's status changes from P to E.
        Assert.Equal("E", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE COMP_DOC_ID = 'HDOF/SO/000301'")(0)(0))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("Packlist No. "))

        ViewPackList(frm, "C0201")
        Assert.Equal(2, frm.dgrdPkl.RowCount)
        ' 10 x 20 at the order rate plus 4 x 50, PN002's NRP since its order rate is 0, is 400.
        Assert.Equal("PackList Value :400", frm.lblPklValue.Text)
        frm.CmdInvoice.PerformClick()
        Ui.Pump()
        Dim drI As DataRowCollection = Rows("SELECT DOC_ID, DOC_AMT, DOC_SUB_TYPE FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'C0201'")
        Assert.True(drI.Count = 1, String.Join(" | ", Ui.Messages))
        ' 200 + 24 (12%) + 200 + 10 (5%) is 434.
        Assert.Equal(434.0, CDbl(drI(0)("DOC_AMT")))
        Assert.Equal("IN", drI(0)("DOC_SUB_TYPE"))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("Invoice No. "))
        ' By the time the invoice is made, the batches have lost the pack-list quantities: 100 -
        ' 10 = 90 and 50 - 4 = 46.
        Assert.Equal(90.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'NB1'")(0)(0)))
        Assert.Equal(46.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'NB2'")(0)(0)))
        ' An invoiced pack list has status I.
        Assert.Equal("I", Rows("SELECT STATUS FROM SndPackList WHERE ACC_ID = 'C0201'")(0)(0))
    End Sub

    ''' <summary>With free quantity taken from the order: 1 free on 12 ordered, allocated 6 and 6 from two batches, is not lost to rounding (0.5 each) but goes to the second.</summary>
    <Fact>
    Public Sub Invoice_OrderedFreeQtyIsNotLostOverTwoBatches()
        ' gstrFreeQtyforInv is switched on before logging in and opening the form, so the
        ' allocation below takes FREE_QTY from the order line.
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = 'TRUE' WHERE PARAM_ID = 'gstrFreeQtyforInv'")
        Ui.Login()
        SeedStock()
        ' NB1 is cut to 6 and NB3 is added with 6 at the same rates. Together they hold exactly
        ' the 12 ordered, so the allocation must split across two batches.
        Exec("UPDATE SndBatch SET QTY = 6 WHERE BATCH_ID = 'NB1'")
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, EXP_DATE, QTY) VALUES ('C01', 'L01', 'HDOF', 'PN001', 'NB3', '2028-09-01 00:00:00', 6)")
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, NRP, TRF, UED) VALUES ('C01', 'L01', 'HDOF', 'PN001', 'NB3', 'MH', 25, 20, 18, 0)")
        Exec("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, TRAN_TYPE, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, DOC_DATE, ACC_ID, SO_STATUS) VALUES ('HDOF/SO/000309', 'C01', 'L01', 'HDOF', 'INV', 'SOIN', 'SI', '309', ?, 'C0201', 'P')", gStrLoginDate)
        Exec("INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, FREE_QTY, RATE) VALUES ('HDOF/SO/000309', 1, 'PN001', 'L01', 12, 1, 20)")
        Dim frm As frmPacklistNew = Open("IN", "mnuSalePacklist", "Packlist (Invoice)")
        frm.cmbOrderAccName.SelectedValue = "C0201"
        Ui.Pump()
        frm.cmbOrderNo.SelectedValue = "HDOF/SO/000309"
        frm.cmdViewOrder.PerformClick()
        Ui.Pump()
        Assert.Equal(2, frm.dgrdOrd.RowCount)
        ' The four allocated cells are joined into one string so a single assert shows the whole
        ' split: 6 with 0 free from the first batch and 6 with the 1 free from the second.
        Assert.Equal("6 0, 6 1", frm.dgrdOrd.Rows(0).Cells("ALLOC_QTY").Value & " " & frm.dgrdOrd.Rows(0).Cells("ALLOC_FREE_QTY").Value & ", " & _
                                 frm.dgrdOrd.Rows(1).Cells("ALLOC_QTY").Value & " " & frm.dgrdOrd.Rows(1).Cells("ALLOC_FREE_QTY").Value)
        frm.Close()
    End Sub

    ''' <summary>Stockist, retailer and no-tax invoices (mnuSalesStockistPacklist, mnuSalesRetailorPacklist, mnuNoTaxSalesPacklist): the orders of their own sub type, an invoice of that sub type; no tax on a no-tax invoice.</summary>
    <Theory>
    <InlineData("02", "mnuSalePacklist", "Packlist (Stockist Invoice)", 434.0)>
    <InlineData("01", "mnuSalePacklist", "Packlist (Retailor Invoice)", 434.0)>
    <InlineData("NT", "mnuNoTaxSalesPacklist", "Packlist (No Tax Invoice)", 400.0)>
    Public Sub OtherInvoices_AllocateThenInvoice(ByVal strSub As String, ByVal strMnu As String, ByVal strText As String, ByVal dblAmt As Double)
        Ui.Login()
        SeedStock()
        ' The same customer has an order of the job's sub type and an SI order, so the lists show
        ' whether the form filters by sub type.
        SeedOrder("HDOF/SO/000302", "302", "C0201", strSub)
        SeedOrder("HDOF/SO/000303", "303", "C0201", "SI")
        Dim frm As frmPacklistNew = Open(strSub, strMnu, strText)
        ' The single entry is C0201, offered because of its matching order.
        Assert.Equal(1, frm.cmbOrderAccName.Items.Count)
        frm.cmbOrderAccName.SelectedValue = "C0201"
        Ui.Pump()
        Assert.Equal(1, frm.cmbOrderNo.Items.Count)          ' the SI order belongs to Packlist (Invoice)
        Allocate(frm, "C0201", "HDOF/SO/000302")
        Assert.Equal(strSub, Rows("SELECT DOC_SUB_TYPE FROM SndPackList WHERE ACC_ID = 'C0201'")(0)(0))
        ViewPackList(frm, "C0201")
        frm.CmdInvoice.PerformClick()
        Ui.Pump()
        Dim drI As DataRowCollection = Rows("SELECT DOC_AMT, DOC_SUB_TYPE FROM SndDocument WHERE DOC_TYPE = 'IN' AND ACC_ID = 'C0201'")
        Assert.True(drI.Count = 1, String.Join(" | ", Ui.Messages))
        ' The stockist and retailer invoices carry the 34 of tax on 400; the no-tax invoice stays
        ' at 400.
        Assert.Equal(dblAmt, CDbl(drI(0)("DOC_AMT")))
        Assert.Equal(strSub, drI(0)("DOC_SUB_TYPE"))
        ' The SI order is left pending: this job never touched it.
        Assert.Equal("P", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE COMP_DOC_ID = 'HDOF/SO/000303'")(0)(0))
    End Sub

    ''' <summary>STNs (mnuSTNPacklist / mnuSTNGSPacklist GS, mnuSTN01Packlist G1): a location's order at the transfer rate becomes a stock transfer note.</summary>
    <Theory>
    <InlineData("GS", "Packlist (STN)")>
    <InlineData("G1", "Packlist (Non-Scheduled STN)")>
    Public Sub Stn_AllocateThenTransfer(ByVal strSub As String, ByVal strText As String)
        Ui.Login()
        SeedStock()
        ' The party of an STN order is a location, NAGPUR DEPOT in MH, and its ID stands in the
        ' order's ACC_ID.
        Exec("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES ('NS02', 'NAGPUR DEPOT', 'C01', 'MH')")
        SeedOrder("HDOF/SO/000304", "304", "NS02", strSub)
        Dim frm As frmPacklistNew = Open(strSub, "mnuSalePacklist", strText)
        ' For STN sub types the party label reads as a location.
        Assert.Equal("Location Code / Name", frm.lblOrderAcc.Text)
        Allocate(frm, "NS02", "HDOF/SO/000304")
        Assert.Equal(strSub, Rows("SELECT DOC_SUB_TYPE FROM SndPackList WHERE ACC_ID = 'NS02'")(0)(0))
        ViewPackList(frm, "NS02")
        Assert.Equal("PackList Value :380", frm.lblPklValue.Text)   ' 10 x 20 (order rate) + 4 x 45 (TRF)
        frm.CmdInvoice.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT DOC_AMT, DOC_SUB_TYPE FROM SndDocument WHERE DOC_TYPE = 'ST' AND ACC_ID = 'NS02'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal(strSub, dr(0)("DOC_SUB_TYPE"))
        Assert.Equal(413.0, CDbl(dr(0)("DOC_AMT")))                 ' 200 + 24 + 180 + 9
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("STN No. "))
        ' 50 - 4 = 46 shows the transfer took PN002 out of stock.
        Assert.Equal(46.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'NB2'")(0)(0)))
    End Sub

    ''' <summary>Non-saleable STN (mnuNSPackList): the order is viewed only once the box is ticked and a reason picked; the pack list keeps the reason.</summary>
    <Fact>
    Public Sub NonSaleableStn_NeedsReason()
        Ui.Login()
        SeedStock()
        ' This reason is the one the pack list must keep.
        Exec("INSERT INTO SndHoReason (REASON_ID, REASON_NAME) VALUES ('RX1', 'BREAKAGE IN TRANSIT')")
        Exec("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES ('NS02', 'NAGPUR DEPOT', 'C01', 'MH')")
        SeedOrder("HDOF/SO/000305", "305", "NS02", "GN")
        Dim frm As frmPacklistNew = Open("GN", "mnuNSPacklist", "Packlist (Non Saleable STN)")
        frm.cmbOrderAccName.SelectedValue = "NS02"
        Ui.Pump()
        frm.cmbOrderNo.SelectedValue = "HDOF/SO/000305"
        ' With a party and an order chosen but the box unticked and no reason, viewing stays
        ' disabled.
        Assert.False(frm.cmdViewOrder.Enabled)
        frm.ChkNonSaleableSTN.Checked = True
        frm.cmbReason.SelectedValue = "RX1"
        Assert.True(frm.cmdViewOrder.Enabled)
        frm.cmdViewOrder.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdAllocate.PerformClick()
        Ui.Pump()
        ' The pack list stores the chosen reason and IS_NONSALEABLE as Y.
        Dim dr As DataRowCollection = Rows("SELECT PKL_ID, REASON_ID, IS_NONSALEABLE FROM SndPackList WHERE ACC_ID = 'NS02'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("RX1", dr(0)("REASON_ID"))
        Assert.Equal("Y", dr(0)("IS_NONSALEABLE"))
    End Sub

    ''' <summary>A product without a rate for the customer's state is left out with the form's message; nothing is allocated.</summary>
    <Fact>
    Public Sub Invoice_NoRateSavesNothing()
        Ui.Login()
        SeedStock()
        ' PN002 loses its rates in every state, so the order's only line has no price.
        Exec("DELETE FROM SndBatchRate WHERE PROD_ID = 'PN002'")
        Exec("INSERT INTO SndSalesOrder (COMP_DOC_ID, COM_ID, LOB_ID, LOC_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, DOC_DATE, ACC_ID, SO_STATUS) VALUES ('HDOF/SO/000306', 'C01', 'L01', 'HDOF', 'SOIN', 'SI', '306', ?, 'C0201', 'P')", gStrLoginDate)
        Exec("INSERT INTO SndSOD (COMP_DOC_ID, SEQ_NO, PROD_ID, LOB_ID, QTY, RATE) VALUES ('HDOF/SO/000306', 1, 'PN002', 'L01', 4, 0)")
        Dim frm As frmPacklistNew = Open("IN", "mnuSalePacklist", "Packlist (Invoice)")
        Allocate(frm, "C0201", "HDOF/SO/000306")
        ' The message names the unpriced product by its code.
        Assert.Contains(Ui.Messages, Function(s) s.Contains("Rates not Availble Following Products") AndAlso s.Contains("AZI500"))
        ' The order grid stays empty and no pack list is written.
        Assert.Equal(0, frm.dgrdOrd.RowCount)
        Assert.Equal(0, Rows("SELECT * FROM SndPackList").Count)
    End Sub

    ''' <summary>An order over the customer's credit limit: the form asks, No stops it and nothing is allocated; Yes makes the pack list.</summary>
    <Fact>
    Public Sub Invoice_CreditLimitAsks()
        Ui.Login()
        SeedStock()
        ' The seeded order is worth 400 before tax (10 x 20 + 4 x 50), above this limit of 300, so
        ' allocating raises the credit question.
        Exec("INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_LIMIT) VALUES ('C0201', 'L01', 'HDOF', 'C01', 300)")
        SeedOrder("HDOF/SO/000307", "307", "C0201", "SI")
        Dim frm As frmPacklistNew = Open("IN", "mnuSalePacklist", "Packlist (Invoice)")
        frm.cmbOrderAccName.SelectedValue = "C0201"
        Ui.Pump()
        frm.cmbOrderNo.SelectedValue = "HDOF/SO/000307"
        frm.cmdViewOrder.PerformClick()
        Ui.Pump()
        ' Yes to "execute this order", No to the credit limit question. Ui's timer gives one answer to
        ' every box, and a timer switching it after the first box races it to the second; so while
        ' allocating, this test's own timer answers each box by its text and Ui's timer rests.
        Dim tmrUi As Timer = CType(GetType(Ui).GetField("_mtmrBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Timer)
        Dim tmr As New Timer With {.Interval = 20}
        AddHandler tmr.Tick, Sub()
                                 For Each box As Form In Application.OpenForms
                                     ' Only visible message-box forms are handled; other open
                                     ' forms, such as frmPacklistNew itself, are skipped.
                                     If Not box.GetType().Name.Contains("MessageBox") OrElse Not box.Visible Then Continue For
                                     ' A box's text sits in its private msgbox_text field; it is
                                     ' added to Ui.Messages so the later assertion can find the
                                     ' credit question.
                                     Dim strText As String = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                     Ui.Messages.Add(strText)
                                     Dim strButton As String = If(strText.Contains("Credit Limit Exceed"), "No", "Yes")
                                     For Each ctl As Control In box.Controls
                                         ' The ampersand is stripped because button texts may
                                         ' carry an accelerator mark. After one box is answered
                                         ' the tick ends, so each tick handles at most one box.
                                         If TypeOf ctl Is Button AndAlso ctl.Text.Replace("&", "") = strButton Then CType(ctl, Button).PerformClick() : Exit Sub
                                     Next
                                     ' A box with no matching button is closed so allocation is
                                     ' not left waiting.
                                     box.Close()
                                     Exit Sub
                                 Next
                             End Sub
        ' Ui's timer is stopped before this one starts, so two timers never answer the same box.
        tmrUi.Stop()
        tmr.Start()
        Try
            frm.CmdAllocate.PerformClick()
            Ui.Pump()
        Finally
            tmr.Stop() : tmr.Dispose()
            ' Ui's timer is restarted even if allocation throws, so later steps and tests still
            ' get their answers.
            tmrUi.Start()
        End Try
        Assert.Contains(Ui.Messages, Function(s) s.Contains("Credit Limit Exceed"))
        Assert.Equal(0, Rows("SELECT * FROM SndPackList").Count)
        ' Messages are cleared so the second run's messages are not mixed with the first.
        Ui.Messages.Clear()
        ' Allocate answers Yes to every box, the credit question included, so this time the pack
        ' list is written.
        Allocate(frm, "C0201", "HDOF/SO/000307")
        Assert.Equal(1, Rows("SELECT * FROM SndPackList WHERE ACC_ID = 'C0201'").Count)
    End Sub

    ''' <summary>Reversing an open pack list gives the order its quantities back.</summary>
    <Fact>
    Public Sub Invoice_ReverseGivesTheOrderBack()
        Ui.Login()
        SeedStock()
        SeedOrder("HDOF/SO/000308", "308", "C0201", "SI")
        Dim frm As frmPacklistNew = Open("IN", "mnuSalePacklist", "Packlist (Invoice)")
        Allocate(frm, "C0201", "HDOF/SO/000308")
        ViewPackList(frm, "C0201")
        ' Reversing the open pack list sets its status to C and puts the order back to P.
        frm.CmdCancelPkL.PerformClick()
        Ui.Pump()
        Assert.Contains("PackList Reversed", Ui.Messages)
        Assert.Equal("C", Rows("SELECT STATUS FROM SndPackList WHERE ACC_ID = 'C0201'")(0)(0))
        Assert.Equal("P", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE COMP_DOC_ID = 'HDOF/SO/000308'")(0)(0))
        ' With its only pack list reversed, the customer has no open pack list left to offer.
        Assert.Equal(0, frm.cmbPklAccName.Items.Count)
    End Sub

End Class

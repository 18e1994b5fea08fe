' UI tests that drive FrmOrderEntry and FrmSchemeStatus, each on a fresh database. A test logs in
' at a branch, seeds customers and batches, opens the form with the job fields a menu handler
' would set, and works its controls as a user would. Before any button that raises a confirmation
' box, Ui.Answer sets the reply, and Ui.Pump follows each action. Results are read back from
' SndSalesOrder and SndSOD rows, from the find grid and from the texts collected in Ui.Messages.
' The helpers must run in order: LoginAtBranch, then Seed, then the form is opened.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Sales and stock transfer orders: order entry, scheme and stock status.</summary>
<Collection("UI")>
Public Class OrderTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts on its own new database.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Makes a branch (order entry refuses the head office) with its period, a user with the head
    ''' office's rights and the head office's parameters, and logs in there.
    ''' </summary>
    Private Shared Sub LoginAtBranch()
        Ui.NewBranch("SAT1", "SATARA BRANCH", "BRA", "BRANCH ADMIN")
        Ui.Login("admin123", "SATARA BRANCH", "BRANCH ADMIN")
    End Sub

    ''' <summary>Two customers of the branch and a batch of each seeded product with stock and rates.</summary>
    Private Shared Sub Seed()
        ' DT001 (SHAH MEDICALS) is the customer the tests pick. DT002 is a second customer of
        ' another type, so the find and scheme checks must filter by customer.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, STATE_ID, CUST_TYPE_ID, TAX_BASE) VALUES " & _
            "('DT001', 'C01', 'SAT1', 'L01', 'C001', 'SHAH MEDICALS', 'D', 'PUNE', 'MH', 1, 'L'), ('DT002', 'C01', 'SAT1', 'L01', 'C002', 'CITY CHEMISTS', 'D', 'PUNE', 'MH', 2, 'L')")
        ' Batch B1 of each product holds 500 in the branch's state MH. RATE1 of 16 is the rate a
        ' line takes when no special price is typed, which gives the 2240 checked in the save
        ' test.
        For Each strProd As String In New String() {"P00001", "P00002"}
            BusServices.Db.Execute("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, EXP_DATE, QTY) VALUES ('C01', 'L01', 'SAT1', ?, 'B1', '2028-12-01', 500)", strProd)
            BusServices.Db.Execute("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, NRP, TRF, RATE1, RATE2) VALUES ('C01', 'L01', 'SAT1', ?, 'B1', 'MH', 20, 15, 12, 16, 14)", strProd)
        Next
    End Sub

    ''' <summary>Opens order entry as FrmMDI's mnuSaleOrder handler does.</summary>
    Private Shared Function OpenSaleOrder() As FrmOrderEntry
        Dim frm As New FrmOrderEntry
        ' These four fields are the job's kind; MenuJobSavesItsKindOfOrder shows them stored as
        ' TRAN_TYPE, DOC_SUB_TYPE and DOC_TYPE of the saved order head.
        frm.TranType = "INV"
        frm.gstrSubTranType = "SI"
        frm.gstrDocType = "SOIN"
        frm.strMnuItem = "mnuSaleOrder"
        frm.Text = "Order Entry(Invoice)"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Picks a product, types the quantities and presses Enter through to the next line.</summary>
    Private Shared Sub AddLine(ByVal frm As FrmOrderEntry, ByVal strProduct As String, ByVal strQty As String)
        Ui.Pick(frm.CmbProduct, strProduct)
        frm.TxtQty.Text = strQty
        ' TxtSpPrice is left empty, so Enter there commits the line at the batch rate rather than
        ' a special price.
        Raise(frm.TxtSpPrice, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub SaleOrderIsSavedAndFoundAgain()
        LoginAtBranch()
        Seed()
        Dim frm As FrmOrderEntry = OpenSaleOrder()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.CmbCustName, "SHAH MEDICALS")
        frm.grdOrder.Row = 1                  ' the user clicks the first line
        ' Column 4 is the product column; the reopened order shows product names in column 4 and
        ' quantities in column 9.
        frm.grdOrder.Col = 4
        Ui.Pump()
        frm.txtRefNo.Text = "PO-77"
        frm.txtRemarks.Text = "urgent"
        AddLine(frm, "PARACETAMOL 500MG TAB", "100")
        AddLine(frm, "AMOXYCILLIN 250MG CAP", "40")
        ' The reply is set before Save because the save asks for confirmation.
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()

        Dim rowsHead As DataRowCollection = Rows("SELECT * FROM SndSalesOrder WHERE ACC_ID = 'DT001'")
        ' Assert.True with the collected messages is used so a refused save shows the form's
        ' reasons when the count is wrong.
        Assert.True(1 = rowsHead.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("SOIN", rowsHead(0)("DOC_TYPE"))
        Assert.Equal("SI", rowsHead(0)("DOC_SUB_TYPE"))
        Assert.Equal("PO-77", rowsHead(0)("ORDER_NO"))
        Assert.Equal("P", rowsHead(0)("SO_STATUS"))
        Assert.Equal(2240.0, CDbl(rowsHead(0)("SO_VALUE")))      ' 100 x 16 + 40 x 16 (rate 1)
        ' Sorting by SEQ_NO puts the lines in the order they were added, so row 0 is the
        ' paracetamol line.
        Dim rowsLine As DataRowCollection = Rows("SELECT PROD_ID, QTY, RATE FROM SndSOD WHERE COMP_DOC_ID = ? ORDER BY SEQ_NO", rowsHead(0)("COMP_DOC_ID"))
        Assert.Equal(2, rowsLine.Count)
        Assert.Equal("P00001", rowsLine(0)("PROD_ID"))
        Assert.Equal(100.0, CDbl(rowsLine(0)("QTY")))

        ' Find it again by customer and open it.
        Ui.Pick(frm.CmbCustName, "SHAH MEDICALS")
        ' Find filters by the customer picked. Two grid rows are one header plus the single order,
        ' with the name in column 9 and status P shown as Pending in column 13.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(2, frm.flxFind.Rows)
        Assert.Equal("SHAH MEDICALS", frm.flxFind.TextMatrix(1, 9))
        Assert.Equal("Pending", frm.flxFind.TextMatrix(1, 13))
        frm.flxFind.Row = 1
        ' Double-clicking a found row loads that order back into the entry grid and header fields.
        DoubleClick(frm.flxFind)
        Ui.Pump()
        Assert.Equal("PO-77", frm.txtRefNo.Text)
        Assert.Equal("AMOXYCILLIN 250MG CAP", frm.grdOrder.TextMatrix(2, 4))
        Assert.Equal("40", frm.grdOrder.TextMatrix(2, 9))
        ' On the new database this first saved order is numbered 1.
        Assert.Contains("Order Saved Successfully. Order No : 1", Ui.Messages)

        ' Cancel it: the order found is pending with nothing allocated.
        frm.CmdDelete.PerformClick()
        ' Delete cancels rather than removes: the head row stays and its SO_STATUS turns from P to
        ' C.
        Ui.Pump()
        Assert.Equal("C", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE ACC_ID = 'DT001'")(0)("SO_STATUS"))
        frm.Close()
    End Sub

    ''' <summary>
    ''' The other menu jobs of FrmOrderEntry, each opened as its FrmMDI handler does: a one-line order
    ''' to a customer (stock transfers: to a location of the state, "G" notes: of another state) is
    ''' saved with the job's kind.
    ''' </summary>
    <Theory>
    <InlineData("mnuSTNOrder", "INV", "GS", "SOIN", "mnuSTNOrder", "Order Entry(New Stock Transfer Note)")>
    <InlineData("mnuSTNGSOrderEntry", "INV", "GS", "SOIN", "mnuSTNOrder", "Order Entry(New Stock Transfer Note)")>
    <InlineData("mnuSTN01OrderEntry", "INV", "G1", "SOIN", "mnuSTNOrder", "Order Entry(Non-Scheduled Stock Transfer Note)")>
    <InlineData("mnuNSOrderEntry", "INV", "GN", "SOIN", "mnuNSSaleOrder", "Order Entry(Non Salebale STN)")>
    <InlineData("mnuTrfOrder", "STN", "ST", "SOST", "mnuTrfOrder", "Order Entry(Stock Transfer)")>
    <InlineData("mnuOrderEntryForStockist", "INV", "02", "SOIN", "mnuSaleOrder", "Order Entry For Stockist (Invoice)")>
    <InlineData("mnuOrderEntryForRetailer", "INV", "01", "SOIN", "mnuSaleOrder", "Order Entry For Retailor (Invoice)")>
    <InlineData("mnusi", "INV", "SI", "SOIN", "mnuSaleOrder", "Order Entry(Invoice)")>
    <InlineData("mnuCMOrderEntry", "INV", "CM", "SOCM", "mnuCMOrderEntry", "Order Entry(Invoice-CashMemo)")>
    Public Sub MenuJobSavesItsKindOfOrder(ByVal strJob As String, ByVal strTranType As String, ByVal strSubType As String, ByVal strDocType As String, ByVal strMnuItem As String, ByVal strText As String)
        ' The strJob parameter appears only in the failure text; the menu item actually set is
        ' strMnuItem, which several jobs share, such as mnuSTNOrder for three of them.
        LoginAtBranch()
        Seed()
        ' Customers of the job's type (stockist 02, cash memo CM) and a depot in another state, where "G" notes go.
        BusServices.Db.Execute("UPDATE SndAccounts SET CUST_TYPE_ID = ? WHERE ACC_ID = 'DT001'", If(strSubType = "SI", "1", strSubType))
        ' GOA DEPOT lies in state GA, unlike the branch's MH, so it is the party for the "G"
        ' notes.
        BusServices.Db.Execute("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE) VALUES ('GOA1', 'GOA DEPOT', 'C01', 'GA')")
        ' True for the stock transfer job and for sub types GS, G1 and GN. These pick a location
        ' instead of a customer and fill the products through CmdGetProducts.
        Dim blnTransfer As Boolean = strTranType = "STN" Or strSubType.Contains("G")
        Dim frm As New FrmOrderEntry
        frm.TranType = strTranType
        frm.gstrSubTranType = strSubType
        frm.gstrDocType = strDocType
        frm.strMnuItem = strMnuItem
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.CmbCustName, If(blnTransfer, If(strTranType = "STN", "HEAD OFFICE", "GOA DEPOT"), "SHAH MEDICALS"))
        If blnTransfer Then frm.CmdGetProducts.PerformClick()
        frm.grdOrder.Row = 1
        frm.grdOrder.Col = 4
        Ui.Pump()
        AddLine(frm, "PARACETAMOL 500MG TAB", "10")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The query filters by the branch location, not by party, so it finds the head row
        ' whichever customer or location was picked.
        Dim rowsHead As DataRowCollection = Rows("SELECT DOC_TYPE, DOC_SUB_TYPE, TRAN_TYPE FROM SndSalesOrder WHERE LOC_ID = 'SAT1'")
        Assert.True(1 = rowsHead.Count, strJob & ": " & String.Join(" | ", Ui.Messages))
        Assert.Equal(strDocType, rowsHead(0)("DOC_TYPE"))
        Assert.Equal(strSubType, rowsHead(0)("DOC_SUB_TYPE"))
        Assert.Equal(strTranType, rowsHead(0)("TRAN_TYPE"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub OrderWithoutCustomerIsRefused()
        ' No customer is picked here, so the save must stop before writing anything.
        LoginAtBranch()
        Seed()
        Dim frm As FrmOrderEntry = OpenSaleOrder()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.grdOrder.Row = 1
        frm.grdOrder.Col = 4
        Ui.Pump()
        AddLine(frm, "PARACETAMOL 500MG TAB", "10")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Customer Does Not Exist In the List", Ui.Messages)
        ' Not even a partial head row may remain after the refusal.
        Assert.Equal(0, Rows("SELECT * FROM SndSalesOrder").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub StockTransferOrderClosesAfterAddWithoutMessage()
        ' The depot login runs without Seed, so the form has no parties or batches to offer.
        Ui.LoginAtDepot()
        Dim frm As New FrmOrderEntry With {.TranType = "STN", .gstrSubTranType = "ST", .gstrDocType = "SOST", .strMnuItem = "mnuTrfOrder", .Text = "Order Entry(Stock Transfer)"}
        frm.Show()
        Ui.Pump()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.Close()
        Ui.Pump()
        ' Closing a form opened with Show disposes it, so IsDisposed shows the close went through
        ' and was not cancelled.
        Assert.True(frm.IsDisposed)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub SchemeStatusListsTheCustomersSchemes()
        LoginAtBranch()
        Seed()
        ' SC1 is for DT001 on P00001 and SC2 is for DT002. The validity from 2020 to 2099 covers
        ' any login date, so only the customer filter decides which scheme is listed.
        BusServices.Db.Execute("INSERT INTO SndHoScheme (COM_ID, LOB_ID, SCHEME_NO, SCHEME_TYPE, SCHEME_DESC, PROD_ID, ACC_ID, FROM_DT, UPTO_DT) VALUES " & _
            "('C01', 'L01', 'SC1', 'S000001', '10+1', 'P00001', 'DT001', '2020-01-01', '2099-12-31'), ('C01', 'L01', 'SC2', 'S000001', '5+1', 'P00002', 'DT002', '2020-01-01', '2099-12-31')")
        ' One slab per scheme covers every quantity from 0 to 999999999.
        BusServices.Db.Execute("INSERT INTO SndHoSchemeSlab (SCHEME_NO, SLAB_NO, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE) VALUES ('SC1', 1, 0, 999999999, 10, 1), ('SC2', 1, 0, 999999999, 5, 1)")
        Dim frm As New FrmSchemeStatus
        frm.Customer_ID = "DT001"
        frm.Customer_Type = "1"
        frm.Show()
        Ui.Pump()
        ' Only DT001's scheme appears: cell 0 holds the scheme number and cell 2 the product name.
        Assert.Equal(1, frm.dgvScheme.Rows.Count)
        Assert.Equal("SC1", CStr(frm.dgvScheme.Rows(0).Cells(0).Value))
        Assert.Equal("PARACETAMOL 500MG TAB", CStr(frm.dgvScheme.Rows(0).Cells(2).Value))
        frm.Close()
    End Sub

End Class

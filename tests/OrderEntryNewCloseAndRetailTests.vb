' These facts drive the order-entry forms and check their results. Each fact logs in and seeds
' rows or parameters through SQL. It then clicks buttons and pumps the message loop, and asserts
' on the SndSalesOrder and SndSOD rows and on the texts gathered in Ui.Messages, which are also
' joined into the failure text. OpenOrder, AddLine and DoubleClickFound stand in for the menu
' handler, a typed grid line and a pick from the find grid, and SaveAndOpenInvoiceOrder chains
' them. Each Ui.Answer call comes before the click that asks the question, and a Pump follows each
' click. The last fact runs from the MDI menus through pack list and invoice to a cash memo
' printed into a temp folder.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Order entry (new form), order open/close and retail order entry.</summary>
<Collection("UI")>
Public Class OrderEntryNewCloseAndRetailTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each fact, so every fact starts on its own new
    ''' database.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Two customers of the depot (the depot's seeded batches give the rates).</summary>
    Private Shared Sub Seed()
        ' DN001 has CUST_TYPE_ID 1 and DN002 has 2. The value comments in the facts tie DN001 to
        ' rate 1 and DN002 to rate 2.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, STATE_ID, CUST_TYPE_ID, TAX_BASE) VALUES " & _
            "('DN001', 'C01', 'PNDP', 'L01', 'N001', 'NEW ERA MEDICALS', 'D', 'PUNE', 'MH', 1, 'L'), ('DN002', 'C01', 'PNDP', 'L01', 'N002', 'GOOD HEALTH CHEMISTS', 'D', 'PUNE', 'MH', 2, 'L')")
    End Sub

    ''' <summary>Opens frmOrderEntryNew as FrmMDI's handlers do.</summary>
    Private Shared Function OpenOrder(ByVal strDocType As String, ByVal strSubType As String, ByVal strMenu As String, ByVal strText As String) As frmOrderEntryNew
        ' The four fields are set before Show, because Show raises the form's Load.
        Dim frm As New frmOrderEntryNew
        frm.mstrDocType = strDocType
        frm.mstrDocSubType = strSubType
        frm.mstrMnuItem = strMenu
        frm.Text = strText
        frm.Show()
        ' Pumping lets the messages queued by Show run before the caller touches the form.
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>
    ''' Enters an order line: a row with the product, quantity and delivery date goes into the
    ''' grid's table, then the product cell's edit ends, so the form fills the team and cartons.
    ''' Mono's DataGridView cannot add through its bound new row: its OnUserAddedRow calls
    ''' CurrencyManager.AddNew; into an empty list the CurrencyManager raises PositionChanged before
    ''' the grid has added the bound row, the grid moves its current cell to (-1, -1), which cancels
    ''' its new-row state, and it calls OnUserAddedRow again, whose DataView.AddNew ends the first,
    ''' empty row (PROD_ID, which the form's FillOrderDetails makes non-null, fails). Its combo cells
    ''' in edit mode (EditOnEnter) commit their display text as the value. So the grid's new row and
    ''' edit-on-enter are switched off here.
    ''' </summary>
    Private Shared Sub AddLine(ByVal frm As frmOrderEntryNew, ByVal strProdId As String, ByVal intQty As Integer)
        Dim grd As DataGridView = frm.dgrdOrder
        ' This drops any half-made add-new row of the currency manager before the grid's new row
        ' is switched off, so that no empty row stays in the table.
        CType(grd.BindingContext(grd.DataSource, grd.DataMember), CurrencyManager).CancelCurrentEdit()
        grd.AllowUserToAddRows = False
        grd.EditMode = DataGridViewEditMode.EditProgrammatically
        Dim dt As DataTable = CType(grd.DataSource, DataTable)
        Dim dr As DataRow = dt.NewRow()
        dr("PROD_ID") = strProdId
        dr("QTY") = intQty
        ' The delivery date is the date part of the order date, so a line never carries a time of
        ' day.
        dr("DEL_DATE") = frm.DtpOrderDate.Value.Date
        ' The row goes straight into the bound DataTable, and the grid picks it up from the list
        ' change, not from its own new row.
        dt.Rows.Add(dr)
        Ui.Pump(2)
        ' The grid row is found by the row's index in the table; with no sort the two positions
        ' match.
        Dim intRow As Integer = dt.Rows.IndexOf(dr)
        ' The current cell must be the PROD_NAME cell of the new row, since the end-edit event
        ' below names that column and row.
        grd.CurrentCell = grd.Rows(intRow).Cells("PROD_NAME")
        ' Reflection calls the protected OnCellEndEdit, which raises CellEndEdit as if the user
        ' had left the product cell. The form's handler then fills the rest of the line.
        GetType(DataGridView).GetMethod("OnCellEndEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grd, _
            New Object() {New DataGridViewCellEventArgs(grd.Columns("PROD_NAME").Index, intRow)})
        ' Any edit state left from the event is cancelled and the current cell is cleared. The
        ' next AddLine or a save then starts with no cell in edit.
        grd.CancelEdit()
        grd.CurrentCell = Nothing
        Ui.Pump(2)
    End Sub

    ''' <summary>
    ''' Selecting a cell of the wanted row makes it current before the double click. The facts show
    ''' that this opens that order in the form's fields and grid.
    ''' </summary>
    Private Shared Sub DoubleClickFound(ByVal frm As frmOrderEntryNew, ByVal intRow As Integer)
        frm.dgrdFind.CurrentCell = frm.dgrdFind.Rows(intRow).Cells("ACC_NAME")
        DoubleClick(frm.dgrdFind)
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub NoTaxOrderIsSavedFoundAndCancelled()
        ' The customers are seeded after login, on the database that the constructor made.
        LoginAtDepot()
        Seed()
        Dim frm As frmOrderEntryNew = OpenOrder("SOIN", "NT", "mnuNoTaxSalesOrder", "Order Entry (No Tax Invoice)")
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        ' Choosing the code fills the name combo, which the next assert checks.
        frm.cmbCustLocCode.SelectedValue = "DN001"
        Ui.Pump()
        Assert.Equal("NEW ERA MEDICALS", frm.cmbCustLocName.Text)
        frm.CmdGetProducts.PerformClick()
        Ui.Pump()
        ' After Get Products the customer can no longer be changed, so the lines cannot be moved
        ' to another customer.
        Assert.False(frm.cmbCustLocCode.Enabled, String.Join(" | ", Ui.Messages))
        frm.txtRefNo.Text = "NT-5"
        frm.txtRemarks.Text = "no tax"
        AddLine(frm, "P00001", 50)
        AddLine(frm, "P00002", 20)
        ' LOB_NAME is filled only through the end-edit event that AddLine raises, so this shows
        ' that the event reached the form.
        Assert.True("PHARMA" = frm.dgrdOrder.Rows(0).Cells("LOB_NAME").Value.ToString, String.Join(" | ", Ui.Messages))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()

        ' Only the seeded DN001 order may exist, which makes this count exactly one.
        Dim rowsHead As DataRowCollection = Rows("SELECT * FROM SndSalesOrder WHERE ACC_ID = 'DN001'")
        Assert.True(1 = rowsHead.Count, String.Join(" | ", Ui.Messages))
        Assert.Contains("Order Saved Successfully. Order No : 1", Ui.Messages)
        Assert.Equal("SOIN", rowsHead(0)("DOC_TYPE"))
        Assert.Equal("NT", rowsHead(0)("DOC_SUB_TYPE"))
        Assert.Equal("INV", rowsHead(0)("TRAN_TYPE"))
        Assert.Equal("NT-5", rowsHead(0)("ORDER_NO"))
        Assert.Equal(3100.0, CDbl(rowsHead(0)("SO_VALUE")))      ' 50 x 38 + 20 x 60 (rate 1)
        ' Sorting by SEQ_NO keeps the lines in entry order, so index 1 is the P00002 line.
        Dim rowsLine As DataRowCollection = Rows("SELECT PROD_ID, QTY, LOB_ID FROM SndSOD WHERE COMP_DOC_ID = ? ORDER BY SEQ_NO", rowsHead(0)("COMP_DOC_ID"))
        Assert.Equal(2, rowsLine.Count)
        Assert.Equal("P00002", rowsLine(1)("PROD_ID"))
        Assert.Equal(20.0, CDbl(rowsLine(1)("QTY")))
        Assert.Equal("L01", rowsLine(1)("LOB_ID"))

        ' Find it again by customer and open it.
        frm.cmbCustLocCode.SelectedValue = "DN001"
        ' The find runs with DN001 selected again, and lists only that customer's order.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.True(1 = frm.dgrdFind.Rows.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("NEW ERA MEDICALS", CStr(frm.dgrdFind.Rows(0).Cells("ACC_NAME").Value))
        Assert.Equal("Pending", CStr(frm.dgrdFind.Rows(0).Cells("Status").Value))
        DoubleClickFound(frm, 0)
        Assert.Equal("NT-5", frm.txtRefNo.Text)
        Assert.Equal("no tax", frm.txtRemarks.Text)
        Assert.Equal("Pending", frm.CmbStatus.Text)
        Assert.Equal(2, frm.dgrdOrder.Rows.Count)
        Assert.Equal("AMOXYCILLIN 250MG CAP", CStr(frm.dgrdOrder.Rows(1).Cells("PROD_NAME").Value))
        Assert.Equal(20, CInt(frm.dgrdOrder.Rows(1).Cells("QTY").Value))

        ' Cancel it: pending with nothing allocated.
        Assert.True(frm.CmdDelete.Enabled)
        frm.CmdDelete.PerformClick()
        Ui.Pump()
        ' A cancelled order keeps its row, and its status becomes C.
        Assert.Equal("C", Rows("SELECT SO_STATUS FROM SndSalesOrder WHERE ACC_ID = 'DN001'")(0)("SO_STATUS"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub InvoiceOrderTakesTheSchemesFreeQuantityAndIsEdited()
        LoginAtDepot()
        Seed()
        ' The scheme covers only P00001 for DN002, over a range of dates that includes the order
        ' date.
        BusServices.Db.Execute("INSERT INTO SndHoScheme (COM_ID, LOB_ID, SCHEME_NO, SCHEME_TYPE, SCHEME_DESC, PROD_ID, ACC_ID, FROM_DT, UPTO_DT, IS_EXCLUSIVE) VALUES " & _
            "('C01', 'L01', 'SCN1', 'S000001', '10+1', 'P00001', 'DN002', '2020-01-01', '2099-12-31', 'N')")
        ' One slab from 0 to 999999999 gives 1 free for every 10. For 33 bought, 33 / 11 = 3 whole
        ' sets, so FREE_QTY is 3.
        BusServices.Db.Execute("INSERT INTO SndHoSchemeSlab (SCHEME_NO, SLAB_NO, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE) VALUES ('SCN1', 1, 0, 999999999, 10, 1)")
        Dim frm As frmOrderEntryNew = OpenOrder("SOIN", "SI", "mnuSaleOrder", "Order Entry(Invoice)")
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        ' Choosing by name fills the code combo, the reverse of the path in the first fact.
        frm.cmbCustLocName.SelectedValue = "DN002"
        Ui.Pump()
        Assert.Equal("N002", frm.cmbCustLocCode.Text)
        frm.CmdGetProducts.PerformClick()
        Ui.Pump()
        AddLine(frm, "P00001", 33)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim rowsLine As DataRowCollection = Rows("SELECT D.QTY, D.FREE_QTY, H.SO_VALUE, H.COMP_DOC_ID FROM SndSOD D JOIN SndSalesOrder H ON H.COMP_DOC_ID = D.COMP_DOC_ID WHERE H.ACC_ID = 'DN002'")
        Assert.True(1 = rowsLine.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal(3.0, CDbl(rowsLine(0)("FREE_QTY")))            ' 33 = 3 x (10 + 1)
        Assert.Equal(1080.0, CDbl(rowsLine(0)("SO_VALUE")))          ' (33 - 3) x 36 (rate 2)

        ' Find, edit: the quantity becomes 22.
        frm.cmbCustLocCode.SelectedValue = "DN002"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        DoubleClickFound(frm, 0)
        Assert.True(frm.CmdEdit.Enabled)
        frm.CmdEdit.PerformClick()
        Ui.Pump()
        ' The quantity is changed in the bound table, not through a grid cell, and the save then
        ' recomputes the free quantity.
        CType(frm.dgrdOrder.DataSource, DataTable).Rows(0)("QTY") = 22
        frm.CmdSave.PerformClick()
        Ui.Pump()
        rowsLine = Rows("SELECT QTY, FREE_QTY FROM SndSOD WHERE COMP_DOC_ID = ?", rowsLine(0)("COMP_DOC_ID"))
        Assert.Equal(22.0, CDbl(rowsLine(0)("QTY")))
        ' 22 = 2 x (10 + 1), so the slab gives 2 free.
        Assert.Equal(2.0, CDbl(rowsLine(0)("FREE_QTY")))
        Assert.Contains("Order Updated Successfully", Ui.Messages)
        frm.Close()
    End Sub

    ''' <summary>Saves an invoice order of the customer with credit days, finds it and opens it.</summary>
    Private Shared Function SaveAndOpenInvoiceOrder() As frmOrderEntryNew
        ' This follows the same steps as the first fact, with credit days set before the line. The
        ' order is then found and opened again, and the form is returned in its viewing state.
        Dim frm As frmOrderEntryNew = OpenOrder("SOIN", "SI", "mnuSaleOrder", "Order Entry(Invoice)")
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.cmbCustLocCode.SelectedValue = "DN001"
        Ui.Pump()
        frm.CmdGetProducts.PerformClick()
        Ui.Pump()
        frm.TxtCreditDays.Text = "30"
        AddLine(frm, "P00001", 10)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The customer is selected again before Find, as in the other facts, so the find grid
        ' lists only this order in row 0.
        frm.cmbCustLocCode.SelectedValue = "DN001"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        DoubleClickFound(frm, 0)
        Return frm
    End Function

    <Fact>
    Public Sub FoundOrderShowsItsValueAndCreditDays()
        LoginAtDepot()
        Seed()
        Dim frm As frmOrderEntryNew = SaveAndOpenInvoiceOrder()
        ' The stored value is read back, and the rate behind it is not repeated here.
        Dim dblValue As Double = CDbl(Rows("SELECT SO_VALUE FROM SndSalesOrder WHERE ACC_ID = 'DN001'")(0)("SO_VALUE"))
        Assert.True(dblValue > 0, String.Join(" | ", Ui.Messages))
        ' Val reads the leading number of the text box, so the shown value is compared as a
        ' number.
        Assert.Equal(dblValue, Val(frm.txtOrderValue.Text))
        Assert.Equal("30", frm.TxtCreditDays.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub EditedInvoiceOrderOpensFreeQuantityWhenTheSettingIsOn()
        ' The parameter row is changed before login and before the form opens.
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = 'TRUE' WHERE PARAM_ID = 'gstrFreeQtyforInv'")
        LoginAtDepot()
        Seed()
        Dim frm As frmOrderEntryNew = SaveAndOpenInvoiceOrder()
        ' While a found order is only being viewed, FREE_QTY cannot be edited.
        Assert.True(frm.dgrdOrder.Columns("FREE_QTY").ReadOnly)
        frm.CmdEdit.PerformClick()
        Ui.Pump()
        Assert.False(frm.dgrdOrder.Columns("FREE_QTY").ReadOnly)
        frm.Close()
    End Sub

    <Fact>
    Public Sub StockTransferOrderGoesToAnotherLocation()
        LoginAtDepot()
        Seed()
        ' The stock transfer uses doc type SOST, and the receiving party is the location LHDOF
        ' from the base data, not a seeded customer.
        Dim frm As frmOrderEntryNew = OpenOrder("SOST", "ST", "mnuTrfOrder", "Order Entry(Stock Transfer)")
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.cmbCustLocCode.SelectedValue = "LHDOF"
        Ui.Pump()
        frm.CmdGetProducts.PerformClick()
        Ui.Pump()
        AddLine(frm, "P00002", 40)
        Ui.Answer("Yes")
        ' The STN type is chosen before the save and is stored as IS_SERVICE_STN. The find grid
        ' shows it as NORMAL STN.
        frm.cmbStnTypeTaxForm.SelectedValue = "N"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The head row is found by the sending location, since the account here is a location.
        Dim rowsHead As DataRowCollection = Rows("SELECT * FROM SndSalesOrder WHERE LOC_ID = 'PNDP'")
        Assert.True(1 = rowsHead.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("LHDOF", rowsHead(0)("ACC_ID"))
        Assert.Equal("STN", rowsHead(0)("TRAN_TYPE"))
        Assert.Equal("SOST", rowsHead(0)("DOC_TYPE"))
        Assert.Equal("N", rowsHead(0)("IS_SERVICE_STN"))
        Assert.Equal(2240.0, CDbl(rowsHead(0)("SO_VALUE")))        ' 40 x 56 (transfer rate)

        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal("HEAD OFFICE", CStr(frm.dgrdFind.Rows(0).Cells("ACC_NAME").Value))
        Assert.Equal("NORMAL STN", CStr(frm.dgrdFind.Rows(0).Cells("STN Type").Value))
        frm.Close()
    End Sub

    <Fact>
    Public Sub TransferOrderIsRefusedInAnInstitutionDivision()
        ' The institution-division list for PNDP is set to L01 before login.
        BusServices.Db.Execute("UPDATE SndIbisParameter SET PARAM_VALUE = 'L01' WHERE LOC_ID = 'PNDP' AND PARAM_ID = 'gstrInstitutionLobs'")
        LoginAtDepot()
        Dim frm As frmOrderEntryNew = OpenOrder("SOST", "ST", "mnuTrfOrder", "Order Entry(Stock Transfer)")
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Assert.Contains("This transtion is not allowed in institution division", Ui.Messages)
        ' A refused Add leaves Add enabled, so no new entry is open.
        Assert.True(frm.CmdAdd.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OrderWithoutCustomerIsRefused()
        LoginAtDepot()
        Seed()
        ' No customer is chosen, so both Get Products and Save must refuse.
        Dim frm As frmOrderEntryNew = OpenOrder("SOIN", "SI", "mnuSaleOrder", "Order Entry(Invoice)")
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.CmdGetProducts.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Select Customer", Ui.Messages)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Customer Cannot Be Blank", Ui.Messages)
        ' After the refused save, the sales order table stays empty.
        Assert.Equal(0, Rows("SELECT * FROM SndSalesOrder").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OrderEntryIsClosedForTheLocationsTicked()
        ' The plain login is used here, not LoginAtDepot, since the open/close form sets dates for
        ' several locations.
        Ui.Login()
        Dim frm As New frmOrderOpenClose
        frm.strMnuItem = "mnuOpenNClose"
        frm.Text = "Order Open/Close"
        frm.Show()
        Ui.Pump()
        frm.cmdView.PerformClick()                 ' no team chosen
        Ui.Pump()
        Assert.Contains("Select Division Name.", Ui.Messages)
        frm.cmbLobNM.SelectedValue = "L01"
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' The grid must hold at least the two locations HDOF and PNDP that are checked below.
        Assert.True(frm.dgvLocData.Rows.Count >= 2, String.Join(" | ", Ui.Messages))
        ' The picker is checked and then applied to the grid before Open stores it. The Yes answer
        ' covers the confirmation that cmdOpen asks.
        frm.dtpDate.Value = New Date(2026, 5, 31)
        frm.dtpDate.Checked = True
        frm.cmdApply.PerformClick()
        Ui.Answer("Yes")
        frm.cmdOpen.PerformClick()
        Ui.Pump()
        Assert.Contains("Details Updated Successfully", Ui.Messages)
        For Each strLoc As String In New String() {"HDOF", "PNDP"}
            ' The date is stored as ISO text in gstrLastDayOfMonth for each location and L01.
            Assert.Equal("2026-05-31", Rows("SELECT PARAM_VALUE FROM SndIbisParameter WHERE LOC_ID = ? AND LOB_ID = 'L01' AND PARAM_ID = 'gstrLastDayOfMonth'", strLoc)(0)(0))
        Next
        ' The grid shows the stored dates again.
        Dim intRow As Integer = -1
        ' The PNDP row is searched by LOC_ID. If it is missing, intRow stays -1, and Rows(-1)
        ' throws, so the fact fails.
        For i As Integer = 0 To frm.dgvLocData.Rows.Count - 1
            If CStr(frm.dgvLocData.Rows(i).Cells("LOC_ID").Value) = "PNDP" Then intRow = i
        Next
        Assert.Equal(New Date(2026, 5, 31), CDate(frm.dgvLocData.Rows(intRow).Cells("Date").Value))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ClosedOrderEntryRefusesANewOrder()
        ' A last day of month far in the past makes the order entry of PNDP closed.
        BusServices.Db.Execute("UPDATE SndIbisParameter SET PARAM_VALUE = '2000-01-31' WHERE LOC_ID = 'PNDP' AND PARAM_ID = 'gstrLastDayOfMonth'")
        LoginAtDepot()
        Dim frm As frmOrderEntryNew = OpenOrder("SOIN", "SI", "mnuSaleOrder", "Order Entry(Invoice)")
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Assert.Contains("HO has Close the Sales Order Entry Please Contact HO", Ui.Messages)
        ' When entry is closed, Add leaves Save disabled, so nothing can be saved.
        Assert.False(frm.CmdSave.Enabled)
        frm.Close()
    End Sub

    ''' <summary>
    ''' Each order-entry kind (FrmOrderEntry for retailer, stockist, cash memo) lists the customers
    ''' of its seeded type, as the customer master saves it (the type's KEY_ID); a cash-memo order
    ''' goes through its pack list and order process to a printed cash memo.
    ''' </summary>
    <Fact>
    Public Sub OrderEntryKindsListTheirCustomersAndACashMemoIsPrinted()
        LoginAtDepot()
        For Each strType As String In New String() {"RETAILER", "STOCKIST", "CASH MEMO"}
            ' The INSERT takes the KEY_ID of the type's SndHoCustType row, and the code is "K"
            ' plus the first three letters, so RETAILER gives KRET. If no such type row exists,
            ' nothing is inserted and the count assert fails.
            Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, STATE_ID, TAX_BASE, ACTIVE, CUST_TYPE_ID) " & _
                "SELECT ?, 'C01', 'PNDP', 'L01', ?, ?, 'D', 'PUNE', 'MH', 'L', 'Y', KEY_ID FROM SndHoCustType WHERE CUST_TYPE = ?", "K" & Left(strType, 3), "K" & Left(strType, 3), strType & " PARTY", strType)
        Next
        ' Every batch of PNDP gets quantity 500, so the pack list can allocate the cash memo line.
        Exec("UPDATE SndBatch SET QTY = 500 WHERE LOC_ID = 'PNDP'")
        ' A new Guid in "N" form makes the folder name unique for each run.
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-cm-" & Guid.NewGuid().ToString("N"))
        ' The print output goes to this folder. The last assert reads the single file found there.
        Environment.SetEnvironmentVariable("CALDEMEX_PRINT", strFolder)
        Dim mdi As New FrmMDI()
        mdi.Show()
        Ui.Pump()
        Dim frm As FrmOrderEntry = Nothing
        ' The menus follow the same order as the type names in the assert below.
        Dim mnus() As MenuItem = {mdi.mnuOrderEntryForRetailer, mdi.mnuOrderEntryForStockist, mdi.mnuCMOrderEntry}
        For i As Integer = 0 To 2
            ' The previous child is closed first, because MdiChildren.Single throws unless exactly
            ' one child is open.
            If frm IsNot Nothing Then frm.Close() : Ui.Pump()
            mnus(i).PerformClick()
            Ui.Pump()
            frm = CType(mdi.MdiChildren.Single(), FrmOrderEntry)
            Assert.Equal(1, frm.CmbCustName.Items.Count)
            Assert.Equal(New String() {"RETAILER", "STOCKIST", "CASH MEMO"}(i) & " PARTY", CStr(frm.CmbCustName.Items(0).col1))
        Next
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.CmbCustName, "CASH MEMO PARTY")
        ' The grid's current cell moves to row 1, column 4 before the product is picked.
        frm.grdOrder.Row = 1
        frm.grdOrder.Col = 4
        Ui.Pump()
        Ui.Pick(frm.CmbProduct, "PARACETAMOL 500MG TAB")
        frm.TxtQty.Text = "10"
        ' Raise calls the protected OnKeyDown with Enter, as a key press in the special price box
        ' would.
        Raise(frm.TxtSpPrice, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        frm.Close()
        mdi.mnuCMPackList.PerformClick()
        Ui.Pump()
        Dim frmPkl As FrmPackList = CType(mdi.MdiChildren.Single(), FrmPackList)
        frmPkl.sstab.SelectedTab = frmPkl.OrderPackList
        Ui.Pump()
        Ui.Pick(frmPkl.CmbOrdCustName, "CASH MEMO PARTY")
        Ui.Pump()
        ' The order number is read from the database, from the one SOCM order that the save just
        ' made.
        Ui.Pick(frmPkl.CmbOrderNo, CStr(Rows("SELECT DOC_NO FROM SndSalesOrder WHERE DOC_TYPE = 'SOCM'")(0)(0)))
        frmPkl.cmdViewOrder.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        ' Allocate asks a question that the queued Yes answers.
        frmPkl.CmdAllocate.PerformClick()
        Ui.Pump()
        frmPkl.sstab.SelectedTab = frmPkl.PackListInvoice
        Ui.Pump()
        Ui.Pick(frmPkl.cmbPklCustName, "CASH MEMO PARTY")
        Ui.Pump()
        Ui.Pick(frmPkl.CmbPklNo, "1")
        frmPkl.CmdViewPkl.PerformClick()
        Ui.Pump()
        ' The handler for the billing dialog is registered before CmdInvoice opens it, and it
        ' closes the dialog with OK.
        WhenShown(Of FrmBilling)(Sub(f) f.CmdOK.PerformClick())
        frmPkl.CmdInvoice.PerformClick()
        Ui.Pump()
        frmPkl.Close()
        mdi.mnuCMOrderProcess.PerformClick()
        Ui.Pump()
        Dim frmOp As FrmOrderProcess = CType(mdi.MdiChildren.Single(), FrmOrderProcess)
        Ui.Pick(frmOp.CmbLob, "PHARMA")
        ' Pick only sets the choice, so Validated is raised by hand before the customer type and
        ' name are picked.
        Raise(frmOp.CmbLob, "OnValidated")
        Ui.Pick(frmOp.cmbCustType, "CASH MEMO")
        Ui.Pick(frmOp.CmbCustName, "CASH MEMO PARTY")
        frmOp.CmdView.PerformClick()
        Ui.Pump()
        ' Two rows are the header row and the one invoice.
        Assert.True(2 = frmOp.FgrInvoice.Rows, String.Join(" | ", Ui.Messages))
        frmOp.FgrInvoice.TextMatrix(1, 34) = "Y"
        frmOp.CmdPrint.PerformClick()
        Ui.Pump()
        ' Single throws unless the print folder holds exactly one file.
        Assert.Contains("PARACETAMOL 500MG TAB", IO.File.ReadAllText(IO.Directory.GetFiles(strFolder).Single()))
        ' The MDI form is disposed before its print folder is deleted with all its contents.
        mdi.Dispose()
        IO.Directory.Delete(strFolder, True)
    End Sub

End Class

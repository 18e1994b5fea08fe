Imports CALDEMEX

''' <summary>Retail sales: FrmRetailOrderEntry, a bar-code scanned sale saved as an invoice.</summary>
<Collection("UI")>
Public Class RetailTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Retail sales are entered at a depot: batches with stock and prices at PNDP, then the depot user logs in.</summary>
    Private Shared Sub LoginAtDepot()
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY) VALUES " & _
             "('C01', 'L01', 'PNDP', 'P00001', 'RB101', '2026-01-01', '2028-12-31', 100), ('C01', 'L01', 'PNDP', 'P00002', 'RB201', '2026-02-01', '2028-06-30', 50)")
        Exec("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF, RATE1, RATE2) VALUES " & _
             "('C01', 'L01', 'PNDP', 'P00001', 'RB101', 'MH', 56, 50, 45, 35, 38, 40), ('C01', 'L01', 'PNDP', 'P00002', 'RB201', 'MH', 105, 80, 70, 56, 60, 62)")
        Ui.LoginAtDepot()
    End Sub

    ''' <summary>Opens the form as FrmMDI's mnuRetailSales handler does.</summary>
    Private Shared Function OpenRetail() As FrmRetailOrderEntry
        Dim frm As New FrmRetailOrderEntry
        frm.strMnuItem = "mnuRetailSales"
        frm.Text = "(Sales)"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Types the bar code in the item box and presses Enter, as a scanner does.</summary>
    Private Shared Sub Scan(ByVal frm As FrmRetailOrderEntry, ByVal strBarCode As String)
        frm.txtProduct.Text = strBarCode
        Raise(frm.txtProduct, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Pump()
    End Sub

    ''' <summary>Types a quantity in a row's Qty cell and ends the edit.</summary>
    Private Shared Sub EditQty(ByVal frm As FrmRetailOrderEntry, ByVal intRow As Integer, ByVal strQty As String)
        Dim grd As DataGridView = frm.grdProduct
        grd.CurrentCell = grd.Rows(intRow).Cells("QTY")
        grd.Rows(intRow).Cells("QTY").Value = strQty
        Raise(grd, "OnCellEndEdit", New DataGridViewCellEventArgs(grd.Columns("QTY").Index, intRow))
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub ScannedSaleOfTwoProductsIsSavedAsAnInvoiceWithItsStock()
        LoginAtDepot()
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "8901111000011")
        Scan(frm, "8902222000021")
        ' MRP 56 at 12% is 50.00 before tax; MRP 105 at 5% is 100.00.
        Assert.Equal("50.00", frm.grdProduct.Rows(0).Cells("PRICE").Value.ToString)
        Assert.Equal("100.00", frm.grdProduct.Rows(1).Cells("PRICE").Value.ToString)
        EditQty(frm, 0, "3")
        frm.CmdSave.PerformClick()
        Ui.Pump()

        ' 3 x 50 + 12% and 1 x 100 + 5%: 150 + 18 + 100 + 5 = 273.
        Dim dr As DataRowCollection = Rows("SELECT DOC_ID, DOC_SUB_TYPE, DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'IN' AND LOC_ID = 'PNDP'")
        Assert.Equal(1, dr.Count)
        Assert.Equal("RS", dr(0)("DOC_SUB_TYPE"))
        Assert.Equal(273.0, CDbl(dr(0)("DOC_AMT")))
        Dim strDocId As String = CStr(dr(0)("DOC_ID"))
        Dim drLines As DataRowCollection = Rows("SELECT PROD_ID, BATCH_ID, QTY, RATE, TAX_PER FROM SndDocDetail WHERE DOC_ID = ? ORDER BY LINE_NO", strDocId)
        Assert.Equal(2, drLines.Count)
        Assert.Equal("RB101", drLines(0)("BATCH_ID"))
        Assert.Equal(3.0, CDbl(drLines(0)("QTY")))
        Assert.Equal(12.0, CDbl(drLines(0)("TAX_PER")))
        Assert.Equal(100.0, CDbl(drLines(1)("RATE")))
        Assert.Equal(23.0, CDbl(Rows("SELECT SUM(EL_VAL) FROM SndDocTax WHERE DOC_ID = ?", strDocId)(0)(0)))
        Assert.Equal(97.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'RB101'")(0)(0)))
        Assert.Equal(-1.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ? AND BATCH_ID = 'RB201'", strDocId)(0)(0)))
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("Invoice No. 1"))
        ' The screen is cleared for the next sale, and the stock it shows is what is left.
        Assert.Equal(1, frm.grdProduct.Rows.Count)
        Scan(frm, "8901111000011")
        Assert.Equal("97", frm.grdProduct.Rows(0).Cells("AVL_QTY").Value.ToString)
        frm.Close()
    End Sub

    ''' <summary>The print button after a save prints the sale just saved, with the sale's rounding as its round off: MRP 50.50 at 12% is 45.09 + 5.41 tax, rounded off by -0.50 to 50.00.</summary>
    <Fact>
    Public Sub PrintAfterSavePrintsTheSaleJustSavedWithItsRounding()
        LoginAtDepot()
        Exec("UPDATE SndBatchRate SET MRP = 50.5 WHERE BATCH_ID = 'RB101'")
        Ui.NewPrintFolder()
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "8901111000011")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        frm.CmdDOSPrint.PerformClick()
        Dim strText As String = Ui.Printed()
        Assert.Matches("TAX INVOICE[\s\S]*Invoice No\s+: 1\s[\s\S]*PARACETAMOL 500MG", strText)
        Assert.Matches("Round Off\s+:\s+-0\.50\s[\s\S]*Net Amount\s+:\s+50\.00", strText)
        frm.Close()
    End Sub

    ''' <summary>A sale refused for want of stock keeps its lines on the screen.</summary>
    <Fact>
    Public Sub RefusedSaleKeepsItsLines()
        LoginAtDepot()
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "8901111000011")
        EditQty(frm, 0, "150")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(s) s.EndsWith("Sale not saved."))
        Assert.Equal(2, frm.grdProduct.Rows.Count)
        Assert.Equal("150", frm.grdProduct.Rows(0).Cells("QTY").Value.ToString)
        frm.Close()
    End Sub

    ''' <summary>A scheme on paracetamol at the depot, in force 2020 to 2099, with one slab (1 to 1000) of intFree for every intBase; strExclusive goes on the scheme and its slab.</summary>
    Private Shared Sub AddScheme(ByVal strSchemeNo As String, ByVal strType As String, ByVal strDesc As String, ByVal strFreeProdId As String, ByVal strExclusive As String, ByVal intBase As Integer, ByVal intFree As Integer)
        Exec("INSERT INTO SndHoScheme (SCHEME_NO, COM_ID, LOB_ID, SCHEME_TYPE, SCHEME_DESC, FROM_DT, UPTO_DT, PROD_ID, FREE_PROD_ID, LOC_ID, IS_EXCLUSIVE, ISACTIVE) " & _
             "VALUES (?, 'C01', 'L01', ?, ?, '2020-01-01', '2099-12-31', 'P00001', ?, 'PNDP', ?, 'Y')", strSchemeNo, strType, strDesc, strFreeProdId, strExclusive)
        Exec("INSERT INTO SndHoSchemeSlab (SCHEME_NO, SLAB_NO, FROM_SLAB, UPTO_SLAB, BASE_VALUE, FREE_VALUE, IS_EXCLUSIVE) VALUES (?, 1, 1, 1000, ?, ?, ?)", strSchemeNo, intBase, intFree, strExclusive)
    End Sub

    <Fact>
    Public Sub FreeGoodsSchemeRaisesTheQuantityAndBillsOnlyThePaidUnits()
        LoginAtDepot()
        ' One free for every ten of paracetamol at the depot.
        AddScheme("RS0001", "S000001", "PARA 10+1", "P00001", "Y", 10, 1)
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "8901111000011")
        EditQty(frm, 0, "20")
        Assert.Equal("22", frm.grdProduct.Rows(0).Cells("QTY").Value.ToString)
        Assert.Equal("2", frm.grdProduct.Rows(0).Cells("FREE_QTY").Value.ToString)
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' 20 paid at 50 (1000) + 12% = 1120; 22 leave stock.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_AMT, L.QTY, L.FREE_QTY FROM SndDocument D JOIN SndDocDetail L ON L.DOC_ID = D.DOC_ID WHERE D.DOC_TYPE = 'IN' AND D.LOC_ID = 'PNDP'")
        Assert.Equal(1, dr.Count)
        Assert.Equal(1120.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal(20.0, CDbl(dr(0)("QTY")))
        Assert.Equal(2.0, CDbl(dr(0)("FREE_QTY")))
        Assert.Equal(78.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'RB101'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub QuantityDiscountSchemeTakesItsPercentageOffThePrice()
        LoginAtDepot()
        ' Five free for every ten of paracetamol, given as a discount (S000010).
        AddScheme("RS0002", "S000010", "PARA 10+5 DISC", "", "N", 10, 5)
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "8901111000011")
        EditQty(frm, 0, "25")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' 2 sets of 5 free on 25 is 40% off: 25 x 50 = 1250 less 500 is 750, + 12% = 840.
        Assert.Equal(840.0, CDbl(Rows("SELECT DOC_AMT FROM SndDocument WHERE DOC_TYPE = 'IN' AND LOC_ID = 'PNDP'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SecondProductsTaxGoesToItsOwnElementWhenTheMasterHasAnElementNotWorkedOut()
        ' Element 04 is in the depot's master but is not worked out per product.
        Exec("INSERT INTO SndHoLocElement (COM_ID, LOC_ID, ELE_ID, ELE_NAME, ELE_POSITION, EFFECT, BASIS4CAL, ROUNDING, ACC_ID, PRODUCT_DEPENDENT) VALUES ('C01', 'PNDP', '04', 'OTHER DISCOUNT', 4, 'L', 'P', 'N', '', 'Y')")
        LoginAtDepot()
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "8901111000011")
        Scan(frm, "8902222000021")
        EditQty(frm, 0, "3")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' As in the first sale: 18 tax at 12% and 5 at 5%.
        Dim strDocId As String = CStr(Rows("SELECT DOC_ID FROM SndDocument WHERE DOC_TYPE = 'IN' AND LOC_ID = 'PNDP'")(0)(0))
        Assert.Equal(23.0, CDbl(Rows("SELECT SUM(EL_VAL) FROM SndDocTax WHERE DOC_ID = ?", strDocId)(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub UnknownBarCodeAndEmptySaleShowTheFormsMessagesAndSaveNothing()
        LoginAtDepot()
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "0000000000000")
        Assert.Contains("Bar Code Not Found !!!", Ui.Messages)
        Assert.Equal(1, frm.grdProduct.Rows.Count)
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Enter Details", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'IN' AND LOC_ID = 'PNDP'").Count)
        frm.Close()
    End Sub

    ''' <summary>A retail sale's invoice falls due on its date (a walk-in has no credit days), and Master > Due Date moves its due date.</summary>
    <Fact>
    Public Sub RetailInvoiceHasADueDateThatDueDateUpdates()
        LoginAtDepot()
        Dim frm As FrmRetailOrderEntry = OpenRetail()
        Scan(frm, "8901111000011")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        frm.Close()
        Dim dr As DataRow = Rows("SELECT DOC_ID, DOC_DATE, DUE_DATE FROM SndDocument WHERE DOC_TYPE = 'IN' AND LOC_ID = 'PNDP'")(0)
        Assert.Equal(CDate(dr("DOC_DATE")), CDate(dr("DUE_DATE")))
        Dim frmDue As New FrmDueDate
        frmDue.strMnuItem = "mnuDueDate"
        frmDue.Show()
        Ui.Pump()
        Ui.Pick(frmDue.cmbLOB, "PHARMA")
        frmDue.btnView.PerformClick()
        Ui.Pump()
        frmDue.dgView.Rows(0).Cells("Due Date").Value = CDate(dr("DOC_DATE")).AddDays(20)
        frmDue.btnUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("1 Invoice(s) Due Date Updated Sucessfully"))
        Assert.Equal(CDate(dr("DOC_DATE")).AddDays(20), CDate(Rows("SELECT DUE_DATE FROM SndDocument WHERE DOC_ID = ?", dr("DOC_ID"))(0)(0)))
        frmDue.Close()
    End Sub

End Class

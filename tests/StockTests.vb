' Covers non-saleable stock, the batch price edit and finished goods entry, each against a new
' database. ReturnLine, OpenIssue and OpenRateEdit repeat a user's order of steps on a form, so
' each test only sets the values it checks. The first test is a chain: a sales return of two
' damaged lines feeds SndNonSaleableStock; an issue to scrap takes the AMOXYCILLIN quantity out,
' and an issue to a location takes the PARACETAMOL quantity, with OUT_QTY recording each one. The
' rate-edit tests check the SndBatchRate rows and confirm that the SndBatch dates survive an MRP
' change, and the last test checks which product id a finished goods entry stores.
Imports CALDEMEX

''' <summary>Non-saleable stock fed by customer returns, batch price edit, finished goods entry.</summary>
<Collection("UI")>
Public Class StockTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>One return line on FrmRGA: product, batch, the invoice, quantity and reason, then Enter on the reason.</summary>
    Private Shared Sub ReturnLine(ByVal frm As FrmRGA, ByVal strProduct As String, ByVal strBatch As String, ByVal strQty As String)
        Ui.Pick(frm.CmbProduct, strProduct)
        frm.txtBatchNumber.Focus()
        frm.txtBatchNumber.Text = strBatch
        frm.CmdView.Focus()                                 ' leaving product and batch empties the invoice list
        frm.CmdView.PerformClick()
        Ui.Pump()
        ' Invoice 71 is the invoice number the scrap test seeds, so both return lines come from
        ' that invoice.
        Ui.Pick(frm.CmbInvoice, "71")
        ' The combo's validation is fired directly because no focus change happens here to raise
        ' it.
        Raise(frm.CmbInvoice, "OnValidated")
        frm.TxtRetQty.Text = strQty
        Ui.Pick(frm.CmbReason, "DAMAGED IN TRANSIT")
        Raise(frm.CmbReason, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Pump()
    End Sub

    Private Shared Function OpenIssue(ByVal strTranType As String, ByVal strMenu As String) As frmIssueToScrap
        Dim frm As New frmIssueToScrap With {.TranType = strTranType, .strMnuItem = strMenu}
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbReason, "DAMAGED IN TRANSIT")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub DamagedReturnFeedsNonSaleableStockThatIsIssuedToScrapAndToALocation()
        LoginAtDepot()
        Ui.SeedInvoice("RGC01", "RGA TEST CHEMISTS", 71)
        ' This adds a second invoice line of 10 units of P00002 from batch AB001 at rate 60 (10 ×
        ' 60 = 600), so that 3 units of AMOXYCILLIN can be returned from invoice 71 alongside
        ' PARACETAMOL.
        Exec("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, TAX_PER, AMOUNT, MRP) VALUES ('PNDP/IN/000071', 2, 'P00002', 'AB001', 10, 0, 60, 5, 600, 80)")
        Dim frm As New FrmRGA With {.strMnuItem = "mnuRGA", .Text = "Sales Returns"}
        frm.Show()
        Ui.Pump()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.CmbCustName, "RGA TEST CHEMISTS")
        Ui.Pump()
        frm.txtLRNo.Text = "LR-601"
        ReturnLine(frm, "PARACETAMOL 500MG TAB", "PB001", "4")
        ReturnLine(frm, "AMOXYCILLIN 250MG CAP", "AB001", "3")
        ' A Yes answer is queued before the save so that its confirmation prompt is accepted.
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim strRga As String = CStr(Rows("SELECT DOC_ID FROM SndRGA WHERE ACC_ID = 'RGC01'")(0)(0))
        ' Both lines, 4 + 3 = 7 units, are stored under R000005, the reason picked in ReturnLine.
        Assert.Equal(7.0, CDbl(Rows("SELECT SUM(QTY) FROM SndNonSaleableStock WHERE DOC_ID = ? AND REASON_ID = 'R000005'", strRga)(0)(0)))
        frm.Close()

        Dim frmScrap As frmIssueToScrap = OpenIssue("I", "mnuIssueToScrap")
        ' Three rows are the header plus the two return lines, with AMOXYCILLIN in row 1; column 7
        ' takes the quantity to issue, here all 3 units.
        Assert.Equal(3, frmScrap.FlxDet.Rows)
        Assert.Equal("AMOXYCILLIN 250MG CAP", frmScrap.FlxDet.get_TextMatrix(1, 3))
        frmScrap.FlxDet.set_TextMatrix(1, 7, "3")
        frmScrap.txtRemark.Text = "crushed cartons"
        Ui.Answer("Yes")
        frmScrap.CmdSave.PerformClick()
        Ui.Pump()
        frmScrap.Close()
        Dim frmLoc As frmIssueToScrap = OpenIssue("L", "mnuIssueToLocation")
        ' Once the 3 AMOXYCILLIN units have gone to scrap, only the PARACETAMOL line is left: the
        ' header plus one row.
        Assert.Equal(2, frmLoc.FlxDet.Rows)
        frmLoc.FlxDet.set_TextMatrix(1, 7, "4")
        frmLoc.txtRemark.Text = "to head office"
        Ui.Pick(frmLoc.cmbToLoc, "HEAD OFFICE")
        frmLoc.CmdSave.PerformClick()
        Ui.Pump()
        ' OUT_QTY for each product of the return equals the quantity issued, 3 to scrap and 4 to
        ' the location.
        Assert.Equal(3.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock WHERE DOC_ID = ? AND PROD_ID = 'P00002'", strRga)(0)(0)))
        Assert.Equal(4.0, CDbl(Rows("SELECT OUT_QTY FROM SndNonSaleableStock WHERE DOC_ID = ? AND PROD_ID = 'P00001'", strRga)(0)(0)))
        ' The display name HEAD OFFICE picked above is stored as location id HDOF.
        Assert.Equal("HDOF", Rows("SELECT TO_LOC_ID FROM SndNSTransfer WHERE TRAN_TYPE = 'L'")(0)(0))
    End Sub

    ''' <summary>Batch Price Edit with the product's batches at the location listed.</summary>
    Private Shared Function OpenRateEdit(ByVal strLocation As String) As FrmRateEdit
        ' strLocation is the location's display name as the combo lists it, for example PUNE DEPOT
        ' or HEAD OFFICE.
        Dim frm As New FrmRateEdit With {.strMnuItem = "mnuBatchPriceEdit", .Text = "Edit Batch Price Master"}
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.icmbprod_name, "PARACETAMOL 500MG TAB")
        frm.ActiveControl = frm.IbisLocation     ' leaving the product validates it: the locations are listed
        Ui.Pick(frm.IbisLocation, strLocation)
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub RateEditListsTheSeededBatchesAtADepotAndChangesTheirOneRateRow()
        LoginAtDepot()
        Dim frm As FrmRateEdit = OpenRateEdit("PUNE DEPOT")
        Assert.Empty(Ui.Messages)
        ' Row 1 of the grid is the seeded batch, and column 4 holds its batch id.
        Assert.Equal("PB001", frm.fgrBatch.get_TextMatrix(1, 4))
        Assert.Equal(".00", frm.fgrBatch.get_TextMatrix(1, 20))
        frm.CmdEdit.PerformClick()
        ' The double-click on row 1 loads that batch into the edit fields, which is why the next
        ' test can read txtmrp right after it.
        Ui.DblClick(frm.fgrBatch, 1, 1)
        Raise(frm.fgrBatch, "OnClick")            ' ticks the batch
        frm.txtmrp.Text = "52"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The batch (priced alike everywhere, its rates under MH as a GRN writes them) keeps one rate row.
        Dim dr As DataRow = Rows("SELECT * FROM SndBatchRate WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)
        ' Only MRP changes to 52; the state and the other rates keep their seeded values.
        Assert.Equal("MH 52 45 40 35 38 36 0", String.Join(" ", dr("STATE_ID"), dr("MRP"), dr("UED"), dr("NRP"), dr("TRF"), dr("RATE1"), dr("RATE2"), dr("RATE9")))
        ' A single row across all locations for PB001 shows that the save added no rows for other
        ' states or locations.
        Assert.Equal(1, Rows("SELECT * FROM SndBatchRate WHERE BATCH_ID = 'PB001'").Count)
    End Sub

    <Fact>
    Public Sub RateEditLoadsABatchAndSavesAChangedMrpKeepingItsOtherRatesAndDates()
        Ui.Login()
        ' The batch master creates B301 at HDOF. Its fields map as txtrate to RATE1 and txtrate1
        ' to RATE2, as the 38 and 36 checked after the edit show.
        Dim frmMaster As New frmBatchMaster With {.strMnuItem = "mnuBatchRate", .Text = "Batch Master"}
        frmMaster.Show()
        Ui.Pump()
        Ui.Pick(frmMaster.icmbprod_name, "PARACETAMOL 500MG TAB")
        frmMaster.ActiveControl = frmMaster.IbisLocation
        Ui.Pick(frmMaster.IbisLocation, "HEAD OFFICE")
        frmMaster.CmdAdd.PerformClick()
        Ui.Pump()
        frmMaster.txtbatch_id.Text = "B301"
        frmMaster.medmfg_date.Value = New Date(2026, 1, 15)
        frmMaster.medexp_date.Value = New Date(2028, 6, 1)
        frmMaster.txtmrp.Text = "50"
        frmMaster.txtnrp.Text = "40"
        frmMaster.txttrf.Text = "35"
        frmMaster.txtrate.Text = "38"
        frmMaster.txtrate1.Text = "36"
        Ui.Answer("Yes")
        frmMaster.CmdSave.PerformClick()
        Ui.Pump()
        frmMaster.Close()
        ' The SndBatch row is kept so that its dates can be compared after the rate edit has
        ' saved.
        Dim drBefore As DataRow = Rows("SELECT * FROM SndBatch WHERE LOC_ID = 'HDOF' AND BATCH_ID = 'B301'")(0)
        Dim frm As FrmRateEdit = OpenRateEdit("HEAD OFFICE")
        Assert.Equal("B301", frm.fgrBatch.get_TextMatrix(1, 4))
        ' Column 3 holds the rate row's state, which selects the SndBatchRate row to check.
        Dim strState As String = frm.fgrBatch.get_TextMatrix(1, 3)
        frm.CmdEdit.PerformClick()
        Ui.DblClick(frm.fgrBatch, 1, 1)
        Assert.Equal("50.00", frm.txtmrp.Text)
        Assert.Equal("36.00", frm.txtrate1.Text)
        ' The expiry entered as 1 June 2028 is shown as 30 June 2028.
        Assert.Equal(New Date(2028, 6, 30), frm.medexp_date.Value.Date)
        Raise(frm.fgrBatch, "OnClick")            ' ticks the batch
        frm.txtmrp.Text = "55"
        ' Messages is cleared so that the success check only sees this save.
        Ui.Messages.Clear()
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Updated Sucessfully"))
        Dim dr As DataRow = Rows("SELECT * FROM SndBatchRate WHERE LOC_ID = 'HDOF' AND BATCH_ID = 'B301' AND STATE_ID = ?", strState)(0)
        ' MRP becomes 55, and NRP 40, TRF 35, RATE1 38 and RATE2 36 stay as the batch master wrote
        ' them.
        Assert.Equal("55 40 35 38 36", String.Join(" ", dr("MRP"), dr("NRP"), dr("TRF"), dr("RATE1"), dr("RATE2")))
        Dim drAfter As DataRow = Rows("SELECT * FROM SndBatch WHERE LOC_ID = 'HDOF' AND BATCH_ID = 'B301'")(0)
        ' Saving a changed MRP must not move the batch's manufacturing or expiry date.
        Assert.Equal(CDate(drBefore("MFG_DATE")), CDate(drAfter("MFG_DATE")))
        Assert.Equal(CDate(drBefore("EXP_DATE")), CDate(drAfter("EXP_DATE")))
    End Sub

    <Fact>
    Public Sub RateEditFillsTheExpiryFromTheMfgDateAndShelfLifeAndClosesWithoutError()
        Ui.Login()
        Dim frm As FrmRateEdit = OpenRateEdit("HEAD OFFICE")
        frm.CmdEdit.PerformClick()
        frm.medmfg_date.Value = New Date(2026, 3, 15)
        Raise(frm.medmfg_date, "OnValidated")     ' PARACETAMOL's shelf life: 36 months
        ' 15 March 2026 plus 36 months gives 15 March 2029.
        Assert.Equal(New Date(2029, 3, 15), frm.medexp_date.Value.Date)
        frm.Close()
        Ui.Pump()
        ' The close must raise no message at all.
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub FinishedGoodsEntrySavesTheIdOfTheProductPickedByCode()
        Ui.Login()
        ' The main window's binding context, so that the grid's first edit does not rebind and end itself.
        Dim frm As New FrmEntryFinishedGoods With {.strMnuItem = "menuFGoodsEntry", .BindingContext = New BindingContext}
        frm.Show()
        Ui.Pump()
        frm.CmdAdd.PerformClick()
        frm.txtRefNo.Text = "SUPINV-9"
        Dim g As DataGridView = frm.grdFGoods
        ' The code picked in the new row's editing combo: Mono reads that row's cells as empty until its end-edit ends.
        g.CurrentCell = g.Rows(0).Cells("Prod_Code")
        g.BeginEdit(True)
        CType(g.EditingControl, ComboBox).SelectedIndex = CType(g.EditingControl, ComboBox).FindStringExact("PARA500")
        g.CurrentCell = g.Rows(0).Cells("Batch")
        ' The batch cell is set directly rather than through an editor.
        g.Rows(0).Cells("Batch").Value = "FG09"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The code PARA500 picked in the combo is stored as the product id P00001.
        Assert.Equal("P00001 FG09", String.Join(" ", Rows("SELECT PROD_ID, BATCH_ID FROM SndFinishedGoodsDetail")(0).ItemArray))
    End Sub

End Class

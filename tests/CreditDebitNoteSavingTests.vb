' Drives the credit and debit note forms end to end against a new database and checks what their
' saves write to the note, detail, element and ledger tables. Each test seeds invoices or rows
' with SQL and opens a form with the menu item and caption that a main-menu handler would give it.
' It then presses the form's buttons, calling Ui.Pump after each step, and reads the saved rows
' back. Ui.Answer("Yes") is set before each save click. Each assertion message joins Ui.Messages
' with txtInformation, so a failure shows what the form reported.
Imports CALDEMEX

''' <summary>Notes that saved wrong or nothing: interest, price overcharge, claim settlement, a return's credit note.</summary>
<Collection("UI")>
Public Class CreditDebitNoteSavingTests

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so each test starts from its own new database
    ''' and no seeded invoice or saved note carries over to the next test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    <Fact>
    Public Sub InterestNotesOfTwoInvoicesKeepTheirOwnInvoiceLines()
        LoginAtDepot()
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 81)
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 82)
        ' Gives CRC01 a credit-days value of 30 and an overdue-interest value of 18 for location
        ' PNDP, line L01 and company C01.
        Exec("INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_DAYS, OVERDUE_INTEREST) VALUES ('CRC01', 'L01', 'PNDP', 'C01', 30, 18)")
        Dim frm As FrmCRDE = CrdeTests.OpenCrde("D000004", False, "mnuDNI", "Debit Note(Interest)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Dim dtLogin As Date = BusServices.bsBilling.LoginDate(gStrLoginDate)
        ' The view window runs from 60 days before the login date up to the login date, with both
        ' date pickers checked so the filter applies.
        frm.dtpFromDate.Value = dtLogin.AddDays(-60)
        frm.dtpFromDate.Checked = True
        frm.dtpRgadate.Value = dtLogin
        frm.dtpRgadate.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' Grid row 2, column 3 must already hold invoice 82 before any line is picked; row 1 then
        ' holds 81, and PickLine 1 and 2 take both.
        Assert.True(frm.flxCNDN.get_TextMatrix(2, 3) = "PNDP/IN/000082", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        CrdeTests.PickLine(frm, 1)
        CrdeTests.PickLine(frm, 2)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Joins each note header to its detail rows and orders them by DOC_ID, so row 0 belongs to
        ' the first note.
        Dim dr As DataRowCollection = Rows("SELECT H.MAIN_ID, X.INV_ID FROM SndCNDN H JOIN SndCNDNDetail X ON X.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'CRC01' ORDER BY H.DOC_ID")
        ' Exactly two rows: one detail row per note. Together with the next two asserts, this
        ' fails if a note carries both invoices or if both notes carry the same invoice.
        Assert.True(dr.Count = 2, dr.Count & ": " & String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("PNDP/IN/000081", dr(0)("INV_ID"))
        Assert.Equal("PNDP/IN/000082", dr(1)("INV_ID"))
        ' The first note's MAIN_ID must equal the invoice its detail points to.
        Assert.Equal(dr(0)("MAIN_ID"), dr(0)("INV_ID"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceOverchargeStoresThePriceDifferencesTheGridShows()
        LoginAtDepot()
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 81)
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 82, 43)
        ' The note's new price is 37. Invoice 82 was seeded with 43, so its difference is 43 − 37
        ' = 6. Invoice 81's difference of 3 fits a rate of 40, the same rate that turns the next
        ' test's 35 into 5 per unit.
        Dim frm As FrmCRDE = CrdeTests.PriceNote("C000002", True, "mnuCNPO", "Credit Note(Price Overcharge)", "37")
        ' The returned timer covers only the PickLine call and is stopped straight after it.
        Dim tmr As Timer = CrdeTests.OkBillingWhenShown()
        CrdeTests.PickLine(frm, 2)
        tmr.Stop()
        ' Column 26 holds the price difference per line: 6 on row 2 and 3 on row 1.
        Assert.True(frm.flxCNDN.get_TextMatrix(2, 26) = "6", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("3", frm.flxCNDN.get_TextMatrix(1, 26))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Ordered by INV_ID, so 81's detail comes first. The saved 3 and 6 must match grid rows 1
        ' and 2.
        Dim dr As DataRowCollection = Rows("SELECT X.INV_ID, X.PRICE_DIFF FROM SndCNDNDetail X JOIN SndCNDN H ON H.DOC_ID = X.DOC_ID WHERE H.ACC_ID = 'CRC01' ORDER BY X.INV_ID")
        Assert.True(dr.Count = 2, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(3.0, CDbl(dr(0)("PRICE_DIFF")))
        Assert.Equal(6.0, CDbl(dr(1)("PRICE_DIFF")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceOverchargeOfTwoLinesAddsTheirNetValues()
        LoginAtDepot()
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 81)
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 82)
        Dim frm As FrmCRDE = CrdeTests.PriceNote("C000002", True, "mnuCNPO", "Credit Note(Price Overcharge)", "35")
        Dim tmr As Timer = CrdeTests.OkBillingWhenShown()
        CrdeTests.PickLine(frm, 2)
        tmr.Stop()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Each line is 10 x 5 = 50 + GST 12% = 56: the note's elements hold the two lines' sums.
        Dim dr As DataRowCollection = Rows("SELECT E.EL_ID, E.NET_VAL FROM SndDocElement E JOIN SndDocument D ON D.DOC_ID = E.DOC_ID WHERE D.ACC_ID = 'CRC01' AND E.EL_ID IN ('01', '20') ORDER BY E.EL_ID")
        ' ORDER BY EL_ID puts '01' first: 50 + 50 = 100, then '20' with 56 + 56 = 112.
        Assert.True(dr.Count = 2, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(100.0, CDbl(dr(0)("NET_VAL")))
        Assert.Equal(112.0, CDbl(dr(1)("NET_VAL")))
        frm.Close()
    End Sub

    ''' <summary>Claim Settlement at the depot, viewed over a manufacturer's invoice line of 100 at 20.</summary>
    Private Function ViewClaimSettlement() As FrmClaimSettlement
        LoginAtDepot()
        ' Seeds manufacturer CNM01 (type 'M'), product CNP01 made by it, and invoice 50 dated the
        ' login date. The invoice has one line of 100 units plus 10 free at rate 20 and 12% tax.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('CNM01', 'C01', 'MFG01', 'SUNRISE LABS', 'M')")
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, MFG_ID) VALUES ('C01', 'L01', 'CNP01', 'CNP01', 'CNDN TABLETS', 'CNM01')")
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT) VALUES ('PNDP/IN/000050', 'C01', 'PNDP', 'L01', 'IN', 50, '50', ?, 'CRC01', 1000)", gStrLoginDate.Date)
        Exec("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, TAX_PER) VALUES ('PNDP/IN/000050', 1, 'CNP01', 'B1', 100, 10, 20, 12)")
        Dim frm As New FrmClaimSettlement
        ' DBNT is the document type that the tests' result queries later select on.
        frm.mstrDocType = "DBNT"
        frm.gstrSubTranType = "CS"
        frm.strMnuItem = "mnuDNClaimSettlement"
        frm.Text = "Debit Note(Claim Settlement)"
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        ' Reason L00001 and a from/to window covering only the login date, which is the invoice's
        ' DOC_DATE.
        frm.cmbReason.SelectedValue = "L00001"
        frm.dtpFromDate.Value = gStrLoginDate : frm.dtpFromDate.Checked = True
        frm.dtpToDate.Value = gStrLoginDate : frm.dtpToDate.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub ClaimSettlementSavesTheLineTheUserTicked()
        Dim frm As FrmClaimSettlement = ViewClaimSettlement()
        ' The user clicks the line's check box: the grid's cell edit, still in progress at Save.
        Dim grd As DataGridView = frm.dgInvoicedtls
        ' Takes the display rectangle of the CHK cell in row 0 and aims at its centre with integer
        ' division. For example, a cell at X 200 and 80 wide gives X 240.
        Dim rc As Drawing.Rectangle = grd.GetCellDisplayRectangle(grd.Columns("CHK").Index, 0, False)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2, 0)
        ' Calls the grid's protected OnMouseDown, OnMouseUp and OnMouseClick in a real click's
        ' order. The check box is then mid-edit when Save runs, rather than having its Value set
        ' directly.
        Raise(grd, "OnMouseDown", e)
        Raise(grd, "OnMouseUp", e)
        Raise(grd, "OnMouseClick", e)
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim r As DataRowCollection = Rows("SELECT c.DOC_VALUE FROM SndDocument d JOIN SndCNDN c ON c.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'DBNT' AND c.ACC_ID = 'CNM01'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' 224 matches the line's FREE_QTY 10 at RATE 20, which is 200, plus 12% TAX_PER, which is
        ' 24. The 100 units of QTY would give 2000 before tax.
        Assert.Equal(224.0, CDbl(r(0)("DOC_VALUE")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ClaimSettlementSavedWithoutATickCanBeTickedAndSaved()
        Dim frm As FrmClaimSettlement = ViewClaimSettlement()
        ' Save before ticking a line, then tick it and save again.
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The tick is set straight on the cell's Value this time, so no cell edit is in progress
        ' at the second save.
        frm.dgInvoicedtls.Rows(0).Cells("CHK").Value = True
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim r As DataRowCollection = Rows("SELECT c.DOC_VALUE FROM SndDocument d JOIN SndCNDN c ON c.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'DBNT' AND c.ACC_ID = 'CNM01'")
        ' A count of 1 means the two saves together leave a single DBNT note for CNM01.
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(224.0, CDbl(r(0)("DOC_VALUE")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReturnsCreditNotePostsOnceInTheCustomersLedger()
        LoginAtDepot()
        RgaTests.SeedInvoice()
        Dim frm As FrmRGA = RgaTests.OpenRga(False)
        ' A saleable return of 4 units against the invoice that RgaTests seeded.
        RgaTests.FillReturn(frm, "4", "SALEABLE RETURN")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Finds the saved return and shows its details tab before cmdCreditNote is pressed.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        frm.sstabMain.SelectedTab = frm.sstabDetails
        Ui.Pump()
        ' Registered before the credit-note click, so the FrmBilling that the click shows is OK'd
        ' when it appears.
        Ui.WhenShown(Of FrmBilling)(Sub(f) f.CmdOK.PerformClick())
        frm.cmdCreditNote.PerformClick()
        Ui.Pump()
        ' LEFT JOIN keeps a CRNT that has no SndCNDN header. Such a note still counts here and
        ' then fails on REASON_ID rather than on the count.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_AMT, H.REASON_ID FROM SndDocument D LEFT JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE D.DOC_TYPE = 'CRNT' AND D.ACC_ID = 'RGC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("C000004", dr(0)("REASON_ID"))
        Dim strNote As String = CStr(dr(0)("DOC_ID"))
        ' The note's detail quantity equals the 4 units returned.
        Assert.Equal(4.0, CDbl(Rows("SELECT QTY FROM SndCNDNDetail WHERE DOC_ID = ?", strNote)(0)(0)))
        Assert.Equal(CDbl(dr(0)("DOC_AMT")), CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'RGC01'", strNote)(0)(0)))
        ' Sums every ledger credit for RGC01. A second posting of the note would double the sum
        ' and fail the equality with DOC_AMT.
        Assert.Equal(CDbl(dr(0)("DOC_AMT")), CDbl(Rows("SELECT SUM(CR_AMT) FROM SndArapLedger WHERE ACC_ID = 'RGC01'")(0)(0)))
        frm.Close()
    End Sub

End Class

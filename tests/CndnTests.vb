' UI tests drive the credit and debit note forms the way the menu does and check what each save
' leaves in the database. LoginAtBranch builds a branch with two customers of different tax bases.
' OpenCNDN configures the note form before showing it, and FillAndSave walks it from Add through
' Save. Note reads back the latest saved note of a type, with its ledger line count. Each test
' starts from a new database, so document numbers restart at 1 and every query filters on the test
' branch. Claim settlement uses its own form, seeded with a manufacturer, a product and an
' invoice.
Imports CALDEMEX

''' <summary>Credit and debit notes: miscellaneous notes with and without tax, their requests, job-work service invoices, price difference notes and claim settlement.</summary>
<Collection("UI")>
Public Class CndnTests

    Public Sub New()
        ' Every test gets a fresh database, and the numbering, Find and count assertions depend on
        ' it: the first note saved in a test is number 1.
        Ui.NewDatabase()
    End Sub

    ''' <summary>A branch with the head office's period, rights and parameters (notes are not entered at head office), logged in there, with two customers.</summary>
    Private Sub LoginAtBranch(Optional ByVal strMissingParam As String = "")
        ' Notes are entered at a branch, so the tests create one; its location id CND1 is the
        ' filter in every later query.
        Ui.NewBranch("CND1", "CNDN BRANCH", "CNU", "NOTES CLERK")
        ' Deleting the named parameter row for this branch lets a test reproduce a branch whose
        ' parameter set is incomplete.
        Exec("DELETE FROM SndIbisParameter WHERE LOC_ID = 'CND1' AND PARAM_ID = ?", strMissingParam)
        Ui.Login("admin123", "CNDN BRANCH", "NOTES CLERK")
        ' The two customers differ in TAX_BASE: on tax notes 'L' gets CGST and SGST halves and 'O'
        ' gets IGST, as the tax note test checks.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE) VALUES ('CN001', 'C01', 'CND1', 'L01', 'CNC01', 'APOLLO MEDICALS', 'D', 'PUNE', 'L')")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE) VALUES ('CN002', 'C01', 'CND1', 'L01', 'CNC02', 'GOA PHARMA HOUSE', 'D', 'PANAJI', 'O')")
    End Sub

    ''' <summary>Opens FrmCNDN as FrmMDI's handler of the menu item does.</summary>
    Private Function OpenCNDN(ByVal strMnu As String, ByVal strCaption As String, ByVal strReason As String, ByVal blnCN As Boolean, ByVal strSub As String, Optional ByVal blnRequest As Boolean = False, Optional ByVal blnJobWork As Boolean = False) As FrmCNDN
        Dim frm As New FrmCNDN
        ' These fields are the ones the menu handler sets: reason type, credit or debit side, sub
        ' type and menu item. They are all assigned before Show, so they are in place when the
        ' form loads.
        frm.gstrCDReasonType = strReason
        frm.gblnCN = blnCN
        ' The job-work and request flags are only ever switched on here, so the form keeps its
        ' defaults when a test does not ask for them.
        If blnJobWork Then frm.gblnJobWorkInvoice = True
        frm.gstrSubTranType = strSub
        frm.strMnuItem = strMnu
        frm.Text = strCaption
        If blnRequest Then frm.gblnCNDNRequest = True
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add, the customer and reason, the base amount (and GST %), a remark; Save answered Yes.</summary>
    Private Sub FillAndSave(ByVal frm As FrmCNDN, ByVal strCustomer As String, ByVal strReason As String, ByVal strBase As String, ByVal strRemark As String, Optional ByVal strGst As String = "")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' An empty customer or reason is left unpicked, which is how the missing-customer test
        ' reaches the form's own check.
        If strCustomer <> "" Then Ui.Pick(frm.cmbCustomer, strCustomer)
        If strReason <> "" Then Ui.Pick(frm.cmbMiscReason, strReason)
        frm.txtBaseAmount.Text = strBase
        ' GST % is typed only when given; leaving it out on a tax note leads to the form's "Enter
        ' GST Percentage" message.
        If strGst <> "" Then frm.txtGSTPer.Text = strGst
        frm.txtRemark.Text = strRemark
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>A branch whose parameters lack the approval flag (as one made through the Location master may): the note form still loads and the note is saved.</summary>
    <Fact>
    Public Sub MiscellaneousCreditNoteIsSavedAtABranchWithoutTheApprovalParameter()
        LoginAtBranch("gblnApprovalForMiscCRNote")
        Dim frm As FrmCNDN = OpenCNDN("mnuCNMiscellaneous", "Credit Note(Miscelleanous With No Tax)", "C000001", True, "CN")
        FillAndSave(frm, "APOLLO MEDICALS", "MISC PRICE ADJUSTMENT", "500", "Rate difference April")
        ' One CRNT document at the branch proves the save went through; on failure, the collected
        ' form messages become the assertion's text.
        Assert.True(1 = Rows("SELECT DOC_ID FROM SndDocument WHERE DOC_TYPE = 'CRNT' AND LOC_ID = 'CND1'").Count, String.Join(" | ", Ui.Messages))
    End Sub

    ''' <summary>
    ''' Two notes for different customers are saved on one open form; ordering by DOC_NO makes row 0
    ''' the first note and row 1 the second.
    ''' </summary>
    <Fact>
    Public Sub MiscellaneousCreditNoteWithoutTaxIsSavedPostedFoundAndPrinted()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuCNMiscellaneous", "Credit Note(Miscelleanous With No Tax)", "C000001", True, "CN")
        FillAndSave(frm, "APOLLO MEDICALS", "MISC PRICE ADJUSTMENT", "500", "Rate difference April")
        FillAndSave(frm, "GOA PHARMA HOUSE", "TURNOVER DISCOUNT", "1250.50", "Turnover discount Q1")
        Dim r As DataRowCollection = Rows("SELECT d.DOC_ID, d.DOC_SUB_TYPE, d.DOC_AMT, d.ACC_ID, c.MISC_REASON_ID, c.GL_ACC_ID, c.DOC_VALUE, d.REMARKS FROM SndDocument d JOIN SndCNDN c ON c.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'CRNT' AND d.LOC_ID = 'CND1' ORDER BY d.DOC_NO")
        Assert.True(2 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("CN", r(0)("DOC_SUB_TYPE"))
        Assert.Equal("CN001", r(0)("ACC_ID"))
        Assert.Equal(500.0, CDbl(r(0)("DOC_AMT")))
        ' The stored reason id comes from the picked reason, and it differs from the reason type
        ' the form was opened with.
        Assert.Equal("C000101", r(0)("MISC_REASON_ID"))
        Assert.Equal("GG00000013", r(0)("GL_ACC_ID"))
        Assert.Equal(1250.5, CDbl(r(1)("DOC_VALUE")))
        ' The customer is credited, the ledger account debited.
        Dim t As DataRowCollection = Rows("SELECT ACC_ID, DR_AMT, CR_AMT FROM SndTransact WHERE TRANSACT_ID = ? ORDER BY SEQ_ID", r(0)("DOC_ID"))
        ' Rows follow SEQ_ID, so the customer line is posted before the GL line, and both carry
        ' the full 500, keeping the entry balanced.
        Assert.Equal("CN001", t(0)("ACC_ID")) : Assert.Equal(500.0, CDbl(t(0)("CR_AMT")))
        Assert.Equal("GG00000013", t(1)("ACC_ID")) : Assert.Equal(500.0, CDbl(t(1)("DR_AMT")))
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Saved Successfully"))
        ' Find lists them; a click shows the first again.
        frm.cmdFind.PerformClick()
        Ui.Pump()
        Dim ds As DataSet = CType(frm.dgView.DataSource, DataSet)
        ' Both notes come back in the OpenCD table of the grid's data set.
        Assert.Equal(2, ds.Tables("OpenCD").Rows.Count)
        ' The flex grid has a heading row, hence Rows - 1 counts the notes.
        Assert.Equal(2, frm.flxFind.Rows - 1)
        ' The grid lists the notes, newest first; picking the first note opens it with its number, which the DOS print prints.
        Assert.Equal("OpenCD", frm.dgView.DataMember)
        Ui.NewPrintFolder()
        ' Because the grid lists newest first, index 1 is the note saved first, which is why the
        ' number read back is 1.
        frm.dgView.CurrentRowIndex = 1
        Raise(frm.dgView, "OnClick")
        Ui.Pump()
        Assert.Equal("1", frm.txtDocNo.Text)
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        ' The pattern requires, in order, the heading, the customer, note number 1, the reason
        ' line with 500.00, and the remark, with any text allowed between them.
        Assert.Matches("CREDIT NOTE[\s\S]*Credited To : APOLLO MEDICALS\s+Note No\s+: 1\s[\s\S]*1 MISC PRICE ADJUSTMENT\s+.*\s500\.00[\s\S]*Remarks : Rate difference April", Ui.Printed())
        ' Cleared, the form has no note: its print prints nothing.
        frm.CmdCancel.PerformClick()
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        Assert.Equal("", Ui.Printed())
        frm.Close()
    End Sub

    ''' <summary>
    ''' A missing customer must stop the save at validation: the form's message appears and no
    ''' document at all is written for the branch.
    ''' </summary>
    <Fact>
    Public Sub NoteWithoutCustomerShowsTheFormsMessageAndSavesNothing()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuCNMiscellaneous", "Credit Note(Miscelleanous With No Tax)", "C000001", True, "CN")
        FillAndSave(frm, "", "MISC PRICE ADJUSTMENT", "500", "No customer")
        Assert.Contains("Select Customer", Ui.Messages)
        Assert.Equal(0L, CLng(Rows("SELECT COUNT(*) FROM SndDocument WHERE LOC_ID = 'CND1'")(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>
    ''' Ordering by DOC_NO DESC makes this return the most recently numbered note of the type. LINES
    ''' counts its ledger rows. The customer is read both as the document's account (DOC_ACC) and
    ''' the note's ACC_ID, so a test can see which of them a request fills.
    ''' </summary>
    Private Function Note(ByVal strType As String) As DataRow
        Dim r As DataRowCollection = Rows("SELECT d.DOC_ID, d.DOC_SUB_TYPE, d.DOC_AMT, d.ACC_ID AS DOC_ACC, c.ACC_ID, c.BASE_AMOUNT, c.CGST_AMT, c.SGST_AMT, c.IGST_AMT, c.DOC_VALUE, c.APPROVAL_STATUS, c.HSN_CODE, " & _
            "(SELECT COUNT(*) FROM SndTransact t WHERE t.TRANSACT_ID = d.DOC_ID) AS LINES FROM SndDocument d JOIN SndCNDN c ON c.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = ? AND d.LOC_ID = 'CND1' ORDER BY d.DOC_NO DESC", strType)
        ' Failing here means nothing of that type was saved; the form's messages are attached to
        ' show why.
        Assert.True(r.Count > 0, String.Join(" | ", Ui.Messages))
        Return r(0)
    End Function

    ''' <summary>
    ''' A debit note posts the reverse of a credit note: the customer account is debited for the
    ''' note value.
    ''' </summary>
    <Fact>
    Public Sub MiscellaneousDebitNoteWithoutTaxDebitsTheCustomer()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuDNMiscellaneousD", "Debit Note(Miscelleanous With No Tax)", "D000001", False, "DN")
        FillAndSave(frm, "APOLLO MEDICALS", "INTEREST ON LATE PAYMENT", "320", "Interest March")
        ' Right after the save, the DOS print prints the note.
        Ui.NewPrintFolder()
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        Assert.Matches("DEBIT NOTE[\s\S]*Debited To  : APOLLO MEDICALS\s+Note No\s+: 1\s[\s\S]*1 INTEREST ON LATE PAYMENT\s+.*\s320\.00", Ui.Printed())
        Dim dr As DataRow = Note("DBNT")
        Assert.Equal("DN", dr("DOC_SUB_TYPE"))
        Assert.Equal(320.0, CDbl(dr("DOC_VALUE")))
        ' The customer's ledger line is found by account, so the check does not depend on line
        ' order.
        Assert.Equal(320.0, CDbl(Rows("SELECT DR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'CN001'", dr("DOC_ID"))(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>
    ''' A request is stored under its own document type, CNRQ, and must not touch the ledger while
    ''' it waits.
    ''' </summary>
    <Fact>
    Public Sub MiscellaneousCreditNoteRequestWaitsForApprovalAndPostsNothing()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuMiscCNRequest", "Credit Note(Miscelleanous Request With No Tax)", "C000001", True, "CA", True)
        FillAndSave(frm, "APOLLO MEDICALS", "MISC PRICE ADJUSTMENT", "700", "Please approve")
        Dim dr As DataRow = Note("CNRQ")
        Assert.Equal("CA", dr("DOC_SUB_TYPE"))
        Assert.Equal("N", dr("APPROVAL_STATUS"))
        Assert.Equal("CN001", dr("ACC_ID"))
        ' The document row has no account and LINES is 0: nothing is posted for a pending request,
        ' and only the note row records the customer.
        Assert.True(IsDBNull(dr("DOC_ACC")))
        Assert.Equal(0L, CLng(dr("LINES")))
        frm.cmdFind.PerformClick()
        Ui.Pump()
        ' Column 6 of the Find grid's first data row shows the approval status, 'N' for the new
        ' request.
        Assert.Equal("N", frm.flxFind.TextMatrix(1, 6))
        frm.Close()
    End Sub

    ''' <summary>
    ''' Debit note requests are stored under DNRQ with sub type DA; with no tax, the value equals
    ''' the 150 base.
    ''' </summary>
    <Fact>
    Public Sub MiscellaneousDebitNoteRequestIsSaved()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuMiscDNRequest", "Debit Note(Miscelleanous Request With No Tax)", "D000001", False, "DA", True)
        FillAndSave(frm, "GOA PHARMA HOUSE", "FREIGHT RECOVERY", "150", "Freight")
        Dim dr As DataRow = Note("DNRQ")
        Assert.Equal("DA", dr("DOC_SUB_TYPE"))
        Assert.Equal(150.0, CDbl(dr("DOC_VALUE")))
        frm.Close()
    End Sub

    ''' <summary>
    ''' For the local customer, 18 % of 1000 is 180, split into 90 CGST and 90 SGST, giving 1180.
    ''' For the interstate customer, the whole 12 % is IGST: 200 × 12 % = 24, giving 224.
    ''' </summary>
    <Fact>
    Public Sub TaxCreditNoteSplitsGstByTheCustomersTaxBase()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuTaxCNMiscellaneous", "Credit Note(Miscelleanous With Tax)", "C000001", True, "GS")
        FillAndSave(frm, "APOLLO MEDICALS", "MISC PRICE ADJUSTMENT", "1000", "Local GST", "18")
        Dim dr As DataRow = Note("CRNT")
        Assert.Equal("GS", dr("DOC_SUB_TYPE"))
        Assert.Equal(1000.0, CDbl(dr("BASE_AMOUNT")))
        Assert.Equal(90.0, CDbl(dr("CGST_AMT"))) : Assert.Equal(90.0, CDbl(dr("SGST_AMT")))
        Assert.Equal(1180.0, CDbl(dr("DOC_VALUE")))
        ' One tax half, 90, is debited to account GG00000021, so each tax component gets its own
        ' ledger line.
        Assert.Equal(90.0, CDbl(Rows("SELECT DR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'GG00000021'", dr("DOC_ID"))(0)(0)))
        FillAndSave(frm, "GOA PHARMA HOUSE", "MISC PRICE ADJUSTMENT", "200", "Interstate GST", "12")
        ' Note returns the highest DOC_NO, so it now reads the second, interstate note.
        dr = Note("CRNT")
        Assert.Equal(24.0, CDbl(dr("IGST_AMT")))
        Assert.Equal(224.0, CDbl(dr("DOC_VALUE")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub TaxNoteWithoutGstPercentShowsTheFormsMessage()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuTaxDNMiscellaneousD", "Debit Note(Miscelleanous With Tax)", "D000001", False, "GS")
        ' Without a GST % the tax note is refused and nothing is saved. The same open form then
        ' saves it once 5 % is given: 400 + 20 = 420.
        FillAndSave(frm, "APOLLO MEDICALS", "FREIGHT RECOVERY", "400", "No GST")
        Assert.Contains("Enter GST Percentage", Ui.Messages)
        Assert.Equal(0L, CLng(Rows("SELECT COUNT(*) FROM SndDocument WHERE LOC_ID = 'CND1'")(0)(0)))
        FillAndSave(frm, "APOLLO MEDICALS", "FREIGHT RECOVERY", "400", "With GST", "5")
        Dim dr As DataRow = Note("DBNT")
        Assert.Equal(420.0, CDbl(dr("DOC_VALUE")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub TaxNoteRequestsOfBothSidesAreSaved()
        LoginAtBranch()
        ' Tax requests of both sides share sub type GA. The credit request is 500 at 12 %, giving
        ' 560; the debit request is 100 at 18 %, giving 118.
        Dim frm As FrmCNDN = OpenCNDN("mnuTaxMiscCNRequest", "Credit Note(Miscelleanous Request With Tax)", "C000001", True, "GA", True)
        FillAndSave(frm, "APOLLO MEDICALS", "TURNOVER DISCOUNT", "500", "Tax request", "12")
        Assert.Equal(560.0, CDbl(Note("CNRQ")("DOC_VALUE")))
        ' The form is closed and a new one opened, because the side and request flags are set only
        ' when it opens.
        frm.Close()
        frm = OpenCNDN("mnuTaxMiscDNRequest", "Debit Note(Miscelleanous Request With Tax)", "D000001", False, "GA", True)
        FillAndSave(frm, "APOLLO MEDICALS", "INTEREST ON LATE PAYMENT", "100", "Tax request", "18")
        Dim dr As DataRow = Note("DNRQ")
        Assert.Equal("GA", dr("DOC_SUB_TYPE"))
        Assert.Equal(118.0, CDbl(dr("DOC_VALUE")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub JobWorkServiceInvoiceIsADebitNoteWithGst()
        LoginAtBranch()
        Dim frm As FrmCNDN = OpenCNDN("mnuJobWorkServiceInvoice", "Debit Note(Job Work Service Invoice)", "D000099", False, "JI", False, True)
        ' Opened with the job-work flag, the document label reads "Delivery Challan", and a new
        ' entry starts with an empty HSN code.
        Assert.Equal("Delivery Challan", frm.lblInvocie.Text)
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Assert.Equal("", frm.txtHSNCode.Text)
        ' 2000 at 18 % adds 360 of GST, so the job-work invoice, stored as a debit note with sub
        ' type JI, is worth 2360.
        FillAndSave(frm, "APOLLO MEDICALS", "JOB WORK CHARGES", "2000", "Job work April", "18")
        Dim dr As DataRow = Note("DBNT")
        Assert.Equal("JI", dr("DOC_SUB_TYPE"))
        Assert.Equal(2360.0, CDbl(dr("DOC_VALUE")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub JobWorkInvoiceCountsAChallanLineEditedTwiceOnce()
        LoginAtBranch()
        ' A delivery challan to the first customer and its stock line, quantity -10 going out,
        ' give the job-work grid one product line to price.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID) VALUES ('CND1/DC/1', 'C01', 'CND1', 'L01', 'DC', 1, 'DC/1', '2026-04-01 00:00:00', 'CN001')")
        Exec("INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES ('C01', 'L01', 'CND1', 'CND1/DC/1', '2026-04-01 00:00:00', 'P001', 'B1', -10)")
        Dim frm As FrmCNDN = OpenCNDN("mnuJobWorkServiceInvoice", "Debit Note(Job Work Service Invoice)", "D000099", False, "JI", False, True)
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbCustomer, "APOLLO MEDICALS")
        ' Each pick is followed by its Validated event, as leaving the combo would do; the
        ' customer is validated before the challan is picked.
        Raise(frm.cmbCustomer, "OnValidated")
        Ui.Pick(frm.cmbInvoice, "DC/1")
        Raise(frm.cmbInvoice, "OnValidated")
        Dim grd As DataGridView = frm.dgrdDCProductList
        ' The line is ticked with the text "TRUE", and RATE is made the current cell before the
        ' edits.
        grd.Rows(0).Cells("CHK").Value = "TRUE"
        grd.CurrentCell = grd.Rows(0).Cells("RATE")
        ' A rate of 5 on the 10 sent, ended twice: the base is 50, not 100.
        For i As Integer = 1 To 2
            grd.CurrentCell.Value = 5
            ' Each pass ends an edit of the RATE cell of row 0, so the base must be recomputed as
            ' quantity × rate, not added to the previous total.
            Raise(grd, "OnCellEndEdit", New DataGridViewCellEventArgs(grd.Columns("RATE").Index, 0))
        Next
        Assert.Equal(50.0, Val(frm.txtBaseAmount.Text))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ApprovalMatrixTurnsDirectNotesIntoRequests()
        LoginAtBranch()
        ' With a matrix row for the credit side and this reason type, the direct note form
        ' disables Add, while the request form for the same reason keeps it enabled.
        Exec("INSERT INTO SndApprovalMatrix VALUES ('C01', 'L01', 'CND1', 'C', 'C000001', 1, 'ADM')")
        Dim frm As FrmCNDN = OpenCNDN("mnuCNMiscellaneous", "Credit Note(Miscelleanous With No Tax)", "C000001", True, "CN")
        Assert.False(frm.cmdAdd.Enabled)
        frm.Close()
        frm = OpenCNDN("mnuMiscCNRequest", "Credit Note(Miscelleanous Request With No Tax)", "C000001", True, "CA", True)
        Assert.True(frm.cmdAdd.Enabled)
        frm.Close()
    End Sub

    ''' <summary>
    ''' Ten free units at rate 20 are 200, and the 12 % tax adds 24, so the claim is 224.
    ''' </summary>
    <Fact>
    Public Sub ClaimSettlementDebitsTheManufacturerForFreeGoodsBilled()
        LoginAtBranch()
        ' The manufacturer is an account of type 'M' with no location; the product points to it
        ' through MFG_ID, and the note's account is that manufacturer.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('CNM01', 'C01', 'MFG01', 'SUNRISE LABS', 'M')")
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, MFG_ID) VALUES ('C01', 'L01', 'CNP01', 'CNP01', 'CNDN TABLETS', 'CNM01')")
        ' The invoice is dated on the login date, so a date range of that single day finds it.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT) VALUES ('CND1/IN/000050', 'C01', 'CND1', 'L01', 'IN', 50, '50', ?, 'CN001', 1000)", gStrLoginDate.Date)
        Exec("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, TAX_PER) VALUES ('CND1/IN/000050', 1, 'CNP01', 'B1', 100, 10, 20, 12)")
        ' The claim form is set up the way its menu sets it: document type DBNT, sub type CS.
        Dim frm As New FrmClaimSettlement
        frm.mstrDocType = "DBNT"
        frm.gstrSubTranType = "CS"
        frm.strMnuItem = "mnuDNClaimSettlement"
        frm.Text = "Debit Note(Claim Settlement)"
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' View before a reason is chosen must be refused with the form's message.
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Select Reason Name", Ui.Messages)
        frm.cmbReason.SelectedValue = "L00001"
        ' Both dates are set and checked, making the range the single login day.
        frm.dtpFromDate.Value = gStrLoginDate : frm.dtpFromDate.Checked = True
        frm.dtpToDate.Value = gStrLoginDate : frm.dtpToDate.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Dim dt As DataTable = CType(frm.dgInvoicedtls.DataSource, DataTable)
        Assert.True(1 = dt.Rows.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal(224.0, CDbl(dt.Rows(0)("DOCVALUE")))
        ' Ticking the row in the bound table selects that invoice line for the claim.
        dt.Rows(0)("CHK") = True
        frm.txtRemark.Text = "Free goods April"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim r As DataRowCollection = Rows("SELECT d.DOC_ID, d.DOC_SUB_TYPE, d.ACC_ID, c.DOC_VALUE, c.REASON_ID FROM SndDocument d JOIN SndCNDN c ON c.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'DBNT' AND d.LOC_ID = 'CND1'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("CS", r(0)("DOC_SUB_TYPE"))
        ' The note's account is the manufacturer, not the customer on the invoice.
        Assert.Equal("CNM01", r(0)("ACC_ID"))
        Assert.Equal(224.0, CDbl(r(0)("DOC_VALUE")))
        Assert.Equal(224.0, CDbl(Rows("SELECT DR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'CNM01'", r(0)("DOC_ID"))(0)(0)))
        ' Claimed lines are not offered again; Find lists the note and a click shows its lines.
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        frm.cmbReason.SelectedValue = "L00001"
        frm.dtpFromDate.Checked = True : frm.dtpToDate.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Invoice details not available"))
        frm.CmdCancel.PerformClick()
        ' After Cancel, the reason is chosen again before Find.
        frm.cmbReason.SelectedValue = "L00001"
        frm.cmdFind.PerformClick()
        Ui.Pump()
        Dim dtView As DataTable = CType(frm.dgview.DataSource, DataTable)
        Assert.Equal(1, dtView.Rows.Count)
        ' Clicking the note's number cell reloads it, with amount 224.00 and its one invoice line.
        frm.dgview.CurrentCell = frm.dgview.Rows(0).Cells("USER_DOC_NO")
        Raise(frm.dgview, "OnClick")
        Assert.Equal("224.00", frm.txtAmount.Text)
        Assert.Equal(1, CType(frm.dgInvoicedtls.DataSource, DataTable).Rows.Count)
        frm.Close()
    End Sub

End Class

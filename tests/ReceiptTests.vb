' Exercises the bank receipt screens and the forms built on them from a branch login, then reads
' the posted rows back with SQL. Each test starts from a new database, and LoginAtBranch seeds the
' customer, the bank book and invoice 901 of 1500. The receipt form is opened as one of its menu
' kinds (proper cheque, demand draft, RTGS, blank, post-dated or intransit). FillReceipt then Save
' posts one receipt, and the same open form can be filled and saved again. Later steps build on
' saved receipts: the pay-in slip form lists those without a slip, and the bounce and
' confirmation-letter forms work on a receipt reversed through the bank receipt service.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Receipts: bank receipts of each kind, the adjustments dialog (FrmArap), pay-in slip numbers, bounced receipts and confirmation letters.</summary>
<Collection("UI")>
Public Class ReceiptTests

    ''' <summary>
    ''' A new database per test, so the numbers asserted, such as receipt 1 and slip 1, start over
    ''' in each test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>Makes a branch with the head office's period, rights and parameters and logs in there (receipts are not entered at head office) and seeds a customer, a bank book and an invoice of 1500.</summary>
    Private Sub LoginAtBranch()
        ' The branch has its own location KTH1, and every row seeded below is placed there.
        Ui.NewBranch("KTH1", "KOTHRUD BRANCH", "RCA", "RECEIPTS CLERK")
        Ui.Login("admin123", "KOTHRUD BRANCH", "RECEIPTS CLERK")
        ' RC001 is the customer that every receipt line is posted to.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE) VALUES ('RC001', 'C01', 'KTH1', 'L01', 'RCUS01', 'NOBLE CHEMISTS', 'D', 'PUNE', 'L')")
        ' Book RB1 posts to account RG100, where the bank side of each receipt is checked.
        Exec("INSERT INTO SndCashBank (BANKCODE, COM_ID, LOC_ID, ACC_ID, BANKNAME, BANK_ACC, CASHBANK) VALUES ('RB1', 'C01', 'KTH1', 'RG100', 'SBI RECEIPTS A/C', '0099', 'B')")
        ' Invoice 901 of 1500 is dated the login date and falls due 30 days later; FrmArap lists
        ' it first, and the bounce forms look it up by number.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE) VALUES ('KTH1/IN/000901', 'C01', 'KTH1', 'L01', 'IN', 901, '901', ?, 'RC001', 1500, ?)", gStrLoginDate.Date, gStrLoginDate.Date.AddDays(30))
    End Sub

    ''' <summary>Opens the bank receipt form as FrmMDI's handler for the menu item does.</summary>
    Private Function OpenReceipts(ByVal strKind As String, ByVal strMnu As String, ByVal strCaption As String, Optional ByVal strChequeType As String = "") As FrmBankReceipts
        Dim frmForm As New FrmBankReceipts
        ' BR marks a bank receipt; the kind letter (C, D, B, P or T) selects the cheque kind and
        ' is stored as BC_PD_DD on the pay-in slip row.
        frmForm.gstrBankRP = "BR"
        frmForm.gstrBC_PC_DD = strKind
        ' Only the RTGS menu passes a cheque type; the other kinds keep the form's own value.
        If strChequeType <> "" Then frmForm.strChequeType = strChequeType
        frmForm.strMnuItem = strMnu
        frmForm.Text = strCaption
        frmForm.Show()
        Ui.Pump()
        Return frmForm
    End Function

    ''' <summary>Add; the bank book, the customer, one grid line of the customer's team with the amount received.</summary>
    Private Sub FillReceipt(ByVal frm As FrmBankReceipts, ByVal strChqNo As String, ByVal strAmount As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbAccount, "SBI RECEIPTS A/C")
        Ui.Pick(frm.cmbReceivedFrom, "NOBLE CHEMISTS")
        Ui.Pump()
        ' The grid's first data line is selected before the team and account pickers are set, so
        ' they apply to that line.
        frm.flxBRBP.Row = 1
        Ui.Pick(frm.CmbLob, "PHARMA")
        Ui.Pick(frm.cmbAccountName, "NOBLE CHEMISTS")
        ' The received amount goes into the deductions box; the amount-and-deduction test then
        ' sets Amount and Total separately to show how the three are posted.
        frm.txtDeductions.Text = strAmount
        ' The cheque number and the total are typed only where the box is enabled; for register
        ' cheques the number comes from the cheque picked instead.
        If frm.txtChequeNo.Enabled Then frm.txtChequeNo.Text = strChqNo
        frm.txtDrawnonBank.Text = "HDFC BANK"
        frm.txtRemarks.Text = "Against invoice 901"
        frm.txtBranchName.Text = "FC ROAD"
        If frm.txtTotalAmount.Enabled Then frm.txtTotalAmount.Text = strAmount
        ' Local is picked only when no pay-in slip option is already selected.
        If frm.cmbPayInSlip.SelectedItem Is Nothing Then Ui.Pick(frm.cmbPayInSlip, "Local")
    End Sub

    <Fact>
    Public Sub ProperChequeReceiptIsSavedAndFound()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100234", "1200")
        ' Yes is set before Save is clicked so the save confirmation gets that answer.
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Joining the pay-in slip data checks the document and its cheque details in one row.
        Dim r As DataRowCollection = Rows("SELECT d.DOC_SUB_TYPE, d.DOC_AMT, d.ACC_ID, d.BANK_ID, p.CHQ_NO, p.BC_PD_DD, p.BANK_NAME FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'BR' AND d.LOC_ID = 'KTH1'")
        ' The messages shown go into the failure text, so a refused save reports why.
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("C", r(0)("BC_PD_DD"))
        Assert.Equal(1200.0, CDbl(r(0)("DOC_AMT")))
        Assert.Equal("RC001", r(0)("ACC_ID"))
        Assert.Equal("RG100", r(0)("BANK_ID"))
        Assert.Equal("100234", r(0)("CHQ_NO"))
        ' The customer's ledger is credited with the full 1200.
        Assert.Equal(1200.0, CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE ACC_ID = 'RC001'")(0)(0)))
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Bank Receipt No 1 Saved"))
        frm.Close()
    End Sub

    ''' <summary>Saves the filled receipt, answering Yes to "Save ?".</summary>
    Private Sub Save(ByVal frm As FrmBankReceipts)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    ''' <summary>Seeds a cheque of the register (BC blank, PD post-dated, TC intransit) for the customer.</summary>
    Private Sub SeedRegisterCheque(ByVal strDocId As String, ByVal strSubType As String, ByVal strChqNo As String, ByVal dblAmt As Double)
        ' Each register cheque is seeded active with STATUS N and pay-in slip 1, dated the login
        ' date.
        Exec("INSERT INTO SndBlankcheque (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CHQ_NO, CHQ_DT, CHQ_AMT, BANK_NAME, BANK_BRANCH, PAYINSLIPID, ACTIVE, STATUS) " & _
            "VALUES (?, 'C01', 'KTH1', 'L01', 'BC', ?, 1, '1', ?, 'RC001', ?, ?, ?, 'AXIS BANK', 'CAMP', 1, 'Y', 'N')", strDocId, strSubType, gStrLoginDate.Date, strChqNo, gStrLoginDate.Date, dblAmt)
    End Sub

    ''' <summary>Picks the register's cheque in the list the form shows and closes the list.</summary>
    Private Sub PickRegisterCheque(ByVal frm As FrmBankReceipts)
        ' Three register cheques of different kinds are seeded, and the list must hold only the
        ' one matching the kind the form was opened for.
        frm.cmdBlankCheques.PerformClick()
        Ui.Pump()
        Assert.True(frm.lstBlankCheques.Items.Count = 1, String.Join(" | ", Ui.Messages))
        ' The checked item becomes the receipt's cheque once the list is closed.
        frm.lstBlankCheques.Items(0).Checked = True
        frm.cmdBCClose.PerformClick()
        Ui.Pump()
    End Sub

    Private Function ReceiptRows() As DataRowCollection
        ' Ordered by DOC_NO, so index 0 is the first receipt saved.
        Return Rows("SELECT d.DOC_ID, d.USER_DOC_NO, d.DOC_SUB_TYPE, d.DOC_AMT, d.STATUS, d.IS_RTGS, p.CHQ_NO, p.BC_PD_DD, p.PDC_DOC_ID, p.PAY_IN_SLIP_NO FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'BR' AND d.LOC_ID = 'KTH1' ORDER BY d.DOC_NO")
    End Function

    <Fact>
    Public Sub ReceiptOfMillionsIsReadBackToThePaisa()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100401", "1234567.89")
        Save(frm)
        frm.Close()
        ' Read back through the cheque clearance service for the login date alone, with filter %.
        Dim dr As DataRow = New BusServices.bsChqClearance().GetChqDetails("C01", "KTH1", gStrLoginDate, gStrLoginDate, False, "%").Tables(0).Rows(0)
        ' Compared as an exact Double, so 1234567.89 must come back unrounded.
        Assert.Equal(1234567.89, CDbl(dr("DOC_AMT")))
    End Sub

    <Fact>
    Public Sub TwoProperChequesAreListedByFind()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100301", "500")
        Save(frm)
        ' The second receipt is filled and saved on the same open form right after the first.
        FillReceipt(frm, "100302", "750.50")
        Save(frm)
        Assert.Equal(2, ReceiptRows().Count)
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Dim lstChq As New List(Of String)
        ' The loop starts at row 1 because row 0 is the grid's header; column 8 is expected to
        ' hold the cheque number.
        For i As Integer = 1 To frm.flxBRBPList.Rows - 1
            lstChq.Add(frm.flxBRBPList.TextMatrix(i, 8))
        Next
        ' And evaluates both sides; the listed numbers and messages go into the failure text.
        Assert.True(lstChq.Contains("100301") And lstChq.Contains("100302"), String.Join(",", lstChq) & " | " & String.Join(" | ", Ui.Messages))
        For i As Integer = 1 To frm.flxBRBPList.Rows - 1
            ' Selects the row of cheque 100302 before the double-click opens it.
            If frm.flxBRBPList.TextMatrix(i, 8) = "100302" Then frm.flxBRBPList.Row = i
        Next
        DoubleClick(frm.flxBRBPList)
        Ui.Pump()
        ' The reopened receipt shows its amount with two decimals, 750.50, and its customer RC001.
        Assert.Equal("750.50", frm.flxBRBP.TextMatrix(1, 9))
        Assert.Equal("RC001", frm.flxBRBP.TextMatrix(1, 6))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReceiptWithoutChequeNoShowsTheMessageAndSavesNothing()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        ' An empty cheque number must be refused at save.
        FillReceipt(frm, "", "500")
        Save(frm)
        Assert.Contains("Cheque Number is Missing.", Ui.Messages)
        ' Nothing was posted.
        Assert.Equal(0, ReceiptRows().Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub LineWithAmountAndDeductionIsPostedOnce()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100601", "1200")
        frm.txtAmount.Text = "200"
        ' With 1200 in deductions, 200 in amount and 1000 in total, the customer is credited 1200
        ' and debited 200 on one ledger row, and the bank is debited the net 1000.
        frm.txtTotalAmount.Text = "1000"
        Save(frm)
        Dim r As DataRowCollection = Rows("SELECT DR_AMT, CR_AMT FROM SndTransact WHERE ACC_ID = 'RC001'")
        ' One ledger row for the customer holds both sides rather than two rows.
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal(200.0, CDbl(r(0)("DR_AMT")))
        Assert.Equal(1200.0, CDbl(r(0)("CR_AMT")))
        Assert.Equal(1000.0, CDbl(Rows("SELECT DR_AMT FROM SndTransact WHERE ACC_ID = 'RG100'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub DemandDraftAndRtgsReceipts()
        LoginAtBranch()
        ' D opens demand-draft receipts.
        Dim frm As FrmBankReceipts = OpenReceipts("D", "mnuDemandDraft", "Bank Reciepts(Demand Draft)")
        FillReceipt(frm, "700801", "900")
        Save(frm)
        frm.Close()
        ' RTGS receipts use kind C with cheque type RTGS and are flagged IS_RTGS Y.
        frm = OpenReceipts("C", "mnuRTGSCheques", "Bank Reciepts(RTGS / NEFT Cheque)", "RTGS")
        ' The transfer reference is stored as the cheque number.
        FillReceipt(frm, "RTGSN26040112", "2500")
        Save(frm)
        frm.Close()
        Dim r As DataRowCollection = ReceiptRows()
        Assert.True(2 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("D", r(0)("BC_PD_DD"))
        Assert.Equal("700801", r(0)("CHQ_NO"))
        Assert.Equal("Y", r(1)("IS_RTGS"))
        Assert.Equal("RTGSN26040112", r(1)("CHQ_NO"))
    End Sub

    <Fact>
    Public Sub BlankPostDatedAndIntransitChequesBecomeReceipts()
        LoginAtBranch()
        ' The blank cheque is seeded with amount 0.
        SeedRegisterCheque("KTH1/BC/000001", "BC", "400111", 0)
        SeedRegisterCheque("KTH1/PD/000001", "PD", "400222", 650)
        SeedRegisterCheque("KTH1/TC/000001", "TC", "400333", 800)
        Dim frm As FrmBankReceipts = OpenReceipts("B", "mnuBlankCheques", "Bank Reciepts(Blank Cheque)")
        FillReceipt(frm, "", "300")
        PickRegisterCheque(frm)
        ' The blank cheque's register amount is 0, so the receipt total of 300 is typed after the
        ' pick.
        frm.txtTotalAmount.Text = "300"
        Save(frm)
        frm.Close()
        frm = OpenReceipts("P", "mnuPostDated", "Bank Reciepts(Post Dated Cheques)")
        FillReceipt(frm, "", "650")
        PickRegisterCheque(frm)
        Save(frm)
        frm.Close()
        frm = OpenReceipts("T", "mnuIntransitCheques", "Bank Reciepts(Intransit Cheques)")
        FillReceipt(frm, "", "800")
        PickRegisterCheque(frm)
        Save(frm)
        frm.Close()
        Dim r As DataRowCollection = ReceiptRows()
        Assert.True(3 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("400111", r(0)("CHQ_NO"))
        Assert.Equal("KTH1/BC/000001", r(0)("PDC_DOC_ID"))
        Assert.Equal("P", r(1)("BC_PD_DD"))
        Assert.Equal(650.0, CDbl(r(1)("DOC_AMT")))
        Assert.Equal("T", r(2)("BC_PD_DD"))
        ' All three register cheques were seeded with STATUS N, and none keeps that status once
        ' turned into receipts.
        Assert.Equal(0, Rows("SELECT * FROM SndBlankcheque WHERE ACC_ID = 'RC001' AND STATUS = 'N'").Count)
    End Sub

    ''' <summary>Adjusts the receipt's line against the first document in FrmArap (mark its row, OK) while the dialog is up.</summary>
    Private Sub AdjustFirstDocument(ByVal frm As FrmBankReceipts)
        ' The timer handles FrmArap while the cmdArap click below is still running, since the
        ' dialog opens during that click.
        Dim tmr As New Timer With {.Interval = 100}
        ' blnDone keeps the dialog from being handled twice if another tick comes before it
        ' closes.
        Dim blnDone As Boolean = False
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is FrmArap AndAlso f.Visible AndAlso Not blnDone Then
                                         blnDone = True
                                         tmr.Stop()
                                         Dim frmArap As FrmArap = CType(f, FrmArap)
                                         ' Row 1 is the first document, invoice 901; the
                                         ' double-click on column 22 marks that row.
                                         frmArap.flxArap.Row = 1
                                         frmArap.flxArap.Col = 22
                                         DoubleClick(frmArap.flxArap)
                                         frmArap.cmdOK.PerformClick()
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        frm.cmdArap.PerformClick()
        Ui.Pump()
        ' Stopped again in case the dialog never appeared and the tick never stopped it.
        tmr.Stop()
    End Sub

    <Fact>
    Public Sub ReceiptAdjustedAgainstTheInvoiceInFrmArap()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100401", "1000")
        AdjustFirstDocument(frm)
        Save(frm)
        frm.Close()
        ' One adjustment row links the customer's receipt to invoice 901 for 1000.
        Dim r As DataRowCollection = Rows("SELECT DR_ID, AMOUNT FROM SndArap WHERE ACC_ID = 'RC001'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("KTH1/IN/000901", r(0)("DR_ID"))
        Assert.Equal(1000.0, CDbl(r(0)("AMOUNT")))
        ' The ARAP service, queried as for a bank receipt, reports 1000 credited against the
        ' invoice.
        Dim ds As DataSet = New BusServices.bsARAP().GetArapDocuments("L01", "RC001", "", "BR", "C01", "KTH1", gStrLoginDate)
        Assert.Equal(1000.0, CDbl(ds.Tables(0).Select("Doc_ID = 'KTH1/IN/000901'")(0)("ArapCreditAmt")))
    End Sub

    ''' <summary>The invoice of 1500 less a receipt of 1499.90 set against it: the next receipt's FrmArap shows its balance as 0.10 (1500 - 1499.9 is 0.0999999999999091 in a Double).</summary>
    <Fact>
    Public Sub FrmArapShowsAPartlyAdjustedBalanceToThePaisa()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100601", "1499.90")
        AdjustFirstDocument(frm)
        Save(frm)
        ' A second receipt filled on the same form opens FrmArap again, which now shows the
        ' invoice's remaining balance.
        FillReceipt(frm, "100602", "50")
        Dim strShown As String = ""
        WhenShown(Of FrmArap)(Sub(f)
                                  ' Columns 16 and 18 and the total debit balance must each read
                                  ' 0.10 rather than the Double remainder.
                                  strShown = f.flxArap.TextMatrix(1, 16) & " " & f.flxArap.TextMatrix(1, 18) & " " & f.txtTotDebitBal.Text
                                  f.cmdOK.PerformClick()
                              End Sub)
        frm.cmdArap.PerformClick()
        Ui.Pump()
        frm.Close()
        Assert.Equal("0.10 0.10 0.10", strShown)
    End Sub

    ''' <summary>Generate Pay In Slip No opened from its menu, with the receipts that have no slip viewed.</summary>
    Private Function ViewPayInSlips() As FrmGeneratePayinslipNo
        Dim frmSlip As New FrmGeneratePayinslipNo
        frmSlip.strMnuItem = "mnuPayinSlip"
        frmSlip.Show()
        Ui.Pump()
        ' View lists the receipts that have no slip number yet.
        frmSlip.CmdView.PerformClick()
        Ui.Pump()
        Return frmSlip
    End Function

    <Fact>
    Public Sub PayInSlipNumberIsGivenToTheReceipts()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100501", "400")
        Save(frm)
        FillReceipt(frm, "100502", "600")
        Save(frm)
        frm.Close()
        Dim frmSlip As FrmGeneratePayinslipNo = ViewPayInSlips()
        ' Both receipts just saved are listed.
        Assert.True(frmSlip.Lstdetails.Items.Count = 2, String.Join(" | ", Ui.Messages))
        frmSlip.cmdOk.PerformClick()
        Ui.Pump()
        Dim r As DataRowCollection = ReceiptRows()
        ' Both receipts get the same slip number 1.
        Assert.Equal("1", r(0)("PAY_IN_SLIP_NO"))
        Assert.Equal("1", r(1)("PAY_IN_SLIP_NO"))
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Pay In Slip No 1 Generated"))
        frmSlip.Close()
    End Sub

    <Fact>
    Public Sub PayInSlipRefusesTheSameMonthOfTheNextYear()
        LoginAtBranch()
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100503", "400")
        Save(frm)
        frm.Close()
        Dim frmSlip As FrmGeneratePayinslipNo = ViewPayInSlips()
        ' One year on is the same month of the next year, which the form still refuses.
        frmSlip.dtpPayinslipDate.Value = CDate(gStrLoginDate).AddYears(1)
        frmSlip.cmdOk.PerformClick()
        Ui.Pump()
        Assert.Contains("Payinslip Date should be Current Month Date", Ui.Messages)
        ' Concatenating with an empty string turns a null slip number into "", so the comparison
        ' holds for a slip that was never given.
        Assert.Equal("", ReceiptRows()(0)("PAY_IN_SLIP_NO") & "")
        frmSlip.Close()
    End Sub

    ''' <summary>A receipt of 1000 set against the invoice, whose cheque then bounces (the service the form's bounce calls).</summary>
    Private Function BouncedReceipt() As String
        Dim frm As FrmBankReceipts = OpenReceipts("C", "mnuProperCheques", "Bank Reciepts(Proper Cheque)")
        FillReceipt(frm, "100601", "1000")
        AdjustFirstDocument(frm)
        Save(frm)
        frm.Close()
        ' The only receipt at this branch is the one just saved.
        Dim strDocId As String = CStr(ReceiptRows()(0)("DOC_ID"))
        ' Log data naming the company, branch, team, date and user under which the reversal runs.
        Dim objLog As New BusServices.WsBankReceipt.LogData With {.CompCode = "C01", .LocCode = "KTH1", .LOB = "L01", .LogDate = gStrLoginDate, .UserId = "RCA"}
        ' Reversal returns an empty string on success and reverses the receipt with the reason
        ' given.
        Assert.Equal("", New BusServices.bsBankReceipt().Reversal(strDocId, gStrLoginDate, "BR", New BusServices.WsBankReceipt.BankReceipt, objLog, "INR", "1", "Funds insufficient", "RCA"))
        Return strDocId
    End Function

    ''' <summary>Bounce Receipts opened from its menu: Add, the branch's invoice 901 of its date, and its details shown.</summary>
    Private Function BounceReceiptDetails() As FrmReceipts
        Dim frmForm As New FrmReceipts
        frmForm.strMnuItem = "mnuBounceReceipts"
        frmForm.Text = "Bounce Receipts"
        frmForm.Show()
        Ui.Pump()
        frmForm.cmdAdd.PerformClick()
        ' The location, team, invoice number and date identify the invoice whose bounced cheque is
        ' looked up.
        frmForm.CmbLoc.SelectedValue = "KTH1"
        frmForm.CmbLob.SelectedValue = "L01"
        frmForm.txtInvNo.Text = "901"
        ' The date picker is checked so its value is used.
        frmForm.DtpInvDate.Checked = True
        frmForm.DtpInvDate.Value = gStrLoginDate
        frmForm.CmdDetails.PerformClick()
        Ui.Pump()
        Return frmForm
    End Function

    ''' <summary>The cheque received for the bounced one (1000, no cash discount; its date given, or the picker's own), the charges, then Save answering Yes and OK.</summary>
    Private Sub SaveBounceReceipt(ByVal frm As FrmReceipts, ByVal strChqNo As String, ByVal strBounceCharge As String, ByVal strNstCharge As String, Optional ByVal dtmChq As Date = Nothing)
        frm.txtRecChqNo.Text = strChqNo
        frm.dtpRecChq_date.Checked = True
        ' A Date parameter left at Nothing is Date.MinValue; only a real date replaces the
        ' picker's own value.
        If dtmChq <> Nothing Then frm.dtpRecChq_date.Value = dtmChq
        frm.txtRecChq_Amt.Text = "1000"
        frm.txtBounceCharge.Text = strBounceCharge
        frm.txtnstCharge.Text = strNstCharge
        frm.txtCashDisc.Text = "0"
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    <Fact>
    Public Sub BounceReceiptIsSavedForTheInvoice()
        LoginAtBranch()
        Dim strBounced As String = BouncedReceipt()
        Dim frm As FrmReceipts = BounceReceiptDetails()
        ' The details found the bounced cheque 100601.
        Assert.Equal("100601", frm.txtBounceChqNo.Text)
        SaveBounceReceipt(frm, "222333", "150", "20")
        Dim r As DataRowCollection = Rows("SELECT INV_ID, BOUNCE_DOC_ID, CHQ_NO, BOUNCE_CHRG FROM SndBounceInv WHERE LOC_ID = 'KTH1'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("KTH1/IN/000901", r(0)("INV_ID"))
        Assert.Equal(strBounced, r(0)("BOUNCE_DOC_ID"))
        ' The bounce charge of 150 is stored on the bounce row.
        Assert.Equal(150.0, CDbl(r(0)("BOUNCE_CHRG")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BounceReceiptKeepsTheChequeDateGiven()
        LoginAtBranch()
        BouncedReceipt()
        Dim frm As FrmReceipts = BounceReceiptDetails()
        ' A cheque date three days before the login date, to see it stored as given.
        SaveBounceReceipt(frm, "222334", "0", "0", CDate(gStrLoginDate).AddDays(-3))
        Dim r As DataRowCollection = Rows("SELECT CHQ_DATE FROM SndBounceInv WHERE LOC_ID = 'KTH1'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        ' Compared on the date part alone.
        Assert.Equal(CDate(gStrLoginDate).AddDays(-3).Date, CDate(r(0)("CHQ_DATE")).Date)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ConfirmationLetterIsWrittenForTheBouncedCheque()
        LoginAtBranch()
        Dim strBounced As String = BouncedReceipt()
        Dim frm As New FrmConfirmationLetter
        frm.strMnuItem = "mnuConfirmation"
        frm.Text = "Confirmation Letter"
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        frm.CmbLoc.SelectedValue = "KTH1"
        ' The letter's cheque is found by the bounced cheque number and its date.
        frm.txtBounceChqNo.Text = "100601"
        frm.DtpBounceChqDate.Checked = True
        frm.DtpBounceChqDate.Value = gStrLoginDate
        frm.CmdDetails.PerformClick()
        Ui.Pump()
        ' The bounced cheque's amount of 1000 is shown.
        Assert.Equal("1000", frm.txtChequeAmt.Text)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Dim r As DataRowCollection = Rows("SELECT LETTER_NO, BOUNCE_DOC_ID FROM BOUNCE_LETTER WHERE LOC_ID = 'KTH1'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal(strBounced, r(0)("BOUNCE_DOC_ID"))
        frm.Close()
    End Sub

End Class

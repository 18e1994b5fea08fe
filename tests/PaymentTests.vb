' Drives the accounting screens of a branch through their buttons and grids and checks what they
' write. The screens covered are bank payments with find and cancel, adjustment of a payment
' against a credit note, journal vouchers, RA journal vouchers that write off small balances,
' matching of invoices against credit notes, and bank reconciliation. Each test starts from a new
' database, logs in at the branch made by LoginAtBranch and seeds accounts or documents with Exec.
' It then uses the open, fill and save helpers in that order. Confirmations are answered through
' Ui.Answer before the click that raises them, and results are asserted in the forms and in
' SndDocument, SndTransact, SndArap and SndPayInSlipData.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Payments and vouchers: bank payments, journal entries, RA journal vouchers, matching and bank reconciliation.</summary>
<Collection("UI")>
Public Class PaymentTests

    Public Sub New()
        ' xUnit creates a new instance per test, so every test starts on an empty database.
        Ui.NewDatabase()
    End Sub

    ''' <summary>Makes a branch with the head office's period, rights and parameters, logs in there (payments are not entered at head office) and seeds a customer and a bank book.</summary>
    Private Sub LoginAtBranch()
        Ui.NewBranch("PAY1", "PAYMENTS BRANCH", "PYC", "PAYMENTS CLERK")
        Ui.Login("admin123", "PAYMENTS BRANCH", "PAYMENTS CLERK")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, ACTIVE) VALUES ('PC001', 'C01', 'PAY1', 'L01', 'PCUS01', 'SUNRISE MEDICALS', 'D', 'PUNE', 'L', 'Y')")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, ACTIVE) VALUES ('PC002', 'C01', 'PAY1', 'L01', 'PCUS02', 'LOTUS PHARMACY', 'D', 'PUNE', 'L', 'Y')")
        ' The expense ledger has type G and no location, unlike the two customers of type D that
        ' belong to PAY1.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, ACTIVE) VALUES ('GP001', 'C01', NULL, 'L01', 'GPEXP1', 'OFFICE EXPENSES', 'G', 'PUNE', 'L', 'Y')")
        ' Bank book PB1 posts to ledger GB100. That is the account the tests expect in BANK_ID and
        ' on the credit side of SndTransact.
        Exec("INSERT INTO SndCashBank (BANKCODE, COM_ID, LOC_ID, ACC_ID, BANKNAME, BANK_ACC, CASHBANK) VALUES ('PB1', 'C01', 'PAY1', 'GB100', 'HDFC PAYMENTS A/C', '0077', 'B')")
    End Sub

#Region " Bank payments "

    ''' <summary>Opens the bank payment form as FrmMDI's mnuBPProperCheques handler does.</summary>
    Private Function OpenPayments() As FrmBankPayments
        Dim frm As New FrmBankPayments
        ' BP with C selects a bank payment by cheque. Like the menu item and caption, these are
        ' set before Show.
        frm.gstrBankRP = "BP"
        frm.gstrBC_PC_DD = "C"
        frm.strMnuItem = "mnuBPProperCheques"
        frm.Text = "Bank Payments"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add; the bank book, the payee, one grid line of the payee's team with the amount paid.</summary>
    Private Sub FillPayment(ByVal frm As FrmBankPayments, ByVal strPayee As String, ByVal strChqNo As String, ByVal strAmount As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbAccount, "HDFC PAYMENTS A/C")
        Ui.Pick(frm.cmbReceivedFrom, strPayee)
        ' The payee's Validated event is raised directly and pumped before the grid row is
        ' touched, so whatever the form does on leaving the payee has already run.
        Raise(frm.cmbReceivedFrom, "OnValidated", EventArgs.Empty)
        Ui.Pump()
        ' Row 1 is the first data line under the grid's header. The team, amount and cheque belong
        ' to it.
        frm.FlxBRBP.Row = 1
        Ui.Pick(frm.CmbLob, "PHARMA")
        frm.txtAmount.Text = strAmount
        frm.txtChequeNo.Text = strChqNo
        ' The total is typed to equal the single line's amount.
        frm.txtTotalAmount.Text = strAmount
        frm.txtRemarks.Text = "Refund of excess receipt"
    End Sub

    Private Sub Save(ByVal frm As FrmBankPayments)
        ' Yes answers the save confirmation raised by the click, and OK is given after the pump
        ' for any later prompt.
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    Private Function PaymentRows() As DataRowCollection
        ' Each branch bank payment is joined to its cheque data and ordered by document number, so
        ' index 0 is the payment saved first.
        Return Rows("SELECT d.DOC_ID, d.USER_DOC_NO, d.DOC_AMT, d.ACC_ID, d.BANK_ID, d.STATUS, p.CHQ_NO FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID WHERE d.DOC_TYPE = 'BP' AND d.LOC_ID = 'PAY1' ORDER BY d.DOC_NO")
    End Function

    <Fact>
    Public Sub BankPaymentsAreSavedAndFound()
        LoginAtBranch()
        Dim frm As FrmBankPayments = OpenPayments()
        FillPayment(frm, "SUNRISE MEDICALS", "300101", "1000")
        Save(frm)
        frm.Close()
        frm = OpenPayments()
        FillPayment(frm, "LOTUS PHARMACY", "300102", "250.50")
        Save(frm)
        Dim r As DataRowCollection = PaymentRows()
        ' Assert.True with the joined messages shows why a save was refused when the count is
        ' wrong.
        Assert.True(2 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("PC001", r(0)("ACC_ID"))
        Assert.Equal(1000.0, CDbl(r(0)("DOC_AMT")))
        Assert.Equal("GB100", r(0)("BANK_ID"))
        Assert.Equal("300102", r(1)("CHQ_NO"))
        ' The payee is debited, the bank book credited.
        Assert.Equal(1000.0, CDbl(Rows("SELECT DR_AMT FROM SndTransact WHERE ACC_ID = 'PC001'")(0)(0)))
        ' TRANSACT_ID equals the payment's DOC_ID, which ties the bank's 1000 credit to the first
        ' payment.
        Assert.Equal(1000.0, CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE ACC_ID = 'GB100' AND TRANSACT_ID = ?", r(0)("DOC_ID"))(0)(0)))
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Bank Payment No 1 Saved"))
        ' Find fills the payment list, and column 8 of that list holds the cheque number searched
        ' for below.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Dim intRow As Integer = -1
        For i As Integer = 1 To frm.FlxBRBPList.Rows - 1
            If frm.FlxBRBPList.TextMatrix(i, 8) = "300102" Then intRow = i
        Next
        Assert.True(intRow > 0, String.Join(" | ", Ui.Messages))
        ' The list row is made current before the double click so that this payment is loaded. Its
        ' grid then holds the amount in column 8 and the account in column 6.
        frm.FlxBRBPList.Row = intRow
        DoubleClick(frm.FlxBRBPList)
        Ui.Pump()
        Assert.Equal("250.50", frm.FlxBRBP.TextMatrix(1, 8))
        Assert.Equal("PC002", frm.FlxBRBP.TextMatrix(1, 6))
        ' The found payment's cheque bounces: Delete cancels it.
        Ui.Answer("Yes")
        frm.CmdDelete.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Deleted")), String.Join(" | ", Ui.Messages))
        ' Only the found payment turns to C; the first payment keeps status N.
        Assert.Equal("C", PaymentRows()(1)("STATUS"))
        Assert.Equal("N", PaymentRows()(0)("STATUS"))
        frm.Close()
    End Sub

    ''' <summary>Adjusts the payment's line against the first document in FrmArap (mark its row, OK) while the dialog is up.</summary>
    Private Sub AdjustFirstDocument(ByVal frm As FrmBankPayments)
        ' cmdArap opens FrmArap modally, so the click does not return until the dialog closes. A
        ' timer started beforehand ticks every 100 ms inside that modal loop, finds the visible
        ' dialog and drives it.
        Dim tmr As New Timer With {.Interval = 100}
        Dim blnDone As Boolean = False
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     ' blnDone stops a later tick from driving the dialog again
                                     ' while the first tick's clicks are still running.
                                     If TypeOf f Is FrmArap AndAlso f.Visible AndAlso Not blnDone Then
                                         blnDone = True
                                         tmr.Stop()
                                         Dim frmArap As FrmArap = CType(f, FrmArap)
                                         ' Double-clicking row 1, column 22 marks the first
                                         ' document, and OK closes the dialog with the adjustment
                                         ' made.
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
        ' The timer is stopped again here in case the dialog never appeared, so it does not keep
        ' ticking after the helper returns.
        tmr.Stop()
    End Sub

    <Fact>
    Public Sub RefundIsAdjustedAgainstTheCreditNoteInFrmArap()
        LoginAtBranch()
        ' This credit note of 600 for the same payee, dated the login date, is the document
        ' FrmArap lists first.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT) VALUES ('PAY1/CN/000701', 'C01', 'PAY1', 'L01', 'CN', 701, '701', ?, 'PC001', 600)", gStrLoginDate.Date)
        Dim frm As FrmBankPayments = OpenPayments()
        FillPayment(frm, "SUNRISE MEDICALS", "300301", "600")
        AdjustFirstDocument(frm)
        Save(frm)
        frm.Close()
        ' One SndArap row is expected: the payment as DR_ID against the credit note as CR_ID, for
        ' the full 600.
        Dim r As DataRowCollection = Rows("SELECT DR_ID, CR_ID, AMOUNT FROM SndArap WHERE ACC_ID = 'PC001'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("PAY1/CN/000701", r(0)("CR_ID"))
        Assert.Equal(CStr(PaymentRows()(0)("DOC_ID")), r(0)("DR_ID"))
        Assert.Equal(600.0, CDbl(r(0)("AMOUNT")))
    End Sub

    <Fact>
    Public Sub PaymentWithoutRemarksShowsTheMessageAndSavesNothing()
        LoginAtBranch()
        Dim frm As FrmBankPayments = OpenPayments()
        FillPayment(frm, "SUNRISE MEDICALS", "300201", "500")
        ' The remarks are cleared after FillPayment, so that field is the only thing missing.
        frm.txtRemarks.Text = ""
        Save(frm)
        Assert.Contains("Remarks is Misssing.", Ui.Messages)
        Assert.Equal(0, PaymentRows().Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PaymentIsRefusedAtHeadOffice()
        ' The default login is at head office, where Add is refused before any entry is made.
        Ui.Login()
        Dim frm As FrmBankPayments = OpenPayments()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Transaction entries are not allowed at Head Office"))
        frm.Close()
    End Sub

#End Region

    ''' <summary>A left mouse press on a grid cell (sets MouseRow and MouseCol and the current cell).</summary>
    Private Shared Sub ClickCell(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        flx.Row = intRow
        flx.Col = intCol
        ' MSFlexGrid gives CellLeft and CellTop in twips. Integer division by 15 turns them into
        ' pixels at 15 twips per pixel, and +3 lands inside the cell: for example, CellLeft 1500
        ' gives x = 103.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, flx.CellLeft \ 15 + 3, flx.CellTop \ 15 + 3, 0)
        Raise(flx, "OnMouseDown", e)
    End Sub

    ''' <summary>A customer document of another area (invoice IN, credit note CN) at the branch.</summary>
    Private Sub SeedDocument(ByVal strDocId As String, ByVal strType As String, ByVal intNo As Integer, ByVal strAccId As String, ByVal dblAmt As Double)
        ' The parameters fill the placeholders in order, and DUE_DATE falls 30 days after the
        ' login date.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE) VALUES (?, 'C01', 'PAY1', 'L01', ?, ?, ?, ?, ?, ?, ?)", _
            strDocId, strType, intNo, CStr(intNo), gStrLoginDate.Date, strAccId, dblAmt, gStrLoginDate.Date.AddDays(30))
    End Sub

#Region " Journal vouchers "

    Private Function OpenJournal() As FrmJournalEntry
        Dim frm As New FrmJournalEntry
        frm.strMnuItem = "mnuJV"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>One grid line of the voucher: team, account, debit or credit.</summary>
    Private Sub JournalLine(ByVal frm As FrmJournalEntry, ByVal intRow As Integer, ByVal strAccount As String, ByVal strDebit As String, ByVal strCredit As String)
        ' The grid is grown so that a blank row always follows the line being filled. For row 2
        ' with 3 rows, Rows becomes 4.
        If frm.FlxJournal.Rows <= intRow + 1 Then frm.FlxJournal.Rows = intRow + 2
        frm.FlxJournal.Row = intRow
        Ui.Pump()
        Ui.Pick(frm.CmbLob, "PHARMA")
        Ui.Pick(frm.cmbAccountName, strAccount)
        ' The amount box takes the debit and the deductions box takes the credit. An empty string
        ' leaves that side blank.
        frm.txtAmount.Text = strDebit
        frm.txtDeductions.Text = strCredit
    End Sub

    Private Sub SaveJournal(ByVal frm As FrmJournalEntry)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    ''' <summary>Add, a voucher of 450 from SUNRISE MEDICALS to OFFICE EXPENSES, and Save.</summary>
    Private Sub AddFreightVoucher(ByVal frm As FrmJournalEntry)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        ' A debit of 450 to the customer and a credit of 450 to the expense ledger balance the
        ' voucher.
        JournalLine(frm, 1, "SUNRISE MEDICALS", "450", "")
        JournalLine(frm, 2, "OFFICE EXPENSES", "", "450")
        frm.txtRemarks.Text = "Freight recovered from customer"
        SaveJournal(frm)
    End Sub

    <Fact>
    Public Sub JournalVoucherIsSavedAndFound()
        LoginAtBranch()
        Dim frm As FrmJournalEntry = OpenJournal()
        AddFreightVoucher(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Document No 1 Saved"))
        ' Ordering by SEQ_ID puts the debit line first and the credit line second.
        Dim r As DataRowCollection = Rows("SELECT t.ACC_ID, t.DR_AMT, t.CR_AMT, d.DOC_AMT, d.REMARKS FROM SndDocument d JOIN SndTransact t ON t.TRANSACT_ID = d.DOC_ID WHERE d.DOC_TYPE = 'JV' AND d.LOC_ID = 'PAY1' ORDER BY t.SEQ_ID")
        Assert.True(2 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("PC001", r(0)("ACC_ID"))
        Assert.Equal(450.0, CDbl(r(0)("DR_AMT")))
        Assert.Equal("GP001", r(1)("ACC_ID"))
        Assert.Equal(450.0, CDbl(r(1)("CR_AMT")))
        ' DOC_AMT holds 450, one side of the voucher, not the 900 of both sides added together.
        Assert.Equal(450.0, CDbl(r(0)("DOC_AMT")))
        frm.CmdFind.PerformClick()
        Ui.Pump()
        ' Two rows are the list's header plus the one saved voucher.
        Assert.Equal(2, frm.flxJournalList.Rows)
        ' The mouse press makes row 1 current before the double click opens that voucher.
        ClickCell(frm.flxJournalList, 1, 1)
        Raise(frm.flxJournalList, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        Assert.Equal("Freight recovered from customer", frm.txtRemarks.Text)
        Assert.Equal("SUNRISE MEDICALS", frm.FlxJournal.TextMatrix(1, 5))
        Assert.Equal("450.00", frm.txtSubAmount.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AVoucherViewedWhileAddingIsNotSavedAgain()
        LoginAtBranch()
        Dim frm As FrmJournalEntry = OpenJournal()
        AddFreightVoucher(frm)
        ' Adding the next voucher, the user lists the day's vouchers and opens the saved one.
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.ssTabMain.SelectedTab = frm.ssTabList
        frm.dtpFromDT.Checked = True
        frm.dtpToDT.Checked = True
        frm.cmdView.PerformClick()
        ClickCell(frm.flxJournalList, 1, 1)
        Raise(frm.flxJournalList, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        SaveJournal(frm)
        ' Still exactly one JV exists, so the opened voucher was not written a second time.
        Assert.Equal(1, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'JV' AND LOC_ID = 'PAY1'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub UnbalancedJournalShowsTheMessageAndSavesNothing()
        LoginAtBranch()
        Dim frm As FrmJournalEntry = OpenJournal()
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        JournalLine(frm, 1, "SUNRISE MEDICALS", "450", "")
        ' A debit of 450 against a credit of 400 leaves the voucher 50 out of balance.
        JournalLine(frm, 2, "OFFICE EXPENSES", "", "400")
        frm.txtRemarks.Text = "Does not balance"
        SaveJournal(frm)
        Assert.Contains("Debits & Credits should match.", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'JV' AND LOC_ID = 'PAY1'").Count)
        frm.Close()
    End Sub

#End Region

#Region " R&A journal vouchers "

    Private Function OpenRAJV(ByVal strAmount As String) As FrmRAJournalVoucher
        Dim frm As New FrmRAJournalVoucher
        frm.strMnuItem = "mnuRAJV"
        frm.Show()
        Ui.Pump()
        ' Location and team are chosen by SelectedValue, which takes ids rather than display
        ' names.
        frm.cmbLocation.SelectedValue = "PAY1"
        frm.cmbTeam.SelectedValue = "L01"
        frm.txtAmount.Text = strAmount
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub RAJournalVoucherWritesOffTheTickedBalance()
        LoginAtBranch()
        SeedDocument("PAY1/IN/000801", "IN", 801, "PC001", 2.5)
        SeedDocument("PAY1/IN/000802", "IN", 802, "PC002", 5000)
        Dim frm As FrmRAJournalVoucher = OpenRAJV("10")
        ' With 10 entered, only PC001's 2.5 invoice is listed; PC002's 5000 invoice is not.
        Assert.True(1 = frm.dgvDetails.RowCount, String.Join(" | ", Ui.Messages))
        Assert.Equal("801", CStr(frm.dgvDetails.Rows(0).Cells("USER_DOC_NO").Value))
        ' Ticking the Status cell selects the row for the voucher.
        frm.dgvDetails.Rows(0).Cells("Status").Value = True
        Ui.Answer("Yes")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully")), String.Join(" | ", Ui.Messages))
        Dim r As DataRowCollection = Rows("SELECT t.ACC_ID, t.DR_AMT, t.CR_AMT FROM SndDocument d JOIN SndTransact t ON t.TRANSACT_ID = d.DOC_ID WHERE d.DOC_TYPE = 'JV' AND d.DOC_SUB_TYPE = 'RA' AND d.LOC_ID = 'PAY1' ORDER BY t.SEQ_ID")
        Assert.Equal(2, r.Count)
        ' The customer is credited 2.5 and GG00000020 is debited 2.5. SndArap then settles 2.5
        ' against invoice 801.
        Assert.Equal(2.5, CDbl(r(0)("CR_AMT")))
        Assert.Equal("GG00000020", r(1)("ACC_ID"))
        Assert.Equal(2.5, CDbl(r(1)("DR_AMT")))
        Assert.Equal(2.5, CDbl(Rows("SELECT SUM(AMOUNT) FROM SndArap WHERE DR_ID = 'PAY1/IN/000801'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub RAJournalVoucherWithNothingTickedSavesNothing()
        LoginAtBranch()
        SeedDocument("PAY1/IN/000801", "IN", 801, "PC001", 2.5)
        Dim frm As FrmRAJournalVoucher = OpenRAJV("10")
        Ui.Answer("Yes")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        ' With no row ticked, Save shows this message and writes no JV.
        Assert.Contains("No Document is Selected to genearte JV", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'JV' AND LOC_ID = 'PAY1'").Count)
        frm.Close()
    End Sub

#End Region

#Region " Matching "

    Private Function OpenMatching() As FrmMatching
        Dim frm As New FrmMatching
        frm.strMnuItem = "mnuMatching"
        frm.Text = "Matching"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add; the account; View.</summary>
    Private Sub ViewAccount(ByVal frm As FrmMatching)
        ' Add must come before the account is picked, and View lists that account's open
        ' documents.
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbAccounts, "SUNRISE MEDICALS")
        frm.cmdView.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>Types an adjusting amount in the row's debit (column 20) or credit (21) editor and leaves it.</summary>
    Private Sub Adjust(ByVal frm As FrmMatching, ByVal intRow As Integer, ByVal intCol As Integer, ByVal strAmount As String)
        frm.flxMatching.Row = intRow
        frm.flxMatching.Col = intCol
        ' Clicking the current cell opens its editor. Column 20 takes the debit editor and any
        ' other column takes the credit editor.
        Raise(frm.flxMatching, "OnClick", EventArgs.Empty)
        Dim txt As TextBox = IIf(intCol = 20, frm.txtDebit, frm.txtCredit)
        txt.Text = strAmount
        ' Validating is raised with a new CancelEventArgs so the typed amount is taken into the
        ' row, as it would be when the editor is left.
        Raise(txt, "OnValidating", New System.ComponentModel.CancelEventArgs())
    End Sub

    Private Function FindRow(ByVal frm As FrmMatching, ByVal strDocId As String) As Integer
        For i As Integer = 1 To frm.flxMatching.Rows - 1
            ' Column 2 holds the document id. The function returns -1 when the document is not
            ' listed, as for a fully used credit note.
            If frm.flxMatching.TextMatrix(i, 2) = strDocId Then Return i
        Next
        Return -1
    End Function

    <Fact>
    Public Sub MatchingSetsTheCreditNoteAgainstTheInvoice()
        LoginAtBranch()
        SeedDocument("PAY1/IN/000811", "IN", 811, "PC001", 1200)
        SeedDocument("PAY1/CN/000812", "CN", 812, "PC001", 500)
        Dim frm As FrmMatching = OpenMatching()
        ViewAccount(frm)
        Dim intInv As Integer = FindRow(frm, "PAY1/IN/000811"), intCn As Integer = FindRow(frm, "PAY1/CN/000812")
        Assert.True(intInv > 0 And intCn > 0, String.Join(" | ", Ui.Messages))
        Adjust(frm, intInv, 20, "500")
        Adjust(frm, intCn, 21, "500")
        ' A 500 debit against a 500 credit leaves an adjusting balance of 0, which is what lets
        ' the save go through.
        Assert.Equal(0.0, Val(frm.txtAdjBalance.Text))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.Contains("Records Saved", Ui.Messages)
        Dim r As DataRowCollection = Rows("SELECT DR_ID, CR_ID, AMOUNT, TRANSACT_ID FROM SndArap WHERE ACC_ID = 'PC001'")
        Assert.Equal(1, r.Count)
        Assert.Equal("PAY1/IN/000811", r(0)("DR_ID"))
        Assert.Equal("PAY1/CN/000812", r(0)("CR_ID"))
        Assert.Equal(500.0, CDbl(r(0)("AMOUNT")))
        ' The matching itself is numbered as the branch's first MT document.
        Assert.Equal("PAY1/MT/000001", r(0)("TRANSACT_ID"))
        ' The invoice is now 700 open, the credit note fully used.
        ViewAccount(frm)
        Assert.Equal(-1, FindRow(frm, "PAY1/CN/000812"))
        ' Column 18 shows the invoice's open amount: 1200 - 500 = 700.
        Assert.Equal("700.00", frm.flxMatching.TextMatrix(FindRow(frm, "PAY1/IN/000811"), 18))
        frm.Close()
    End Sub

    <Fact>
    Public Sub UnequalMatchingShowsTheMessageAndSavesNothing()
        LoginAtBranch()
        SeedDocument("PAY1/IN/000811", "IN", 811, "PC001", 1200)
        SeedDocument("PAY1/CN/000812", "CN", 812, "PC001", 500)
        Dim frm As FrmMatching = OpenMatching()
        ViewAccount(frm)
        ' A 600 debit against a 500 credit does not match, so the save is expected to be refused.
        Adjust(frm, FindRow(frm, "PAY1/IN/000811"), 20, "600")
        Adjust(frm, FindRow(frm, "PAY1/CN/000812"), 21, "500")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.Contains("Total adjustable debits & credits should match.", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndArap WHERE ACC_ID = 'PC001'").Count)
        frm.Close()
    End Sub

#End Region

#Region " Bank reconciliation "

    Private Function OpenBankReco() As frmBankReco
        Dim frm As New frmBankReco
        frm.strMnuItem = "mnuBankReco"
        frm.Text = "Bank Reco"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Two payments on the bank book, saved through the payment form.</summary>
    Private Sub TwoPayments()
        ' Each payment uses its own form instance, closed after saving: 800 by cheque 300501, then
        ' 950 by cheque 300502.
        Dim frm As FrmBankPayments = OpenPayments()
        FillPayment(frm, "SUNRISE MEDICALS", "300501", "800")
        Save(frm)
        frm.Close()
        frm = OpenPayments()
        FillPayment(frm, "LOTUS PHARMACY", "300502", "950")
        Save(frm)
        frm.Close()
    End Sub

    ''' <summary>Marks the row Y (double click on Yes/No) and gives it the clearing date.</summary>
    Private Sub ClearRow(ByVal frm As frmBankReco, ByVal intRow As Integer, ByVal dtClearing As Date)
        ' Column 9 is the Yes/No cell. The mouse press makes it current, and the double click
        ' marks it Y.
        ClickCell(frm.flxBank, intRow, 9)
        Raise(frm.flxBank, "OnDoubleClick", EventArgs.Empty)
        frm.dtDate.Value = dtClearing
        ' Validated is raised after the date is set so the clearing date is taken into the row.
        Raise(frm.dtDate, "OnValidated", EventArgs.Empty)
    End Sub

    Private Sub ViewBook(ByVal frm As frmBankReco)
        ' The location and bank book are picked before View, which lists the book's cheques that
        ' are not yet cleared.
        Ui.Pick(frm.cmbLocation, "PAYMENTS BRANCH")
        Ui.Pick(frm.cmbAccount, "HDFC PAYMENTS A/C")
        frm.cmdView.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub BankRecoGivesTheChequeItsClearingDate()
        LoginAtBranch()
        TwoPayments()
        Dim frm As frmBankReco = OpenBankReco()
        ViewBook(frm)
        ' Three rows are the header plus the two uncleared cheques.
        Assert.True(3 = frm.flxBank.Rows, String.Join(" | ", Ui.Messages))
        Assert.Equal("300502", frm.flxBank.TextMatrix(2, 4))
        ClearRow(frm, 2, gStrLoginDate)
        Ui.Answer("Yes")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.Contains(Ui.Messages, Function(m) m.Contains("reconciled sucessfully"))
        Dim r As DataRowCollection = Rows("SELECT p.CHQ_NO, p.CLEARING_DATE FROM SndPayInSlipData p JOIN SndDocument d ON d.DOC_ID = p.DOC_ID WHERE d.DOC_TYPE = 'BP' AND d.LOC_ID = 'PAY1' ORDER BY p.CHQ_NO")
        ' Ordered by cheque number, index 0 is 300501, still without a date, and index 1 is
        ' 300502, cleared on the login date.
        Assert.True(IsDBNull(r(0)("CLEARING_DATE")))
        Assert.Equal(gStrLoginDate.Date, CDate(r(1)("CLEARING_DATE")).Date)
        ViewBook(frm)
        ' After reconciling, the view lists only 300501 below the header.
        Assert.Equal(2, frm.flxBank.Rows)
        Assert.Equal("300501", frm.flxBank.TextMatrix(1, 4))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ClearingDateBeforeThePaymentIsRefused()
        LoginAtBranch()
        TwoPayments()
        Dim frm As frmBankReco = OpenBankReco()
        ViewBook(frm)
        ' A clearing date three days before the payment's date is expected to be refused.
        ClearRow(frm, 1, gStrLoginDate.AddDays(-3))
        Ui.Answer("Yes")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
        Assert.Contains(Ui.Messages, Function(m) m.Contains("should not be before its document date"))
        ' The refusal writes no clearing date to any of the branch's cheques.
        Assert.Equal(0, Rows("SELECT * FROM SndPayInSlipData WHERE LOC_ID = 'PAY1' AND CLEARING_DATE IS NOT NULL").Count)
        frm.Close()
    End Sub

#End Region

End Class

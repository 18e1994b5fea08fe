' Tests the cheque forms: the cheque master in its blank, post-dated and in-transit modes, the PDC
' master, cheque deposit, cheque clearance and cheque number update. SeedCustomer inserts the
' customer, a bank book and an invoice of 10000 that every test builds on. SeedPDC and SeedReceipt
' call the business services directly to make PDCs and deposited bank receipts, so the later forms
' can be tested without driving the earlier ones. A cheque is written to SndBlankcheque and, when
' post-dated, also to SndPDCheques, with its invoice adjustments in SndPDCInvoice. A deposit turns
' it into a BR document with a SndPayInSlipData row, and clearance and number update then change
' that row.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Cheques: blank / post-dated cheque masters, the PDC master, cheque deposit, clearance and cheque number update.</summary>
<Collection("UI")>
Public Class ChequeTests

    ''' <summary>
    ''' xUnit makes a new instance for each fact, so each test starts on its own new database.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A customer, a bank book and an invoice of 10000 for the customer.</summary>
    Private Sub SeedCustomer()
        ' The customer's city, PUNE, is what makes the list entry read with a " - PUNE" suffix in
        ' the cheque master. The bank book B01 points to account G0100, which later turns up as
        ' the cheques' BANK_ID.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE) VALUES ('C0001', 'C01', 'HDOF', 'L01', 'CUS001', 'APOLLO PHARMACY', 'D', 'PUNE', 'L')")
        Exec("INSERT INTO SndCashBank (BANKCODE, COM_ID, LOC_ID, ACC_ID, BANKNAME, BANK_ACC, CASHBANK) VALUES ('B01', 'C01', 'HDOF', 'G0100', 'HDFC CURRENT A/C', '0012345', 'B')")
        ' The three parameters fill the question marks in order: the invoice date is the login
        ' date, the due date is 30 days later, and the order date is the login date again.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, DUE_DATE, ORDER_NO, ORDER_DATE) VALUES ('HDOF/IN/000001', 'C01', 'HDOF', 'L01', 'IN', 1, '1', ?, 'C0001', 10000, ?, 'SO-1', ?)", gStrLoginDate.Date, gStrLoginDate.Date.AddDays(30), gStrLoginDate.Date)
    End Sub

    Private Shared Function DMY(ByVal dtm As Date) As String
        ' The parts are not zero padded, so day 5 of month 3 gives "5/3/" followed by the year.
        ' This is the form the grid's date cells are typed in.
        Return dtm.Day & "/" & dtm.Month & "/" & dtm.Year
    End Function

    ''' <summary>A user's click on a control (a check box toggles).</summary>
    Private Sub ClickOn(ByVal ctl As Control)
        Raise(ctl, "OnClick")
    End Sub

    ''' <summary>A mouse click on a cell of a grid.</summary>
    Private Sub ClickCell(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal intRow As Integer, ByVal intCol As Integer)
        ' ColPos and RowPos are in twips, and 15 twips make one pixel at 96 DPI. The extra 4
        ' pixels land inside the cell rather than on its border. For example, a column starting at
        ' 1500 twips gives x = 104.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, flx.ColPos(intCol) \ 15 + 4, flx.RowPos(intRow) \ 15 + 4, 0)
        Dim t As Type = GetType(AxMSFlexGridLib.AxMSFlexGrid)
        ' OnMouseDown and OnMouseUp are protected, so they are called by reflection. They give the
        ' grid the clicked cell before the click itself is raised.
        t.GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flx, New Object() {e})
        t.GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(flx, New Object() {e})
        ClickOn(flx)
    End Sub

    Private Function OpenChequesMaster(ByVal strType As String, ByVal strCaption As String, ByVal strMnu As String) As FrmBlankCheques
        Dim frm As New FrmBlankCheques
        ' The type letter is set before Show. The tests use B, P and T, and the saves show them as
        ' DOC_SUB_TYPE BC, PD and TC.
        frm.strChequeType = strType
        frm.Text = strCaption
        frm.strMnuItem = strMnu
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add on the master: customer, pay-in slip, a typed new bank; then the grid rows.</summary>
    Private Sub StartAdd(ByVal frm As FrmBlankCheques)
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.cmbAccountName, "APOLLO PHARMACY - PUNE")
        Ui.Pick(frm.cmbPayinslip, "Local")
        ' Row 1 is made current so the cheque, bank and branch text boxes write into row 1, as the
        ' Enter test later shows for the branch.
        frm.flxChequeDetails.Row = 1
    End Sub

    Private Sub SetRow(ByVal frm As FrmBlankCheques, ByVal intRow As Integer, ByVal strChqNo As String, ByVal strBank As String, ByVal strBranch As String, Optional ByVal strDate As String = "", Optional ByVal strAmt As String = "")
        With frm.flxChequeDetails
            ' Row 0 is the header, so row 2 needs Rows = 3. Column 4, the expected date, is not
            ' set here; the in-transit test fills it itself.
            If .Rows <= intRow Then .Rows = intRow + 1
            .TextMatrix(intRow, 2) = strChqNo
            .TextMatrix(intRow, 3) = strDate
            .TextMatrix(intRow, 5) = strBank
            .TextMatrix(intRow, 6) = strBranch
            .TextMatrix(intRow, 7) = strAmt
        End With
    End Sub

    <Fact>
    Public Sub BlankChequesAreSavedFoundAndEdited()
        Ui.Login()
        SeedCustomer()
        Dim frm As FrmBlankCheques = OpenChequesMaster("B", "Blank Cheques Master", "mnuBlankChq")
        StartAdd(frm)
        ' Row 1 is filled through the text boxes and row 2 straight into the grid, so both ways of
        ' entering a cheque reach the save.
        frm.txtChqNo.Text = "123456"
        frm.txtBankName.Text = "HDFC BANK"
        frm.txtBranchName.Text = "FC ROAD"
        SetRow(frm, 2, "123457", "ICICI BANK", "CAMP")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Contains("2 Cheque(s) Saved Successfully", Ui.Messages)
        Dim dr = Rows("SELECT CHQ_NO, BANK_NAME, BANK_BRANCH, ACC_ID, PAYINSLIPID, ACTIVE, STATUS, DOC_SUB_TYPE FROM SndBlankcheque ORDER BY DOC_NO")
        Assert.Equal(2, dr.Count)
        Assert.Equal("123456", dr(0)("CHQ_NO"))
        Assert.Equal("HDFC BANK", dr(0)("BANK_NAME"))
        Assert.Equal("CAMP", dr(1)("BANK_BRANCH"))
        Assert.Equal("C0001", dr(0)("ACC_ID"))
        ' The "Local" pay-in slip is stored as id 1. The column comes back as a 64-bit integer,
        ' hence 1L.
        Assert.Equal(1L, dr(0)("PAYINSLIPID"))
        Assert.Equal("Y", dr(1)("ACTIVE"))
        Assert.Equal("BC", dr(1)("DOC_SUB_TYPE"))

        ' Find shows them; Edit changes the second cheque's branch.
        Ui.Pick(frm.cmbAccountName, "APOLLO PHARMACY - PUNE")
        frm.CmdFind.PerformClick()
        ' Three rows are the header plus the two cheques. Column 12 shows the pay-in slip by name.
        Assert.Equal(3, frm.flxChequeDetails.Rows)
        Assert.Equal("123457", frm.flxChequeDetails.TextMatrix(2, 2))
        Assert.Equal("Local", frm.flxChequeDetails.TextMatrix(1, 12))
        frm.CmdEdit.PerformClick()
        frm.flxChequeDetails.TextMatrix(2, 6) = "DECCAN"
        frm.CmdSave.PerformClick()
        ' Both existing rows are saved again, so the message counts 2 updated and 0 added, even
        ' though only one branch changed.
        Assert.Contains("2 Cheque(s) Updated, 0 Added Successfully", Ui.Messages)
        Assert.Equal("DECCAN", Rows("SELECT BANK_BRANCH FROM SndBlankcheque WHERE CHQ_NO = '123457'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub EnterOnANewBankNameGoesOnToItsBranch()
        Ui.Login()
        SeedCustomer()
        Dim frm As FrmBlankCheques = OpenChequesMaster("B", "Blank Cheques Master", "mnuBlankChq")
        StartAdd(frm)
        frm.txtChqNo.Text = "123456"
        frm.txtBankName.Text = "HDFC BANK"
        ' Enter on a new bank name leaves row 1 current, so the branch typed afterwards still
        ' lands in row 1, column 6.
        Raise(frm.txtBankName, "OnKeyDown", New KeyEventArgs(Keys.Return))
        Ui.Pump()
        Assert.Equal(1, frm.flxChequeDetails.Row)
        frm.txtBranchName.Text = "FC ROAD"
        Assert.Equal("FC ROAD", frm.flxChequeDetails.TextMatrix(1, 6))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Contains("1 Cheque(s) Saved Successfully", Ui.Messages)
        Assert.Equal("FC ROAD", Rows("SELECT BANK_BRANCH FROM SndBlankcheque WHERE CHQ_NO = '123456'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BlankChequeRulesShowTheFormsMessagesAndSaveNothing()
        Ui.Login()
        SeedCustomer()
        Dim frm As FrmBlankCheques = OpenChequesMaster("B", "Blank Cheques Master", "mnuBlankChq")
        ' Add is pressed without StartAdd, so no customer is picked and the customer check fails
        ' first.
        frm.CmdAdd.PerformClick()
        SetRow(frm, 1, "123456", "HDFC BANK", "FC ROAD")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Contains("Customer Name is missing", Ui.Messages)

        Ui.Pick(frm.cmbAccountName, "APOLLO PHARMACY - PUNE")
        Ui.Pick(frm.cmbPayinslip, "Local")
        ' A five-digit cheque number fails the six-character rule, and the message names the row.
        SetRow(frm, 1, "12345", "HDFC BANK", "FC ROAD")
        frm.CmdSave.PerformClick()
        Assert.Contains("Cheque No should be of Length 6 in the Row: 1", Ui.Messages)
        ' The count is read as a 64-bit integer. Zero shows that neither refused save wrote a
        ' cheque.
        Assert.Equal(0L, Rows("SELECT COUNT(*) FROM SndBlankcheque")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PostDatedChequesMasterSavesDatesAmountsAndListsThemAsDue()
        Ui.Login()
        SeedCustomer()
        Dim frm As FrmBlankCheques = OpenChequesMaster("P", "Post Dated Cheques Master", "mnuPostDtChq")
        StartAdd(frm)
        ' A cheque dated before the login date is refused.
        SetRow(frm, 1, "234567", "SBI", "SHIVAJINAGAR", DMY(gStrLoginDate.AddDays(-3)), "5000")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Contains("Cheque Date cannot be Less than Login Date in Row: 1.", Ui.Messages)
        Assert.Equal(0L, Rows("SELECT COUNT(*) FROM SndBlankcheque")(0)(0))

        ' Row 1 is now dated 10 days after login and row 2 40 days after. Row 2's 7500.50 is
        ' stored as the number 7500.5.
        SetRow(frm, 1, "234567", "SBI", "SHIVAJINAGAR", DMY(gStrLoginDate.AddDays(10)), "5000")
        SetRow(frm, 2, "234568", "SBI", "SHIVAJINAGAR", DMY(gStrLoginDate.AddDays(40)), "7500.50")
        frm.CmdSave.PerformClick()
        Assert.Contains("2 Cheque(s) Saved Successfully", Ui.Messages)
        Dim dr = Rows("SELECT CHQ_NO, CHQ_DT, CHQ_AMT, DOC_SUB_TYPE FROM SndBlankcheque ORDER BY DOC_NO")
        Assert.Equal(gStrLoginDate.Date.AddDays(10), CDate(dr(0)("CHQ_DT")))
        Assert.Equal(7500.5, CDbl(dr(1)("CHQ_AMT")))
        Assert.Equal("PD", dr(1)("DOC_SUB_TYPE"))
        ' Each post-dated cheque also gets a SndPDCheques row, starting with status P.
        Dim pdc = Rows("SELECT CHQ_NO, CHQ_AMT, STATUS FROM SndPDCheques ORDER BY CHQ_NO")
        Assert.Equal(2, pdc.Count)
        Assert.Equal("P", pdc(0)("STATUS"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub IntransitChequesNeedADivisionAndAnExpectedDate()
        Ui.Login()
        SeedCustomer()
        Dim frm As FrmBlankCheques = OpenChequesMaster("T", "Intransit Cheques Master", "mnuIntransitChq")
        StartAdd(frm)
        SetRow(frm, 1, "678901", "AXIS BANK", "AUNDH", DMY(gStrLoginDate.AddDays(1)), "2500")
        ' An in-transit cheque also takes an expected date, typed into column 4, three days after
        ' login.
        frm.flxChequeDetails.TextMatrix(1, 4) = DMY(gStrLoginDate.AddDays(3))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Contains("Division is Missing in the Row: 1", Ui.Messages)
        Assert.Equal(0L, Rows("SELECT COUNT(*) FROM SndBlankcheque")(0)(0))

        ' Picking the PHARMA division supplies the missing value, and it is stored as LOB_ID L01.
        Ui.Pick(frm.cmbLob, "PHARMA")
        frm.CmdSave.PerformClick()
        Assert.Contains("1 Cheque(s) Saved Successfully", Ui.Messages)
        Dim dr = Rows("SELECT DOC_SUB_TYPE, LOB_ID, EXPECTED_DT FROM SndBlankcheque")(0)
        Assert.Equal("TC", dr("DOC_SUB_TYPE"))
        Assert.Equal("L01", dr("LOB_ID"))
        Assert.Equal(gStrLoginDate.Date.AddDays(3), CDate(dr("EXPECTED_DT")))
        frm.Close()
    End Sub

    ''' <summary>Makes a PDC of 4000 on the seeded invoice through the service the PDC master uses.</summary>
    Private Sub SeedPDC(ByVal strChqNo As String, ByVal dtmChq As Date)
        ' The object is filled as the PDC master fills it. It holds a cheque of 4000 drawn on bank
        ' book account G0100 with pay-in slip 1.
        Dim obj As New BusServices.WsPDCMaster.PDCCheques With {.BankAccountNo = "G0100", .BankName = "SBI", .BranchName = "CAMP", .ChequeAmount = 4000,
            .ChequeDate = dtmChq, .CHQNO = strChqNo, .cmbAccountCode = "C0001", .CompCode = "C01", .CONST_DOCTYPE_CHEQUES = "CQDD", .CONST_SUBDOCTYPE_POSTDATEDCHEQUES = "PD",
            .LOBCode = "L01", .LocCode = "HDOF", .LogDate = gStrLoginDate, .Payinslip = "1", .REMARKS = "", .UserId = "ADM"}
        Dim ds As New DataSet
        Dim dt = ds.Tables.Add("PDC")
        ' All columns are left untyped, so every value is added as a string.
        For Each strCol In New String() {"DOC_ID", "InvAmt", "AdjtAmt", "UnAdjtAmt", "Status"}
            dt.Columns.Add(strCol)
        Next
        ' The one invoice row adjusts 4000 of the 10000, leaving 6000, and is marked Y.
        dt.Rows.Add("HDOF/IN/000001", "10000", "4000", "6000", "Y")
        Dim strMsg As String = New BusServices.bsPDCMaster().Insert(obj, ds)
        ' Insert returns a message, and only a successful save starts with "PDC No", so the test
        ' stops here if the seed failed.
        Assert.StartsWith("PDC No", strMsg)
    End Sub

    ''' <summary>The PDC master opened from its menu: Add, the customer, and its invoices viewed.</summary>
    Private Function ViewPDCInvoices() As FrmPDCheques
        Dim frm As New FrmPDCheques
        frm.strMnuItem = "mnuPDC"
        frm.Show()
        Ui.Pump()
        frm.CmdAdd.PerformClick()
        Ui.Pick(frm.icmbcustName, "APOLLO PHARMACY")
        ' View lists the customer's invoices in FlxList, and the test then works on row 1.
        frm.cmdView.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub PDCMasterAttachesAChequeToAnInvoiceAndFindsIt()
        Ui.Login()
        SeedCustomer()
        Dim frm As FrmPDCheques = ViewPDCInvoices()
        ' Column 6 shows the invoice's user number, "1".
        Assert.Equal("1", frm.FlxList.TextMatrix(1, 6))
        frm.txtchqNo.Text = "345678"
        frm.dtpChqDate.Value = gStrLoginDate.AddDays(5)
        Ui.Pick(frm.icmbPayinslip, "Local")
        Ui.Pick(frm.icmbBankBook, "HDFC CURRENT A/C")
        frm.txtAmount.Text = "4000"
        ' Ticking the new-bank box lets the bank and branch be typed rather than chosen.
        ClickOn(frm.chkNewBank)
        frm.txtBank.Text = "SBI"
        frm.txtBranch.Text = "CAMP"

        ' No invoice ticked: the form's own message, nothing saved.
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Assert.Contains("Select Atleast One Invoice", Ui.Messages)
        Assert.Equal(0L, Rows("SELECT COUNT(*) FROM SndBlankcheque")(0)(0))

        ' Clicking column 12 of row 1 ticks the invoice and fills column 10 with 4000.00, the
        ' cheque amount, out of the invoice's 10000.
        frm.FlxList.Row = 1
        frm.FlxList.Col = 12
        ClickOn(frm.FlxList)
        Assert.Equal("Y", frm.FlxList.TextMatrix(1, 12))
        Assert.Equal("4000.00", frm.FlxList.TextMatrix(1, 10))
        frm.CmdSave.PerformClick()
        ' The first PDC at the location is numbered HDOF/PD/000001.
        Assert.Contains(Ui.Messages, Function(s) s.StartsWith("PDC No HDOF/PD/000001 Saved"))
        Dim dr = Rows("SELECT CHQ_NO, CHQ_AMT, BANK_ID, BANK_NAME, STATUS FROM SndBlankcheque")(0)
        Assert.Equal("345678", dr("CHQ_NO"))
        ' BANK_ID is the bank book's account, G0100, not the bank name typed for the cheque.
        Assert.Equal("G0100", dr("BANK_ID"))
        Assert.Equal("N", dr("STATUS"))
        Assert.Equal(4000.0, CDbl(Rows("SELECT ADJAMT FROM SndPDCInvoice WHERE INV_ID = 'HDOF/IN/000001'")(0)(0)))
        Assert.Equal("P", Rows("SELECT STATUS FROM SndPDCheques")(0)(0))

        ' Find lists it; a double click shows it with its invoice.
        frm.dtpChqDate.Checked = False
        frm.CmdFind.PerformClick()
        ' Two rows are the header plus the one saved PDC. Column 7 is the cheque number and column
        ' 4 the bank book.
        Assert.Equal(2, frm.FlxPDCList.Rows)
        Assert.Equal("345678", frm.FlxPDCList.TextMatrix(1, 7))
        Assert.Equal("HDFC CURRENT A/C", frm.FlxPDCList.TextMatrix(1, 4))
        frm.FlxPDCList.Row = 1
        Raise(frm.FlxPDCList, "OnDoubleClick")
        ' After the double click, column 10 reads "4000" rather than "4000.00", because it is
        ' filled from the saved PDC and not by the tick.
        Assert.Equal("4000", frm.FlxList.TextMatrix(1, 10))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PDCMasterListsAnOpenInvoiceAfterSettledOnes()
        Ui.Login()
        SeedCustomer()
        For Each strNo In New String() {"2", "3"}
            ' Invoices 2 and 3 are 500 each, dated the login date, with no due date.
            Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT) VALUES (?, 'C01', 'HDOF', 'L01', 'IN', ?, ?, ?, 'C0001', 500)", "HDOF/IN/00000" & strNo, CInt(strNo), strNo, gStrLoginDate.Date)
        Next
        ' Invoices 1 and 2 are settled in full by a deposited PDC; invoice 3 is open.
        Exec("INSERT INTO SndBlankcheque (DOC_ID, COM_ID, LOC_ID, STATUS) VALUES ('HDOF/PD/000009', 'C01', 'HDOF', 'Y')")
        ' The adjustments of 10000 and 500 equal the full amounts of invoices 1 and 2.
        Exec("INSERT INTO SndPDCInvoice (DOC_ID, SEQ_ID, INV_ID, ADJAMT) VALUES ('HDOF/PD/000009', 1, 'HDOF/IN/000001', 10000), ('HDOF/PD/000009', 2, 'HDOF/IN/000002', 500)")
        Dim frm As FrmPDCheques = ViewPDCInvoices()
        ' Invoice 3, the only one with an amount left, is at row 1, and column 11 shows its
        ' 500.00.
        Assert.Equal(3, frm.FlxList.Rows)
        Assert.Equal("3", frm.FlxList.TextMatrix(1, 6))
        Assert.Equal("500.00", frm.FlxList.TextMatrix(1, 11))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ChequeDepositTurnsDuePDCsIntoBankReceipts()
        Ui.Login()
        SeedCustomer()
        ' The PDC is dated two days after login, inside the 7-day range set below.
        SeedPDC("456789", gStrLoginDate.AddDays(2))
        Dim frm As New FrmPDCAdjustments
        frm.strMnuItem = "mnuChqDeposit"
        frm.Show()
        Ui.Pump()
        frm.dtpFromDate.Value = gStrLoginDate
        frm.DtpToDate.Value = gStrLoginDate.AddDays(7)
        ' Nothing has been viewed yet, so the save has no PDC to deposit.
        frm.CmdSave.PerformClick()
        Assert.Contains("Select Atleast One PDC", Ui.Messages)

        frm.CmdView.PerformClick()
        ' The header plus the one due PDC, with its cheque number in column 5.
        Assert.Equal(2, frm.FlxInvAdjst.Rows)
        Assert.Equal("456789", frm.FlxInvAdjst.TextMatrix(1, 5))
        ' A click on column 4 ticks the row for deposit.
        ClickCell(frm.FlxInvAdjst, 1, 4)
        Assert.Equal("Y", frm.FlxInvAdjst.TextMatrix(1, 4))
        frm.CmdSave.PerformClick()
        ' After the deposit the grid is cut back to its header row.
        Assert.Equal(1, frm.FlxInvAdjst.Rows)
        ' The join finds one BR document of 4000 carrying the cheque number. The blank cheque
        ' becomes Y and the PDC D.
        Dim rec = Rows("SELECT d.DOC_TYPE, d.ACC_ID, d.DOC_AMT, p.CHQ_NO, p.BANK_ID FROM SndDocument d JOIN SndPayInSlipData p ON p.DOC_ID = d.DOC_ID")
        Assert.Equal(1, rec.Count)
        Assert.Equal("BR", rec(0)("DOC_TYPE"))
        Assert.Equal(4000.0, CDbl(rec(0)("DOC_AMT")))
        Assert.Equal("456789", rec(0)("CHQ_NO"))
        Assert.Equal("Y", Rows("SELECT STATUS FROM SndBlankcheque")(0)(0))
        Assert.Equal("D", Rows("SELECT STATUS FROM SndPDCheques")(0)(0))

        ' Deposited: no longer listed.
        frm.CmdView.PerformClick()
        Assert.Contains("No Cheques are present between given period", Ui.Messages)
        frm.Close()
    End Sub

    ''' <summary>Deposited PDCs (by default one, 567890): bank receipts dated the login date.</summary>
    Private Sub SeedReceipt(ByVal ParamArray strChqNos() As String)
        SeedCustomer()
        ' With no numbers given, one PDC numbered 567890 is made. Each PDC is dated the login
        ' date, so the date range below covers it.
        For Each strNo In If(strChqNos.Length = 0, {"567890"}, strChqNos)
            SeedPDC(strNo, gStrLoginDate)
        Next
        ' Both ends of the range are the login date, given as MM/dd/yyyy strings.
        Dim ds = New BusServices.bsPDCAdjustments().GetPDCDetails("C01", "HDOF", gStrLoginDate.ToString("MM/dd/yyyy"), gStrLoginDate.ToString("MM/dd/yyyy"), "FALSE")
        Dim dsGrid As New DataSet
        Dim dt = dsGrid.Tables.Add("dsDetails")
        ' The due PDCs are copied into a new table under these column names, which is what
        ' InsertData is given. Each row gets pay-in slip 1 and blank remarks.
        For Each strCol In New String() {"doc_id", "CHQNO", "CHQAMT", "AccId", "LOB_ID", "BANKID", "REMARKS", "PAYINSLIPID", "PAY_IN_SLIP_NO", "PAY_IN_SLIP_DATE"}
            dt.Columns.Add(strCol)
        Next
        For Each r As DataRow In ds.Tables(0).Rows
            dt.Rows.Add(r("DOC_ID"), r("CHQ_NO"), r("CHQ_AMT"), r("ACC_ID"), r("LOB_ID"), r("BANK_ID"), "", "1", "", "")
        Next
        Dim log As New BusServices.WsPDCAdjustments.LogData With {.CompCode = "C01", .LOB = "L01", .LocCode = "HDOF", .LogDate = gStrLoginDate, .UserId = "ADM"}
        ' A successful deposit returns a message starting "Bank Receipt No(s) 1".
        Assert.StartsWith("Bank Receipt No(s) 1", New BusServices.bsPDCAdjustments().InsertData("C01", "L01", "HDOF", dsGrid, log))
    End Sub

    <Fact>
    Public Sub ChequeClearanceSavesTheClearingDate()
        Ui.Login()
        SeedReceipt()
        Dim frm As New FrmChqClearance
        frm.strMnuItem = "mnuChqClearance"
        frm.Show()
        Ui.Pump()
        ' A from date after the login date is refused before anything is listed.
        frm.dtpFromDate.Value = gStrLoginDate.AddDays(1)
        frm.CmdView.PerformClick()
        Assert.Contains(" From Date cannot be greater than Login Date. ", Ui.Messages)

        frm.dtpFromDate.Value = gStrLoginDate
        frm.CmdView.PerformClick()
        Ui.Pump()
        ' When the grid allows new rows it shows an empty row for adding, which is not counted.
        Assert.Equal(1, frm.dgView.Rows.Count - If(frm.dgView.AllowUserToAddRows, 1, 0))
        Assert.Equal("567890", CStr(frm.dgView.Rows(0).Cells("CHQ_NO").Value))
        ' Giving row 0 a clearing date is the change that the save below writes to
        ' SndPayInSlipData.
        frm.dgView.Rows(0).Cells("CLEARING_DATE").Value = gStrLoginDate.Date
        frm.CmdSave.PerformClick()
        Assert.Contains("1 Cheque(s) Updated Successfully", Ui.Messages)
        Assert.Equal(gStrLoginDate.Date, CDate(Rows("SELECT CLEARING_DATE FROM SndPayInSlipData")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ChequeNumberUpdateRenumbersAReceiptsCheque()
        Ui.Login()
        SeedReceipt()
        Dim frm As New FrmChqNoUpdate
        frm.strMnuItem = "mnuChequeUpdation"
        frm.Show()
        Ui.Pump()
        frm.cmdView.PerformClick()
        ' View with no location chosen gives the location message.
        Assert.Contains("Select Location", Ui.Messages)

        frm.cmbLocation.SelectedValue = "HDOF"
        ' Setting SelectedValue in code does not validate the combo, so Validated is raised here.
        ' The next test reaches the same step by moving the focus instead.
        Raise(frm.cmbLocation, "OnValidated")
        frm.cmbCustomer.SelectedValue = "C0001"
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal("567890", CStr(frm.dgrdDetails.Rows(0).Cells("Chq No.").Value))
        frm.dgrdDetails.Rows(0).Cells("Chq No.").Value = "567899"
        ' Only rows ticked in Checked are updated, so the new number is typed and the row is
        ' ticked.
        frm.dgrdDetails.Rows(0).Cells("Checked").Value = True
        frm.cmdUpdate.PerformClick()
        Assert.Contains("1 Cheque No(s) Updated Successfully", Ui.Messages)
        ' Both the receipt's pay-in slip row and the original cheque take the new number.
        Assert.Equal("567899", Rows("SELECT CHQ_NO FROM SndPayInSlipData")(0)(0))
        Assert.Equal("567899", Rows("SELECT CHQ_NO FROM SndBlankcheque")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ChequeNumbersTypedAndEndedWithEnterAreUpdated()
        Ui.Login()
        SeedReceipt("567890", "567891")
        Dim frm As New FrmChqNoUpdate
        frm.strMnuItem = "mnuChequeUpdation"
        frm.Show()
        Ui.Pump()
        frm.cmbLocation.Focus()
        frm.cmbLocation.SelectedValue = "HDOF"
        frm.cmbCustomer.Focus()
        frm.cmbCustomer.SelectedValue = "C0001"
        frm.cmdView.PerformClick()
        For i = 0 To 1
            ' The two rows get 666600 and 666601.
            Ui.TypeInCell(frm.dgrdDetails, i, "Chq No.", "66660" & i)
            ' ProcessDialogKey is protected, so it is called by reflection. Passing Enter ends the
            ' cell edit as a user's Enter would, before the row is ticked.
            GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm.dgrdDetails, New Object() {Keys.Enter})
            frm.dgrdDetails.Rows(i).Cells("Checked").Value = True
        Next
        frm.cmdUpdate.PerformClick()
        Assert.Contains("2 Cheque No(s) Updated Successfully", Ui.Messages)
        ' Both receipts now carry the typed numbers.
        Assert.Equal(2, Rows("SELECT 1 FROM SndPayInSlipData WHERE CHQ_NO IN ('666600', '666601')").Count)
        frm.Close()
    End Sub

End Class

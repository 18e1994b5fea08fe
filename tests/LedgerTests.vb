' Drives four accounting screens end to end and checks the messages they show and the rows they
' write. Each test seeds customers, invoices and cheques with SQL or the PDC business service,
' then sets the form's controls and clicks its buttons. It then queries tables such as
' SndTransact, SndArap, SndPayInSlipData and SndDocDispatch. The class belongs to the xUnit
' collection "UI", so its tests never run in parallel with the other tests of that collection.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Cheque deposit posts the ledger, month close on the month's last day, cheque number updation, LR details of Order Process.</summary>
<Collection("UI")>
Public Class LedgerTests

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so each test starts on the database made here.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A post-dated cheque of the amount on the invoice, due on the login date, through the service the PDC master saves with.</summary>
    Private Shared Sub SeedPDC(ByVal strChqNo As String, ByVal strInvId As String, ByVal dblAmt As Double)
        ' The cheque date and log date are both the login date, so a view filtered on that one day
        ' finds the cheque. PG100 is the bank account that the deposit test registers in
        ' SndCashBank.
        Dim obj As New BusServices.WsPDCMaster.PDCCheques With {.BankAccountNo = "PG100", .BankName = "AXIS BANK", .BranchName = "CAMP", .ChequeAmount = dblAmt,
            .ChequeDate = gStrLoginDate, .CHQNO = strChqNo, .cmbAccountCode = "LC001", .CompCode = "C01", .CONST_DOCTYPE_CHEQUES = "CQDD", .CONST_SUBDOCTYPE_POSTDATEDCHEQUES = "PD",
            .LOBCode = "L01", .LocCode = "PNDP", .LogDate = gStrLoginDate, .Payinslip = "1", .REMARKS = "", .UserId = "DEP"}
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add("PDC")
        ' The columns are added without a type, so they are string columns and the amounts are
        ' held as text.
        For Each strCol As String In New String() {"DOC_ID", "InvAmt", "AdjtAmt", "UnAdjtAmt", "Status"}
            dt.Columns.Add(strCol)
        Next
        ' The whole invoice amount is adjusted and nothing is left unadjusted, so the cheque
        ' settles the invoice fully, for example 448 of 448.
        dt.Rows.Add(strInvId, dblAmt, dblAmt, "0", "Y")
        ' The service returns text that starts with "PDC No" on success, and any other reply fails
        ' the seeding before the test goes on.
        Assert.StartsWith("PDC No", New BusServices.bsPDCMaster().Insert(obj, ds))
    End Sub

    <Fact>
    Public Sub DepositedChequesPostTheLedgerAndSettleTheirInvoices()
        Ui.LoginAtDepot()
        Ui.SeedInvoice("LC001", "SAI MEDICALS", 1)
        Ui.SeedInvoice("LC001", "SAI MEDICALS", 2, 50)
        ' Records PG100 as a bank account of the depot, which is the account the deposited cheques
        ' debit in the assertions below.
        Exec("INSERT INTO SndCashBank (BANKCODE, COM_ID, LOC_ID, ACC_ID, BANKNAME, BANK_ACC, CASHBANK) VALUES ('PB1', 'C01', 'PNDP', 'PG100', 'SBI DEPOT A/C', '0101', 'B')")
        SeedPDC("700001", "PNDP/IN/000001", 448)
        SeedPDC("700002", "PNDP/IN/000002", 560)
        Dim frm As New FrmPDCAdjustments
        frm.strMnuItem = "mnuChqDeposit"
        frm.Show()
        Ui.Pump()
        frm.dtpFromDate.Value = gStrLoginDate
        frm.DtpToDate.Value = gStrLoginDate
        frm.CmdView.PerformClick()
        ' Three grid rows are expected for two cheques, the first being the header row. On
        ' failure, the gathered messages become the assertion text.
        Assert.True(3 = frm.FlxInvAdjst.Rows, String.Join(" | ", Ui.Messages))
        ' Column 4 of both cheque rows is clicked before saving, and the assertions below expect a
        ' BR posting for each cheque.
        ClickCell(frm.FlxInvAdjst, 1, 4)
        ClickCell(frm.FlxInvAdjst, 2, 4)
        frm.CmdSave.PerformClick()
        ' Ordering by document number, then sequence, puts cheque 700001 in rows 0 and 1: PG100
        ' debited 448 and LC001 credited 448. Cheque 700002 falls in rows 2 and 3, and its credit
        ' is 560.
        Dim r As DataRowCollection = Rows("SELECT t.ACC_ID, t.DR_AMT, t.CR_AMT FROM SndTransact t JOIN SndDocument d ON d.DOC_ID = t.TRANSACT_ID WHERE d.DOC_TYPE = 'BR' ORDER BY d.DOC_NO, t.SEQ_ID")
        Assert.True(4 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("PG100", r(0)("ACC_ID")) : Assert.Equal(448.0, CDbl(r(0)("DR_AMT")))
        Assert.Equal("LC001", r(1)("ACC_ID")) : Assert.Equal(448.0, CDbl(r(1)("CR_AMT")))
        Assert.Equal(560.0, CDbl(r(3)("CR_AMT")))
        ' One SndArap line per invoice is expected, linking the invoice (DR_ID) to its receipt
        ' (CR_ID), with 560 for the second.
        r = Rows("SELECT DR_ID, CR_ID, AMOUNT FROM SndArap ORDER BY DR_ID")
        Assert.Equal(2, r.Count)
        Assert.Equal("PNDP/IN/000002", r(1)("DR_ID")) : Assert.Equal("PNDP/BR/000002", r(1)("CR_ID")) : Assert.Equal(560.0, CDbl(r(1)("AMOUNT")))
        ' No BR document may remain open for adjustment against LC001, because both receipts were
        ' fully used on their invoices.
        Assert.Equal(0, New BusServices.bsARAP().GetArapDocuments("L01", "LC001", "", "BR", "C01", "PNDP", gStrLoginDate).Tables(0).Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub MonthCloseIsOfferedOnTheMonthsLastDay()
        ' Putting the last login date on a month's final day makes the next login land on a month
        ' end.
        Exec("UPDATE SndHoAccPeriod SET LAST_LOGIN_DATE = '2026-04-30 00:00:00'")
        Ui.Login()
        Assert.Equal(#4/30/2026#, gStrLoginDate.Date)
        Dim mdi As New FrmMDI()
        mdi.Show()
        Ui.Pump()
        ' The close is answered No, so the test checks only that it is offered, not that it runs.
        Ui.Answer("No")
        mdi.mnuMonthClose.PerformClick()
        Ui.Pump()
        Assert.DoesNotContain("For Month Close Login Date Should Be MonthEnd Date.", Ui.Messages)
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("This process will close the current month APR-2026"))
        mdi.Close()
    End Sub

    <Fact>
    Public Sub ChequeNoUpdationListsAndUpdatesTheDepotsCheques()
        Ui.LoginAtDepot()
        Ui.SeedInvoice("LC001", "SAI MEDICALS", 1)
        ' A receipt of 500 with status N, plus its cheque 111222 in SndPayInSlipData, gives the
        ' updation screen one cheque to list for LC001.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS) VALUES ('PNDP/BR/000001', 'C01', 'PNDP', 'L01', 'BR', 'C', 1, '1', ?, 'LC001', 500, 'N')", gStrLoginDate.Date)
        Exec("INSERT INTO SndPayInSlipData (DOC_ID, COM_ID, LOC_ID, ACC_ID, BC_PD_DD, CHQ_NO, CHQ_DT, CHQ_AMT) VALUES ('PNDP/BR/000001', 'C01', 'PNDP', 'LC001', 'C', '111222', ?, 500)", gStrLoginDate.Date)
        Dim frm As New FrmChqNoUpdate
        frm.strMnuItem = "mnuChequeUpdation"
        frm.Show()
        Ui.Pump()
        ' Loading the form must not fail on an empty result set.
        Assert.DoesNotContain("Cannot find table 0.", Ui.Messages)
        frm.cmbLocation.SelectedValue = "PNDP"
        ' The location is validated before the customer is set, as a user leaving that combo box
        ' would do.
        Raise(frm.cmbLocation, "OnValidated")
        frm.cmbCustomer.SelectedValue = "LC001"
        frm.dtpRecFromDate.Checked = True
        frm.dtpRecFromDate.Value = gStrLoginDate
        frm.dtpRecToDate.Value = gStrLoginDate
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' When the grid offers a new-row placeholder, that row is subtracted, so exactly one data
        ' row is required.
        Assert.True(1 = frm.dgrdDetails.Rows.Count - If(frm.dgrdDetails.AllowUserToAddRows, 1, 0), String.Join(" | ", Ui.Messages))
        ' The cheque number changes from 111222 to 111229, and the row is ticked so that Update
        ' picks it up.
        frm.dgrdDetails.Rows(0).Cells("Chq No.").Value = "111229"
        frm.dgrdDetails.Rows(0).Cells("Checked").Value = True
        frm.cmdUpdate.PerformClick()
        Assert.Contains("1 Cheque No(s) Updated Successfully", Ui.Messages)
        Assert.Equal("111229", Rows("SELECT CHQ_NO FROM SndPayInSlipData")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub OrderProcessSavesTheLrDetailsAtTheDepot()
        Ui.LoginAtDepot()
        Ui.SeedInvoice("LC001", "SAI MEDICALS", 1)
        ' Type 913 is given to LC001 so the customer can be picked under DEPOT STOCKIST.
        Exec("INSERT INTO SndHoCustType (KEY_ID, CUST_TYPE, COM_ID) VALUES (913, 'DEPOT STOCKIST', 'C01')")
        Exec("UPDATE SndAccounts SET CUST_TYPE_ID = 913 WHERE ACC_ID = 'LC001'")
        Exec("INSERT INTO SndTransporter (TRANSPORTER_ID, TRANSPORTER_NAME, COM_ID, LOC_ID) VALUES ('PT1', 'DECCAN ROADWAYS', 'C01', 'PNDP')")
        Dim frm As New FrmOrderProcess
        frm.TranType = "INV"
        frm.gstrSubTranType = "IN"
        frm.strMnuItem = "mnuOrderProcessINV"
        frm.Text = "Order Process(Invoice)"
        frm.Show()
        Ui.Pump()
        Ui.Pick(frm.CmbLob, "PHARMA")
        Raise(frm.CmbLob, "OnValidated")
        Ui.Pick(frm.cmbCustType, "DEPOT STOCKIST")
        Ui.Pick(frm.CmbCustName, "SAI MEDICALS")
        frm.DtpFrom.Value = gStrLoginDate.AddDays(-3)
        frm.CmdView.PerformClick()
        Ui.Pump()
        ' The header row plus the one seeded invoice.
        Assert.True(2 = frm.FgrInvoice.Rows, String.Join(" | ", Ui.Messages))
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        ' The LR number box is reached by reflection through the non-public instance field
        ' _TxtLrNo.
        CType(GetType(FrmOrderProcess).GetField("_TxtLrNo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), TextBox).Text = "DLR-51"
        frm.DtpLr.Checked = True
        frm.DtpLr.Value = gStrLoginDate.Date
        ' Each value is followed by its Validated event, as leaving the control would raise it.
        Raise(frm.DtpLr, "OnValidated")
        frm.TxtShiper.Text = "2"
        Raise(frm.TxtShiper, "OnValidated")
        Ui.Pick(frm.CmbTransport, "DECCAN ROADWAYS")
        Ui.Answer("Yes")
        frm.BtnSave.PerformClick()
        Ui.Pump()
        Dim r As DataRowCollection = Rows("SELECT LR_NO, PACKAGES, TRANSPORTER_ID FROM SndDocDispatch WHERE DOC_ID = 'PNDP/IN/000001'")
        Assert.True(1 = r.Count, String.Join(" | ", Ui.Messages))
        Assert.Equal("DLR-51", r(0)("LR_NO")) : Assert.Equal(2.0, CDbl(r(0)("PACKAGES"))) : Assert.Equal("PT1", r(0)("TRANSPORTER_ID"))
        ' After the save, column 10 of the invoice row shows the new LR number.
        Assert.Equal("DLR-51", frm.FgrInvoice.TextMatrix(1, 10))
        frm.Close()
    End Sub

End Class

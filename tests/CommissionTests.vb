' Drives the commission screens through their own buttons and grids, much as a user would, and
' checks both the rows they write to the database and the messages they show. Each test logs in,
' seeds agents, terms and invoices straight into the database, and opens a form with the menu key
' and caption it is given from the menu. Shared helpers repeat the usual steps: filling a line,
' answering the save prompts, and raising grid or validation events that a click would fire. Most
' tests save a record, then use Find and a double-click to check that it loads again.
Imports CALDEMEX

''' <summary>Commission: the BDSS screens, payments, OS-VAT held, incentives and advance payments, opened as FrmMDI does.</summary>
<Collection("UI")>
Public Class CommissionTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test starts on a new
    ''' database.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Seeds an active account that the party and agent combos can offer. The id is also used as
    ''' its code.
    ''' </summary>
    Private Shared Sub AddAgent(ByVal strId As String, ByVal strName As String)
        BusServices.Db.Execute("INSERT INTO SndAccounts (COM_ID, LOC_ID, LOB_ID, ACC_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES ('C01', 'HDOF', 'L01', ?, ?, ?, 'D', 'Y')", strId, strId, strName)
    End Sub

    ''' <summary>
    ''' The "Yes" answer is set before the click, and "OK" after the pump, so the prompts raised
    ''' while saving are answered in that order.
    ''' </summary>
    Private Shared Sub Save(ByVal btn As Button)
        Ui.Answer("Yes")
        btn.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    ' ---------------------------------------------------------------- BDSS master

    Private Shared Function OpenMaster() As FrmCommisionMaster
        ' Every Open helper sets strMnuItem and the caption before Show, and then pumps messages
        ' so the form's load work is done before the test uses it.
        Dim objFrmComm As New FrmCommisionMaster
        objFrmComm.strMnuItem = "mnuCommissionMaster"
        objFrmComm.Text = "BDSS Master"
        objFrmComm.Show()
        Ui.Pump()
        Return objFrmComm
    End Function

    ''' <summary>
    ''' Fills one product line with a payment commission of 1 and a target of 100, then adds it to
    ''' the grid. The agent must already be chosen, or the line is refused.
    ''' </summary>
    Private Shared Sub MasterLine(ByVal frm As FrmCommisionMaster, ByVal strProd As String, ByVal strOrder As String, ByVal strInv As String)
        frm.cmbProduct.SelectedValue = strProd
        frm.txtOrderBDS.Text = strOrder
        frm.txtInvoiceBDS.Text = strInv
        frm.txtPaymentComision.Text = "1"
        frm.TxtTargetQty.Text = "100"
        frm.cmdAddtolist.PerformClick()
    End Sub

    <Fact>
    Public Sub MasterSavesTermsAndFindsThemAgain()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddAgent("AG2", "AGENT TWO")
        Dim frm As FrmCommisionMaster = OpenMaster()
        ' Add clears the form for a new header, so the agent, the period and the lines all come
        ' after it.
        frm.CmdAdd.PerformClick()
        frm.cmbAgentName.SelectedValue = "AG1"
        frm.dtFromDate.Value = #4/1/2026#
        frm.dtToDate.Value = #3/31/2027#
        ' Two products under one header must give two SndCommissionDetails rows, and each keeps
        ' its own order and invoice rates.
        MasterLine(frm, "P00001", "2.5", "3")
        MasterLine(frm, "P00002", "4", "1.5")
        frm.txtCreditPeriod.Text = "30"
        frm.TXTTDS.Text = "10"
        frm.txtRemarks.Text = "year terms"
        Save(frm.CmdSave)
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully.")), String.Join("|", Ui.Messages))
        ' The header is found by agent, and its COMMISSION_ID is then used to look up the detail
        ' rows for each product.
        Dim dr As DataRow = Rows("SELECT * FROM SndCommission WHERE ACC_ID = 'AG1'")(0)
        Assert.Equal(30.0, CDbl(dr("CREDIT_PERIOD")))
        Assert.Equal(10.0, CDbl(dr("TDS")))
        Assert.Equal("year terms", dr("REMARKS"))
        Assert.Equal(2.5, CDbl(Rows("SELECT ORDERBDS FROM SndCommissionDetails WHERE COMMISSION_ID = ? AND PROD_ID = 'P00001'", dr("COMMISSION_ID"))(0)(0)))
        Assert.Equal(1.5, CDbl(Rows("SELECT INVBDS FROM SndCommissionDetails WHERE COMMISSION_ID = ? AND PROD_ID = 'P00002'", dr("COMMISSION_ID"))(0)(0)))

        ' A second agent, then Find lists the first and a double-click shows it again; edit changes a rate.
        frm.CmdAdd.PerformClick()
        ' No new dates are set here, so the second header uses whatever period the form holds
        ' after Add.
        frm.cmbAgentName.SelectedValue = "AG2"
        MasterLine(frm, "P00001", "1", "1")
        Save(frm.CmdSave)
        Assert.Equal(2, Rows("SELECT * FROM SndCommission WHERE ACC_ID IN ('AG1', 'AG2')").Count)
        ' The search period is a single day inside the first header's range, and it still finds
        ' that header, so Find matches on overlap.
        frm.cmbAgentName.SelectedValue = "AG1"
        frm.dtFromDate.Value = #5/1/2026#
        frm.dtToDate.Value = #5/1/2026#
        frm.CmdFind.PerformClick()
        Assert.Equal(1, frm.dgrdComDetails.Rows.Count)
        frm.dgrdComDetails.CurrentCell = frm.dgrdComDetails.Rows(0).Cells("ACC_NAME")
        ' The cell being double-clicked is ACC_NAME, and loading the header brings back both its
        ' fields and its two product lines.
        DoubleClick(frm.dgrdComDetails)
        Assert.Equal("30", frm.txtCreditPeriod.Text)
        Assert.Equal(2, frm.dgrdComision.Rows.Count)
        ' Edit on a loaded header must update it in place. The checks below expect still one
        ' header with a credit period of 45, and still exactly two lines.
        frm.CmdEdit.PerformClick()
        frm.txtCreditPeriod.Text = "45"
        Save(frm.CmdSave)
        Assert.Equal(45.0, CDbl(Rows("SELECT CREDIT_PERIOD FROM SndCommission WHERE ACC_ID = 'AG1'")(0)(0)))
        Assert.Equal(2, Rows("SELECT d.* FROM SndCommissionDetails d JOIN SndCommission h ON h.COMMISSION_ID = d.COMMISSION_ID WHERE h.ACC_ID = 'AG1'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub MasterNeedsAnAgentAndRefusesAnOverlappingProduct()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        Dim frm As FrmCommisionMaster = OpenMaster()
        frm.CmdAdd.PerformClick()
        ' With no agent chosen, the line is rejected with a message and the grid stays empty.
        MasterLine(frm, "P00001", "2", "2")
        Assert.Contains("Select Agent Name", Ui.Messages)
        Assert.Equal(0, frm.dgrdComision.Rows.Count)
        frm.cmbAgentName.SelectedValue = "AG1"
        MasterLine(frm, "P00001", "2", "2")
        Save(frm.CmdSave)
        ' A second header for the same agent and product, in the period the form offers after Add,
        ' is refused as soon as the line is added, and only one header exists for AG1.
        frm.CmdAdd.PerformClick()
        frm.cmbAgentName.SelectedValue = "AG1"
        MasterLine(frm, "P00001", "5", "5")
        Assert.Contains("Product Commission details are already exists in this Period.", Ui.Messages)
        Assert.Equal(1, Rows("SELECT * FROM SndCommission WHERE ACC_ID = 'AG1'").Count)
        frm.Close()
    End Sub

    ' ---------------------------------------------------------------- Order BDSS


    ''' <summary>Terms for the agent over a long period: order BDS 2 %, invoice BDS 3 %, TDS 10 %, service tax 5 %.</summary>
    Private Shared Sub AddTerms(ByVal strAcc As String)
        ' Adds a header with a very wide period, so every date in these tests falls inside it. TDS
        ' is 10 and the service tax is 5.
        BusServices.Db.Execute("INSERT INTO SndCommission (ACC_ID, FROM_DATE, TO_DATE, TDS, SERVICETAX) VALUES (?, '2000-01-01 00:00:00', '2099-12-31 00:00:00', 10, 5)", strAcc)
        ' MAX(COMMISSION_ID) links each detail row to the header just inserted, which holds as
        ' long as new ids grow. Only P00001 gets an ADVANCE rate (1); both products get incentive
        ' 4.
        BusServices.Db.Execute("INSERT INTO SndCommissionDetails (COMMISSION_ID, PROD_ID, ORDERBDS, INVBDS, PAYMENTCOMM, INCENTIVE, ADVANCE) SELECT MAX(COMMISSION_ID), 'P00001', 2, 3, 1, 4, 1 FROM SndCommission")
        BusServices.Db.Execute("INSERT INTO SndCommissionDetails (COMMISSION_ID, PROD_ID, ORDERBDS, INVBDS, PAYMENTCOMM, INCENTIVE) SELECT MAX(COMMISSION_ID), 'P00002', 2, 3, 1, 4 FROM SndCommission")
    End Sub

    Private Shared Function OpenOrderBdss() As frmOrderCommission
        Dim objFrmComm As New frmOrderCommission
        objFrmComm.strMnuItem = "mnuOrderCommission"
        objFrmComm.Text = "Order BDSS"
        objFrmComm.Show()
        Ui.Pump()
        Return objFrmComm
    End Function

    ''' <summary>
    ''' Each value in intTypes is an item index in ChkListComType, and every index given is ticked
    ''' before the line is added. Index 0 shows as OB and index 1 as IB, judging by the saved
    ''' COMMISSIONTYPE.
    ''' </summary>
    Private Shared Sub OrderLine(ByVal frm As frmOrderCommission, ByVal strOrderNo As String, ByVal strProd As String, ByVal strQty As String, ByVal strRate As String, ByVal ParamArray intTypes() As Integer)
        frm.cmbProduct.SelectedValue = strProd
        frm.txtOrderNo.Text = strOrderNo
        frm.txtQty.Text = strQty
        frm.txtRate.Text = strRate
        For Each i As Integer In intTypes
            frm.ChkListComType.SetItemChecked(i, True)
        Next
        frm.cmdAddtolist.PerformClick()
    End Sub

    ''' <summary>Saves an order BDSS entry for the agent: ORD1 (paracetamol 10 x 5, order and invoice BDS) and ORD2 (amoxycillin 4 x 25, order BDS).</summary>
    Private Shared Function SaveOrderBdss(ByVal strAcc As String) As frmOrderCommission
        Dim frm As frmOrderCommission = OpenOrderBdss()
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = strAcc
        ' ORD1 gets both types (0 and 1) and ORD2 only type 0. This leaves later tests one line
        ' with two type rows and one line with a single type row.
        OrderLine(frm, "ORD1", "P00001", "10", "5", 0, 1)
        OrderLine(frm, "ORD2", "P00002", "4", "25", 0)
        Save(frm.CmdSave)
        Return frm
    End Function

    <Fact>
    Public Sub OrderBdssSavesLinesWithTheirTypes()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        Dim frm As frmOrderCommission = SaveOrderBdss("AG1")
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully.")), String.Join("|", Ui.Messages))
        ' The rows are ordered by ORDER_NO, so row 0 is ORD1 and row 1 is ORD2.
        Dim dt As DataTable = BusServices.Db.GetDataSet("T", "SELECT d.* FROM SndOrderBDSDetails d JOIN SndOrderBDS h ON h.ORDERBDS_ID = d.ORDERBDS_ID WHERE h.ACC_ID = 'AG1' ORDER BY d.ORDER_NO").Tables(0)
        Assert.Equal(2, dt.Rows.Count)
        ' The value is quantity times rate: 10 x 5 = 50.
        Assert.Equal(50.0, CDbl(dt.Rows(0)("VALUE")))
        ' The line's types are saved twice: as a comma-joined text on the detail row, and as one
        ' SndOrderBDSType row per ticked type.
        Assert.Equal("OB, IB", dt.Rows(0)("COMMISSIONTYPE"))
        Assert.Equal(2, Rows("SELECT * FROM SndOrderBDSType WHERE ORDERBDSDETAILS_ID = ?", dt.Rows(0)("ORDERBDSDETAILS_ID")).Count)
        Assert.Equal(1, Rows("SELECT * FROM SndOrderBDSType WHERE ORDERBDSDETAILS_ID = ?", dt.Rows(1)("ORDERBDSDETAILS_ID")).Count)
        ' Find lists it, a double-click shows its lines again.
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.CmdFind.PerformClick()
        Assert.Equal(1, frm.dgrdOrderComDetails.Rows.Count)
        frm.dgrdOrderComDetails.CurrentCell = frm.dgrdOrderComDetails.Rows(0).Cells("ACC_NAME")
        DoubleClick(frm.dgrdOrderComDetails)
        Assert.Equal(2, frm.dgrdOrderCom.Rows.Count)
        ' Loading the entry puts the party back in the combo by name as well as by id.
        Assert.Equal("AGENT ONE", frm.cmbPartyName.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OrderBdssNeedsACommissionType()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        Dim frm As frmOrderCommission = OpenOrderBdss()
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        ' No type indexes are passed, so nothing is ticked and the line must be refused.
        OrderLine(frm, "ORD1", "P00001", "10", "5")
        Assert.Contains("Select atleast one Commission Type.", Ui.Messages)
        Assert.Equal(0, frm.dgrdOrderCom.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub OrderBdssUpdatesTheTypesOfALineAddedWhileEditing()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        Dim frm As frmOrderCommission = SaveOrderBdss("AG1")
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.CmdFind.PerformClick()
        frm.dgrdOrderComDetails.CurrentCell = frm.dgrdOrderComDetails.Rows(0).Cells("ACC_NAME")
        DoubleClick(frm.dgrdOrderComDetails)
        frm.CmdEdit.PerformClick()
        ' ORD3 is added while the loaded entry is open for edit. It lands after ORD1 and ORD2, at
        ' grid row 2.
        OrderLine(frm, "ORD3", "P00001", "2", "30", 0)
        frm.dgrdOrderCom.CurrentCell = frm.dgrdOrderCom.Rows(2).Cells("ORDER_NO")
        ' The double-click handler is raised directly, with column 0 and row 2, so the line loads
        ' back into the entry fields for changing.
        Raise(frm.dgrdOrderCom, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 2))
        ' Type 0 is swapped for type 1 before Update. A stale type row kept for ORD3 would make
        ' the count below 2 instead of 1.
        frm.ChkListComType.SetItemChecked(0, False)
        frm.ChkListComType.SetItemChecked(1, True)
        frm.cmdUpdate.PerformClick()
        Save(frm.CmdSave)
        Dim drType As DataRowCollection = Rows("SELECT t.COMMISSIONTYPE_ID FROM SndOrderBDSType t JOIN SndOrderBDSDetails d ON d.ORDERBDSDETAILS_ID = t.ORDERBDSDETAILS_ID WHERE d.ORDER_NO = 'ORD3'")
        Assert.Equal(1, drType.Count)
        ' The expected id is read from the checklist's own data table, at item 1, so the test does
        ' not depend on how types are numbered.
        Assert.Equal(CLng(CType(frm.ChkListComType.DataSource, DataTable).Rows(1)("CommissionType_ID")), CLng(drType(0)(0)))
        frm.Close()
    End Sub

    ' ---------------------------------------------------------------- BDSS payment

    Private Shared Function OpenPay() As FrmCommissionPayment
        Dim objFrmComm As New FrmCommissionPayment
        objFrmComm.strMnuItem = "mnuCommissionPay"
        objFrmComm.Text = "BDSS Payment"
        objFrmComm.Show()
        Ui.Pump()
        Return objFrmComm
    End Function

    <Fact>
    Public Sub PaymentPaysTheTickedOrderLinesOnce()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        ' The terms are needed here: the payment's BDS and TDS amounts come from the agent's
        ' rates, not from the order entry.
        AddTerms("AG1")
        SaveOrderBdss("AG1").Close()
        Dim frm As FrmCommissionPayment = OpenPay()
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        ' Commission type 1 lists both order lines. The expected BDS of 2 on ORD2 is the 2 % order
        ' rate on 4 x 25 = 100.
        frm.cmbCommissionType.SelectedValue = 1L
        frm.CmdView.PerformClick()
        Assert.Equal(2, frm.dgrdCommission.Rows.Count)
        ' The grid order is not relied on. The ORD2 row is located by its order number.
        Dim intRow As Integer = If(frm.dgrdCommission.Rows(0).Cells("ORDER_NO").Value.ToString = "ORD2", 0, 1)
        Assert.Equal(2.0, CDbl(frm.dgrdCommission.Rows(intRow).Cells("BDS_AMT").Value))
        frm.dgrdCommission.Rows(intRow).Cells("CHK").Value = True
        ' Setting the cell's value by code does not fire end-edit, so the event is raised by hand
        ' to make the form total the ticked lines into txtBDSAmt.
        Raise(frm.dgrdCommission, "OnCellEndEdit", New DataGridViewCellEventArgs(0, intRow))
        Assert.Equal("2", frm.txtBDSAmt.Text)
        Save(frm.CmdSave)
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully.")), String.Join("|", Ui.Messages))
        Dim dr As DataRow = Rows("SELECT * FROM SndCommissionPay WHERE ACC_ID = 'AG1'")(0)
        Assert.Equal(2.0, CDbl(dr("TOTALBDS_AMT")))
        ' TDS is 10 % of the BDS amount 2, which gives 0.2. It is compared to three decimals.
        Assert.Equal(0.2, CDbl(dr("TOTALTDS_AMT")), 3)
        ' Only the ticked line is written to the payment details.
        Assert.Equal("ORD2", Rows("SELECT ORDER_NO FROM SndCommissionPayDtls WHERE ORDINV_ID = ?", dr("ORDINV_ID"))(0)(0))
        ' Only ORD1 is still due; the payment is found again.
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.cmbCommissionType.SelectedValue = 1L
        frm.CmdView.PerformClick()
        ' After paying ORD2, viewing again offers just ORD1, so a paid line cannot be paid a
        ' second time.
        Assert.Equal(1, frm.dgrdCommission.Rows.Count)
        ' Cancel leaves Add mode, so Find then searches the saved payments.
        frm.CmdCancel.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.CmdFind.PerformClick()
        Assert.Equal(1, frm.dgrdPayCommDetails.Rows.Count)
        frm.dgrdPayCommDetails.CurrentCell = frm.dgrdPayCommDetails.Rows(0).Cells("ACC_NAME")
        DoubleClick(frm.dgrdPayCommDetails)
        Assert.Equal("2", frm.txtBDSAmt.Text)
        Assert.Equal(1, frm.dgrdCommission.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PaymentNeedsATickedLine()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddTerms("AG1")
        SaveOrderBdss("AG1").Close()
        Dim frm As FrmCommissionPayment = OpenPay()
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.cmbCommissionType.SelectedValue = 1L
        frm.CmdView.PerformClick()
        ' Nothing is ticked after View, so the save must stop with a message and write no header.
        Save(frm.CmdSave)
        Assert.Contains("Please Select atleast one Invoice for payment", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndCommissionPay WHERE ACC_ID = 'AG1'").Count)
        frm.Close()
    End Sub

    ' ---------------------------------------------------------------- Advance payment and incentive

    ''' <summary>An invoice to the agent: paracetamol 10 x 100 (tax 12) and amoxycillin 5 x 40.</summary>
    Private Shared Sub AddInvoice(ByVal strDocId As String, ByVal strAcc As String)
        ' DOC_AMT 1212 is the sum of the two line amounts, 1012 + 200. The invoice date falls
        ' inside the May 2026 range that the advance and incentive tests use.
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT) VALUES (?, 'C01', 'HDOF', 'L01', 'IN', 1, ?, '2026-05-10 00:00:00', ?, 1212)", strDocId, "U" & strDocId, strAcc)
        BusServices.Db.Execute("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, RATE, TAX_AMT, AMOUNT) VALUES (?, 1, 'P00001', 'B1', 10, 100, 12, 1012)", strDocId)
        BusServices.Db.Execute("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, RATE, TAX_AMT, AMOUNT) VALUES (?, 2, 'P00002', 'B2', 5, 40, 0, 200)", strDocId)
    End Sub

    Private Shared Function OpenAdvance() As FrmAdvancePayment
        Dim frmAdvPay As New FrmAdvancePayment
        frmAdvPay.strMnuItem = "mnuAdvancePayment"
        frmAdvPay.Text = "Advance Payment"
        frmAdvPay.Show()
        Ui.Pump()
        Return frmAdvPay
    End Function

    ''' <summary>Add, party AG1 over May 2026, and the invoice picked: its products are offered.</summary>
    Private Shared Sub AddAdvanceInvoice(ByVal frm As FrmAdvancePayment, ByVal strInv As String)
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.dtFromDate.Value = #5/1/2026#
        frm.dtToDate.Value = #5/31/2026#
        ' Setting the picker's value does not validate the control, so Validated is raised to load
        ' the party's invoices for the range into CMBINVOICE.
        Raise(frm.dtToDate, "OnValidated", EventArgs.Empty)
        frm.CMBINVOICE.SelectedValue = strInv
        ' Validating the chosen invoice fills ChkProductName with that invoice's products.
        Raise(frm.CMBINVOICE, "OnValidated", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub AdvancePaymentOnAnInvoiceProduct()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddTerms("AG1")
        AddInvoice("INVA1", "AG1")
        Dim frm As FrmAdvancePayment = OpenAdvance()
        AddAdvanceInvoice(frm, "INVA1")
        Assert.Equal(2, frm.ChkProductName.Items.Count)
        ' The product is picked by its display text, not by position, so the order of the list
        ' does not matter.
        For i As Integer = 0 To frm.ChkProductName.Items.Count - 1
            If frm.ChkProductName.GetItemText(frm.ChkProductName.Items(i)) = "PARACETAMOL 500MG TAB" Then frm.ChkProductName.SetItemChecked(i, True)
        Next
        frm.cmdAddtolist.PerformClick()
        Assert.Equal(1, frm.dgrdAdvPayment.Rows.Count)
        ' The advance total for the paracetamol line alone is expected to be 982.2, and it is
        ' shown without trailing zeros.
        Assert.Equal("982.2", frm.TxtTotalAdvanceAmt.Text)
        Save(frm.CmdSave)
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully.")), String.Join("|", Ui.Messages))
        Dim dr As DataRow = Rows("SELECT * FROM SndAdvancePay WHERE ACC_ID = 'AG1'")(0)
        Assert.Equal(982.2, CDbl(dr("TOTALADV_AMT")), 3)
        ' The commission on the line is 10, which is 1 % of 10 x 100 = 1000. It is saved for each
        ' invoice and product.
        Assert.Equal(10.0, CDbl(Rows("SELECT COMMISSION_AMT FROM SndAdvancePayDtls WHERE ADVANCEPAY_ID = ? AND DOC_ID = 'INVA1' AND PROD_ID = 'P00001'", dr("ADVANCEPAY_ID"))(0)(0)))
        ' Found again; the invoice is no longer offered.
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.CmdFind.PerformClick()
        Assert.Equal(1, frm.dgrdAdvPaymentDetails.Rows.Count)
        frm.dgrdAdvPaymentDetails.CurrentCell = frm.dgrdAdvPaymentDetails.Rows(0).Cells("ACC_NAME")
        DoubleClick(frm.dgrdAdvPaymentDetails)
        Assert.Equal("982.2", frm.TxtTotalAdvanceAmt.Text)
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.dtFromDate.Value = #5/1/2026#
        frm.dtToDate.Value = #5/31/2026#
        Raise(frm.dtToDate, "OnValidated", EventArgs.Empty)
        ' With the invoice now covered by a saved advance, the same party and range offer no
        ' invoices.
        Assert.Equal(0, frm.CMBINVOICE.Items.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AdvancePaymentNeedsAParty()
        Ui.Login()
        Dim frm As FrmAdvancePayment = OpenAdvance()
        frm.CmdAdd.PerformClick()
        ' With no party chosen, the save stops at the party check, and the table stays empty.
        Save(frm.CmdSave)
        Assert.Contains("Select Party Name ", Ui.Messages)
        Assert.Equal(0, CInt(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndAdvancePay")))
        frm.Close()
    End Sub

    ''' <summary>A payment viewed from the list, then a new one added and saved: it saves (the viewed header's columns are not reused).</summary>
    <Fact>
    Public Sub AdvancePaymentAddedAfterViewingOneSaves()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddTerms("AG1")
        AddInvoice("INVA1", "AG1")
        AddInvoice("INVA2", "AG1")
        Dim frm As FrmAdvancePayment = OpenAdvance()
        ' Each pass adds, saves, then finds and loads a payment. The second pass therefore starts
        ' Add from a viewed payment, and it must still give a new header rather than reusing the
        ' loaded one.
        For Each strInv As String In New String() {"INVA1", "INVA2"}
            AddAdvanceInvoice(frm, strInv)
            ' Item 0 is ticked in whatever order the products are listed. Any product is enough to
            ' save here.
            frm.ChkProductName.SetItemChecked(0, True)
            frm.cmdAddtolist.PerformClick()
            Save(frm.CmdSave)
            frm.cmbPartyName.SelectedValue = "AG1"
            frm.CmdFind.PerformClick()
            frm.dgrdAdvPaymentDetails.CurrentCell = frm.dgrdAdvPaymentDetails.Rows(0).Cells("ACC_NAME")
            DoubleClick(frm.dgrdAdvPaymentDetails)
        Next
        Assert.Equal(2, CInt(BusServices.Db.Scalar("SELECT COUNT(*) FROM SndAdvancePay WHERE ACC_ID = 'AG1'")))
        frm.Close()
    End Sub

    ''' <summary>An excess of 10 typed on a line, then its cheque number: the advance is 10 more, once (982.2 + 10).</summary>
    <Fact>
    Public Sub AdvancePaymentExcessIsAddedOnce()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddTerms("AG1")
        AddInvoice("INVA1", "AG1")
        Dim frm As FrmAdvancePayment = OpenAdvance()
        AddAdvanceInvoice(frm, "INVA1")
        For i As Integer = 0 To frm.ChkProductName.Items.Count - 1
            If frm.ChkProductName.GetItemText(frm.ChkProductName.Items(i)) = "PARACETAMOL 500MG TAB" Then frm.ChkProductName.SetItemChecked(i, True)
        Next
        frm.cmdAddtolist.PerformClick()
        ' The excess is typed and committed before the cheque number, so that editing a second
        ' cell on the same row does not add the excess again. The total must be 982.2 + 10 =
        ' 992.2.
        Ui.TypeInCell(frm.dgrdAdvPayment, 0, "EXCESS_SHORT_AMT", "10")
        frm.dgrdAdvPayment.EndEdit()
        Ui.TypeInCell(frm.dgrdAdvPayment, 0, "CHQ_NO", "100200")
        frm.dgrdAdvPayment.EndEdit()
        Save(frm.CmdSave)
        Assert.Equal(992.2, CDbl(Rows("SELECT TOTALADV_AMT FROM SndAdvancePay WHERE ACC_ID = 'AG1'")(0)(0)), 3)
        frm.Close()
    End Sub

    Private Shared Function OpenIncentive() As FrmIncentive
        Dim frmIncent As New FrmIncentive
        frmIncent.strMnuItem = "mnuIncentive"
        frmIncent.Text = "Incentive"
        frmIncent.Show()
        Ui.Pump()
        Return frmIncent
    End Function

    ''' <summary>
    ''' Shared by the incentive tests. It picks party AG1 over May 2026, raises Validated to load
    ''' the products, ticks every product and adds them. The invoice lines are listed, but none are
    ''' ticked for incentive yet.
    ''' </summary>
    Private Shared Sub IncentiveLines(ByVal frm As FrmIncentive)
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.dtFromDate.Value = #5/1/2026#
        frm.dtToDate.Value = #5/31/2026#
        Raise(frm.dtToDate, "OnValidated", EventArgs.Empty)
        For i As Integer = 0 To frm.ChkProductName.Items.Count - 1
            frm.ChkProductName.SetItemChecked(i, True)
        Next
        frm.cmdAddtolist.PerformClick()
    End Sub

    <Fact>
    Public Sub IncentiveOnTheTickedInvoiceLines()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddTerms("AG1")
        AddInvoice("INVI1", "AG1")
        Dim frm As FrmIncentive = OpenIncentive()
        IncentiveLines(frm)
        Assert.Equal(2, frm.dgrdIncentive.Rows.Count)
        ' cmdSelect ticks the listed lines. The total of 48 is 4 % incentive on 1000 + 200, the
        ' line values before tax.
        frm.cmdSelect.PerformClick()
        Assert.Equal("48", frm.TxtTotalIncAmt.Text)
        Save(frm.CmdSave)
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully.")), String.Join("|", Ui.Messages))
        Dim dr As DataRow = Rows("SELECT * FROM SndCommissionIncentive WHERE ACC_ID = 'AG1'")(0)
        Assert.Equal(48.0, CDbl(dr("TOTALINCAMT")))
        ' TDS is 10 % of 48, which is 4.8, and the net is 48 − 4.8 = 45.6. Both are compared to
        ' three decimals.
        Assert.Equal(4.8, CDbl(dr("TOTALTDS")), 3)
        Assert.Equal(45.6, CDbl(dr("TOTALNETAMT")), 3)
        Assert.Equal(2, Rows("SELECT * FROM SndCommissionIncentiveDtls WHERE COMMISSIONINCENTIVE_ID = ?", dr("COMMISSIONINCENTIVE_ID")).Count)
        frm.cmbPartyName.SelectedValue = "AG1"
        ' The messages are cleared so that Find can be shown to list the saved incentive without
        ' raising any message.
        Ui.Messages.Clear()
        frm.CmdFind.PerformClick()
        Assert.Empty(Ui.Messages)
        ' The details grid counts its new-row placeholder, so only real rows are counted.
        Assert.Equal(1, frm.dgrdIncentiveDetails.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
        frm.dgrdIncentiveDetails.CurrentCell = frm.dgrdIncentiveDetails.Rows(0).Cells("ACC_NAME")
        DoubleClick(frm.dgrdIncentiveDetails)
        Assert.Equal("48", frm.TxtTotalIncAmt.Text)
        Assert.Equal(2, frm.dgrdIncentive.Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub IncentiveIsAddedAfterViewingASavedOne()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddTerms("AG1")
        AddInvoice("INVI1", "AG1")
        Dim frm As FrmIncentive = OpenIncentive()
        IncentiveLines(frm)
        frm.cmdSelect.PerformClick()
        Save(frm.CmdSave)
        ' A second invoice is added after the first incentive is saved. The next pass then has new
        ' lines to offer while a saved incentive is on screen.
        AddInvoice("INVI2", "AG1")
        frm.cmbPartyName.SelectedValue = "AG1"
        frm.CmdFind.PerformClick()
        frm.dgrdIncentiveDetails.CurrentCell = frm.dgrdIncentiveDetails.Rows(0).Cells("ACC_NAME")
        DoubleClick(frm.dgrdIncentiveDetails)
        Ui.Messages.Clear()
        IncentiveLines(frm)
        frm.cmdSelect.PerformClick()
        Save(frm.CmdSave)
        Assert.True(Ui.Messages.Exists(Function(m) m.Contains("Saved Successfully.")), String.Join("|", Ui.Messages))
        Assert.Equal(2, Rows("SELECT * FROM SndCommissionIncentive WHERE ACC_ID = 'AG1'").Count)
        ' Four detail rows in all means the second incentive saved two lines, matching the two on
        ' INVI2.
        Assert.Equal(4, Rows("SELECT * FROM SndCommissionIncentiveDtls").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub IncentiveNeedsATickedInvoice()
        Ui.Login()
        AddAgent("AG1", "AGENT ONE")
        AddTerms("AG1")
        AddInvoice("INVI1", "AG1")
        Dim frm As FrmIncentive = OpenIncentive()
        IncentiveLines(frm)
        ' Lines are listed, but cmdSelect is never clicked, so nothing is ticked and the save must
        ' be refused.
        Save(frm.CmdSave)
        Assert.Contains("Please Select atleast one Invoice for Commission Incentive.", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndCommissionIncentive WHERE ACC_ID = 'AG1'").Count)
        frm.Close()
    End Sub

End Class

' UI tests cover agent commission payment and the in-transit data import. The payment tests seed
' an agent's commission terms, invoices linked to order BDSS lines, and the receipts that settled
' them. They then drive FrmPayment through Add, the agent, View, ticking lines and Save; one test
' makes the links in Order Process first. The held outstanding tests show one payment deducting an
' OS-VAT amount and a later one paying it back through FrmOSVATDetails, whose actions are
' registered before its button is pressed. The import tests write header and detail sheets to a
' fresh temporary folder, load and validate them in FrmIntransitImport, and check what import
' writes.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Commission payment with its OS-VAT dialog and the in-transit data import.</summary>
<Collection("UI")>
Public Class CommissionPaymentAndIntransitImportTests

    Public Sub New()
        ' A fresh database per test keeps payment numbers starting at 1 and makes counts of
        ' SndPayment rows exact.
        Ui.NewDatabase()
    End Sub

    ''' <summary>Ticks a grid row and ends the edit, as the user's click in the tick box does.</summary>
    Private Shared Sub Tick(ByVal dgrd As DataGridView, ByVal intRow As Integer)
        ' Value, current cell and end-of-edit event are set in the order a click produces, so the
        ' form's end-edit handler sees the ticked row as current.
        dgrd.Rows(intRow).Cells("Chk").Value = True
        dgrd.CurrentCell = dgrd.Rows(intRow).Cells("Chk")
        Raise(dgrd, "OnCellEndEdit", New DataGridViewCellEventArgs(dgrd.CurrentCell.ColumnIndex, intRow))
    End Sub

    ' ---------------------------------------------------------------- Payment

    ''' <summary>An agent with BDSS terms (payment commission 2 %, credit 30 days, interest 18 %, TDS 10 %, service tax 5 %).</summary>
    Private Shared Sub SeedAgent(ByVal strAcc As String, ByVal strName As String)
        ' Agents are active accounts of type 'D' at the head office.
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, ACTIVE) VALUES (?, 'C01', 'HDOF', 'L01', ?, ?, 'D', 'Y')", strAcc, strAcc, strName)
        ' The terms span a wide range, so every seeded date lies inside them.
        Exec("INSERT INTO SndCommission (ACC_ID, FROM_DATE, TO_DATE, CREDIT_PERIOD, INTEREST, TDS, SERVICETAX) VALUES (?, '2000-01-01 00:00:00', '2099-12-31 00:00:00', 30, 18, 10, 5)", strAcc)
        ' MAX(COMMISSION_ID) ties the product line to the terms just inserted. A 2 % payment
        ' commission on an order line of 10 × 100 = 1000 gives the 20 paid per invoice.
        Exec("INSERT INTO SndCommissionDetails (COMMISSION_ID, PROD_ID, ORDERBDS, INVBDS, PAYMENTCOMM) SELECT MAX(COMMISSION_ID), 'P00001', 2, 3, 2 FROM SndCommission")
    End Sub

    ''' <summary>
    ''' An invoice of the agent (10 of P00001, LR dated 2 days after it) linked to an order BDSS line at 100, and,
    ''' when a cheque number is given, the receipt that settled it.
    ''' </summary>
    Private Shared Sub SeedLinkedInvoice(ByVal strAcc As String, ByVal strNo As String, ByVal strChqNo As String)
        Dim strDoc As String = "HDOF/IN/" & strNo
        ' The invoice amount 1120 equals the receipt's amount, so the receipt settles it in full.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, LR_DT) VALUES (?, 'C01', 'HDOF', 'L01', 'IN', ?, ?, '2026-04-10 00:00:00', ?, 1120, '2026-04-12 00:00:00')", strDoc, CInt(strNo), strNo, strAcc)
        Exec("INSERT INTO SndOrderBDS (ACC_ID, ORDERBDS_DATE) VALUES (?, '2026-04-05 00:00:00')", strAcc)
        ' The order line is 10 at 100, value 1000, commission type '3', linked by MAX to the order
        ' just inserted.
        Exec("INSERT INTO SndOrderBDSDetails (ORDERBDS_ID, ORDER_NO, ORDER_DATE, PROD_ID, QTY, RATE, VALUE, COMMISSIONTYPE) SELECT MAX(ORDERBDS_ID), ?, '2026-04-05 00:00:00', 'P00001', 10, 100, 1000, '3' FROM SndOrderBDS", "ORD" & strNo)
        Exec("INSERT INTO SndCommissionLink (ACC_ID, LINK_DATE, DOC_ID, USER_DOC_NO, DOC_DATE) VALUES (?, '2026-04-15 00:00:00', ?, ?, '2026-04-10 00:00:00')", strAcc, strDoc, strNo)
        ' The link detail takes the newest link, order and order line by MAX, so invoices must be
        ' seeded one at a time, each completing before the next starts.
        Exec("INSERT INTO SndCommissionLinkDtls (COMMISSIONLINK_ID, DOC_ID, ORDERBDS_ID, ORDERBDSDETAILS_ID, PROD_ID, ALLOCATED_QTY) " & _
             "SELECT (SELECT MAX(COMMISSIONLINK_ID) FROM SndCommissionLink), ?, (SELECT MAX(ORDERBDS_ID) FROM SndOrderBDS), (SELECT MAX(ORDERBDSDETAILS_ID) FROM SndOrderBDSDetails), 'P00001', 10", strDoc)
        ' Without a cheque number no receipt is seeded, leaving the invoice unsettled.
        If strChqNo <> "" Then SeedReceipt(strAcc, strDoc, strNo, strChqNo)
    End Sub

    ''' <summary>The receipt no. strNo that settled the agent's invoice on 22/05/2026 by the cheque.</summary>
    Private Shared Sub SeedReceipt(ByVal strAcc As String, ByVal strDoc As String, ByVal strNo As String, ByVal strChqNo As String)
        Dim strRec As String = "HDOF/BR/" & strNo
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, IS_RTGS) VALUES (?, 'C01', 'HDOF', 'L01', 'BR', ?, ?, '2026-05-22 00:00:00', ?, 1120, 'N')", strRec, CInt(strNo), strNo, strAcc)
        ' The pay-in slip carries the cheque number that the payment grid shows as DDCHEQ_NO.
        Exec("INSERT INTO SndPayInSlipData (DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, BC_PD_DD, CHQ_NO, CHQ_DT, CHQ_AMT) VALUES (?, 'C01', 'HDOF', 'L01', ?, 'B', ?, '2026-05-20 00:00:00', 1120)", strRec, strAcc, strChqNo)
        ' The ARAP row adjusts the invoice, on the debit side, against the receipt, on the credit
        ' side, for the full 1120.
        Exec("INSERT INTO SndArap (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DR_ID, DR_SEQ, CR_ID, CR_SEQ, AMOUNT, ADJ_DATE) VALUES (?, 1, 'C01', 'HDOF', 'L01', ?, ?, 1, ?, 1, 1120, '2026-05-22 00:00:00')", strRec, strAcc, strDoc, strRec)
    End Sub

    Private Shared Function OpenPayment() As FrmPayment
        Dim objFrmPay As New FrmPayment
        With objFrmPay
            .strMnuItem = "mnuPayment"
            .Text = "Payment"
            .Show()
        End With
        Ui.Pump()
        Return objFrmPay
    End Function

    ''' <summary>Add, the agent, View.</summary>
    Private Shared Sub ViewAgent(ByVal frm As FrmPayment, ByVal strAcc As String)
        ' The party is set by value and its Validating event raised by hand, as leaving the combo
        ' would do, before View loads the lines.
        frm.CmdAdd.PerformClick()
        frm.cmbPartyName.SelectedValue = strAcc
        Raise(frm.cmbPartyName, "OnValidating", New System.ComponentModel.CancelEventArgs())
        frm.cmdView.PerformClick()
        Ui.Pump()
    End Sub

    Private Shared Sub Save(ByVal frm As FrmPayment)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Ui.Answer("OK")
    End Sub

    ''' <summary>Order Process (Invoice) opened from its menu, PHARMA's invoices of the last three days viewed, the first two ticked, and Commission pressed.</summary>
    Private Shared Function OpenCommissionLink() As FrmOrderProcess
        ' Transaction type, sub type and menu item are set in the initializer before Show, as the
        ' menu does.
        Dim frmOp As New FrmOrderProcess With {.TranType = "INV", .gstrSubTranType = "IN", .strMnuItem = "mnuOrderProcessINV", .Text = "Order Process(Invoice)"}
        frmOp.Show()
        Ui.Pump()
        Ui.Pick(frmOp.CmbLob, "PHARMA")
        Raise(frmOp.CmbLob, "OnValidated")
        ' Three days back from the login date covers the invoices the tests seed.
        frmOp.DtpFrom.Value = CDate(gStrLoginDate).AddDays(-3)
        frmOp.optAllDCInv.Checked = True
        frmOp.CmdView.PerformClick()
        ' Rows 1 and 2 are the first two invoices under the heading row; column 34 takes 'Y' as
        ' their tick.
        frmOp.FgrInvoice.TextMatrix(1, 34) = "Y"
        frmOp.FgrInvoice.TextMatrix(2, 34) = "Y"
        frmOp.CmdCommission.PerformClick()
        Ui.Pump()
        Return frmOp
    End Function

    ''' <summary>Two invoices linked to the agent's order BDSS line (20 at 100) in Order Process: each link line carries its invoice, and the payment lists, pays and finds them.</summary>
    <Fact>
    Public Sub Payment_PaysTheInvoicesLinkedInOrderProcessAndFindsThemAgain()
        Ui.LoginAtDepot()
        SeedAgent("AGP1", "PRAKASH AGENCIES")
        ' One order line of 20 at 100 for the agent, to be split across the two invoices of 10
        ' each.
        Exec("INSERT INTO SndOrderBDS (ACC_ID, ORDERBDS_DATE) VALUES ('AGP1', '2026-04-05 00:00:00')")
        Exec("INSERT INTO SndOrderBDSDetails (ORDERBDS_ID, ORDER_NO, ORDER_DATE, PROD_ID, QTY, RATE, VALUE, COMMISSIONTYPE) SELECT MAX(ORDERBDS_ID), 'ORD1', '2026-04-05 00:00:00', 'P00001', 20, 100, 2000, '3' FROM SndOrderBDS")
        For i As Integer = 1 To 2
            ' Each invoice gets a dispatch with an LR and a receipt whose cheque is 12345 followed
            ' by the invoice's index; each receipt falls 10 days after the LR, the NO_OF_DAYS read
            ' back later.
            Ui.SeedInvoice("AGP1", "", i)
            Exec("INSERT INTO SndDocDispatch (DOC_ID, LR_NO, LR_DATE) VALUES (?, 'LR', '2026-05-12 00:00:00')", "PNDP/IN/00000" & i)
            SeedReceipt("AGP1", "PNDP/IN/00000" & i, "900" & i, "12345" & i)
        Next
        Dim frmOp As FrmOrderProcess = OpenCommissionLink()
        Assert.True(frmOp.CmdCommissionView.Visible)
        frmOp.cmbPartyName.SelectedValue = "AGP1"
        frmOp.CmdCommissionView.PerformClick()
        Assert.Equal(2, frmOp.dgrdInvoice.Rows.Count)
        Ui.Paint(frmOp.dgrdInvoice)
        ' Ticking the order line allocates all 20 across the two invoices.
        Tick(frmOp.dgrdOrderList, 0)
        Assert.Equal(20.0, CDbl(frmOp.dgrdOrderList.Rows(0).Cells("Allocated_Qty").Value))
        Ui.Answer("Yes")
        frmOp.CmdCommissionSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Commission Link Successfully.", Ui.Messages)
        Assert.True(frmOp.FgrInvoice.Visible)
        ' Each link line carries its own invoice with 10 allocated, 20 in all.
        Assert.Equal("PNDP/IN/000001 10.0|PNDP/IN/000002 10.0", Rows("SELECT group_concat(DOC_ID || ' ' || ALLOCATED_QTY, '|') FROM SndCommissionLinkDtls")(0)(0))
        frmOp.Close()

        Dim frm As FrmPayment = OpenPayment()
        ViewAgent(frm, "AGP1")
        ' The payment grid lists both linked invoices; row 1 is the second, with cheque 123452 and
        ' 2 % of 1000 = 20.
        Assert.True(2 = frm.dgrdPayment.Rows.Count, String.Join(" | ", Ui.Messages))
        With frm.dgrdPayment.Rows(1)
            Assert.Equal("123452", .Cells("DDCHEQ_NO").Value)
            Assert.Equal(20.0, CDbl(.Cells("Payment_AMT").Value))
            Assert.Equal(10.0, CDbl(.Cells("NO_OF_DAYS").Value))
        End With
        Tick(frm.dgrdPayment, 0)
        Tick(frm.dgrdPayment, 1)
        ' Two ticked lines of 20 each give the BDS total of 40.
        Assert.Equal("40", frm.txtBDSAmt.Text)
        Save(frm)

        Assert.Contains("Payment Saved Successfully. Payment No : 1", Ui.Messages)
        Assert.Equal(40.0, CDbl(Rows("SELECT TOTALBDS_AMT FROM SndPayment WHERE ACC_ID = 'AGP1'")(0)(0)))
        ' Ordering by DOC_ID makes row 0 the first invoice paid.
        Assert.Equal("PNDP/IN/000001", Rows("SELECT DOC_ID FROM SndPaymentDtls WHERE PAY_ID = 1 ORDER BY DOC_ID")(0)(0))

        ' The paid lines are not offered again.
        ViewAgent(frm, "AGP1")
        ' Viewing again after the save finds no unpaid lines, reported by the form's message.
        Assert.Contains("Data not available for selected Suppiler", Ui.Messages)

        frm.cmbPartyName.SelectedValue = "AGP1"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal("PRAKASH AGENCIES", frm.dgrdPaymentDetails.Rows(0).Cells("ACC_NAME").Value)
        frm.dgrdPaymentDetails.CurrentCell = frm.dgrdPaymentDetails.Rows(0).Cells("ACC_NAME")
        ' Double-clicking the found payment reloads its id, the agent's 30-day credit period, the
        ' total and the invoice number.
        Raise(frm.dgrdPaymentDetails, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        Assert.Equal("1", frm.TxtPaymentId.Text)
        Assert.Equal("30", frm.txtCreditPeriod.Text)
        Assert.Equal("40", frm.txtBDSAmt.Text)
        Assert.Equal("1", frm.dgrdPayment.Rows(0).Cells("inv_no").Value)
        frm.Close()
    End Sub

    ''' <summary>Two order BDSS lines of the product (15 and 10) against invoices of 20: a ticked line is allocated no more than its own quantity.</summary>
    <Fact>
    Public Sub CommissionLink_AllocatesATickedOrderLineNoMoreThanItsOwnQuantity()
        Ui.LoginAtDepot()
        SeedAgent("AGP1", "PRAKASH AGENCIES")
        Exec("INSERT INTO SndOrderBDS (ACC_ID, ORDERBDS_DATE) VALUES ('AGP1', '2026-04-05 00:00:00')")
        For Each intQty As Integer In New Integer() {15, 10}
            ' Two order lines of 15 and 10 at 100, each valued at quantity × 100.
            Exec("INSERT INTO SndOrderBDSDetails (ORDERBDS_ID, ORDER_NO, ORDER_DATE, PROD_ID, QTY, RATE, VALUE, COMMISSIONTYPE) SELECT MAX(ORDERBDS_ID), 'ORD1', '2026-04-05 00:00:00', 'P00001', ?, 100, ?, '3' FROM SndOrderBDS", intQty, intQty * 100)
        Next
        For i As Integer = 1 To 2
            Ui.SeedInvoice("AGP1", "", i)
            Exec("INSERT INTO SndDocDispatch (DOC_ID, LR_NO, LR_DATE) VALUES (?, 'LR', '2026-05-12 00:00:00')", "PNDP/IN/00000" & i)
        Next
        Dim frmOp As FrmOrderProcess = OpenCommissionLink()
        frmOp.cmbPartyName.SelectedValue = "AGP1"
        frmOp.CmdCommissionView.PerformClick()
        Assert.True(2 = frmOp.dgrdOrderList.Rows.Count, String.Join(" | ", Ui.Messages))
        Tick(frmOp.dgrdOrderList, 0)
        With frmOp.dgrdOrderList.Rows(0)
            ' The first line's allocated quantity equals its own 15 rather than the 20 invoiced.
            Assert.Equal(CDbl(.Cells("QTY").Value), CDbl(.Cells("Allocated_Qty").Value))
        End With
        frmOp.Close()
    End Sub

    <Fact>
    Public Sub Payment_OutstandingHeldBackIsPaidBackByTheNextPayment()
        Ui.Login()
        SeedAgent("AGP2", "QUALITY AGENCIES")
        SeedLinkedInvoice("AGP2", "8002", "222222")
        SeedLinkedInvoice("AGP2", "8003", "333333")
        ' OS-VAT entry: 15 of outstanding held on invoice 8009.
        Exec("INSERT INTO SndCommissionOSVAT (ACC_ID, DOC_DATE) VALUES ('AGP2', '2026-04-20 00:00:00')")
        ' The held 15 has no DEDUCT_PAY_ID yet, so the OS deduction grid offers it.
        Exec("INSERT INTO SndCommissionOSVATDtls (COMMISSIONOSVAT_ID, DOC_ID, USER_DOC_NO, DOC_DATE, ACC_ID, IS_OS, OSVAT_AMOUNT) SELECT MAX(COMMISSIONOSVAT_ID), 'HDOF/IN/8009', '8009', '2026-04-01 00:00:00', 'AGP2', 'True', 15 FROM SndCommissionOSVAT")
        Dim frm As FrmPayment = OpenPayment()

        ' First payment: invoice 8002, the held outstanding deducted.
        ViewAgent(frm, "AGP2")
        Tick(frm.dgrdPayment, 0)
        ' The deduction grid offers the one held amount; ticking it and pressing OK puts 15 into
        ' the payment's OS amount.
        frm.cmdOSDeduction.PerformClick()
        Assert.Equal(1, frm.dgrdOSDeduction.Rows.Count)
        frm.dgrdOSDeduction.Rows(0).Cells("CHK").Value = True
        frm.CmdOk.PerformClick()
        Assert.Equal("15", frm.txtOSAmt.Text)
        Save(frm)
        ' Saving records payment 1 as the one that deducted the amount.
        Assert.Equal("1", Rows("SELECT DEDUCT_PAY_ID FROM SndCommissionOSVATDtls WHERE DOC_ID = 'HDOF/IN/8009'")(0)(0))
        Assert.Equal(15.0, CDbl(Rows("SELECT TOTALOS_AMT FROM SndPayment WHERE PAY_ID = 1")(0)(0)))

        ' Second payment: invoice 8003, the held amount paid back through the OS reimbursement dialog.
        ViewAgent(frm, "AGP2")
        ' Only invoice 8003 remains, because 8002 was paid by the first payment.
        Assert.Equal(1, frm.dgrdPayment.Rows.Count)
        Tick(frm.dgrdPayment, 0)
        ' The dialog's actions are registered before the button that shows it is pressed.
        WhenShown(Of FrmOSVATDetails)(Sub(d)
                                          Tick(d.dgrdOSVATDetails, 0)
                                          d.CmdOk.PerformClick()
                                      End Sub)
        frm.cmdOSReimbursment.PerformClick()
        Ui.Pump()
        Assert.Equal("15", frm.txtOSReimburse.Text)
        Save(frm)
        ' PAY_ID now holds payment 2, the one that paid the held amount back.
        Assert.Equal("2", Rows("SELECT PAY_ID FROM SndCommissionOSVATDtls WHERE DOC_ID = 'HDOF/IN/8009'")(0)(0))
        Assert.Equal(15.0, CDbl(Rows("SELECT TOTALOSREIMB_AMT FROM SndPayment WHERE PAY_ID = 2")(0)(0)))
        frm.Close()
    End Sub

    ''' <summary>An amount ticked in the OS reimbursement dialog and unticked again is not paid back: the dialog's total falls back to 0 and the payment keeps no reimbursement.</summary>
    <Fact>
    Public Sub Payment_OutstandingTickedThenUntickedIsNotPaidBack()
        Ui.Login()
        SeedAgent("AGP6", "NEW AGENCIES")
        SeedLinkedInvoice("AGP6", "8010", "101010")
        ' 15 of outstanding held back on invoice 8011 by an earlier payment.
        Exec("INSERT INTO SndCommissionOSVAT (ACC_ID, DOC_DATE) VALUES ('AGP6', '2026-04-20 00:00:00')")
        ' DEDUCT_PAY_ID '1' records the 15 as already held back, so the reimbursement dialog lists
        ' it.
        Exec("INSERT INTO SndCommissionOSVATDtls (COMMISSIONOSVAT_ID, DOC_ID, USER_DOC_NO, DOC_DATE, ACC_ID, IS_OS, OSVAT_AMOUNT, DEDUCT_PAY_ID) SELECT MAX(COMMISSIONOSVAT_ID), 'HDOF/IN/8011', '8011', '2026-04-01 00:00:00', 'AGP6', 'True', 15, '1' FROM SndCommissionOSVAT")
        Dim frm As FrmPayment = OpenPayment()
        ViewAgent(frm, "AGP6")
        Tick(frm.dgrdPayment, 0)
        Dim strTotal As String = Nothing
        WhenShown(Of FrmOSVATDetails)(Sub(d)
                                          Tick(d.dgrdOSVATDetails, 0)
                                          ' Unticking works like ticking: the value is set, then
                                          ' end-of-edit is raised on the current column.
                                          d.dgrdOSVATDetails.Rows(0).Cells("Chk").Value = False
                                          Raise(d.dgrdOSVATDetails, "OnCellEndEdit", New DataGridViewCellEventArgs(d.dgrdOSVATDetails.CurrentCell.ColumnIndex, 0))
                                          ' The dialog's total is read before OK closes it.
                                          strTotal = d.txtOSAmt.Text
                                          d.CmdOk.PerformClick()
                                      End Sub)
        frm.cmdOSReimbursment.PerformClick()
        Ui.Pump()
        Assert.Equal("0", strTotal)
        Assert.Equal(0.0, Val(frm.txtOSReimburse.Text))
        frm.Close()
    End Sub

    ''' <summary>Two invoices ticked, then one unticked: the totals and the saved payment count only the invoice still ticked.</summary>
    <Fact>
    Public Sub Payment_AnInvoiceUntickedLeavesTheTotals()
        Ui.Login()
        SeedAgent("AGP7", "RAJ AGENCIES")
        SeedLinkedInvoice("AGP7", "8012", "121212")
        SeedLinkedInvoice("AGP7", "8013", "131313")
        Dim frm As FrmPayment = OpenPayment()
        ViewAgent(frm, "AGP7")
        Tick(frm.dgrdPayment, 0)
        Tick(frm.dgrdPayment, 1)
        ' Row 1 is unticked after both rows were ticked, so only row 0's 20 must remain.
        frm.dgrdPayment.Rows(1).Cells("Chk").Value = False
        Raise(frm.dgrdPayment, "OnCellEndEdit", New DataGridViewCellEventArgs(frm.dgrdPayment.CurrentCell.ColumnIndex, 1))
        Assert.True("20" = frm.txtBDSAmt.Text, String.Join(" | ", Ui.Messages))
        Save(frm)
        Assert.Equal(20.0, CDbl(Rows("SELECT TOTALBDS_AMT FROM SndPayment WHERE ACC_ID = 'AGP7'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Payment_TwoPaymentsInARowWithACellCurrent()
        Ui.Login()
        SeedAgent("AGP4", "SAI AGENCIES")
        SeedLinkedInvoice("AGP4", "8005", "555555")
        SeedLinkedInvoice("AGP4", "8006", "666666")
        Dim frm As FrmPayment = OpenPayment()
        For i As Integer = 1 To 2
            ViewAgent(frm, "AGP4")
            Tick(frm.dgrdPayment, 0)
            ' A grid cell is current when saving and the grid is painted afterwards, so the second
            ' round runs on a form left with a current cell by the first.
            frm.dgrdPayment.CurrentCell = frm.dgrdPayment.Rows(0).Cells("NO_OF_DAYS")
            Save(frm)
            Ui.Paint(frm.dgrdPayment)
        Next
        ' Two payment rows show that both rounds saved, each paying one invoice.
        Assert.Equal(2, Rows("SELECT * FROM SndPayment WHERE ACC_ID = 'AGP4'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub Payment_InterestGrowsWithTheDaysBeyondTheCreditPeriod()
        Ui.Login()
        SeedAgent("AGP5", "MEHTA AGENCIES")
        SeedLinkedInvoice("AGP5", "8007", "777777")
        Dim frm As FrmPayment = OpenPayment()
        ViewAgent(frm, "AGP5")
        Tick(frm.dgrdPayment, 0)
        ' Interest days times the yearly rate (18 %) over 365.
        With frm.dgrdPayment.Rows(0)
            Dim dblDays As Double = CDbl(.Cells("Interest_Days").Value)
            ' Days are positive because the receipt falls more than the 30-day credit period after
            ' the invoice.
            Assert.True(dblDays > 0)
            ' Both sides are rounded to 4 places so floating-point noise does not fail the test;
            ' for example, a net of 20 over 12 days gives 20 × 0.18 × 12 / 365 ≈ 0.1184.
            Assert.Equal(Math.Round(CDbl(.Cells("Net_Amt").Value) * 18 / 100 * dblDays / 365, 4), Math.Round(CDbl(.Cells("Interest_Amt").Value), 4))
        End With
        frm.Close()
    End Sub

    <Fact>
    Public Sub Payment_NoPartyOrNoChequeShowsMessageAndSavesNothing()
        Ui.Login()
        SeedAgent("AGP3", "RAVI AGENCIES")
        SeedLinkedInvoice("AGP3", "8004", "")
        Dim frm As FrmPayment = OpenPayment()
        frm.CmdAdd.PerformClick()
        ' Saving straight after Add, with no party, is refused with the form's message.
        Save(frm)
        Assert.Contains("Select Party Name ", Ui.Messages)

        ' Not yet received: no cheque on the line.
        ViewAgent(frm, "AGP3")
        Tick(frm.dgrdPayment, 0)
        Save(frm)
        ' Without a cheque on the line the save is refused, and no payment row exists.
        Assert.Contains("DD Cheque No should not be balank.", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndPayment").Count)
        frm.Close()
    End Sub

    ' ---------------------------------------------------------------- Intransit Data Import

    ''' <summary>Writes the two sheets as the Excel stand-in does (tab-separated text), NAME-Header.xls and NAME-Details.xls; returns the Header file.</summary>
    Private Shared Function WriteSheets(ByVal strName As String, ByVal strHeaderRow As String, ByVal ParamArray strDetailRows() As String) As String
        ' A new folder per call keeps the sheets of different tests and runs apart.
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-intransit-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Dim strHeader As String = IO.Path.Combine(strDir, strName & "-Header.xls")
        ' The header file holds a tab-separated heading row and the given rows, with each '|'
        ' turned into a tab; one row string may hold several rows joined by vbLf.
        IO.File.WriteAllText(strHeader, String.Join(vbTab, New String() {"REF_NO", "REF_DATE", "COM_ID", "From_LOC_ID", "TO_LOC_ID", "GP_NO", "GP_DATE", "LR_NO", "LR_DATE", "CARRIER", "NO_OF_SHIPPERS", "DOC_VALUE"}) & vbLf & strHeaderRow.Replace("|", vbTab) & vbLf)
        ' With no detail rows the Details file is not written, which the missing-sheet test
        ' depends on.
        If strDetailRows.Length > 0 Then
            IO.File.WriteAllText(IO.Path.Combine(strDir, strName & "-Details.xls"), String.Join(vbTab, New String() {"REF_NO", "PROD_CODE", "BATCH_ID", "LOB_NAME", "QTY", "RATE", "VALUE", "CGST", "SGST", "IGST", "CGST_AMT", "SGST_AMT", "IGST_AMT"}) & vbLf & _
                String.Join(vbLf, Array.ConvertAll(strDetailRows, Function(x) x.Replace("|", vbTab))) & vbLf)
        End If
        Return strHeader
    End Function

    Private Shared Function OpenImport(ByVal strFile As String) As FrmIntransitImport
        Dim frmIntransit As New FrmIntransitImport
        frmIntransit.strMnuItem = "mnuIntransitImport"
        frmIntransit.Text = "Intransit Data Import"
        frmIntransit.Show()
        Ui.Pump()
        ' The file name is typed in before View loads the sheets.
        frmIntransit.txtFileName.Text = strFile
        frmIntransit.cmdView.PerformClick()
        Ui.Pump()
        Return frmIntransit
    End Function

    ''' <summary>
    ''' The fields follow the header headings in order; DOC_VALUE 1120 is the detail line's 1000
    ''' plus CGST 60 and SGST 60.
    ''' </summary>
    Private Const TRANSFER As String = "STN-501|10/05/2026|C01|HEAD OFFICE|PUNE DEPOT|GP-77|10/05/2026|LR-9|11/05/2026|SWIFT CARRIERS|2|1120"
    ''' <summary>
    ''' 20 at 50 is 1000; 6 % CGST and 6 % SGST give 60 each, and IGST is 0.
    ''' </summary>
    Private Const TRANSFER_LINE As String = "STN-501|PARA500|PB001|PHARMA|20|50|1000|6|6|0|60|60|0"

    <Fact>
    Public Sub IntransitImport_TransferLandsWhereTheInterDepotGrnFindsIt()
        Ui.Login()
        Dim frm As FrmIntransitImport = OpenImport(WriteSheets("may", TRANSFER, TRANSFER_LINE))
        Assert.Equal(1, frm.dgrdHeader.Rows.Count)
        frm.cmdValidate.PerformClick()
        Ui.Pump()
        ' Validation must raise no message at all before Import is enabled.
        Assert.Empty(Ui.Messages)
        Assert.True(frm.cmdImport.Enabled)
        frm.cmdImport.PerformClick()
        Ui.Pump()
        Assert.Contains("Intransit Data Imported Successfully. Reference No : STN-501", Ui.Messages)

        Dim drDoc As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'ISTN'")(0)
        ' The imported note is written at the head office, and its stock ledger line takes 20 out.
        Assert.Equal("HDOF", drDoc("LOC_ID"))
        Assert.Equal("LPNDP", drDoc("ACC_ID"))
        Assert.Equal(-20.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ?", drDoc("DOC_ID"))(0)(0)))
        ' The depot's inter-depot GRN finds the note by its reference, with its gate pass, and its line at the sheet's rate.
        Dim dsNote As DataSet = New BusServices.bsIntDeptGRN().OpenGrnInTransit("PNDP", "C01", "STN-501", "T")
        Assert.Equal("GP-77", dsNote.Tables(0).Rows(0)("GP_NO"))
        Assert.Equal("SWIFT CARRIERS", dsNote.Tables(0).Rows(0)("CARRIER"))
        Dim drLine As DataRow = New BusServices.bsIntDeptGRN().OpenInTransitStockLedger("L01", "MH", "PNDP", "C01", CStr(drDoc("DOC_ID"))).Tables("CommonTbl").Rows(0)
        Assert.Equal(20.0, CDbl(drLine("IN_QTY")))
        Assert.Equal(50.0, CDbl(drLine("Rate")))
        frm.Close()

        ' The same reference again is refused by the checks.
        frm = OpenImport(WriteSheets("again", TRANSFER, TRANSFER_LINE))
        ' Validating the same reference again must fail, so Import stays off and only one note
        ' exists.
        frm.cmdValidate.PerformClick()
        Ui.Pump()
        Assert.False(frm.cmdImport.Enabled, frm.lblMsg.Text & " " & String.Join(" | ", Ui.Messages))
        Assert.Equal(1, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'ISTN'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub IntransitImport_TaxOfEachNoteCountsForItsOwnValue()
        Ui.Login()
        ' The first note's line carries no tax, the second note's line does.
        Dim frm As FrmIntransitImport = OpenImport(WriteSheets("two", "STN-601|10/05/2026|C01|HEAD OFFICE|PUNE DEPOT|GP-1|10/05/2026|LR-1|11/05/2026|SWIFT CARRIERS|1|1000" & vbLf & TRANSFER.Replace("STN-501", "STN-602"), _
            "STN-601|PARA500|PB001|PHARMA|20|50|1000|0|0|0|0|0|0", TRANSFER_LINE.Replace("STN-501", "STN-602")))
        frm.cmdValidate.PerformClick()
        Ui.Pump()
        Assert.True(frm.cmdImport.Enabled, frm.lblMsg.Text & " " & String.Join(" | ", Ui.Messages))
        frm.Close()
    End Sub

    <Fact>
    Public Sub IntransitImport_MissingSheetOrUnknownDivisionImportsNothing()
        Ui.Login()
        ' No Details sheet beside the Header one: the form's own message.
        Dim frm As FrmIntransitImport = OpenImport(WriteSheets("lone", TRANSFER))
        Assert.Contains("Second Excel Sheet Name Should be 'Details' ", Ui.Messages)
        Assert.Equal(0, frm.dgrdHeader.Rows.Count)
        frm.Close()

        ' A division the master lacks: flagged, Import stays off.
        frm = OpenImport(WriteSheets("bad", TRANSFER, TRANSFER_LINE.Replace("PHARMA", "SURGICAL")))
        frm.cmdValidate.PerformClick()
        Ui.Pump()
        Assert.False(frm.cmdImport.Enabled, frm.lblMsg.Text & " " & String.Join(" | ", Ui.Messages))
        ' Entering the detail row shows the division message for that line.
        Raise(frm.dgrdDtls, "OnRowEnter", New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("Please Check Division.", frm.lblMsg.Text)
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'ISTN'").Count)
        frm.Close()
    End Sub

End Class

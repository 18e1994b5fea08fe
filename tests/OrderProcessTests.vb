' Drives the order-processing form and the attach dialog against a fresh database in xUnit UI
' tests. Each test seeds masters and posts invoices or stock transfers through the pack list
' business service. It then opens the form, lists the party's documents, and saves dispatch
' details, prints, reverses or attaches receipts. Results are read from the dispatch, document,
' batch and ledger tables, from the form's grids and from the collected messages. Ui.Answer queues
' a dialog's answer before the click that asks, and Ui.Pump lets pending window work run after
' each step.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Order processing: FrmOrderProcess over the invoices and transfers pack lists post, and FrmAttach.</summary>
<Collection("UI")>
Public Class OrderProcessTests
    Implements IDisposable

    ''' <summary>
    ''' A new GUID per instance keeps each test's print folder apart, and xUnit builds one instance
    ''' per test, so no two tests share a folder.
    ''' </summary>
    Private ReadOnly mstrFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-op-print-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Every test starts from a new database, so ids, balances and the batch's quantity of 100
        ' are exactly what the test itself seeds and posts.
        Ui.NewDatabase()
        ' Printing writes files into this folder; the print tests read back the single file found
        ' there.
        Environment.SetEnvironmentVariable("CALDEMEX_PRINT", mstrFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The folder exists only once something has printed, so it is checked before the recursive
        ' delete.
        If IO.Directory.Exists(mstrFolder) Then IO.Directory.Delete(mstrFolder, True)
    End Sub

    ''' <summary>Raises a control's Validated event, as leaving the field does.</summary>
    Private Shared Sub Leave(ByVal ctl As Control)
        Raise(ctl, "OnValidated")
    End Sub

    ''' <summary>A customer type, a customer of it, a transporter, and a product with a batch.</summary>
    Private Shared Sub SeedMasters()
        ' Type 912 links both seeded accounts, so both are customers of "OP STOCKIST" and only
        ' their names tell them apart in the picks.
        Exec("INSERT INTO SndHoCustType (KEY_ID, CUST_TYPE, COM_ID) VALUES (912, 'OP STOCKIST', 'C01')")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, STATE_ID, CUST_TYPE_ID) VALUES ('OPC01', 'C01', 'HDOF', 'L01', 'OPC01', 'OP MEDICALS', 'D', 'PUNE', 'L', 'MH', 912)")
        Exec("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, STATE_ID, CUST_TYPE_ID) VALUES ('OPC02', 'C01', 'HDOF', 'L01', 'OPC02', 'OTHER PHARMACY', 'D', 'PUNE', 'L', 'MH', 912)")
        ' Transfers are posted to the branch's LOC_ACC_ID 'LOPBR', while the form lists the branch
        ' by its name 'OP BRANCH'.
        Exec("INSERT INTO SndHoLocation (LOC_ID, LOC_NAME, COM_ID, LOC_STATE, LOC_CITY, LOC_ACC_ID) VALUES ('OPBR', 'OP BRANCH', 'C01', 'MH', 'NAGPUR', 'LOPBR')")
        Exec("INSERT INTO SndTransporter (TRANSPORTER_ID, TRANSPORTER_NAME, COM_ID, LOC_ID) VALUES ('OPT1', 'OP ROADWAYS', 'C01', 'HDOF')")
        Exec("INSERT INTO SndHoProduct (COM_ID, LOB_ID, PROD_ID, PROD_CODE, PROD_NAME, PACK) VALUES ('C01', 'L01', 'OPP1', 'OPP1', 'OPCILLIN 250 CAP', '10S')")
        ' The batch starts at 100, so a transfer of 20 leaves 80 and reversing it brings the
        ' quantity back to 100, as the stock tests assert.
        Exec("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, EXP_DATE, QTY) VALUES ('C01', 'L01', 'HDOF', 'OPP1', 'OB1', '2028-12-01 00:00:00', 100)")
    End Sub

    ''' <summary>Posts an invoice (or transfer) of the product to the account as a pack list does; returns its id.</summary>
    Private Shared Function Post(ByVal strAccId As String, ByVal dblQty As Double, Optional ByVal strType As String = "IN", Optional ByVal strSub As String = "IN") As String
        ' One line of product OPP1 from batch OB1, the quantity being its third value. A quantity
        ' of 10 is listed at 112.00, so a quantity of 1 comes to 11.20, which the round-off test
        ' expects to round by -.20.
        Dim dt As DataTable = BusServices.bsPackList.NewPostLines()
        dt.Rows.Add("OPP1", "OB1", dblQty, 0, 10, 0, 12)
        ' Bill base "L" matches the TAX_BASE the seeded accounts carry.
        Dim objInfo As New BusServices.WsPackList.fnaPackList With {.StrPklCustBillBase = "L"}
        Dim objLogin As New BusServices.WsPackList.fnaLoginData With {.CompCode = "C01", .LOB = "L01", .LocCode = "HDOF", .LogDate = gStrLoginDate, .UserId = "ADM"}
        ' strType is stored as the document's DOC_TYPE ("IN" for invoices, "ST" for transfers) and
        ' strSub as the sub type the menu kinds are checked against.
        BusServices.bsPackList.PostDocument(objInfo, objLogin, strType, strSub, strAccId, "", dt, Nothing, Nothing, Nothing)
        Return CStr(BusServices.Db.Scalar("SELECT MAX(DOC_ID) FROM SndDocument WHERE DOC_TYPE = ? AND ACC_ID = ?", strType, strAccId))
    End Function

    ''' <summary>Opens the form as FrmMDI's handler does and lists the customer's invoices.</summary>
    Private Shared Function OpenAndView(ByVal strMnu As String, ByVal strText As String, ByVal strTranType As String, ByVal strSub As String) As FrmOrderProcess
        Dim frm As New FrmOrderProcess
        frm.TranType = strTranType
        frm.gstrSubTranType = strSub
        frm.strMnuItem = strMnu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        ' Leaving the line-of-business combo raises its Validated handler, as a user moving on
        ' would, before any customer is picked.
        Ui.Pick(frm.CmbLob, "PHARMA")
        Leave(frm.CmbLob)
        ' Invoice kinds whose sub type has no "G" pick the customer type and then the customer.
        ' Every other kind takes the else branch and picks the branch by name, for example "STN"
        ' with "ST".
        If strTranType = "INV" AndAlso Not strSub.Contains("G") Then
            Ui.Pick(frm.cmbCustType, "OP STOCKIST")
            Ui.Pick(frm.CmbCustName, "OP MEDICALS")
        Else
            Ui.Pick(frm.CmbCustName, "OP BRANCH")
        End If
        Ui.Pump()
        ' View fills FgrInvoice, whose row 0 is the header, so n listed documents give n + 1 rows.
        frm.CmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Order Process(Invoice): lists the customer's invoices, saves LR details of one, prints it.</summary>
    <Fact>
    Public Sub OrderProcessINV_ListsUpdatesLrAndPrints()
        Ui.Login()
        SeedMasters()
        ' Two invoices for OPC01 and one for OPC02: only the first two belong to the picked
        ' customer, giving three rows with the header.
        Dim strInv1 As String = Post("OPC01", 10)
        Dim strInv2 As String = Post("OPC01", 5)
        Post("OPC02", 3)
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessINV", "Order Process(Invoice)", "INV", "IN")
        Assert.Equal(3, frm.FgrInvoice.Rows)
        Assert.Equal(strInv1, frm.FgrInvoice.TextMatrix(1, 0))
        Assert.Equal(strInv2, frm.FgrInvoice.TextMatrix(2, 0))
        Assert.Equal("OP MEDICALS", frm.FgrInvoice.TextMatrix(1, 4))
        ' Column 6 is the invoice amount: 112.00 for a quantity of 10.
        Assert.Equal("112.00", frm.FgrInvoice.TextMatrix(1, 6))

        ' Selecting row 2 loads the second invoice into the edit fields, so the LR details typed
        ' next belong to it alone.
        frm.FgrInvoice.Row = 2
        Ui.Pump()
        ' No public member exposes the LR text box, so it is read by reflection from the
        ' non-public "_TxtLrNo" field.
        Dim txtLr As TextBox = CType(GetType(FrmOrderProcess).GetField("_TxtLrNo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), TextBox)
        txtLr.Text = "LR-7781"
        Leave(txtLr)
        ' The date picker is ticked before its value is set and validated; the stored LR_DATE is
        ' then compared by date only.
        frm.DtpLr.Checked = True
        frm.DtpLr.Value = CDate(gStrLoginDate)
        Leave(frm.DtpLr)
        frm.TxtShiper.Text = "3"
        Leave(frm.TxtShiper)
        Ui.Pick(frm.CmbTransport, "OP ROADWAYS")
        ' The save asks a question, and the queued "Yes" answers it.
        Ui.Answer("Yes")
        frm.BtnSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT LR_NO, LR_DATE, PACKAGES, TRANSPORTER_ID FROM SndDocDispatch WHERE DOC_ID = ?", strInv2)
        Assert.Equal(1, dr.Count)
        Assert.Equal("LR-7781", dr(0)("LR_NO"))
        Assert.Equal(CDate(gStrLoginDate).Date, CDate(dr(0)("LR_DATE")).Date)
        Assert.Equal(3.0, CDbl(dr(0)("PACKAGES")))
        Assert.Equal("OPT1", dr(0)("TRANSPORTER_ID"))
        ' The first invoice must have no non-empty LR, showing that the save wrote the selected
        ' row only.
        Assert.Equal(0, Rows("SELECT * FROM SndDocDispatch WHERE DOC_ID = ? AND IFNULL(LR_NO, '') <> ''", strInv1).Count)
        Assert.Contains(Ui.Messages, Function(s) s.Contains("Details Updated Successfully"))
        ' the list read again shows the saved LR
        Assert.Equal("LR-7781", frm.FgrInvoice.TextMatrix(2, 10))
        ' The list shows the transporter's name in column 13, although the table stores its id
        ' OPT1.
        Assert.Equal("OP ROADWAYS", frm.FgrInvoice.TextMatrix(2, 13))

        ' Column 34 is the print tick. With exactly one row ticked, exactly one file is expected.
        frm.FgrInvoice.TextMatrix(2, 34) = "Y"
        frm.CmdPrint.PerformClick()
        Ui.Pump()
        Dim strFiles() As String = IO.Directory.GetFiles(mstrFolder)
        Assert.Single(strFiles)
        Dim strText As String = IO.File.ReadAllText(strFiles(0))
        ' The printed text carries the LR and transporter saved just before, so the print picks up
        ' the stored dispatch details.
        Assert.Contains("TAX INVOICE", strText)
        Assert.Contains("OP MEDICALS", strText)
        Assert.Contains("OPCILLIN 250 CAP", strText)
        Assert.Contains("LR-7781", strText)
        Assert.Contains("OP ROADWAYS", strText)
        frm.Close()
    End Sub

    ''' <summary>Freight typed on one invoice is saved while an adjusted invoice is the selected row.</summary>
    <Fact>
    Public Sub OrderProcessINV_FreightOfARowIsSavedWhileAnAdjustedRowIsSelected()
        Ui.Login()
        SeedMasters()
        Dim strInv1 As String = Post("OPC01", 10)
        Dim strInv2 As String = Post("OPC01", 5)
        ' A ledger line with the first invoice as DR_ID and its full 112 against RC1 makes that
        ' invoice the adjusted one.
        Exec("INSERT INTO SndArap (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, ACC_ID, DR_ID, CR_ID, AMOUNT, REVERSED) VALUES ('RC1', 1, 'C01', 'HDOF', 'OPC01', ?, 'RC1', 112, 'N')", strInv1)
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessINV", "Order Process(Invoice)", "INV", "IN")
        Assert.Equal(strInv2, frm.FgrInvoice.TextMatrix(2, 0))
        ' Freight of 150 is typed into column 16 of the second invoice, and then row 1, the
        ' adjusted invoice, becomes the selected row.
        frm.FgrInvoice.TextMatrix(2, 16) = "150"
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        Ui.Pick(frm.CmbTransport, "OP ROADWAYS")
        Ui.Answer("Yes")
        frm.BtnSave.PerformClick()
        Ui.Pump()
        ' The 150 is stored for the second invoice, the row it was typed on, even though another
        ' row was selected at save time.
        Assert.Equal(150.0, CDbl(Rows("SELECT FREIGHT FROM SndDocDispatch WHERE DOC_ID = ?", strInv2)(0)("FREIGHT")))
        frm.Close()
    End Sub

    ''' <summary>Answering No for an invoice without LR (its cash discount changed) leaves the transporter of the selected invoice, which is saved.</summary>
    <Fact>
    Public Sub OrderProcessINV_NoForAnotherRowKeepsTheSelectedRowsTransporter()
        Ui.Login()
        SeedMasters()
        Dim strInv1 As String = Post("OPC01", 10)
        Post("OPC01", 5)
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessINV", "Order Process(Invoice)", "INV", "IN")
        ' A cash discount of 5 goes into column 19 of the second invoice, which has no LR.
        frm.FgrInvoice.TextMatrix(2, 19) = "5"
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        Dim txtLr As TextBox = CType(GetType(FrmOrderProcess).GetField("_TxtLrNo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), TextBox)
        txtLr.Text = "LR-55"
        Leave(txtLr)
        frm.DtpLr.Checked = True
        frm.DtpLr.Value = CDate(gStrLoginDate)
        Leave(frm.DtpLr)
        Ui.Pick(frm.CmbTransport, "OP ROADWAYS")
        Ui.Pump()
        ' "No" answers the question about that other row. UpdateLr is called directly rather than
        ' through the save button.
        Ui.Answer("No")
        frm.UpdateLr()
        Ui.Pump()
        ' Concatenating "" turns a null TRANSPORTER_ID into an empty string, so a missing value
        ' fails the comparison instead of throwing.
        Assert.Equal("OPT1", Rows("SELECT TRANSPORTER_ID FROM SndDocDispatch WHERE DOC_ID = ?", strInv1)(0)("TRANSPORTER_ID") & "")
        frm.Close()
    End Sub

    ''' <summary>With cash-discount credit notes on, an invoice without a cash discount yet is listed at its whole amount.</summary>
    <Fact>
    Public Sub OrderProcessINV_ListsAnInvoiceWithoutCashDiscountInCashDiscountMode()
        ' This turns cash-discount credit notes on, and it is changed before Ui.Login.
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = 'TRUE' WHERE PARAM_ID = 'gblnCashDiscCrNote'")
        Ui.Login()
        SeedMasters()
        Dim strInv As String = Post("OPC01", 10)
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessINV", "Order Process(Invoice)", "INV", "IN")
        ' The failure text joins every collected message, so a missing row shows what the form
        ' reported.
        Assert.True(2 = frm.FgrInvoice.Rows, String.Join(" | ", Ui.Messages))
        Assert.Equal(strInv, frm.FgrInvoice.TextMatrix(1, 0))
        ' In this mode column 40 of an invoice with no cash discount yet holds the same value as
        ' its amount in column 6.
        Assert.Equal(Val(frm.FgrInvoice.TextMatrix(1, 6)), Val(frm.FgrInvoice.TextMatrix(1, 40)))
        frm.Close()
    End Sub

    ''' <summary>Printing with no invoice ticked shows the form's message and prints nothing.</summary>
    <Fact>
    Public Sub OrderProcessINV_PrintWithoutTick_SaysSo()
        Ui.Login()
        SeedMasters()
        Post("OPC01", 10)
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessINV", "Order Process(Invoice)", "INV", "IN")
        ' The header plus the one invoice, whose print column stays empty.
        Assert.Equal(2, frm.FgrInvoice.Rows)
        frm.CmdPrint.PerformClick()
        Ui.Pump()
        Assert.Contains("No Invoice Selected For Print", Ui.Messages)
        ' The folder may not exist when nothing was printed, so a missing folder and an empty
        ' folder both count as no print.
        Assert.False(IO.Directory.Exists(mstrFolder) AndAlso IO.Directory.GetFiles(mstrFolder).Length > 0)
        frm.Close()
    End Sub

    ''' <summary>Invoice details show the product page with the invoice's elements, its negative round off among them.</summary>
    <Fact>
    Public Sub OrderProcessINV_InvoiceDetailsShowTheRoundOff()
        Ui.Login()
        SeedMasters()
        ' With a quantity of 1 the invoice comes to 11.20, and the round-off element brings it to
        ' 11 with -.20.
        Post("OPC01", 1)
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessINV", "Order Process(Invoice)", "INV", "IN")
        frm.FgrInvoice.Row = 1
        frm.CmdInvDtls.PerformClick()
        Ui.Pump()
        Assert.Same(frm.tpProduct, frm.tabOrderProcess.SelectedTab)
        ' Rows 1 onward of GrdTaxDetails are searched for "ROUNDING OFF" in column 1 with "-.20"
        ' in column 3, the text as the grid formats it, with no leading zero.
        Assert.Contains(Enumerable.Range(1, frm.GrdTaxDetails.Rows - 1), Function(i) frm.GrdTaxDetails.TextMatrix(i, 1) = "ROUNDING OFF" AndAlso frm.GrdTaxDetails.TextMatrix(i, 3) = "-.20")
        frm.Close()
    End Sub

    ''' <summary>Order Process(Stock Transfer): lists the transfers to a branch, saves LR and vehicle, prints the STN.</summary>
    <Fact>
    Public Sub OrderProcessSTN_ListsUpdatesLrAndPrints()
        Ui.Login()
        SeedMasters()
        ' The transfer is posted to the branch's account LOPBR with type and sub type "ST".
        Dim strStn As String = Post("LOPBR", 20, "ST", "ST")
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessSTN", "Order Process(Stock Transfer)", "STN", "ST")
        Assert.Equal(2, frm.FgrInvoice.Rows)
        Assert.Equal(strStn, frm.FgrInvoice.TextMatrix(1, 0))
        Assert.Equal("OP BRANCH", frm.FgrInvoice.TextMatrix(1, 4))
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        Dim txtLr As TextBox = CType(GetType(FrmOrderProcess).GetField("_TxtLrNo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), TextBox)
        ' Here the LR text is set without raising Validated, and the save below still stores it.
        txtLr.Text = "STLR-5"
        frm.DtpLr.Checked = True
        frm.DtpLr.Value = CDate(gStrLoginDate)
        Leave(frm.DtpLr)
        frm.TxtShiper.Text = "2"
        Leave(frm.TxtShiper)
        frm.TxtVehicleNo.Text = "MH12AB1234"
        Ui.Pick(frm.CmbTransport, "OP ROADWAYS")
        Ui.Answer("Yes")
        frm.BtnSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT LR_NO, VEHICLE_NO, PACKAGES FROM SndDocDispatch WHERE DOC_ID = ?", strStn)
        Assert.Equal("STLR-5", dr(0)("LR_NO"))
        Assert.Equal("MH12AB1234", dr(0)("VEHICLE_NO"))
        ' Ticking column 34 of the transfer prints it as a stock transfer note carrying the saved
        ' vehicle.
        frm.FgrInvoice.TextMatrix(1, 34) = "Y"
        frm.CmdPrint.PerformClick()
        Ui.Pump()
        Dim strText As String = IO.File.ReadAllText(IO.Directory.GetFiles(mstrFolder)(0))
        Assert.Contains("STOCK TRANSFER NOTE", strText)
        Assert.Contains("OP BRANCH", strText)
        Assert.Contains("MH12AB1234", strText)
        frm.Close()
    End Sub

    ''' <summary>Reverse STN: the transfer is marked reversed, its stock comes back and it leaves the list.</summary>
    <Fact>
    Public Sub OrderProcessSTN_Reverse_ReturnsStock()
        Ui.Login()
        SeedMasters()
        Dim strStn As String = Post("LOPBR", 20, "ST", "ST")
        ' Posting 20 took the batch from 100 to 80.
        Assert.Equal(80.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'OB1'")(0)(0)))
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessSTN", "Order Process(Stock Transfer)", "STN", "ST")
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        Assert.True(frm.BtnRev.Enabled)
        Ui.Answer("Yes")
        frm.BtnRev.PerformClick()
        Ui.Pump()
        ' Status "C" marks the transfer as reversed, and the batch is back at 100.
        Assert.Equal("C", Rows("SELECT STATUS FROM SndDocument WHERE DOC_ID = ?", strStn)(0)(0))
        Assert.Equal(100.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'OB1'")(0)(0)))
        Assert.Contains("Reverse Completed Successfully", Ui.Messages)
        ' Viewing again leaves only the header row, because the reversed transfer is no longer
        ' listed.
        frm.CmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(1, frm.FgrInvoice.Rows)
        frm.Close()
    End Sub

    ''' <summary>The attach dialog as order processing opens it (AttachDoc): a receipt of the customer is attached to the invoice.</summary>
    <Fact>
    Public Sub Attach_ReceiptToInvoice_RecordsMatching()
        Ui.Login()
        SeedMasters()
        Dim strInv As String = Post("OPC01", 10)
        ' A receipt of 50 (type BR) for the same customer, with its ledger credit in SndTransact,
        ' is what the dialog offers to attach.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS) VALUES ('HDOF/BR/OP0001', 'C01', 'HDOF', 'L01', 'BR', 1, '1', ?, 'OPC01', 50, 'A')", CDate(gStrLoginDate))
        Exec("INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT) VALUES ('HDOF/BR/OP0001', 1, 'C01', 'HDOF', 'L01', 'OPC01', ?, 0, 50)", CDate(gStrLoginDate))
        Dim frm As New FrmAttach
        frm.ViewArap = False
        frm.CallArapTrasaction = "AT"
        ' The line of business is taken as the four characters of the invoice id starting at the
        ' ninth.
        frm.AccLobID = Mid(strInv, 9, 4)
        frm.AccountID = "OPC01"
        frm.AccountName = "OP MEDICALS"
        ' 112 is the invoice amount for a quantity of 10.
        frm.AccAmount = 112
        frm.CallArapFromAmtOrDeduc = "Amount"
        frm.InvDocId = strInv
        frm.InvDocDate = CDate(gStrLoginDate)
        frm.LblAccountname.Text = "OP MEDICALS"
        frm.LblAmt.Text = "112"
        frm.Show()
        Ui.Pump()
        Dim intRow As Integer = -1
        ' Column 4 holds each listed document's id. Row 0 is the header, so the search starts at
        ' row 1.
        For i As Integer = 1 To frm.flxArap.Rows - 1
            If frm.flxArap.TextMatrix(i, 4) = "HDOF/BR/OP0001" Then intRow = i
        Next
        Assert.True(intRow > 0, "the receipt is listed")
        ' Column 22 is the tick and column 21 the amount taken from that receipt, here all of its
        ' 50.
        frm.flxArap.TextMatrix(intRow, 22) = "Y"
        frm.flxArap.TextMatrix(intRow, 21) = "50"
        frm.CmdOK.PerformClick()
        Ui.Pump()
        ' The match is one SndArap row keyed by the invoice as TRANSACT_ID, with the receipt as
        ' CR_ID and 50 as the amount.
        Dim dr As DataRowCollection = Rows("SELECT DR_ID, CR_ID, AMOUNT FROM SndArap WHERE TRANSACT_ID = ?", strInv)
        Assert.Equal(1, dr.Count)
        Assert.Equal("HDOF/BR/OP0001", dr(0)("CR_ID"))
        Assert.Equal(50.0, CDbl(dr(0)("AMOUNT")))
        ' The business service's own check must also see the invoice as attached.
        Assert.True(New BusServices.bsOrderProcess().IsAttached(strInv, "INV", New BusServices.WsOrdProcess.OrdProcPar))
    End Sub

    ''' <summary>The attach dialog set up as AttachDoc sets it up, on the customer's invoice.</summary>
    Private Shared Function NewAttach(ByVal strInv As String, ByVal dblAmt As Double) As FrmAttach
        Dim frm As New FrmAttach
        frm.ViewArap = False
        frm.CallArapTrasaction = "AT"
        frm.AccLobID = Mid(strInv, 9, 4)
        frm.AccountID = "OPC01"
        frm.AccountName = "OP MEDICALS"
        frm.AccAmount = dblAmt
        frm.CallArapFromAmtOrDeduc = "Amount"
        frm.InvDocId = strInv
        frm.InvDocDate = CDate(gStrLoginDate)
        frm.LblAccountname.Text = "OP MEDICALS"
        ' The Double amount is converted to the label's text by Visual Basic's implicit
        ' conversion.
        frm.LblAmt.Text = dblAmt
        Return frm
    End Function

    ''' <summary>A receipt of the customer (ledger credit) of the amount, dated the given days after the login date.</summary>
    Private Shared Sub SeedReceipt(ByVal strNo As String, ByVal dblAmt As Double, Optional ByVal intDays As Integer = 0)
        ' The id is "HDOF/BR/OP000" followed by strNo, so "1" gives HDOF/BR/OP0001 with DOC_NO 1.
        ' The document and its ledger credit share the date intDays after login.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS) VALUES (?, 'C01', 'HDOF', 'L01', 'BR', ?, ?, ?, 'OPC01', ?, 'A')", "HDOF/BR/OP000" & strNo, CInt(strNo), strNo, CDate(gStrLoginDate).AddDays(intDays), dblAmt)
        Exec("INSERT INTO SndTransact (TRANSACT_ID, SEQ_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, DOC_DATE, DR_AMT, CR_AMT) VALUES (?, 1, 'C01', 'HDOF', 'L01', 'OPC01', ?, 0, ?)", "HDOF/BR/OP000" & strNo, CDate(gStrLoginDate).AddDays(intDays), dblAmt)
    End Sub

    ''' <summary>The grid row of the document (-1 when it is not listed).</summary>
    Private Shared Function GridRow(ByVal frm As FrmAttach, ByVal strDocId As String) As Integer
        For i As Integer = 1 To frm.flxArap.Rows - 1
            ' The first row whose column 4 matches is returned; row 0 is the header and is
            ' skipped.
            If frm.flxArap.TextMatrix(i, 4) = strDocId Then Return i
        Next
        Return -1
    End Function

    ''' <summary>The attach dialog opened again on an invoice that a receipt now settles in full lists nothing: no blank row to tick.</summary>
    <Fact>
    Public Sub Attach_SettledInvoice_ListsNoRow()
        Ui.Login()
        SeedMasters()
        Dim strInv As String = Post("OPC01", 10)
        ' A receipt of 112 equals the invoice amount, so attaching all of it settles the invoice.
        SeedReceipt("1", 112)
        Dim frm As FrmAttach = NewAttach(strInv, 112)
        frm.Show()
        Ui.Pump()
        Dim intRow As Integer = GridRow(frm, "HDOF/BR/OP0001")
        frm.flxArap.TextMatrix(intRow, 22) = "Y"
        frm.flxArap.TextMatrix(intRow, 21) = "112"
        frm.CmdOK.PerformClick()
        Ui.Pump()
        Assert.Equal(112.0, CDbl(Rows("SELECT SUM(AMOUNT) FROM SndArap WHERE TRANSACT_ID = ?", strInv)(0)(0)))
        ' A fresh dialog on the same, now settled, invoice.
        frm = NewAttach(strInv, 112)
        frm.Show()
        Ui.Pump()
        ' Only the header row remains and the grid is disabled, so nothing can be ticked.
        Assert.Equal(1, frm.flxArap.Rows)
        Assert.False(frm.flxArap.Enabled)
        frm.Close()
    End Sub

    ''' <summary>
    ''' The attach dialog shown again after OK lists the documents it holds, each in its own row, with
    ''' the invoice's own row hidden, and a receipt ticked then is the one attached.
    ''' </summary>
    <Fact>
    Public Sub Attach_ShownAgain_ListsEachHeldDocumentAndAttachesTheTickedOne()
        Ui.Login()
        SeedMasters()
        Dim strInv As String = Post("OPC01", 10)
        SeedReceipt("1", 50)
        ' Two receipts, 50 on the login date and 30 one day later.
        SeedReceipt("2", 30, 1)
        Dim frm As FrmAttach = NewAttach(strInv, 112)
        ' The team of the documents, as the held rows record it.
        frm.AccLobID = "L01"
        ' ShowDialog blocks until the dialog closes, so the actions are registered beforehand and
        ' run when it appears. This first pass attaches 30 from receipt 2.
        Ui.WhenShown(Of FrmAttach)(Sub(d)
                                       Dim intRow As Integer = GridRow(d, "HDOF/BR/OP0002")
                                       d.flxArap.TextMatrix(intRow, 22) = "Y"
                                       d.flxArap.TextMatrix(intRow, 21) = "30"
                                       d.CmdOK.PerformClick()
                                   End Sub)
        frm.ShowDialog()
        Ui.Pump()
        Dim lstListed As New List(Of String)
        Dim lstHidden As New List(Of String)
        ' The second pass records every listed id and those in rows of height 0. It then moves the
        ' tick from receipt 2 to receipt 1 with 50.
        Ui.WhenShown(Of FrmAttach)(Sub(d)
                                       For i As Integer = 1 To d.flxArap.Rows - 1
                                           lstListed.Add(d.flxArap.TextMatrix(i, 4))
                                           If d.flxArap.RowHeight(i) = 0 Then lstHidden.Add(d.flxArap.TextMatrix(i, 4))
                                       Next
                                       Dim intRow As Integer = GridRow(d, "HDOF/BR/OP0002")
                                       d.flxArap.TextMatrix(intRow, 22) = ""
                                       d.flxArap.TextMatrix(intRow, 21) = ""
                                       intRow = GridRow(d, "HDOF/BR/OP0001")
                                       d.flxArap.TextMatrix(intRow, 22) = "Y"
                                       d.flxArap.TextMatrix(intRow, 21) = "50"
                                       d.CmdOK.PerformClick()
                                   End Sub)
        frm.ShowDialog()
        Ui.Pump()
        ' The ids are sorted because the grid order is not checked; the invoice's own row is
        ' listed alongside both receipts.
        Assert.Equal(New String() {"HDOF/BR/OP0001", "HDOF/BR/OP0002", strInv}, lstListed.OrderBy(Function(x) x).ToArray())
        Assert.Equal(New String() {strInv}, lstHidden.ToArray())
        Assert.Equal(50.0, CDbl(Rows("SELECT IFNULL(SUM(AMOUNT), 0) FROM SndArap WHERE TRANSACT_ID = ? AND CR_ID = 'HDOF/BR/OP0001'", strInv)(0)(0)))
        ' After its tick is cleared, receipt 2 still holds its earlier 30, so both 50 and 30 end
        ' up recorded against the invoice.
        Assert.Equal(30.0, CDbl(Rows("SELECT IFNULL(SUM(AMOUNT), 0) FROM SndArap WHERE TRANSACT_ID = ? AND CR_ID = 'HDOF/BR/OP0002'", strInv)(0)(0)))
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
        frm.Dispose()
    End Sub

    ''' <summary>While the bank details panel is open, the invoice group stays disabled, so no other row can be chosen for its OK.</summary>
    <Fact>
    Public Sub OrderProcessSTN_BankDetailsOpen_GroupStaysDisabled()
        Ui.Login()
        SeedMasters()
        Post("LOPBR", 20, "ST", "ST")
        Dim frm As FrmOrderProcess = OpenAndView("mnuOrderProcessSTN", "Order Process(Stock Transfer)", "STN", "ST")
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        ' Bank details are opened for the selected transfer row.
        frm.BtnBankDtl.PerformClick()
        Ui.Pump()
        Assert.True(frm.PanelBankDtl.Visible)
        ' The disabled group stops another row from being chosen while the panel is open.
        Assert.False(frm.Grp.Enabled)
        frm.Close()
    End Sub

    ''' <summary>Opened from the main window (MdiParent set), an invoice listed and a tax discount typed, then closed: the main window goes on and opens the next form.</summary>
    <Fact>
    Public Sub OrderProcessINV_ClosedInMainWindow_MainWindowGoesOn()
        Ui.Login()
        SeedMasters()
        Post("OPC01", 10)
        ' A real main window makes the form an MDI child, as in use.
        Dim mdi As New FrmMDI()
        mdi.Show()
        Ui.Pump()
        mdi.mnuOrderProcessINV.PerformClick()
        Ui.Pump()
        ' Single also checks that the menu opened exactly one child.
        Dim frm As FrmOrderProcess = CType(mdi.MdiChildren.Single(), FrmOrderProcess)
        Assert.Equal("Order Process(Invoice)", frm.Text)
        Ui.Pick(frm.CmbLob, "PHARMA")
        Leave(frm.CmbLob)
        Ui.Pick(frm.cmbCustType, "OP STOCKIST")
        Ui.Pick(frm.CmbCustName, "OP MEDICALS")
        frm.CmdView.PerformClick()
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        ' Focus goes into the discount field before typing, so the form closes with an edited
        ' field still focused.
        frm.txtCSTDiscount.Focus()
        frm.txtCSTDiscount.Text = "5"
        frm.Close()
        Ui.Pump()
        ' No child is left and the menu item is enabled again, and the next click opens a new
        ' form.
        Assert.Empty(mdi.MdiChildren)
        Assert.True(mdi.mnuOrderProcessINV.Enabled)
        mdi.mnuOrderProcessINV.PerformClick()
        Ui.Pump()
        Assert.Equal("Order Process(Invoice)", mdi.MdiChildren.Single().Text)
        mdi.Dispose()
    End Sub

    ''' <summary>Clicks the main window's menu item (its FrmMDI handler opens the form) and lists the customer's (or branch's) documents.</summary>
    Private Shared Function OpenFromMenu(ByVal strMnu As String, ByVal strCust As String) As FrmOrderProcess
        Dim mdi As New FrmMDI()
        mdi.Show()
        Ui.Pump()
        ' The menu item is found by name as a FrmMDI property, public or not, and clicked as a
        ' MenuItem.
        CType(GetType(FrmMDI).GetProperty(strMnu, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(mdi), MenuItem).PerformClick()
        Ui.Pump()
        Dim frm As FrmOrderProcess = CType(mdi.MdiChildren.Single(), FrmOrderProcess)
        Ui.Pick(frm.CmbLob, "PHARMA")
        Leave(frm.CmbLob)
        ' The branch is picked directly, with no customer type first.
        If strCust <> "OP BRANCH" Then Ui.Pick(frm.cmbCustType, "OP STOCKIST")
        Ui.Pick(frm.CmbCustName, strCust)
        frm.CmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Types LR number, date, packages (and vehicle) on the current row and saves them.</summary>
    Private Shared Sub SaveLr(ByVal frm As FrmOrderProcess, ByVal strLr As String)
        CType(GetType(FrmOrderProcess).GetField("_TxtLrNo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), TextBox).Text = strLr
        frm.DtpLr.Checked = True
        frm.DtpLr.Value = CDate(gStrLoginDate)
        Leave(frm.DtpLr)
        frm.TxtShiper.Text = "4"
        Leave(frm.TxtShiper)
        ' The vehicle number ends with the LR text's length, so "T-GS" gives "MH31CD4".
        frm.TxtVehicleNo.Text = "MH31CD" & strLr.Length
        Ui.Pick(frm.CmbTransport, "OP ROADWAYS")
        Ui.Answer("Yes")
        frm.BtnSave.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>The invoice kinds (stockist, retailer, invoice, no tax, cash memo): each lists only the invoices of its sub type and saves the LR of one.</summary>
    <Theory>
    <InlineData("mnuOrderProcessStockistInv", "02", "Order Process(Stockist Invoice)")>
    <InlineData("mnuOrderProcessRetailorInv", "01", "Order Process(Retailor Invoice)")>
    <InlineData("mnuIN", "IN", "Order Process(Invoice)")>
    <InlineData("mnuNoTaxSalesOrderProcess", "NT", "Order Process (No Tax Invoice)")>
    <InlineData("mnuCMOrderProcess", "IC", "Order Process(Invoice-CashMemo)")>
    Public Sub OrderProcess_InvoiceKind_ListsItsOwnAndSavesLr(ByVal strMnu As String, ByVal strSub As String, ByVal strCaption As String)
        Ui.Login()
        SeedMasters()
        ' The second invoice has a different sub type: "02" pairs with "01", and every other kind
        ' pairs with "02".
        Dim strInv As String = Post("OPC01", 10, "IN", strSub)
        Post("OPC01", 5, "IN", If(strSub = "02", "01", "02"))
        Dim frm As FrmOrderProcess = OpenFromMenu(strMnu, "OP MEDICALS")
        Assert.Equal(strCaption, frm.Text)
        ' The header plus the kind's own invoice only.
        Assert.Equal(2, frm.FgrInvoice.Rows)
        Assert.Equal(strInv, frm.FgrInvoice.TextMatrix(1, 0))
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        SaveLr(frm, "LR-" & strSub)
        Assert.Equal("LR-" & strSub, Rows("SELECT LR_NO FROM SndDocDispatch WHERE DOC_ID = ?", strInv)(0)(0))
        ' Disposing the main window also closes its child form.
        frm.MdiParent.Dispose()
    End Sub

    ''' <summary>Order Process (Retail Invoice): a retail invoice is listed with nothing to edit on its row, and prints.</summary>
    <Fact>
    Public Sub OrderProcessRT_ListsWithoutEditorsAndPrints()
        Ui.Login()
        SeedMasters()
        Dim strInv As String = Post("OPC01", 7, "IN", "RT")
        Dim frm As FrmOrderProcess = OpenFromMenu("mnuRetailOrderProcess", "OP MEDICALS")
        Assert.Equal("Order Process (Retail Invoice)", frm.Text)
        Assert.Equal(strInv, frm.FgrInvoice.TextMatrix(1, 0))
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        ' For retail invoices the packages and discount fields stay hidden.
        Assert.False(frm.TxtShiper.Visible)
        Assert.False(frm.txtCSTDiscount.Visible)
        frm.FgrInvoice.TextMatrix(1, 34) = "Y"
        frm.CmdPrint.PerformClick()
        Ui.Pump()
        Dim strText As String = IO.File.ReadAllText(IO.Directory.GetFiles(mstrFolder)(0))
        Assert.Contains("OPCILLIN 250 CAP", strText)
        frm.MdiParent.Dispose()
    End Sub

    ''' <summary>The branch transfer kinds (STN, the same under Stock Transfer, non-scheduled STN): each lists its transfers to the branch and saves LR and vehicle.</summary>
    <Theory>
    <InlineData("mnuSTNOrderProcess", "GS", "Order Process(STN)")>
    <InlineData("mnuSTNGSOrderProcess", "GS", "Order Process(STN)")>
    <InlineData("mnuSTN01OrderProcess", "G1", "Order Process(Non-Scheduled STN)")>
    Public Sub OrderProcess_TransferKind_ListsAndSavesLrAndVehicle(ByVal strMnu As String, ByVal strSub As String, ByVal strCaption As String)
        Ui.Login()
        SeedMasters()
        Dim strStn As String = Post("LOPBR", 12, "ST", strSub)
        ' The other transfer swaps the sub type, GS with G1, so each kind must list only its own.
        Post("LOPBR", 3, "ST", If(strSub = "GS", "G1", "GS"))
        Dim frm As FrmOrderProcess = OpenFromMenu(strMnu, "OP BRANCH")
        Assert.Equal(strCaption, frm.Text)
        Assert.Equal(2, frm.FgrInvoice.Rows)
        Assert.Equal("OP BRANCH", frm.FgrInvoice.TextMatrix(1, 4))
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        SaveLr(frm, "T-" & strSub)
        Dim dr As DataRowCollection = Rows("SELECT LR_NO, VEHICLE_NO FROM SndDocDispatch WHERE DOC_ID = ?", strStn)
        Assert.Equal("T-" & strSub, dr(0)("LR_NO"))
        ' Both LR texts, "T-GS" and "T-G1", are four characters long, so each vehicle is
        ' "MH31CD4".
        Assert.Equal("MH31CD4", dr(0)("VEHICLE_NO"))
        frm.MdiParent.Dispose()
    End Sub

    ''' <summary>Order Process (Non Saleable STN): the transfer is reversed with a reason picked in the reversal panel; its stock comes back.</summary>
    <Fact>
    Public Sub OrderProcessGN_ReverseWithReason_ReturnsStock()
        Ui.Login()
        SeedMasters()
        ' A reason with SOURCE_ID "I" is seeded for the reversal panel to offer.
        Exec("INSERT INTO SndHoReason (REASON_ID, REASON_NAME, SOURCE_ID) VALUES ('OPR1', 'WRONG BRANCH', 'I')")
        Dim strStn As String = Post("LOPBR", 20, "ST", "GN")
        Dim frm As FrmOrderProcess = OpenFromMenu("mnuNSOrderProcess", "OP BRANCH")
        Assert.Equal("Order Process (Non Saleable STN)", frm.Text)
        Assert.Equal(strStn, frm.FgrInvoice.TextMatrix(1, 0))
        frm.FgrInvoice.Row = 1
        Ui.Pump()
        Ui.Answer("Yes")
        ' After "Yes", the reversal panel opens for a reason instead of reversing at once.
        frm.BtnRev.PerformClick()
        Ui.Pump()
        Assert.True(frm.grpReverseInvoice.Visible)
        Ui.Pick(frm.cmbReason, "WRONG BRANCH")
        ' "OK" answers the message raised when the panel's OK is clicked.
        Ui.Answer("OK")
        frm.cmdRevInvOK.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT STATUS, REMARKS FROM SndDocument WHERE DOC_ID = ?", strStn)
        Assert.Equal("C", dr(0)("STATUS"))
        ' The picked reason's id ends up in the transfer's remarks.
        Assert.Contains("OPR1", CStr(dr(0)("REMARKS")))
        Assert.Equal(100.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE BATCH_ID = 'OB1'")(0)(0)))
        frm.MdiParent.Dispose()
    End Sub

End Class

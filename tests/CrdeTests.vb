' xUnit tests that drive the credit and debit note form through its buttons and grid, then check
' the rows saved in the document, note header, note detail and ledger tables, and the printed
' text. Each test opens the form through OpenCrde with a reason ID, a credit or debit flag, a menu
' item and a caption, which together choose the kind of note built. PriceNote chains the common
' steps: Add, product, revised amount, View, and a pick of the first line. Picking a line
' double-clicks the grid, and the form shows the billing dialog modally, so a timer from
' OkBillingWhenShown must be running before PickLine and be stopped after it. Each test seeds its
' own invoices after the constructor has run.
Imports CALDEMEX

''' <summary>Credit and debit notes against invoices (FrmCRDE): each job as its FrmMDI handler opens it.</summary>
<Collection("UI")>
Public Class CrdeTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every Fact, so this constructor runs before
    ''' each test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    Private Shared Sub SeedInvoice()
        Ui.SeedInvoice("CRC01", "CRDE TEST CHEMISTS", 81)
    End Sub

    ''' <summary>
    ''' The fields are assigned before Show, so the form has its reason, note kind, request flag and
    ''' menu item from the moment it is first shown. Callers then press cmdAdd or cmdFind on the
    ''' returned form, which is still open, and close it themselves.
    ''' </summary>
    Friend Shared Function OpenCrde(ByVal strReason As String, ByVal blnCN As Boolean, ByVal strMnu As String, ByVal strText As String, Optional ByVal blnRequest As Boolean = False) As FrmCRDE
        Dim frm As New FrmCRDE
        frm.gstrCDReasonType = strReason
        frm.gblnCN = blnCN
        frm.gblnCNDNRequest = blnRequest
        frm.strMnuItem = strMnu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Presses OK in the billing dialog each time it is shown (modally, by a double-click on the grid).</summary>
    Friend Shared Function OkBillingWhenShown() As Timer
        ' A Windows Forms timer raises Tick on the UI thread through the message loop. That loop
        ' keeps running inside the modal dialog's own loop, so a tick can press OK while the grid
        ' double-click is still blocked.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms
                                     ' Only a visible FrmBilling is clicked, and Exit Sub leaves
                                     ' after the first one, so each tick presses at most one OK.
                                     If TypeOf frm Is FrmBilling AndAlso frm.Visible Then
                                         CType(frm, FrmBilling).CmdOK.PerformClick()
                                         Exit Sub
                                     End If
                                 Next
                             End Sub
        ' The timer is returned running. Callers stop it right after their pick, or it would go on
        ' pressing OK on every later billing dialog.
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>Double-clicks the Y/N column of a grid row, as the user picks a line for the note.</summary>
    Friend Shared Sub PickLine(ByVal frm As FrmCRDE, ByVal intRow As Integer, Optional ByVal intCol As Integer = 49)
        ' Row and Col set the current cell, and RowSel and ColSel collapse the selection to that
        ' same cell. The double-click then lands on one cell of the chosen row; the default of 49
        ' is the Y/N column that later asserts expect to read "Y".
        frm.flxCNDN.Row = intRow
        frm.flxCNDN.Col = intCol
        frm.flxCNDN.RowSel = intRow
        frm.flxCNDN.ColSel = intCol
        ' The double-click returns only after the modal billing dialog has closed, which is why
        ' the timer has to be started before this call.
        DoubleClick(frm.flxCNDN)
        Ui.Pump()
    End Sub

    ''' <summary>Clicks the first note of the find list, which lists the notes (its table OpenCD, not the DataSet's node).</summary>
    Private Shared Sub OpenFirstFound(ByVal frm As FrmCRDE)
        ' Failing here stops the test early if the grid is bound elsewhere, so that row 0 below is
        ' the first note.
        Assert.Equal("OpenCD", frm.dgView.DataMember)
        ' Row 0 is made current, then OnClick is raised so that the form's click handler loads
        ' that note into the edit grid and the text boxes.
        frm.dgView.CurrentRowIndex = 0
        Raise(frm.dgView, "OnClick")
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub PriceOverchargeCreditNoteIsSavedAndFoundAgain()
        LoginAtDepot()
        SeedInvoice()
        ' Reason C000002 with menu mnuCNPO and the credit flag; the request tests reuse the same
        ' reason with mnuCNPORequest.
        Dim frm As FrmCRDE = OpenCrde("C000002", True, "mnuCNPO", "Credit Note(Price Overcharge)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' After Add, txtDocNo reads "New"; the note gets its number when it is saved.
        Assert.Equal("New", frm.txtDocNo.Text)
        Ui.Pick(frm.cmbRga, "PARACETAMOL 500MG TAB")
        ' The revised price is 35, against the invoiced 40.
        frm.txtAmount.Text = "35"
        frm.txtRefNo.Text = "PO-REF-1"
        frm.txtRemark.Text = "Billed at 40 instead of 35"
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' With one seeded invoice the grid has 3 rows; the debit test with two invoices has 4, so
        ' each invoice line adds one row to two fixed ones. The second argument is shown only if
        ' the check fails.
        Assert.True(frm.flxCNDN.Rows = 3, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("PNDP/IN/000081", frm.flxCNDN.get_TextMatrix(1, 3))
        ' Column 26 holds the difference per unit, 40 - 35 = 5; the special price test shows 10
        ' there for 40 - 30.
        Assert.Equal("5", frm.flxCNDN.get_TextMatrix(1, 26))
        Dim tmr As Timer = OkBillingWhenShown()
        PickLine(frm, 1)
        tmr.Stop()
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 49) = "Y", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' 10 x 5 = 50 + GST 12% = 56
        Assert.Equal(56.0, Val(frm.flxCNDN.get_TextMatrix(1, 50)))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The header is joined to its document by DOC_ID and filtered to the seeded customer.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.USER_DOC_NO, D.DOC_AMT, D.DOC_TYPE, H.REASON_ID, H.AMOUNT, H.REF_NO, H.APPROVAL_STATUS FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE D.ACC_ID = 'CRC01'")
        ' On failure, every document is listed as DOC_ID, ACC_ID and DOC_TYPE joined with the SQL
        ' || operator, to show what the save wrote instead.
        Assert.True(dr.Count = 1, dr.Count & ": " & String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text & String.Join(",", Rows("SELECT DOC_ID || ACC_ID || DOC_TYPE FROM SndDocument").Cast(Of DataRow).Select(Function(x) CStr(x(0)))))
        Assert.Equal("CRNT", dr(0)("DOC_TYPE"))
        Assert.Equal(56.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal("C000002", dr(0)("REASON_ID"))
        ' The header AMOUNT keeps the typed revised price of 35, while DOC_AMT keeps the note
        ' value of 56.
        Assert.Equal(35.0, CDbl(dr(0)("AMOUNT")))
        Assert.Equal("PO-REF-1", dr(0)("REF_NO"))
        Dim strDocId As String = CStr(dr(0)("DOC_ID"))
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Saved Successfully"))
        Dim drLine As DataRowCollection = Rows("SELECT INV_ID, PROD_ID, BATCH_ID, QTY, PRICE, DOC_VALUE FROM SndCNDNDetail WHERE DOC_ID = ?", strDocId)
        Assert.Equal(1, drLine.Count)
        Assert.Equal("PNDP/IN/000081", drLine(0)("INV_ID"))
        ' The detail PRICE keeps the invoiced 40, not the revised 35.
        Assert.Equal(40.0, CDbl(drLine(0)("PRICE")))
        ' The ledger row uses the note's DOC_ID as TRANSACT_ID. A credit note fills CR_AMT, and
        ' the debit test reads DR_AMT instead.
        Assert.Equal(56.0, CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'CRC01'", strDocId)(0)(0)))
        Assert.True(Rows("SELECT * FROM SndDocElement WHERE DOC_ID = ?", strDocId).Count > 0)

        ' Find it again: the list shows the note, a click shows its line.
        frm.cmdFind.PerformClick()
        Ui.Pump()
        ' Two rows: the header plus the one note found. Column 8 then shows the revised price.
        Assert.True(frm.flxFind.Rows = 2, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(CStr(dr(0)("USER_DOC_NO")), frm.flxFind.get_TextMatrix(1, 3))
        Assert.Equal("35", frm.flxFind.get_TextMatrix(1, 8))
        OpenFirstFound(frm)
        ' Opening the found note puts its saved USER_DOC_NO back in txtDocNo, along with its
        ' reference.
        Assert.True(frm.txtDocNo.Text = CStr(dr(0)("USER_DOC_NO")), String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("PO-REF-1", frm.txtRefNo.Text)
        ' The reopened line keeps the seeded batch PB001 and the difference of 5.
        Assert.Equal("PB001", frm.flxCNDN.get_TextMatrix(1, 10))
        Assert.Equal("5", frm.flxCNDN.get_TextMatrix(1, 26))
        frm.Close()
    End Sub

    ''' <summary>Add, product and revised price, View, pick line 1 in the billing dialog; returns the form.</summary>
    Friend Shared Function PriceNote(ByVal strReason As String, ByVal blnCN As Boolean, ByVal strMnu As String, ByVal strText As String, ByVal strPrice As String, Optional ByVal blnRequest As Boolean = False) As FrmCRDE
        Dim frm As FrmCRDE = OpenCrde(strReason, blnCN, strMnu, strText, blnRequest)
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbRga, "PARACETAMOL 500MG TAB")
        frm.txtAmount.Text = strPrice
        frm.cmdView.PerformClick()
        Ui.Pump()
        Dim tmr As Timer = OkBillingWhenShown()
        PickLine(frm, 1)
        tmr.Stop()
        Return frm
    End Function

    <Fact>
    Public Sub PriceUnderchargeDebitNoteDebitsTheCustomer()
        LoginAtDepot()
        SeedInvoice()
        ' The fourth argument 44 gives invoice 82 the value 440 used by the scheme test. It is
        ' still below the revised 45, so its line is listed as well.
        Ui.SeedInvoice("CRC02", "SECOND CHEMISTS", 82, 44)
        Dim frm As FrmCRDE = PriceNote("D000002", False, "mnuDNPU", "Debit Note(Price Undercharge)", "45")
        ' Both invoices are below 45; the first line (invoice 81 at 40) is picked: 10 x 5 + 12% = 56.
        Assert.True(frm.flxCNDN.Rows = 4, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("5", frm.flxCNDN.get_TextMatrix(1, 26))
        Assert.Equal("Y", frm.flxCNDN.get_TextMatrix(1, 49))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Both customers are in the filter, so a note saved by mistake for CRC02 would also be
        ' counted; exactly one is expected, for the picked line.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, H.REASON_ID FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE D.ACC_ID IN ('CRC01', 'CRC02')")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("DBNT", dr(0)("DOC_TYPE"))
        Assert.Equal("D000002", dr(0)("REASON_ID"))
        Assert.Equal(56.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal(56.0, CDbl(Rows("SELECT DR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'CRC01'", dr(0)("DOC_ID"))(0)(0)))
        ' Found and picked, it prints on the DOS printer.
        Ui.NewPrintFolder()
        frm.cmdFind.PerformClick()
        Ui.Pump()
        OpenFirstFound(frm)
        ' The note is printed after Find has opened it, so the print comes from the reopened note
        ' and not from the save.
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        Dim strText As String = Ui.Printed()
        ' [\s\S]* matches across line breaks; the note is printed as Note No 1 for the first
        ' customer.
        Assert.Matches("DEBIT NOTE[\s\S]*Debited To  : CRDE TEST CHEMISTS\s+Note No\s+: 1\s", strText)
        Assert.Matches("1 PARACETAMOL 500MG TAB PB001 \(Invoice 81\)\s+.*\s56\.00", strText)
        Assert.Matches("Net Amount\s+:\s+56\.00", strText)
        ' Cleared, the form has no note to print: its message, and nothing printed.
        frm.CmdCancel.PerformClick()
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        Assert.Contains("No Debit Note Selected For Print", Ui.Messages)
        Assert.Equal("", Ui.Printed())
        frm.Close()
    End Sub

    <Fact>
    Public Sub TwoCreditNotesPrintRightAfterTheirSaveAndWhenTickedInTheList()
        LoginAtDepot()
        SeedInvoice()
        ' Invoice 82 is seeded without the price argument, and each of the two notes nets 56.
        Ui.SeedInvoice("CRC02", "SECOND CHEMISTS", 82)
        Ui.NewPrintFolder()
        Dim frm As FrmCRDE = PriceNote("C000002", True, "mnuCNPO", "Credit Note(Price Overcharge)", "35")
        Dim tmr As Timer = OkBillingWhenShown()
        ' PriceNote has already picked row 1 and stopped its own timer, so row 2 needs a new one.
        PickLine(frm, 2)
        tmr.Stop()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' A single save writes one note per customer, and the message lists both numbers.
        Assert.Contains("Credit Note No(s). PNDP/1, PNDP/2 Saved Successfully.", Ui.Messages)
        ' With no Find between save and print, both notes just saved are printed, in number order.
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        Dim strText As String = Ui.Printed()
        Assert.Matches("Credited To : CRDE TEST CHEMISTS\s+Note No\s+: 1\s[\s\S]*\(Invoice 81\)[\s\S]*Credited To : SECOND CHEMISTS\s+Note No\s+: 2\s[\s\S]*\(Invoice 82\)", strText)
        Assert.Matches("Net Amount\s+:\s+56\.00[\s\S]*Net Amount\s+:\s+56\.00", strText)
        ' Listed by Find, the note ticked in the Print column prints alone.
        frm.cmdFind.PerformClick()
        Ui.Pump()
        ' The row of note 2 is found in the grid's bound OpenCD table and its Print column set to
        ' "Y". If no row matches, the index (0) throws.
        CType(frm.dgView.DataSource, DataSet).Tables("OpenCD").Select("USER_DOC_NO = '2'")(0)("Print") = "Y"
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        strText = Ui.Printed()
        Assert.Contains("SECOND CHEMISTS", strText)
        Assert.DoesNotContain("CRDE TEST CHEMISTS", strText)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceOverchargeRequestWaitsForApprovalAndIsNotRaisedTwice()
        LoginAtDepot()
        SeedInvoice()
        ' Request flag on, with a revised price of 36.
        Dim frm As FrmCRDE = PriceNote("C000002", True, "mnuCNPORequest", "Credit Note(Price Overcharged Request)", "36", True)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, H.APPROVAL_STATUS, A.APPROVAL_STATUS AS PENDING FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID JOIN SndCNDNApprovalData A ON A.DOC_ID = D.DOC_ID WHERE H.ACC_ID = 'CRC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("CNRQ", dr(0)("DOC_TYPE"))
        ' The value is 10 x (40 - 36) = 40, plus 12% GST = 44.8, saved as 45.
        Assert.Equal(45.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal("N", dr(0)("APPROVAL_STATUS"))
        Assert.Equal("N", dr(0)("PENDING"))
        ' A pending request writes no ledger row; the approval test shows the credit appearing
        ' only after approval.
        Assert.Equal(0, Rows("SELECT * FROM SndTransact WHERE TRANSACT_ID = ?", dr(0)("DOC_ID")).Count)
        frm.Close()

        ' A second request for the same invoice line is refused while the first is pending.
        frm = PriceNote("C000002", True, "mnuCNPORequest", "Credit Note(Price Overcharged Request)", "36", True)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The refusal names the invoice already under request.
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Already Request For Invoice No : PNDP/81"))
        ' The count of CNRQ documents stays at one.
        Assert.Equal(1, Rows("SELECT * FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE H.ACC_ID = 'CRC01' AND D.DOC_TYPE = 'CNRQ'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BlankProductShowsTheFormsMessageAndSavesNothing()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDE = OpenCrde("C000002", True, "mnuCNPO", "Credit Note(Price Overcharge)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' View is pressed with no product picked.
        frm.txtAmount.Text = "35"
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Contains(" Invalid Product. ", Ui.Messages)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The save after the refusal writes no credit note.
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE ACC_ID = 'CRC01' AND DOC_TYPE = 'CRNT'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub SalesTaxOverchargeCreditNoteCreditsTheTaxDifference()
        LoginAtDepot()
        SeedInvoice()
        ' Reason C000003 with an amount of "5": here the amount is the correct tax rate, not a
        ' price.
        Dim frm As FrmCRDE = PriceNote("C000003", True, "mnuCNSTO", "Credit Note(Sales Tax Overcharge)", "5")
        ' GST charged at 12% instead of 5% on 400: 48 - 20 = 28.
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 49) = "Y", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(28.0, Val(frm.flxCNDN.get_TextMatrix(1, 50)))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, H.REASON_ID, H.AMOUNT FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE D.ACC_ID = 'CRC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("CRNT", dr(0)("DOC_TYPE"))
        Assert.Equal(28.0, CDbl(dr(0)("DOC_AMT")))
        ' The header AMOUNT keeps the rate of 5; the find list shows it in column 9, not in column
        ' 8.
        Assert.Equal(5.0, CDbl(dr(0)("AMOUNT")))
        frm.cmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal("5", frm.flxFind.get_TextMatrix(1, 9))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SalesTaxUnderchargeDebitNote()
        LoginAtDepot()
        SeedInvoice()
        ' An amount of 18 is the tax rate that should have been charged.
        Dim frm As FrmCRDE = PriceNote("D000003", False, "mnuDNSTU", "Debit Note(Sales Tax Undercharge)", "18")
        ' GST charged at 12% instead of 18% on 400: 72 - 48 = 24.
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 49) = "Y", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_TYPE, D.DOC_AMT FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE D.ACC_ID = 'CRC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("DBNT", dr(0)("DOC_TYPE"))
        Assert.Equal(24.0, CDbl(dr(0)("DOC_AMT")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub InterestDebitNoteOnAnOverdueInvoice()
        LoginAtDepot()
        SeedInvoice()
        ' Seeds a credit period of 30 days and an overdue interest rate of 18 for CRC01 at the
        ' depot.
        BusServices.Db.Execute("INSERT INTO SndCustLimit (ACC_ID, LOB_ID, LOC_ID, COM_ID, CUST_CREDIT_DAYS, OVERDUE_INTEREST) VALUES ('CRC01', 'L01', 'PNDP', 'C01', 30, 18)")
        Dim frm As FrmCRDE = OpenCrde("D000004", False, "mnuDNI", "Debit Note(Interest)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' The view window runs from 60 days before the login date up to the login date, and both
        ' pickers are checked so that their dates apply.
        Dim dtLogin As Date = BusServices.bsBilling.LoginDate(gStrLoginDate)
        frm.dtpFromDate.Value = dtLogin.AddDays(-60)
        frm.dtpFromDate.Checked = True
        frm.dtpRgadate.Value = dtLogin
        frm.dtpRgadate.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 3) = "PNDP/IN/000081", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' Column 45 holds the 33 overdue days, saved later as OVERDUE_DAYS.
        Assert.Equal("33", frm.flxCNDN.get_TextMatrix(1, 45))
        PickLine(frm, 1)
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 49) = "Y", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' 448 overdue 33 days at 18% = 7.29, with GST 18% (9 + 9) = 8.6
        Dim dblInterest As Double = Val(frm.flxCNDN.get_TextMatrix(1, 52))
        ' The interest total is read from column 52, not 50, and InRange allows for rounding.
        Assert.InRange(dblInterest, 8.55, 8.65)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, X.INV_ID, X.OVERDUE_DAYS FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID JOIN SndCNDNDetail X ON X.DOC_ID = D.DOC_ID WHERE D.ACC_ID = 'CRC01' AND H.REASON_ID = 'D000004'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("DBNT", dr(0)("DOC_TYPE"))
        ' The saved amount, rounded to two places, equals the figure shown in the grid.
        Assert.Equal(dblInterest, Math.Round(CDbl(dr(0)("DOC_AMT")), 2))
        Assert.Equal(33.0, CDbl(dr(0)("OVERDUE_DAYS")))
        ' The invoice is not offered again for interest.
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        frm.dtpFromDate.Value = dtLogin.AddDays(-60)
        frm.dtpFromDate.Checked = True
        frm.dtpRgadate.Value = dtLogin
        frm.dtpRgadate.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Invoice details not available"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SchemeDiscountCreditNoteForACustomer()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDE = OpenCrde("C000005", True, "mnuCNDiscount", "Credit Note(Scheme Discount)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' A customer is picked here; the amount of 10 is a discount percentage.
        Ui.Pick(frm.cmbCustomer, "CRDE TEST CHEMISTS")
        frm.txtAmount.Text = "10"
        frm.cmbDiscReason.SelectedValue = "W000001"
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 3) = "PNDP/IN/000081", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' Column 37 shows the 10 percent.
        Assert.Equal("10", frm.flxCNDN.get_TextMatrix(1, 37))
        Dim tmr As Timer = OkBillingWhenShown()
        PickLine(frm, 1)
        tmr.Stop()
        ' 10% of 400 = 40, with GST 12% = 44.8, rounded to 45.
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 49) = "Y", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_TYPE, D.DOC_AMT, H.AMOUNT, H.DISC_REASON_ID FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE D.ACC_ID = 'CRC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("CRNT", dr(0)("DOC_TYPE"))
        ' 44.8 is saved rounded to 45; the header keeps the 10 and the discount reason chosen in
        ' cmbDiscReason.
        Assert.Equal(45.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal(10.0, CDbl(dr(0)("AMOUNT")))
        Assert.Equal("W000001", dr(0)("DISC_REASON_ID"))
        frm.cmdFind.PerformClick()
        Ui.Pump()
        ' The find list shows the percentage in column 11.
        Assert.Equal("10", frm.flxFind.get_TextMatrix(1, 11))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SchemeDiscountCreditNotesOfTwoCustomersKeepTheirOwnValues()
        LoginAtDepot()
        SeedInvoice()
        Ui.SeedInvoice("CRC02", "SECOND CHEMISTS", 82, 44)
        Dim frm As FrmCRDE = OpenCrde("C000005", True, "mnuCNDiscount", "Credit Note(Scheme Discount)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' No customer is picked, so View lists the invoice lines of both seeded customers.
        frm.txtAmount.Text = "10"
        frm.cmbDiscReason.SelectedValue = "W000001"
        frm.cmdView.PerformClick()
        Ui.Pump()
        Dim tmr As Timer = OkBillingWhenShown()
        ' One timer covers both picks, since each may show the billing dialog.
        PickLine(frm, 1)
        PickLine(frm, 2)
        tmr.Stop()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' ORDER BY ACC_ID puts the CRC01 note first.
        Dim dr As DataRowCollection = Rows("SELECT D.ACC_ID, D.DOC_AMT FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID ORDER BY D.ACC_ID")
        Assert.True(dr.Count = 2, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' 10% of 400 and of 440, with GST 12%: 44.8 and 49.28, rounded.
        Assert.Equal(45.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal(49.0, CDbl(dr(1)("DOC_AMT")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub SalesReturnCreditNotesAreListedWithTheirReturn()
        LoginAtDepot()
        SeedInvoice()
        Dim dt As Date = BusServices.bsBilling.LoginDate(gStrLoginDate)
        ' Seeds credit note 51 for CRC01 directly, without using the form.
        BusServices.Db.Execute("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS) VALUES ('PNDP/CRNT/000051', 'C01', 'PNDP', 'L01', 'CRNT', 51, '51', ?, 'CRC01', 90, 'A')", dt)
        ' Sales return 7 points to that note through CN_DOC_ID.
        BusServices.Db.Execute("INSERT INTO SndRGA (DOC_ID, COM_ID, LOB_ID, LOC_ID, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, CN_DOC_ID, ADJ_STATUS) VALUES ('PNDP/RG/000007', 'C01', 'L01', 'PNDP', 'RG', 7, '7', ?, 'CRC01', 'PNDP/CRNT/000051', 'Y')", dt)
        ' The return line is on invoice 81: 2 units at 40 with tax 12.
        BusServices.Db.Execute("INSERT INTO SndRGADetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, MAIN_ID, OLD_INV_NO, QTY, PRICE, STAX_RATE) VALUES ('PNDP/RG/000007', 1, 'P00001', 'PB001', 'PNDP/IN/000081', '81', 2, 40, 12)")
        Dim frm As FrmCRDE = OpenCrde("C000004", True, "mnuCNRGA", "Credit Note(Sales Returns)")
        ' Add is disabled for this reason, so such notes can only be found.
        Assert.False(frm.cmdAdd.Enabled)
        frm.cmdFind.PerformClick()
        Ui.Pump()
        Assert.True(frm.flxFind.Rows = 2, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' The find list shows note 51 in column 3 and its return 7 in column 6.
        Assert.Equal("51", frm.flxFind.get_TextMatrix(1, 3))
        Assert.Equal("7", frm.flxFind.get_TextMatrix(1, 6))
        OpenFirstFound(frm)
        Assert.True(frm.txtDocNo.Text = "51", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' The reopened line shows the return's OLD_INV_NO 81 in column 1 and its QTY 2 in column
        ' 11.
        Assert.Equal("81", frm.flxCNDN.get_TextMatrix(1, 1))
        Assert.Equal("2", frm.flxCNDN.get_TextMatrix(1, 11))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceDifferenceCreditNoteAtASpecialPrice()
        LoginAtDepot()
        SeedInvoice()
        ' Reason C000017 with a customer picked and no amount typed; the special price is entered
        ' per line.
        Dim frm As FrmCRDE = OpenCrde("C000017", True, "mnuCNPriceDiff", "Credit Note(Price Difference)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbCustomer, "CRDE TEST CHEMISTS")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.True(frm.flxCNDN.get_TextMatrix(1, 3) = "PNDP/IN/000081", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' Row 1 is made current before typing, so the quantity and special price go to that row,
        ' and column 26 shows 40 - 30 = 10.
        frm.flxCNDN.Row = 1
        frm.txtAllocatedQty.Text = "10"
        frm.txtSpPrice.Text = "30"
        Assert.Equal("10", frm.flxCNDN.get_TextMatrix(1, 26))
        Dim tmr As Timer = OkBillingWhenShown()
        PickLine(frm, 1)
        tmr.Stop()
        ' 10 at (40 - 30) = 100, with GST 12% = 112.
        Assert.True(Val(frm.flxCNDN.get_TextMatrix(1, 50)) = 112, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_AMT, X.SP_PRICE, X.PRICE_DIFF, X.QTY FROM SndDocument D JOIN SndCNDNDetail X ON X.DOC_ID = D.DOC_ID WHERE D.ACC_ID = 'CRC01' AND D.DOC_TYPE = 'CRNT'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(112.0, CDbl(dr(0)("DOC_AMT")))
        ' The detail keeps the special price of 30 and the per-unit difference of 10.
        Assert.Equal(30.0, CDbl(dr(0)("SP_PRICE")))
        Assert.Equal(10.0, CDbl(dr(0)("PRICE_DIFF")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ADoctorPickedForAPriceDifferenceListsItsQuotations()
        LoginAtDepot()
        SeedInvoice()
        ' Seeds the doctor CRD01 as an institution account.
        Exec("INSERT INTO SndInstitution (ACC_ID, COM_ID, LOC_ID, ACC_CODE, ACC_NAME, STATUS) VALUES ('CRD01', 'C01', 'PNDP', 'CRD01', 'DR CRDE RAO', 'Y')")
        ' Seeds quotation Q-23 for CRC01 and CRD01 on the product, at 30.
        Exec("INSERT INTO SndHoInstPrice (COM_ID, LOC_ID, ACC_ID, INST_ID, REF_NO, PROD_ID, INST_PRICE) VALUES ('C01', 'PNDP', 'CRC01', 'CRD01', 'Q-23', 'P00001', 30)")
        Dim frm As FrmCRDE = OpenCrde("C000017", True, "mnuCNPriceDiff", "Credit Note(Price Difference)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbCustomer, "CRDE TEST CHEMISTS")
        frm.CmbDoctors.SelectedValue = "CRD01"
        Dim intMessages As Integer = Ui.Messages.Count
        ' Setting SelectedValue in code does not raise Validated, so it is raised explicitly to
        ' load the quotations.
        Raise(frm.CmbDoctors, "OnValidated")
        Ui.Pump()
        ' An unchanged message count means the validation showed no message.
        Assert.True(Ui.Messages.Count = intMessages, String.Join(" | ", Ui.Messages))
        ' Exactly the one seeded quotation is offered.
        Assert.Equal(1, frm.cmbRefNo.Items.Count)
        Assert.Equal("Q-23", frm.cmbRefNo.GetItemText(frm.cmbRefNo.Items(0)))
        frm.Close()
    End Sub

    ''' <summary>A request of FrmCRDE approved in FrmOrderApproval posts its note: the header and lines copied, the customer credited.</summary>
    <Fact>
    Public Sub ApprovedRequestPostsTheCreditNoteWithItsLines()
        LoginAtDepot()
        SeedInvoice()
        ' Raises a request the same way as the pending test, with a value of 45.
        Dim frm As FrmCRDE = PriceNote("C000002", True, "mnuCNPORequest", "Credit Note(Price Overcharged Request)", "36", True)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        frm.Close()
        ' The pending request is found by its status of N.
        Dim strReq As String = CStr(Rows("SELECT DOC_ID FROM SndCNDN WHERE ACC_ID = 'CRC01' AND APPROVAL_STATUS = 'N'")(0)(0))
        Dim frmApp As New FrmOrderApproval
        ' The approval form is set to credit and debit note documents before it is shown.
        frmApp.mstrDocType = "CNDN"
        frmApp.strMnuItem = "mnuCNDNApproval"
        frmApp.Text = "Approval(Credit/Debit Note)"
        frmApp.Show()
        Ui.Pump()
        ' A location is picked and Validated raised before View, as in the doctor test.
        Ui.Pick(frmApp.CmbLocation, "PUNE DEPOT")
        Raise(frmApp.CmbLocation, "OnValidated")
        frmApp.CmdView.PerformClick()
        Ui.Pump()
        ' Two rows: the header plus the one pending request.
        Assert.True(frmApp.FlxOrderApp.Rows = 2, String.Join(" | ", Ui.Messages))
        frmApp.FlxOrderApp.Row = 1
        ' Row 1 is made current and double-clicked to choose the request, then the approval is
        ' confirmed.
        DoubleClick(frmApp.FlxOrderApp)
        Ui.Answer("Yes")
        frmApp.cmdApproveOK.PerformClick()
        Ui.Pump()
        frmApp.Close()
        ' The posted note is found by a REQUEST_ID equal to the request's DOC_ID.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.ACC_ID, H.DOC_VALUE, H.REQUEST_ID FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID WHERE H.REQUEST_ID = ?", strReq)
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("CRNT", dr(0)("DOC_TYPE"))
        Assert.Equal("CRC01", dr(0)("ACC_ID"))
        ' The posted value equals the request's 45, and it carries one detail line.
        Assert.Equal(45.0, CDbl(dr(0)("DOC_VALUE")))
        Assert.Equal(1, Rows("SELECT * FROM SndCNDNDetail WHERE DOC_ID = ?", dr(0)("DOC_ID")).Count)
        Assert.Equal(45.0, CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'CRC01'", dr(0)("DOC_ID"))(0)(0)))
        ' Once approved, the request's own status changes from N to Y.
        Assert.Equal("Y", Rows("SELECT APPROVAL_STATUS FROM SndCNDN WHERE DOC_ID = ?", strReq)(0)(0))
    End Sub

End Class

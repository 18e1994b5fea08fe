' Drives the price-difference credit note screens end to end against a new database. Each test
' seeds one invoice and opens a form the way the main menu handler would. It fills the form
' through its controls and then checks the rows written to the document, note, detail, tax,
' transaction and approval tables. The request flag separates the tests that expect a posted note
' (CRNT) from those that expect a pending request (CNRQ). PickLine scripts the details dialog of
' the new form and FindFirst reopens the saved note through the find grid. Ui.Pump follows each
' form action, and each Yes answer is queued before the click that asks for it.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Price difference credit notes: for institutions (FrmCRDE_InstNew) and the new form with its details dialog (FrmCRDENew, FrmCRDEDetails).</summary>
<Collection("UI")>
Public Class PriceDiffTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from its own new database;
    ''' the UI collection keeps these tests from running in parallel with the other tests of that
    ''' collection.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A customer (code PDC01, in the depot's state) and an invoice of 10 PARACETAMOL (batch PB001) at 40 with GST 12.</summary>
    Private Shared Sub SeedInvoice()
        ' The 91 here is the invoice later picked as PNDP/IN/000091 on the institution form and as
        ' "91" in the details dialog.
        Ui.SeedInvoice("PDC01", "PRICE DIFF CHEMISTS", 91)
    End Sub

    ''' <summary>Opens FrmCRDE_InstNew as FrmMDI's handler does, Add, and picks customer, product, batch and invoice.</summary>
    Private Shared Function InstitutionNote(ByVal strMnu As String, ByVal strText As String, ByVal blnRequest As Boolean) As FrmCRDE_InstNew
        Dim frm As New FrmCRDE_InstNew
        ' The first test checks that the saved note's REASON_ID is this value.
        frm.gstrCDReasonType = "C000017"
        frm.gblnCN = True
        frm.strMnuItem = strMnu
        frm.Text = strText
        ' Only the request menus set this flag; with it the tests expect a CNRQ row in
        ' SndCNDNApprovalData instead of a posted CRNT.
        If blnRequest Then frm.gblnCNDNRequest = True
        frm.Show()
        Ui.Pump()
        ' Add comes first, and each Get click follows the choice it depends on: product before
        ' batch, batch before invoice.
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbCustCode, "PDC01")
        frm.CmbProdName.SelectedValue = "P00001"
        frm.cmdGetBatch.PerformClick()
        Ui.Pump()
        frm.CmbBatch.SelectedValue = "PB001"
        frm.cmdGetInvoice.PerformClick()
        Ui.Pump()
        frm.CmbInvoice.SelectedValue = "PNDP/IN/000091"
        ' In WinForms, setting SelectedValue in code does not raise SelectionChangeCommitted, so
        ' the handler is called directly, as a user's pick would call it, to load the invoice
        ' line.
        Raise(frm.CmbInvoice, "OnSelectionChangeCommitted")
        Return frm
    End Function

    <Fact>
    Public Sub InstitutionPriceDifferenceNoteCreditsTheDifferenceWithGst()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDE_InstNew = InstitutionNote("mnuCNPriceDiffInsti", "Credit Note(Price Difference Institution(NEW))", False)
        ' A balance of 10 is the invoice's full quantity, since nothing has been credited yet; the
        ' messages and info text form the failure text so a wrong value shows why.
        Assert.True(frm.txtBalanceQty.Text = "10", String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        ' The party typed in (not a quotation's doctor and reference).
        frm.rdbEntry.Checked = True
        frm.txtPartyNo.Text = "SP-7"
        frm.txtPartName.Text = "CITY HOSPITAL"
        ' An SP price of 30 against the invoice rate of 40 leaves a difference of 10 per unit.
        frm.txtSPPrice.Text = "30"
        frm.cmdAddProduct.PerformClick()
        Ui.Pump()
        ' The grid's blank new row is subtracted when the grid shows one, so exactly one product
        ' line must have been added.
        Assert.Equal(1, frm.dgrdView.Rows.Count - If(frm.dgrdView.AllowUserToAddRows, 1, 0))
        frm.cmdCalculate.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' 10 at (40 - 30) = 100, with CGST 6 + SGST 6 = 112.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, H.REASON_ID, X.SP_PRICE, X.PRICE_DIFF, X.QTY, X.PARTY_NO, X.PARTY_NAME FROM SndDocument D " & _
            "JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID JOIN SndCNDNDetail X ON X.DOC_ID = D.DOC_ID WHERE H.ACC_ID = 'PDC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("CRNT", dr(0)("DOC_TYPE"))
        Assert.Equal("C000017", dr(0)("REASON_ID"))
        Assert.Equal(112.0, CDbl(dr(0)("DOC_AMT")))
        Assert.Equal(30.0, CDbl(dr(0)("SP_PRICE")))
        Assert.Equal(10.0, CDbl(dr(0)("PRICE_DIFF")))
        Assert.Equal("SP-7", dr(0)("PARTY_NO"))
        ' The customer's ledger row carries the whole 112 as a credit under the note's DOC_ID.
        Assert.Equal(112.0, CDbl(Rows("SELECT CR_AMT FROM SndTransact WHERE TRANSACT_ID = ? AND ACC_ID = 'PDC01'", dr(0)("DOC_ID"))(0)(0)))
        Assert.Equal(6.0, CDbl(Rows("SELECT EL_VAL FROM SndDocTax WHERE DOC_ID = ? AND EL_ID = '21'", dr(0)("DOC_ID"))(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AFoundInstitutionNoteShowsItsStockMargin()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDE_InstNew = InstitutionNote("mnuCNPriceDiffInsti", "Credit Note(Price Difference Institution(NEW))", False)
        frm.rdbEntry.Checked = True
        frm.txtPartyNo.Text = "SP-7"
        frm.txtPartName.Text = "CITY HOSPITAL"
        frm.txtSPPrice.Text = "30"
        frm.cmdAddProduct.PerformClick()
        Ui.Pump()
        frm.cmdCalculate.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Counting the messages before Find makes any message raised by finding or opening the
        ' note fail the test.
        Dim intMessages As Integer = Ui.Messages.Count
        frm.cmdFind.PerformClick()
        Ui.Pump()
        ' Only one note exists in the new database, so row 0 of the find grid is the one just
        ' saved.
        frm.dgFind.CurrentCell = frm.dgFind.Rows(0).Cells("USER_DOC_NO")
        Raise(frm.dgFind, "OnDoubleClick")
        Ui.Pump()
        Assert.True(Ui.Messages.Count = intMessages, String.Join(" | ", Ui.Messages))
        Assert.Equal("CITY HOSPITAL", frm.dgrdView.Rows(0).Cells("PARTY_NAME").Value)
        ' The reopened note must bring back the stock margin column, visible and with this
        ' caption.
        Assert.True(frm.dgrdView.Columns("STCK_MARGIN").Visible)
        Assert.Equal("Stck Margin", frm.dgrdView.Columns("STCK_MARGIN").HeaderText)
        frm.Close()
    End Sub

    <Fact>
    Public Sub InstitutionPriceDifferenceRequestWaitsForApproval()
        LoginAtDepot()
        SeedInvoice()
        ' The request menu item and flag; the rest of the flow matches the posted note.
        Dim frm As FrmCRDE_InstNew = InstitutionNote("mnuCNPDRequestInsti", "Credit Note(Price Difference Request Institution(NEW))", True)
        frm.rdbEntry.Checked = True
        frm.txtPartyNo.Text = "SP-8"
        frm.txtPartName.Text = "CITY HOSPITAL"
        frm.txtSPPrice.Text = "35"
        frm.cmdAddProduct.PerformClick()
        Ui.Pump()
        frm.cmdCalculate.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' 10 at (40 - 35) = 50 + 12% = 56, pending at HO, nothing posted.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, A.APPROVAL_STATUS FROM SndDocument D JOIN SndCNDNApprovalData A ON A.DOC_ID = D.DOC_ID WHERE A.ACC_ID = 'PDC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("CNRQ", dr(0)("DOC_TYPE"))
        Assert.Equal(56.0, CDbl(dr(0)("DOC_AMT")))
        ' N leaves the request unapproved, and no ledger row exists under its DOC_ID.
        Assert.Equal("N", dr(0)("APPROVAL_STATUS"))
        Assert.Equal(0, Rows("SELECT * FROM SndTransact WHERE TRANSACT_ID = ?", dr(0)("DOC_ID")).Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub InstitutionNoteWithoutSpecialPriceShowsTheFormsMessage()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDE_InstNew = InstitutionNote("mnuCNPriceDiffInsti", "Credit Note(Price Difference Institution(NEW))", False)
        ' No party or SP price is entered, so Add Product stops at the form's message and nothing
        ' reaches SndCNDN.
        frm.cmdAddProduct.PerformClick()
        Ui.Pump()
        Assert.Contains("Please enter SP Price", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndCNDN WHERE ACC_ID = 'PDC01'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub InstitutionNoteCreditsTheFreeQuantityOfThePartCredited()
        LoginAtDepot()
        SeedInvoice()
        ' Two of the invoice's 10 units are made free before the form reads the invoice.
        Exec("UPDATE SndDocDetail SET FREE_QTY = 2 WHERE DOC_ID = 'PNDP/IN/000091'")
        Dim frm As FrmCRDE_InstNew = InstitutionNote("mnuCNPriceDiffInsti", "Credit Note(Price Difference Institution(NEW))", False)
        frm.rdbEntry.Checked = True
        frm.txtPartyNo.Text = "SP-9"
        frm.txtPartName.Text = "CITY HOSPITAL"
        ' Overrides the balance of 10 so that only half of the invoice is credited.
        frm.txtBalanceQty.Text = "5"
        frm.txtSPPrice.Text = "30"
        frm.cmdAddProduct.PerformClick()
        Ui.Pump()
        frm.cmdCalculate.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' 5 of the 10 invoiced (2 free) are credited: 1 free.
        Dim dr As DataRowCollection = Rows("SELECT X.QTY, X.FREE_QTY FROM SndCNDNDetail X JOIN SndCNDN H ON H.DOC_ID = X.DOC_ID WHERE H.ACC_ID = 'PDC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal(5.0, CDbl(dr(0)("QTY")))
        Assert.Equal(1.0, CDbl(dr(0)("FREE_QTY")))
        frm.Close()
    End Sub

    ''' <summary>Opens FrmCRDENew as FrmMDI's handler does, Add, customer PDC01 and the invoice dates.</summary>
    Private Shared Function NewNote(ByVal strMnu As String, ByVal strText As String, ByVal blnRequest As Boolean) As FrmCRDENew
        ' Same flags as InstitutionNote; this form gets its lines from the details dialog, so only
        ' the customer and the date range are set here.
        Dim frm As New FrmCRDENew
        frm.gstrCDReasonType = "C000017"
        frm.gblnCN = True
        frm.strMnuItem = strMnu
        frm.Text = strText
        If blnRequest Then frm.gblnCNDNRequest = True
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbCustCode, "PDC01")
        ' The range runs from ten days before the login date to the login date; Checked is set
        ' after each value so both ends count as chosen.
        frm.dtpFromDate.Value = gStrLoginDate.AddDays(-10)
        frm.dtpFromDate.Checked = True
        frm.dtpToDate.Value = gStrLoginDate
        frm.dtpToDate.Checked = True
        Return frm
    End Function

    ''' <summary>Find (every note of the kind), then a double-click on the first note found opens it.</summary>
    Private Shared Sub FindFirst(ByVal frm As FrmCRDENew)
        ' Find lists every note of the kind, and only one exists in these tests, so row 0 is the
        ' note just saved.
        frm.cmdFind.PerformClick()
        Ui.Pump()
        frm.dgFind.CurrentCell = frm.dgFind.Rows(0).Cells("USER_DOC_NO")
        Raise(frm.dgFind, "OnDoubleClick")
        Ui.Pump()
    End Sub

    ''' <summary>In FrmCRDEDetails: product P00001, batch PB001, invoice 91, one line typed in the grid (qty, special rate, party), Add To List.</summary>
    Private Shared Sub PickLine(ByVal intQty As Integer, ByVal dblSpRate As Double, ByVal strParty As String)
        ' The handler runs when FrmCRDEDetails is shown, so callers call PickLine right after
        ' NewNote, before the click that opens the dialog.
        WhenShown(Of FrmCRDEDetails)(Sub(d)
                                         ' The items are late-bound objects whose col3 holds the
                                         ' product code; the loop does not stop at a match, so the
                                         ' last matching item would win.
                                         For i As Integer = 0 To d.cmbProduct.Items.Count - 1
                                             If CStr(CallByName(d.cmbProduct.Items(i), "col3", CallType.Get)) = "P00001" Then d.cmbProduct.SelectedIndex = i
                                         Next
                                         ' Each pick is committed before the next field is set,
                                         ' keeping the order product, batch, invoice.
                                         Ui.Commit(d.cmbProduct)
                                         d.txtBatch.Text = "PB001"
                                         d.btnBatch.PerformClick()
                                         Ui.Pick(d.CmbInvoice, "91")
                                         Ui.Commit(d.CmbInvoice)
                                         ' The line the user types in the grid (Mono's grid takes its own new row back as a second,
                                         ' blank row, so the typed values go into the table); the end of the qty's edit fills its ids.
                                         d.dgDetails.AllowUserToAddRows = False
                                         ' The grid is bound to a DataTable, so the line is added
                                         ' to the table rather than typed into cells.
                                         Dim dt As DataTable = CType(d.dgDetails.DataSource, DataTable)
                                         dt.Rows.Add(dt.NewRow())
                                         Dim intRow As Integer = dt.Rows.Count - 1
                                         dt.Rows(intRow)("QTY") = intQty
                                         dt.Rows(intRow)("SP_RATE") = dblSpRate
                                         dt.Rows(intRow)("PARTY_NO") = strParty
                                         dt.Rows(intRow)("PARTY_NAME") = "CITY HOSPITAL"
                                         ' PARTY_DATE is stored as day/month/year text of the
                                         ' login date.
                                         dt.Rows(intRow)("PARTY_DATE") = gStrLoginDate.ToString("dd/MM/yyyy")
                                         d.dgDetails.CurrentCell = d.dgDetails.Rows(intRow).Cells("QTY")
                                         ' The event args name the QTY column and the new row's
                                         ' index, so the handler works on this line.
                                         Raise(d.dgDetails, "OnCellEndEdit", New DataGridViewCellEventArgs(d.dgDetails.Columns("QTY").Index, intRow))
                                         Ui.Answer("Yes")
                                         d.btnAdd.PerformClick()
                                     End Sub)
    End Sub

    <Fact>
    Public Sub PriceDifferenceNoteNewShowsThePickedLineAndSaves()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDENew = NewNote("mnuCNPriceDiffNew", "Credit Note(Price Difference(NEW))", False)
        ' Four units at a special rate of 30 against the invoice rate of 40.
        PickLine(4, 30, "SP-9")
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' One line, named from the product master, must reach the main grid after View.
        Assert.True(frm.dgView.Rows.Count - If(frm.dgView.AllowUserToAddRows, 1, 0) = 1, frm.dgView.Rows.Count & " " & String.Join(" | ", Ui.Messages))
        Assert.Equal("PARACETAMOL 500MG TAB", frm.dgView.Rows(0).Cells("PROD_NAME").Value)
        frm.CmdCalculate.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' 4 at (40 - 30) = 40, with CGST 6 % + SGST 6 % = 44.80.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, X.SP_PRICE, X.QTY, X.PARTY_NO FROM SndDocument D JOIN SndCNDN H ON H.DOC_ID = D.DOC_ID " & _
            "JOIN SndCNDNDetail X ON X.DOC_ID = D.DOC_ID WHERE H.ACC_ID = 'PDC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("CRNT", dr(0)("DOC_TYPE"))
        ' Rounded to two places because the tax arithmetic can leave stray floating-point digits.
        Assert.Equal(44.8, Math.Round(CDbl(dr(0)("DOC_AMT")), 2))
        Assert.Equal(4.0, CDbl(dr(0)("QTY")))
        Assert.Equal("SP-9", dr(0)("PARTY_NO"))
        ' Found again: the note's lines and elements come back.
        FindFirst(frm)
        ' Opening the found note fills the header with its user document number, read back here
        ' from SndDocument.
        Assert.Equal(CStr(Rows("SELECT USER_DOC_NO FROM SndDocument WHERE DOC_ID = ?", dr(0)("DOC_ID"))(0)(0)), frm.txtDocNo.Text)
        ' Both the detail grid and the tax element grid must come back non-empty.
        Assert.True(frm.dgView.Rows.Count > 0 AndAlso frm.dgElement.Rows.Count > 0, String.Join(" | ", Ui.Messages))
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceDifferenceRequestNewIsSentForApproval()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDENew = NewNote("mnuCNPDRequestNew", "Credit Note(Price Difference Request(NEW))", True)
        ' Ten units at 35 against 40.
        PickLine(10, 35, "SP-10")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal("PB001", frm.dgView.Rows(0).Cells("BATCH_NAME").Value)
        frm.CmdCalculate.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' 10 at (40 - 35) = 50 + 12 % = 56, pending at HO, nothing posted.
        Dim dr As DataRowCollection = Rows("SELECT D.DOC_ID, D.DOC_TYPE, D.DOC_AMT, A.APPROVAL_STATUS FROM SndDocument D JOIN SndCNDNApprovalData A ON A.DOC_ID = D.DOC_ID WHERE A.ACC_ID = 'PDC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages) & " / " & frm.txtInformation.Text)
        Assert.Equal("CNRQ", dr(0)("DOC_TYPE"))
        Assert.Equal(56.0, Math.Round(CDbl(dr(0)("DOC_AMT")), 2))
        Assert.Equal("N", dr(0)("APPROVAL_STATUS"))
        Assert.Equal(0, Rows("SELECT * FROM SndTransact WHERE TRANSACT_ID = ?", dr(0)("DOC_ID")).Count)
        FindFirst(frm)
        ' A reopened request shows its pending state in the info box.
        Assert.Equal("Sent For HO Approval!!!", frm.txtInformation.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceDifferenceNoteNewWithoutCustomerShowsTheFormsMessage()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDENew = NewNote("mnuCNPriceDiffNew", "Credit Note(Price Difference(NEW))", False)
        ' Clears the customer that NewNote picked, so View must refuse.
        frm.cmbCustCode.SelectedIndex = -1
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Contains("Select Customer", Ui.Messages)
        ' With nothing viewed, Calculate and Save stay disabled.
        Assert.False(frm.CmdCalculate.Enabled)
        Assert.False(frm.CmdSave.Enabled)
        Assert.Equal(0, Rows("SELECT * FROM SndCNDN WHERE ACC_ID = 'PDC01'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PriceDifferenceNoteNewRangeAfterLoginDateShowsTheFormsMessage()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmCRDENew = NewNote("mnuCNPriceDiffNew", "Credit Note(Price Difference(NEW))", False)
        ' Two days past the login date puts the end of the range beyond what View accepts.
        frm.dtpToDate.Value = gStrLoginDate.AddDays(2)
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' The leading and trailing spaces of the message are part of the match.
        Assert.Contains(" To Date cannot be greater than Login Date. ", Ui.Messages)
        ' The blank new row is subtracted only when the grid is bound; no lines may show.
        Assert.Equal(0, frm.dgView.Rows.Count - If(frm.dgView.AllowUserToAddRows AndAlso frm.dgView.DataSource IsNot Nothing, 1, 0))
        frm.Close()
    End Sub

End Class

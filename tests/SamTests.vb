' Drives FrmSam, the stock adjustment form, as the FrmMDI menu handlers open it for shortage,
' excess, breakage, sample, batch transfer, expiry, stand-alone FRC, return to free replacement
' and the approval entry. OpenSam sets the form's document type, reason, type code and approval
' flags, shows the form and clicks Add. Line then adds product lines and Save confirms and saves.
' After a refused save, a test may pick a field and call Save again on the same form. AddBatch
' seeds head-office batches of product P00001 and BatchQty reads their stock back, so each check
' is the seeded quantity plus or minus the line's.
Imports CALDEMEX

''' <summary>Stock adjustments: FrmSam as the FrmMDI handlers open it.</summary>
<Collection("UI")>
Public Class SamTests

    ''' <summary>
    ''' xUnit makes a new instance for every test, so this runs before each one.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>
    ''' Reads only location HDOF and product P00001, the same keys AddBatch writes, so a batch name
    ''' alone picks the row.
    ''' </summary>
    Private Shared Function BatchQty(ByVal strBatch As String) As Double
        Return CDbl(BusServices.Db.Scalar("SELECT QTY FROM SndBatch WHERE LOC_ID = 'HDOF' AND PROD_ID = 'P00001' AND BATCH_ID = ?", strBatch))
    End Function

    ''' <summary>A batch of PARACETAMOL 500MG TAB at the head office with its stock.</summary>
    Private Shared Sub AddBatch(ByVal strBatch As String, ByVal dblQty As Double, Optional ByVal dtmExp As Date = #12/31/2099#)
        ' The manufacturing date is set two years before expiry. The 2099 default keeps a batch
        ' unexpired, which is how the expiry test leaves SAMNEW off its list.
        BusServices.Db.Execute("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY) VALUES ('C01', 'L01', 'HDOF', 'P00001', ?, ?, ?, ?)", _
            strBatch, dtmExp.AddYears(-2), dtmExp, dblQty)
    End Sub

    ''' <summary>Opens FrmSam as the handler of strMnuItem does in FrmMDI.</summary>
    Private Shared Function OpenSam(ByVal strMnuItem As String, ByVal strText As String, ByVal strDocType As String, ByVal strSamType As String, ByVal strReason As String, Optional ByVal blnEntry As Boolean = False, Optional ByVal blnApproval As Boolean = False) As FrmSam
        ' Fields are set before Show, which raises Load, and Add is clicked last. An empty reason
        ' leaves mstrSamReason as the form sets it.
        Dim frm As New FrmSam
        frm.mstrdoctype = strDocType
        If strReason <> "" Then frm.mstrSamReason = strReason
        frm.mstrSamType = strSamType
        frm.mblnApprovalEntry = blnEntry
        frm.mblnApprovalRequiredForSam = blnApproval
        frm.strMnuItem = strMnuItem
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        frm.cmdAdd.PerformClick()
        Return frm
    End Function

    ''' <summary>Picks product, batch and quantity (and the batch it goes to) and adds the line.</summary>
    Private Shared Sub Line(ByVal frm As FrmSam, ByVal strBatch As String, ByVal strQty As String, Optional ByVal strToBatch As String = "")
        Ui.Pick(frm.cmbProduct, "PARACETAMOL 500MG TAB")
        Ui.Pick(frm.cmbBatch, strBatch)
        ' A target batch is picked only for batch transfers, the one kind that passes strToBatch.
        If strToBatch <> "" Then Ui.Pick(frm.cmbToBatch, strToBatch)
        frm.txtQty.Text = strQty
        ' The line is added to the document only by cmdAddLine. The quantity test skips Line, so
        ' its quantity is typed but never added.
        frm.cmdAddLine.PerformClick()
    End Sub

    Private Shared Sub Save(ByVal frm As FrmSam)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub ShortageTakesStockOutAndIsFoundAgain()
        Ui.Login()
        AddBatch("SAM1", 100)
        AddBatch("SAM2", 20)
        Dim frm As FrmSam = OpenSam("mnuSamDocumentShortage", "Stock Adjustment Document(Shortage)", "SAMH", "A", "A000002")
        ' Opening with reason A000002 shows SHORTAGE in cmbReason before any line is added.
        Assert.Equal("SHORTAGE", frm.cmbReason.Text)
        Line(frm, "SAM1", "30")
        Line(frm, "SAM2", "5")
        frm.txtRemarks.Text = "counted short"
        Save(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Saved Successfully"))
        ' 100 − 30 = 70 and 20 − 5 = 15. The ledger row for SAM1 is −30, a negative quantity for
        ' stock taken out.
        Assert.Equal(70.0, BatchQty("SAM1"))
        Assert.Equal(15.0, BatchQty("SAM2"))
        Dim strDocId As String = frm.txtDocNo.Text
        Dim dr As DataRow = Rows("SELECT * FROM SndSamHeader WHERE DOC_ID = ?", strDocId)(0)
        Assert.Equal("SAMH", dr("DOC_TYPE"))
        Assert.Equal("A000002", dr("REASON_ID"))
        Assert.Equal("counted short", dr("REMARKS"))
        Assert.Equal(-30.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ? AND BATCH_ID = 'SAM1'", strDocId)(0)("QTY")))
        ' A second shortage; Find lists both, View shows the first again.
        frm.cmdAdd.PerformClick()
        Line(frm, "SAM1", "10")
        Save(frm)
        Assert.Equal(60.0, BatchQty("SAM1"))
        frm.cmdFind.PerformClick()
        Assert.Equal(2, frm.dgvFind.Rows.Count)
        ' Sets CurrentCell on the row whose DOC_ID is the first document, so View opens that one
        ' rather than whichever row is current.
        For Each dgr As DataGridViewRow In frm.dgvFind.Rows
            If CStr(dgr.Cells("DOC_ID").Value) = strDocId Then frm.dgvFind.CurrentCell = dgr.Cells("DOC_ID")
        Next
        frm.cmdView.PerformClick()
        Assert.Equal(strDocId, frm.txtDocNo.Text)
        ' Two detail rows, one for each line of the first document.
        Assert.Equal(2, frm.dgvDetails.Rows.Count)
        Assert.Equal("counted short", frm.txtRemarks.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExcessAddsStockEvenToAnEmptyBatch()
        Ui.Login()
        ' A batch with 0 stock can take an excess: 0 + 25 = 25. The ledger row is +25, against the
        ' negative row of a shortage.
        AddBatch("SAM3", 0)
        Dim frm As FrmSam = OpenSam("mnuSamDocumentExcess", "Stock Adjustment Document(Excess)", "SAMX", "A", "A000003")
        Line(frm, "SAM3", "25")
        Save(frm)
        Assert.Equal(25.0, BatchQty("SAM3"))
        Assert.Equal(25.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ?", frm.txtDocNo.Text)(0)("QTY")))
        frm.Close()
    End Sub

    <Theory>
    <InlineData("mnuSamDocumentBreakage", "Stock Adjustment Document(Breakage)", "SAMD", "A000005")>
    <InlineData("mnuSamDocumentSample", "Stock Adjustment Document(Sample)", "SAMS", "A000001")>
    Public Sub BreakageAndSampleTakeStockOut(ByVal strMnu As String, ByVal strText As String, ByVal strDocType As String, ByVal strReason As String)
        Ui.Login()
        AddBatch("SAM4", 12)
        Dim frm As FrmSam = OpenSam(strMnu, strText, strDocType, "A", strReason)
        Line(frm, "SAM4", "2")
        Save(frm)
        Assert.Equal(10.0, BatchQty("SAM4"))
        Assert.Equal(strReason, Rows("SELECT REASON_ID FROM SndSamHeader WHERE DOC_ID = ?", frm.txtDocNo.Text)(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BatchTransferMovesStockBetweenBatches()
        Ui.Login()
        AddBatch("SAM5", 100)
        AddBatch("SAM6", 0)
        ' Type "B" with no reason. 40 moves from SAM5 to SAM6, so 100 − 40 = 60 and 0 + 40 = 40.
        ' Two ledger rows are written, one per batch, and the target batch is stored in
        ' TO_BATCH_ID.
        Dim frm As FrmSam = OpenSam("mnuSamDocumentBatchTransfer", "Stock Adjustment Document(BatchTransfer)", "SAMB", "B", "")
        Line(frm, "SAM5", "40", "SAM6")
        Save(frm)
        Assert.Equal(60.0, BatchQty("SAM5"))
        Assert.Equal(40.0, BatchQty("SAM6"))
        Assert.Equal(2, Rows("SELECT * FROM SndStockLedger WHERE DOC_ID = ?", frm.txtDocNo.Text).Count)
        Assert.Equal("SAM6", Rows("SELECT TO_BATCH_ID FROM SndSamDetail WHERE DOC_ID = ?", frm.txtDocNo.Text)(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExpiryListsOnlyExpiredBatches()
        Ui.Login()
        ' SAMOLD expired in January 2020 and SAMNEW expires in 2099, so the batch list for the
        ' product holds one item. Its full 8 is written off to 0 and SAMNEW keeps 50.
        AddBatch("SAMOLD", 8, #1/31/2020#)
        AddBatch("SAMNEW", 50)
        Dim frm As FrmSam = OpenSam("mnuSamDocumentExpiry", "Stock Adjustment Document(Expiry)", "SAME", "E", "")
        Ui.Pick(frm.cmbProduct, "PARACETAMOL 500MG TAB")
        Assert.Equal(1, frm.cmbBatch.Items.Count)
        Line(frm, "SAMOLD", "8")
        Save(frm)
        Assert.Equal(0.0, BatchQty("SAMOLD"))
        Assert.Equal(50.0, BatchQty("SAMNEW"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub StandAloneFrcGivesStockToTheCustomer()
        Ui.Login()
        AddBatch("SAM7", 30)
        ' The first save has no customer and is refused, leaving stock at 30. The line stays on
        ' the form, so after the customer is picked, Save alone gives 30 − 6 = 24 and stores
        ' ACC_ID SAMC1.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY) VALUES ('SAMC1', 'C01', 'HDOF', 'L01', 'SAMC1', 'SAM TEST CHEMISTS', 'D', 'PUNE')")
        Dim frm As FrmSam = OpenSam("mnuFRCDocumentSa", "Stand Alone FRC", "SAMF", "F", "")
        Line(frm, "SAM7", "6")
        Save(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Please select the customer."))
        Assert.Equal(30.0, BatchQty("SAM7"))
        Ui.Pick(frm.cmbCustomer, "SAM TEST CHEMISTS")
        Save(frm)
        Assert.Equal(24.0, BatchQty("SAM7"))
        Assert.Equal("SAMC1", Rows("SELECT ACC_ID FROM SndSamHeader WHERE DOC_ID = ?", frm.txtDocNo.Text)(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReturnToFreeReplacementNeedsItsRga()
        Ui.Login()
        AddBatch("SAM8", 10)
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE) VALUES ('SAMC2', 'C01', 'HDOF', 'L01', 'SAMC2', 'SAM RETURN MEDICALS', 'D')")
        ' Without an RGA number the save is refused. Once "RGA/17" is typed, 10 − 4 = 6 and the
        ' number is stored as REF_NO.
        Dim frm As FrmSam = OpenSam("mnuRGAFrc", "Sales Return To Free Replacement", "SAMR", "G", "")
        Ui.Pick(frm.cmbCustomer, "SAM RETURN MEDICALS")
        Line(frm, "SAM8", "4")
        Save(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Please enter the RGA No."))
        frm.txtRefNo.Text = "RGA/17"
        Save(frm)
        Assert.Equal(6.0, BatchQty("SAM8"))
        Assert.Equal("RGA/17", Rows("SELECT REF_NO FROM SndSamHeader WHERE DOC_ID = ?", frm.txtDocNo.Text)(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub EntryWaitsForApprovalThenBecomesTheDocument()
        Ui.Login()
        AddBatch("SAM9", 50)
        ' Entry and approval flags are both on. The save writes an entry row (IS_ENTRY "Y", STATUS
        ' "P") and takes no stock, so SAM9 stays at 50.
        Dim frm As FrmSam = OpenSam("mnuSamEntryShortage", "Stock Adjustment Entry(Shortage)", "SAMH", "A", "A000002", True, True)
        Line(frm, "SAM9", "15")
        Save(frm)
        Dim strEntry As String = frm.txtDocNo.Text
        Assert.Equal("P", Rows("SELECT STATUS FROM SndSamHeader WHERE DOC_ID = ? AND IS_ENTRY = 'Y'", strEntry)(0)(0))
        Assert.Equal(50.0, BatchQty("SAM9"))
        frm.Close()
        ' The document menu of a kind that needs approval approves the pending entry.
        frm = OpenSam("mnuSamDocumentShortage", "Stock Adjustment Document(Shortage)", "SAMH", "A", "A000002", False, True)
        Save(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Please select the entry to approve."))
        Ui.Pick(frm.cmbEntryNo, strEntry)
        Assert.Equal(1, frm.dgvDetails.Rows.Count)
        Save(frm)
        Assert.Equal(35.0, BatchQty("SAM9"))
        Dim dr As DataRow = Rows("SELECT * FROM SndSamHeader WHERE DOC_ID = ?", strEntry)(0)
        Assert.Equal("A", dr("STATUS"))
        Assert.Equal(frm.txtDocNo.Text, dr("APPROVED_DOC_ID"))
        Assert.Equal(0, frm.cmbEntryNo.Items.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub NoProductOrTooMuchQuantitySavesNothing()
        Ui.Login()
        AddBatch("SAM10", 5)
        Dim frm As FrmSam = OpenSam("mnuSamDocumentShortage", "Stock Adjustment Document(Shortage)", "SAMH", "A", "A000002")
        ' Saving with nothing picked is refused for the product. Then 6 is typed against a batch
        ' holding 5 and refused. No header is written and stock stays at 5.
        Save(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Please select the product."))
        Ui.Pick(frm.cmbProduct, "PARACETAMOL 500MG TAB")
        Ui.Pick(frm.cmbBatch, "SAM10")
        frm.txtQty.Text = "6"
        Save(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Quantity cannot be more than the available quantity (5)"))
        Assert.Empty(Rows("SELECT * FROM SndSamHeader"))
        Assert.Equal(5.0, BatchQty("SAM10"))
        frm.Close()
    End Sub

End Class

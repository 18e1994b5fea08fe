' Works the newer sales-return form through an RGA and an RGA request against one seeded customer
' invoice, and also tests the FRC LR update screen. Tests seed rows, open each form the way its
' menu handler does, then check stored rows, batch stock and messages. A saleable-reason RGA adds
' its quantity back to the batch and posts an RG document. A damage-reason RGA leaves the batch
' unchanged, and a request waits for approval with no stock move or document. Add comes before any
' field is filled, and the invoice lines go through Get Details and Ok before Save.
Imports System.Reflection
Imports CALDEMEX

''' <summary>
''' The new sales returns: an RGA and an RGA request on frmRgaNew against a customer's
''' invoice, found again, the form's own checks, and the FRC LR update.
''' </summary>
<Collection("UI")>
Public Class RgaNewTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A customer and an invoice (no. 81) of 10 PARACETAMOL (batch PB001) at 40, as the pack list posts it.</summary>
    Private Shared Sub SeedInvoice()
        ' Invoice 81 is stored as PNDP/IN/000081, as the assertions read it. The batch is set to
        ' 20 so stock checks start from a known figure: a saleable return of 4 gives 24, while a
        ' damage return leaves 20.
        Ui.SeedInvoice("RNC01", "NEW RGA CHEMISTS", 81)
        BusServices.Db.Execute("UPDATE SndBatch SET QTY = 20 WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")
    End Sub

    ''' <summary>Opens the form as FrmMDI's mnuRGANew / mnuRGARequestNew handlers do.</summary>
    Private Shared Function OpenRgaNew(ByVal blnRequest As Boolean) As frmRgaNew
        ' Menu item, caption and request flag are set before Show so they are in place when the
        ' form loads.
        Dim frm As New frmRgaNew
        frm.mstrMnuItem = If(blnRequest, "mnuRGARequestNew", "mnuRGA")
        frm.Text = If(blnRequest, "Sales Returns Request", "Sales Returns")
        frm.mblnRgaRequest = blnRequest
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add: customer, LR, product, batch, reason and quantity; the invoices found; Ok takes the picked lines.</summary>
    Private Shared Sub FillReturn(ByVal frm As frmRgaNew, ByVal strQty As String, ByVal strReason As String)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        ' Customer, product and reason are chosen by SelectedValue with their IDs, not by display
        ' text.
        frm.cmbCustName.SelectedValue = "RNC01"
        frm.txtLRNo.Text = "LR-601"
        frm.DtpLRDate.Checked = True
        frm.cmbProdName.SelectedValue = "P00001"
        frm.cmbReason.SelectedValue = strReason
        frm.txtBatch.Text = "PB001"
        frm.txtReturnQty.Text = strQty
        frm.cmdGetDetails.PerformClick()
        Ui.Pump()
        frm.cmdInvOk.PerformClick()
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub NewRgaTakesStockBackAndIsFoundAgain()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As frmRgaNew = OpenRgaNew(False)
        FillReturn(frm, "4", "R000003")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' One header and one line are written: 4 at the invoice rate of 40 gives RGA_FRC_VALUE
        ' 160, and MAIN_ID ties the line to invoice PNDP/IN/000081. With reason R000003, the batch
        ' goes from 20 to 24 and an RG document is posted.
        Dim dr As DataRowCollection = Rows("SELECT H.DOC_ID, H.USER_DOC_NO, H.CUST_LR_NO, H.RGA_FRC_VALUE, D.QTY, D.MAIN_ID, D.REASON_ID FROM SndRGA H JOIN SndRGADetail D ON D.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'RNC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("LR-601", dr(0)("CUST_LR_NO"))
        Assert.Equal(4.0, CDbl(dr(0)("QTY")))
        Assert.Equal(160.0, CDbl(dr(0)("RGA_FRC_VALUE")))
        Assert.Equal("PNDP/IN/000081", dr(0)("MAIN_ID"))
        Assert.Contains("RGA No. " & CStr(dr(0)("USER_DOC_NO")) & " Saved.", Ui.Messages)
        Assert.Equal(24.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Assert.Equal(1, Rows("SELECT * FROM SndDocument WHERE DOC_ID = ? AND DOC_TYPE = 'RG'", dr(0)("DOC_ID")).Count)

        ' Find it again: the list shows it, a double click shows its line.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        ' Find must list the new DOC_ID exactly once; the double click on its USER_DOC_NO cell
        ' loads it back, with R000003 shown as SALEABLE RETURN.
        Assert.Equal(1, frm.dgrdList.Rows.Cast(Of DataGridViewRow).Count(Function(r) CStr(r.Cells("DOC_ID").Value) = CStr(dr(0)("DOC_ID"))))
        frm.dgrdList.CurrentCell = frm.dgrdList.Rows(0).Cells("USER_DOC_NO")
        Raise(frm.dgrdList, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        Assert.True(CStr(dr(0)("USER_DOC_NO")) = frm.txtRgaNo.Text, String.Join(" | ", Ui.Messages))
        Assert.Equal("LR-601", frm.txtLRNo.Text)
        Assert.Equal(4.0, Val(frm.dgrdDetails.Rows(0).Cells("RET_QTY").Value))
        Assert.Equal("SALEABLE RETURN", CStr(frm.dgrdDetails.Rows(0).Cells("Reason").Value))

        ' Printed (DOS print to a file).
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-rganew-" & Guid.NewGuid().ToString("N"))
        ' The GUID gives each run its own folder, and the variable points the DOS print there;
        ' exactly one file with the advice heading, product and LR no. must appear.
        Environment.SetEnvironmentVariable("CALDEMEX_PRINT", strFolder)
        Ui.Answer("Yes")
        frm.CmdDosPrint.PerformClick()
        Ui.Pump()
        Dim strFiles() As String = If(IO.Directory.Exists(strFolder), IO.Directory.GetFiles(strFolder), New String() {})
        Assert.True(strFiles.Length = 1, String.Join(" | ", Ui.Messages))
        Dim strText As String = IO.File.ReadAllText(strFiles(0))
        Assert.Contains("GOODS RETURN ADVICE", strText)
        Assert.Contains("PARACETAMOL", strText)
        Assert.Contains("LR-601", strText)
        frm.Close()
    End Sub

    ''' <summary>Finds the documents of the form's kind and opens the first one as a double click on the list does.</summary>
    Private Shared Sub FindAndOpen(ByVal frm As frmRgaNew)
        frm.CmdFind.PerformClick()
        Ui.Pump()
        frm.dgrdList.CurrentCell = frm.dgrdList.Rows(0).Cells("USER_DOC_NO")
        Raise(frm.dgrdList, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub WholeInvoiceReturnAsDamageKeepsStockOut()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As frmRgaNew = OpenRgaNew(False)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.cmbCustName.SelectedValue = "RNC01"
        frm.txtLRNo.Text = "LR-602"
        frm.DtpLRDate.Checked = True
        frm.cmbReason.SelectedValue = "R000005"
        frm.txtInvoiceNo.Text = "81"
        ' Invoice no. 81 and a date three days before the login date find the invoice; View
        ' Invoice then fills all 10 invoiced units into RET_QTY.
        frm.dtpInvoiceDate.Value = BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(-3)
        frm.CmdViewInvoice.PerformClick()
        Ui.Pump()
        Assert.True(Val(frm.dgrdDetails.Rows(0).Cells("RET_QTY").Value) = 10, String.Join(" | ", Ui.Messages))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Reason R000005 stores all 10 at 400 = 10 × 40 yet leaves the batch at 20, unlike the
        ' saleable return.
        Dim dr As DataRowCollection = Rows("SELECT H.RGA_FRC_VALUE, D.QTY, D.REASON_ID, D.UPDATE_STOCK FROM SndRGA H JOIN SndRGADetail D ON D.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'RNC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal(10.0, CDbl(dr(0)("QTY")))
        Assert.Equal("R000005", dr(0)("REASON_ID"))
        Assert.Equal(400.0, CDbl(dr(0)("RGA_FRC_VALUE")))
        Assert.Equal(20.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))

        ' The invoice is now fully returned: a second return of it finds nothing left.
        frm.CmdAdd.PerformClick()
        frm.cmbCustName.SelectedValue = "RNC01"
        frm.cmbReason.SelectedValue = "R000005"
        frm.txtInvoiceNo.Text = "81"
        frm.dtpInvoiceDate.Value = BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(-3)
        frm.CmdViewInvoice.PerformClick()
        Ui.Pump()
        Assert.Contains("Invoice 81 is already fully returned.", Ui.Messages)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BlankLrNoShowsTheFormsMessageAndSavesNothing()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As frmRgaNew = OpenRgaNew(False)
        FillReturn(frm, "2", "R000003")
        ' FillReturn leaves every field valid, so blanking only the LR no. tests that one check;
        ' it stops the save before SndRGA gets a row.
        frm.txtLRNo.Text = ""
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("LR No Cannot be blank", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndRGA WHERE ACC_ID = 'RNC01'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub InactiveCustomerIsRefused()
        LoginAtDepot()
        SeedInvoice()
        ' The customer is made inactive after seeding, so the refusal comes during FillReturn,
        ' before any Save.
        BusServices.Db.Execute("UPDATE SndAccounts SET ACTIVE = 'N' WHERE ACC_ID = 'RNC01'")
        Dim frm As frmRgaNew = OpenRgaNew(False)
        FillReturn(frm, "2", "R000003")
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Customer is Inactive."))
        Assert.Equal(0, Rows("SELECT * FROM SndRGA WHERE ACC_ID = 'RNC01'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RequestWaitsForApprovalIsEditedAndCancelled()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As frmRgaNew = OpenRgaNew(True)
        FillReturn(frm, "3", "R000005")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The request is stored with DOC_SUB_TYPE "OA" and APPROVAL_STATUS "N" and gets its own
        ' saved message. It moves no stock and posts no document: the batch stays at 20 and
        ' SndDocument has no row for it.
        Dim dr As DataRowCollection = Rows("SELECT H.DOC_ID, H.USER_DOC_NO, H.DOC_SUB_TYPE, H.APPROVAL_STATUS, D.QTY FROM SndRGA H JOIN SndRGADetail D ON D.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'RNC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("OA", dr(0)("DOC_SUB_TYPE"))
        Assert.Equal("N", dr(0)("APPROVAL_STATUS"))
        Assert.Equal(3.0, CDbl(dr(0)("QTY")))
        Assert.Contains("RGA Request No. " & CStr(dr(0)("USER_DOC_NO")) & " Saved and Sent for HO Approval.", Ui.Messages)
        Assert.Equal(20.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_ID = ?", dr(0)("DOC_ID")).Count)

        ' Found again it says it waits for HO; edited to 2.
        FindAndOpen(frm)
        Assert.Equal("This RGA Request is Sent for HO Approval", frm.LblStatus.Text)
        frm.CmdEdit.PerformClick()
        ' Lowering RET_QTY from 3 to 2 after Edit updates the same line in place.
        frm.dgrdDetails.Rows(0).Cells("RET_QTY").Value = 2
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.True(Ui.Messages.Contains("RGA Request No. " & CStr(dr(0)("USER_DOC_NO")) & " Updated."), String.Join(" | ", Ui.Messages))
        Assert.Equal(2.0, CDbl(Rows("SELECT QTY FROM SndRGADetail WHERE DOC_ID = ?", dr(0)("DOC_ID"))(0)(0)))

        ' Cancelled.
        FindAndOpen(frm)
        Ui.Answer("Yes")
        ' Delete with Yes cancels by setting STATUS to "N"; the header row stays in SndRGA.
        frm.CmdDelete.PerformClick()
        Ui.Pump()
        Assert.Equal("N", CStr(Rows("SELECT STATUS FROM SndRGA WHERE DOC_ID = ?", dr(0)("DOC_ID"))(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AddIsRefusedWhenStockMovedAfterTheLoginDate()
        LoginAtDepot()
        ' A ledger movement two days after the login date blocks Add: the number never shows "New"
        ' and Save stays disabled.
        Exec("INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES ('C01', 'L01', 'PNDP', 'GRN9', ?, 'P00001', 'PB001', 5)", BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(2))
        Dim frm As frmRgaNew = OpenRgaNew(False)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Transactions exist after the login date."))
        Assert.NotEqual("New", frm.txtRgaNo.Text)
        Assert.False(frm.CmdSave.Enabled)
        frm.Close()
    End Sub

    <Fact>
    Public Sub EditedRequestKeepsItsLinesDiscountedPrice()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As frmRgaNew = OpenRgaNew(True)
        FillReturn(frm, "3", "R000005")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' The line's discounted price (36) is below its rate (40).
        Exec("UPDATE SndRGADetail SET DISC_PRICE = 36")
        FindAndOpen(frm)
        frm.CmdEdit.PerformClick()
        frm.dgrdDetails.Rows(0).Cells("RET_QTY").Value = 2
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT QTY, DISC_PRICE FROM SndRGADetail")
        Assert.True(CDbl(dr(0)("QTY")) = 2, String.Join(" | ", Ui.Messages))
        Assert.Equal(36.0, CDbl(dr(0)("DISC_PRICE")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExpiredGoodsKeepTheirPriceWhenTheExpiryLimitIsZero()
        ' Both limits are changed for PNDP before login. With the expiry limit at 0, returning the
        ' expired batch still prices at the rate: 4 × 40 = 160.
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = '0' WHERE LOC_ID = 'PNDP' AND PARAM_ID = 'gintRGAExpDateDifference'")
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = '9999' WHERE LOC_ID = 'PNDP' AND PARAM_ID = 'gintRGAInvoiceDateDifference'")
        LoginAtDepot()
        SeedInvoice()
        ' The batch expired ten days before the LR date (the login date).
        Exec("UPDATE SndBatch SET EXP_DATE = ? WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'", Format(BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(-10), "yyyy-MM-dd"))
        Dim frm As frmRgaNew = OpenRgaNew(False)
        FillReturn(frm, "4", "R000001")
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT H.RGA_FRC_VALUE, D.PRICE FROM SndRGA H JOIN SndRGADetail D ON D.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'RNC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal(40.0, CDbl(dr(0)("PRICE")))
        Assert.Equal(160.0, CDbl(dr(0)("RGA_FRC_VALUE")))
        frm.Close()
    End Sub

    ''' <summary>Two stand alone FRCs (SAMF documents, as the stock adjustment screen posts them) for a stockist.</summary>
    Private Shared Sub SeedFrcs()
        ' One stockist, FRC01, and two SAMF documents dated two days before the login date:
        ' PNDP/SAMF/000001 (no. 901, 5 units) and PNDP/SAMF/000002 (no. 902, 10 units). Each has a
        ' negative STOCK_QTY of the same size.
        BusServices.Db.Execute("INSERT INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, CITY, TAX_BASE, STATE_ID, ACTIVE, CUST_TYPE_ID) VALUES ('FRC01', 'C01', 'PNDP', 'L01', 'FRC01', 'FRC TEST STOCKIST', 'D', 'PUNE', 'L', 'MH', 'Y', 2)")
        Dim dt As Date = BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(-2)
        For i As Integer = 1 To 2
            BusServices.Db.Execute("INSERT INTO SndSamHeader (DOC_ID, COM_ID, LOB_ID, LOC_ID, DOC_TYPE, SAM_TYPE, IS_ENTRY, DOC_NO, DOC_DATE, ACC_ID, STATUS) VALUES (?, 'C01', 'L01', 'PNDP', 'SAMF', 'F', 'N', ?, ?, 'FRC01', 'A')", "PNDP/SAMF/00000" & i, 900 + i, dt)
            BusServices.Db.Execute("INSERT INTO SndSamDetail (DOC_ID, SR_NO, PROD_ID, BATCH_ID, QTY, STOCK_QTY) VALUES (?, 1, 'P00001', 'PB001', ?, ?)", "PNDP/SAMF/00000" & i, 5 * i, -5 * i)
        Next
    End Sub

    ''' <summary>Opens the form as FrmMDI's MnuFrcLrUpdation handler does and lists the stockist's pending stand alone FRCs.</summary>
    Private Shared Function OpenFrcLr() As FrmFRCLrUpdate
        Dim frm As New FrmFRCLrUpdate
        frm.strMnuItem = "MnuFrcLrUpdation"
        frm.Text = "Order Process (FRC)"
        frm.Show()
        Ui.Pump()
        ' The filters are chosen in this order, and pending is ticked, before View lists the FRCs.
        Ui.Pick(frm.cmbType, "Stand Alone FRC")
        Ui.Pick(frm.cmbCustType, "STOCKIST")
        Ui.Pump()
        Ui.Pick(frm.CmbCustName, "FRC TEST STOCKIST")
        frm.TxtNoOfFRC.Text = "10"
        frm.optPendingDC.Checked = True
        frm.CmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub FrcLrIsUpdatedAndNoLongerPending()
        LoginAtDepot()
        SeedFrcs()
        Dim frm As FrmFRCLrUpdate = OpenFrcLr()
        ' Four grid rows: the header, the two FRCs with 902 first, and a blank last row; 902 shows
        ' a value of 400 for its 10 units.
        Assert.True(frm.FgrDetails.Rows = 4, String.Join(" | ", Ui.Messages))
        Assert.Equal("902", frm.FgrDetails.get_TextMatrix(1, frm.pintcolDC_No))
        Assert.Equal("400", frm.FgrDetails.get_TextMatrix(1, frm.pintcolDoc_Value))
        ' The row moves to 2 and back to 1, so selecting row 1 is a real change; the LR editors
        ' then show over it.
        frm.FgrDetails.Row = 2
        frm.FgrDetails.Row = 1
        Assert.True(frm.TxtLrNo.Visible And frm.DtpLr.Visible)
        frm.TxtLrNo.Text = "LRF-77"
        frm.DtpLr.Value = BusServices.bsBilling.LoginDate(gStrLoginDate)
        frm.DtpLr.Checked = True
        ' Setting the date in code moves no focus, so OnValidated is raised directly. The
        ' transporter is the list's first entry, and the 3 cases end up as PACKAGES.
        Raise(frm.DtpLr, "OnValidated", EventArgs.Empty)
        frm.CmbTransp.SelectedIndex = 0
        frm.txtCaseNo.Text = "3"
        frm.cmdOK.PerformClick()
        Ui.Pump()
        Assert.Contains("LR details updated for 1 FRC(s).", Ui.Messages)
        ' Only 902 (PNDP/SAMF/000002) gets a dispatch row, carrying the LR, 3 packages and a
        ' transporter. The list then reloads with the header, 901 and the blank row.
        Dim dr As DataRowCollection = Rows("SELECT LR_NO, PACKAGES, TRANSPORTER_ID FROM SndDocDispatch WHERE DOC_ID = 'PNDP/SAMF/000002'")
        Assert.Equal("LRF-77", dr(0)("LR_NO"))
        Assert.Equal(3.0, CDbl(dr(0)("PACKAGES")))
        Assert.False(IsDBNull(dr(0)("TRANSPORTER_ID")))
        ' The pending list, shown again after the update, keeps only the other FRC.
        Assert.Equal(3, frm.FgrDetails.Rows)
        Assert.Equal("901", frm.FgrDetails.get_TextMatrix(1, frm.pintcolDC_No))
        frm.Close()
    End Sub

    <Fact>
    Public Sub FrcLrWithoutDateIsNotSaved()
        LoginAtDepot()
        SeedFrcs()
        Dim frm As FrmFRCLrUpdate = OpenFrcLr()
        frm.FgrDetails.Row = 1
        frm.TxtLrNo.Text = "LRF-78"
        ' The LR no. is typed but no date is given: the update is refused and no SAMF document
        ' gets a dispatch row.
        frm.cmdOK.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.Contains("LR No. and LR Date are both needed"))
        Assert.Equal(0, Rows("SELECT * FROM SndDocDispatch WHERE DOC_ID LIKE 'PNDP/SAMF/%'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub InvoiceLinesPriceAndFreeReturnAreNotTyped()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As frmRgaNew = OpenRgaNew(False)
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        frm.cmbCustName.SelectedValue = "RNC01"
        frm.txtLRNo.Text = "LR-603"
        frm.DtpLRDate.Checked = True
        frm.cmbProdName.SelectedValue = "P00001"
        frm.cmbReason.SelectedValue = "R000003"
        frm.txtBatch.Text = "PB001"
        frm.txtReturnQty.Text = "4"
        frm.cmdGetDetails.PerformClick()
        Ui.Pump()
        ' Rate and free return quantity come from the invoice line, so BeginEdit returns False on
        ' both cells.
        frm.dgrdInvDetails.CurrentCell = frm.dgrdInvDetails.Rows(0).Cells("RATE")
        Assert.False(frm.dgrdInvDetails.BeginEdit(True))
        frm.dgrdInvDetails.CurrentCell = frm.dgrdInvDetails.Rows(0).Cells("RET_FQTY")
        Assert.False(frm.dgrdInvDetails.BeginEdit(True))
        frm.Close()
    End Sub

    <Fact>
    Public Sub FrcLrEditorsHideOnTheBlankLastRow()
        LoginAtDepot()
        SeedFrcs()
        Dim frm As FrmFRCLrUpdate = OpenFrcLr()
        ' The editors appear on a real FRC row, and all four hide once the blank last row (Rows -
        ' 1) is clicked.
        Ui.ClickCell(frm.FgrDetails, 1, frm.pintcolLR_no)
        Assert.True(frm.TxtLrNo.Visible)
        Ui.ClickCell(frm.FgrDetails, frm.FgrDetails.Rows - 1, frm.pintcolLR_no)
        Assert.False(frm.TxtLrNo.Visible Or frm.DtpLr.Visible Or frm.CmbTransp.Visible Or frm.txtCaseNo.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub FrcLrDownOnTheLastFrcStaysOnIt()
        LoginAtDepot()
        SeedFrcs()
        Dim frm As FrmFRCLrUpdate = OpenFrcLr()
        ' Row 2 is the last FRC. Down there keeps the LR editor on row 2, and text typed
        ' afterwards lands in row 2's LR column at once.
        Ui.ClickCell(frm.FgrDetails, 2, frm.pintcolLR_no)
        Raise(frm.TxtLrNo, "OnKeyDown", New KeyEventArgs(Keys.Down))
        frm.TxtLrNo.Text = "LRF-79"
        Assert.Equal("LRF-79", frm.FgrDetails.get_TextMatrix(2, frm.pintcolLR_no))
        frm.Close()
    End Sub

End Class

' Drives the Sales Returns form, in both its return and its request mode, against a new database
' for each test. OpenRga opens the form, FillReturn adds one return line against invoice 71, and
' SaveReturn chains the two and clicks Save. A test can stop after FillReturn to change a field,
' or to add a second line, before saving. Each test then reads SndRGA, SndRGADetail, SndBatch,
' SndDocument or SndRGAScanDoc to check what the save wrote and what it refused. Some tests change
' a SndIbisParameter or SndHoAccPeriod row before LoginAtDepot. The Collection attribute puts the
' class in xUnit's "UI" collection, whose tests do not run in parallel with each other.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Sales returns: RGA against a customer's invoice, finding it again, requests, and the form's own checks.</summary>
<Collection("UI")>
Public Class RgaTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so this constructor call runs
    ''' before each test.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A customer and an invoice of 10 PARACETAMOL (batch PB001) at 40, as the pack list posts it.</summary>
    Friend Shared Sub SeedInvoice()
        Ui.SeedInvoice("RGC01", "RGA TEST CHEMISTS", 71)
        ' Fixes the batch stock at 20 so the tests can work out their results: 20 + 4 = 24 after a
        ' saleable return of 4, and 20 unchanged after a request.
        BusServices.Db.Execute("UPDATE SndBatch SET QTY = 20 WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")
    End Sub

    ''' <summary>
    ''' Sets the menu item, caption and request flag before Show, which raises the form's Load. True
    ''' gives "mnuRgaRequest" and the request caption; False gives "mnuRGA".
    ''' </summary>
    Friend Shared Function OpenRga(ByVal blnRequest As Boolean) As FrmRGA
        Dim frm As New FrmRGA
        frm.strMnuItem = If(blnRequest, "mnuRgaRequest", "mnuRGA")
        frm.Text = If(blnRequest, "Sales Returns Request", "Sales Returns")
        frm.blnRGARequest = blnRequest
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Adds a return line: customer, LR, product, batch, the invoice, quantity and reason.</summary>
    Friend Shared Sub FillReturn(ByVal frm As FrmRGA, ByVal strQty As String, ByVal strReason As String)
        ' The order follows the form. Add comes first and the customer is pumped before the LR,
        ' product and batch. View is clicked before invoice 71 is picked from CmbInvoice, and the
        ' reason is picked last.
        frm.CmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.CmbCustName, "RGA TEST CHEMISTS")
        Ui.Pump()
        frm.txtLRNo.Text = "LR-501"
        Ui.Pick(frm.CmbProduct, "PARACETAMOL 500MG TAB")
        frm.txtBatchNumber.Text = "PB001"
        frm.CmdView.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.CmbInvoice, "71")
        ' Picking an item does not raise Validated the way leaving the box would, so the protected
        ' OnValidated is raised by name to run the form's handling of the chosen invoice.
        Raise(frm.CmbInvoice, "OnValidated", EventArgs.Empty)
        frm.TxtRetQty.Text = strQty
        Ui.Pick(frm.CmbReason, strReason)
        Ui.Pump()
    End Sub

    ''' <summary>Sales Returns (or its request) opened, a return line of the quantity and reason added, and Save answered Yes.</summary>
    Private Shared Function SaveReturn(ByVal blnRequest As Boolean, ByVal strQty As String, ByVal strReason As String) As FrmRGA
        Dim frm As FrmRGA = OpenRga(blnRequest)
        FillReturn(frm, strQty, strReason)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub SaleableReturnTakesStockBackAndIsFoundAgain()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmRGA = SaveReturn(False, "4", "SALEABLE RETURN")
        ' Expected figures for a return of 4 at price 40. RGA_FRC_VALUE is 4 × 40 = 160, MAIN_ID
        ' ties the line to invoice PNDP/IN/000071, and batch stock goes from 20 to 24. One
        ' SndDocument row of type RG is expected.
        Dim dr As DataRowCollection = Rows("SELECT H.DOC_ID, H.USER_DOC_NO, H.CUST_LR_NO, H.RGA_FRC_VALUE, D.QTY, D.MAIN_ID FROM SndRGA H JOIN SndRGADetail D ON D.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'RGC01'")
        ' The joined messages are the assertion's failure text, so a refused save shows the form's
        ' own reason instead of a bare count.
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("LR-501", dr(0)("CUST_LR_NO"))
        Assert.Equal(4.0, CDbl(dr(0)("QTY")))
        Assert.Equal(160.0, CDbl(dr(0)("RGA_FRC_VALUE")))
        Assert.Equal("PNDP/IN/000071", dr(0)("MAIN_ID"))
        Assert.Contains("RGA No " & CStr(dr(0)("USER_DOC_NO")) & " Saved.", Ui.Messages)
        Assert.Equal(24.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Assert.Equal(1, Rows("SELECT * FROM SndDocument WHERE DOC_ID = ? AND DOC_TYPE = 'RG'", dr(0)("DOC_ID")).Count)

        ' Find it again: the list shows it and the grid its line.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(2, frm.flxList.Rows)
        Assert.Equal(CStr(dr(0)("USER_DOC_NO")), frm.txtRgaNo.Text)
        Assert.True(frm.fgDet.get_TextMatrix(1, 17) = "4", String.Join(" | ", Ui.Messages))
        Assert.Equal("SALEABLE RETURN", frm.fgDet.get_TextMatrix(1, 28))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BlankLrNoShowsTheFormsMessageAndSavesNothing()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmRGA = OpenRga(False)
        FillReturn(frm, "2", "SALEABLE RETURN")
        ' The LR is cleared only after FillReturn, so it is the one blank field when Save runs.
        frm.txtLRNo.Text = ""
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("LR No Cannot be blank", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndRGA WHERE ACC_ID = 'RGC01'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ReturnQtyAboveTheInvoiceIsRefused()
        LoginAtDepot()
        SeedInvoice()
        ' A return of 12 is more than the 10 invoiced, so the save is refused and no SndRGA header
        ' is written.
        Dim frm As FrmRGA = SaveReturn(False, "12", "SALEABLE RETURN")
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Return Qty Cannot Be Greater Than Invoice Qty"))
        Assert.Equal(0, Rows("SELECT * FROM SndRGA WHERE ACC_ID = 'RGC01'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub RequestWaitsForApprovalWithoutStock()
        LoginAtDepot()
        SeedInvoice()
        ' A request of 3 is stored with DOC_SUB_TYPE "OA" and APPROVAL_STATUS "N". Batch stock
        ' stays at 20, not 23, and the message starts "RGA Request No ".
        Dim frm As FrmRGA = SaveReturn(True, "3", "DAMAGED IN TRANSIT")
        Dim dr As DataRowCollection = Rows("SELECT H.DOC_SUB_TYPE, H.APPROVAL_STATUS, D.QTY FROM SndRGA H JOIN SndRGADetail D ON D.DOC_ID = H.DOC_ID WHERE H.ACC_ID = 'RGC01'")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal("OA", dr(0)("DOC_SUB_TYPE"))
        Assert.Equal("N", dr(0)("APPROVAL_STATUS"))
        Assert.Equal(20.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("RGA Request No "))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ABlankCartonSettingStillLetsAReturnBeSaved()
        ' The carton setting is blanked before login. The return is still saved once and the
        ' carton box stays hidden.
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = '' WHERE PARAM_ID = 'gstrCartonDetailsinRGA'")
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmRGA = SaveReturn(False, "4", "SALEABLE RETURN")
        Assert.True(Rows("SELECT * FROM SndRGA WHERE ACC_ID = 'RGC01'").Count = 1, String.Join(" | ", Ui.Messages))
        Assert.False(frm.txtCartonNo.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub APriceAboveTheMrpIsSavedWhenTheMrpCheckIsOff()
        ' With this MRP setting at FALSE, an invoice price of 60 over an MRP of 50 still lets one
        ' RGA be saved.
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = 'FALSE' WHERE PARAM_ID = 'gblnMRPgreaterthenPTS'")
        LoginAtDepot()
        ' The invoice's price 60 is above its MRP 50.
        Ui.SeedInvoice("RGC01", "RGA TEST CHEMISTS", 71, 60)
        ' Repeats SeedInvoice's stock setting, because this test seeds the invoice itself with its
        ' own price.
        Exec("UPDATE SndBatch SET QTY = 20 WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")
        Dim frm As FrmRGA = SaveReturn(False, "4", "SALEABLE RETURN")
        Assert.True(Rows("SELECT * FROM SndRGA WHERE ACC_ID = 'RGC01'").Count = 1, String.Join(" | ", Ui.Messages))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AnExpiryReturnOfABatchNotYetExpiredIsRefusedAfterASameMonthOne()
        ' Current-month expiry returns are allowed, and the last login is 2026-12-10. PB001
        ' expires on 2026-12-25, in that month, while AB001 expires in February 2027. The save is
        ' expected to name AB001 and to write no RGA at all, not even for the PB001 line.
        Exec("UPDATE SndIbisParameter SET PARAM_VALUE = 'TRUE' WHERE PARAM_ID = 'gblnAllowExpiryReturnCurrenrtMonth'")
        Exec("UPDATE SndHoAccPeriod SET LAST_LOGIN_DATE = '2026-12-10 00:00:00'")
        LoginAtDepot()
        SeedInvoice()
        ' PB001 expires later in the return's month, AB001 (also on the invoice) two months on.
        Exec("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, FREE_QTY, RATE, TAX_PER, AMOUNT, MRP) VALUES ('PNDP/IN/000071', 2, 'P00002', 'AB001', 10, 0, 60, 5, 600, 80)")
        Exec("UPDATE SndBatch SET EXP_DATE = '2026-12-25' WHERE BATCH_ID = 'PB001'")
        Exec("UPDATE SndBatch SET EXP_DATE = '2027-02-28' WHERE BATCH_ID = 'AB001'")
        Dim frm As FrmRGA = OpenRga(False)
        FillReturn(frm, "2", "EXPIRED GOODS")
        ' Enter on the reason follows the first line. The AB001 line is then filled in the same
        ' steps as FillReturn, with focus moved through the batch box and View as a user would.
        Raise(frm.CmbReason, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Pump()
        Ui.Pick(frm.CmbProduct, "AMOXYCILLIN 250MG CAP")
        frm.txtBatchNumber.Focus()
        frm.txtBatchNumber.Text = "AB001"
        frm.CmdView.Focus()
        frm.CmdView.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.CmbInvoice, "71")
        Raise(frm.CmbInvoice, "OnValidated")
        frm.TxtRetQty.Text = "2"
        Ui.Pick(frm.CmbReason, "EXPIRED GOODS")
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Check Expiry date for AMOXYCILLIN 250MG CAP Batch No: AB001", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndRGA WHERE ACC_ID = 'RGC01'").Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub AScanAttachedToARequestIsStoredAsTheFileIs()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmRGA = SaveReturn(True, "3", "DAMAGED IN TRANSIT")
        ' The saved request is found and put into Edit before the scan is attached, then saved
        ' again.
        frm.CmdFind.PerformClick()
        Ui.Pump()
        frm.CmdEdit.PerformClick()
        Ui.Pump()
        ' A GUID in the temp file name keeps separate runs from sharing one file.
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-scan-" & Guid.NewGuid().ToString("N") & ".jpg")
        ' Four bytes are written, and the assertion compares the stored FILE_DATA with them byte
        ' for byte.
        IO.File.WriteAllBytes(strFile, New Byte() {255, 216, 255, 217})
        ' The scan form's file box is filled and OK clicked in this callback, which is set up
        ' before cmdAttachScanDoc is clicked.
        Ui.WhenShown(Of FrmRGAScan)(Sub(f)
                                        f.txtFile1.Text = strFile
                                        f.cmdOK.PerformClick()
                                    End Sub)
        frm.cmdAttachScanDoc.PerformClick()
        Ui.Pump()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Dim dr As DataRowCollection = Rows("SELECT FILE_DATA FROM SndRGAScanDoc")
        Assert.True(dr.Count = 1, String.Join(" | ", Ui.Messages))
        Assert.Equal(New Byte() {255, 216, 255, 217}, CType(dr(0)(0), Byte()))
        frm.Close()
    End Sub

    <Fact>
    Public Sub BulkCreditNoteIsRefusedWhenStockMovedAfterTheLoginDate()
        LoginAtDepot()
        SeedInvoice()
        Dim frm As FrmRGA = SaveReturn(False, "4", "SALEABLE RETURN")
        frm.CmdFind.PerformClick()
        Ui.Pump()
        ' Opens the saved RGA by double-clicking row 1, column 18 of the list, before the bulk
        ' credit note is tried.
        Ui.DblClick(frm.flxList, 1, 18)
        ' A stock ledger row for PB001, dated two days after the value LoginDate gives for
        ' gStrLoginDate, is the movement after the login date that the credit note must refuse.
        Exec("INSERT INTO SndStockLedger (COM_ID, LOB_ID, LOC_ID, DOC_ID, DOC_DATE, PROD_ID, BATCH_ID, QTY) VALUES ('C01', 'L01', 'PNDP', 'GRN9', ?, 'P00001', 'PB001', 5)", BusServices.bsBilling.LoginDate(gStrLoginDate).AddDays(2))
        ' The lambda sets this flag only if FrmBilling is shown, and closes that form, so False
        ' shows the billing form never opened.
        Dim blnBilling As Boolean = False
        Ui.WhenShown(Of FrmBilling)(Sub(f)
                                        blnBilling = True
                                        f.Close()
                                    End Sub)
        frm.cmdCreditNoteBulk.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Transactions exist after the login date."))
        Assert.False(blnBilling)
        frm.Close()
    End Sub

End Class

' Drives the goods receipt form through its modes: purchase (P, PGRN), non-saleable (N, NGRN),
' factory (F, FGRN) and inter-depot (T, TGRN). OpenGrn picks the mode by setting transfer mode,
' document type, menu item and caption before the form is shown. AddHeader, AddLine and
' AddNewBatchLine then fill the form in the order a user would. Each receipt is saved either
' through the tax details dialog (SaveThroughTaxDetails) or directly with Save. Handlers for
' dialogs that a step opens are registered before that step. Results are checked in SndDocument,
' SndFGRN and its detail, SndBatch, SndBatchRate, SndStockLedger and SndGrnTaxData, and by
' reopening the receipt through Find.
Imports System.Reflection
Imports CALDEMEX

''' <summary>Goods receipt notes: purchase, non-saleable purchase, factory and inter-depot receipts.</summary>
<Collection("UI")>
Public Class PurchaseTests

    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>The row of the grid whose cell in the column holds the text.</summary>
    Private Shared Function FindRow(ByVal grd As AxMSFlexGridLib.AxMSFlexGrid, ByVal intCol As Integer, ByVal strText As String) As Integer
        ' The scan starts at row 0, so the header row is searched too; the first matching row
        ' wins.
        For i As Integer = 0 To grd.Rows - 1
            If grd.get_TextMatrix(i, intCol) = strText Then Return i
        Next
        ' Throwing an xUnit exception makes a missing entry fail with its text named, instead of
        ' failing on a bad grid row later.
        Throw New Xunit.Sdk.XunitException(strText & " is not listed")
    End Function

    Private Shared Function OpenGrn(ByVal strMode As String, ByVal strDocType As String, ByVal strMenu As String, ByVal strText As String) As FrmPurchase
        Dim frm As New FrmPurchase
        frm.gstrTransferMode = strMode
        ' gblnLocalsap is True only for the inter-depot mode "T".
        frm.gblnLocalsap = (strMode = "T")
        frm.gDocType = strDocType
        frm.strMnuItem = strMenu
        frm.Text = strText
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Add, then the header as the user types it (all dates the login date).</summary>
    Private Shared Sub AddHeader(ByVal frm As FrmPurchase, ByVal strSource As String, ByVal strRefNo As String, ByVal strStnValue As String)
        ' Add must come first; the header fields are filled only after it.
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Ui.Pick(frm.cmbSource, strSource)
        frm.txtRefNo.Text = strRefNo
        ' The reference, gate pass and LR pickers all get the login date and are ticked so each
        ' date counts as entered.
        For Each dtp As DateTimePicker In New DateTimePicker() {frm.dtpRefDte, frm.dtpGpDte, frm.dtpLrDte}
            dtp.Value = ModGlobal.gStrLoginDate
            dtp.Checked = True
        Next
        ' The gate pass and LR numbers are built from the reference, so "INV-101" gives
        ' "GP-INV-101" and "LR-INV-101".
        frm.txtGpNo.Text = "GP-" & strRefNo
        frm.txtLrNo.Text = "LR-" & strRefNo
        frm.txtTransporter.Text = "SAFE CARRIERS"
        frm.txtShippers.Text = "2"
        frm.txtStnValue.Text = strStnValue
        ' Row 1, column 8 is the product column of the first line, which is where AddLine's
        ' entries go.
        ClickCell(frm.grdGrn, 1, 8)
    End Sub

    ''' <summary>One grid line: product, batch (Enter on the batch looks it up), quantities; Enter on the free quantity moves to a new row.</summary>
    Private Shared Sub AddLine(ByVal frm As FrmPurchase, ByVal strProduct As String, ByVal strBatch As String, ByVal strQty As String, ByVal strFree As String)
        Ui.Pick(frm.cmbProduct, strProduct)
        Raise(frm.cmbProduct, "OnValidated", EventArgs.Empty)
        frm.txtBatchId.Text = strBatch
        ' Enter on the batch box triggers the batch lookup. For an unknown batch this is where the
        ' create-batch offer and the new batch dialog appear, so their handlers must already be
        ' registered.
        Raise(frm.txtBatchId, "OnKeyDown", New KeyEventArgs(Keys.Return))
        Ui.Pump()
        ' The delivered and received quantities get the same value. Each box is validated with a
        ' new CancelEventArgs, and the Cancel it may come back with is not checked.
        frm.txtDcQty.Text = strQty
        Raise(frm.txtDcQty, "OnValidating", New ComponentModel.CancelEventArgs())
        frm.txtRecQty.Text = strQty
        Raise(frm.txtRecQty, "OnValidating", New ComponentModel.CancelEventArgs())
        frm.txtFreeQty.Text = strFree
        Raise(frm.txtFreeQty, "OnValidating", New ComponentModel.CancelEventArgs())
        ' Enter on the free quantity moves the grid to a new row, so a following AddLine fills the
        ' next line.
        Raise(frm.txtFreeQty, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Ui.Pump()
    End Sub

    ''' <summary>Tax details, then OK in the dialog (which saves the GRN).</summary>
    Private Shared Sub SaveThroughTaxDetails(ByVal frm As FrmPurchase)
        ' The handler presses OK in the tax details dialog, and that OK is what saves the GRN.
        WhenShown(Of FrmTaxDetails)(Sub(dlg) dlg.cmdOk.PerformClick())
        Ui.Answer("Yes")
        frm.cmdTaxDetails.PerformClick()
        Ui.Pump()
    End Sub

    ''' <summary>A grid line of a batch the depot has not had yet: Yes to the offer to create it, and the new batch dialog's dates (made 01/03/2026, expiring 01/02/2028), then OK.</summary>
    Private Shared Sub AddNewBatchLine(ByVal frm As FrmPurchase, ByVal strProduct As String, ByVal strBatch As String, ByVal strQty As String, ByVal strFree As String)
        WhenShown(Of FrmNewBatchEntry)(Sub(dlg)
                                          ' The expiry entered as 01/02/2028 is later expected in
                                          ' SndBatch as 29/02/2028, the last day of that month in
                                          ' a leap year.
                                          dlg.dtpMfgDate.Value = New Date(2026, 3, 1)
                                          dlg.dtpExpDate.Value = New Date(2028, 2, 1)
                                          dlg.btnOk.PerformClick()
                                      End Sub)
        Ui.Answer("Yes")
        AddLine(frm, strProduct, strBatch, strQty, strFree)
    End Sub

    <Fact>
    Public Sub PurchaseGrnSavesLinesBatchesStockAndTaxesAndIsFoundAgain()
        LoginAtDepot()
        Dim frm As FrmPurchase = OpenGrn("P", "PGRN", "mnuPurchase", "Goods Reciept Note(Purchase)")
        AddHeader(frm, "MEDILINK PHARMA SUPPLIERS", "INV-101", "1000")
        ' The line is 20 received with 2 free. The batch check below expects 20 in PB001, and the
        ' stock ledger for the document sums to 30, that is 20 plus PB777's 10.
        AddLine(frm, "PARACETAMOL 500MG TAB", "PB001", "20", "2")
        ' A batch the depot has not had yet: the form offers to create it (dates in the dialog).
        AddNewBatchLine(frm, "PARACETAMOL 500MG TAB", "PB777", "10", "0")
        SaveThroughTaxDetails(frm)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("GRN No. 1 Saved Successfully"))

        Dim drDoc As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'PGRN' AND LOC_ID = 'PNDP'")(0)
        Assert.Equal("S0001", drDoc("ACC_ID"))
        ' (20 - 2) x 35 + 10 x 35 = 980, input tax 12 % = 117.60, round off 0.40.
        Assert.Equal(1098.0, CDbl(drDoc("DOC_AMT")))
        ' Both REF_NO and STN_ID hold the reference typed in the header.
        Assert.Equal("INV-101 INV-101", String.Join(" ", Rows("SELECT REF_NO, STN_ID FROM SndFGRN WHERE DOC_ID = ?", drDoc("DOC_ID"))(0).ItemArray))
        Assert.Equal(2, Rows("SELECT * FROM SndFGRNDetail WHERE DOC_ID = ?", drDoc("DOC_ID")).Count)
        Assert.Equal(20.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Dim drNew As DataRow = Rows("SELECT * FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB777'")(0)
        Assert.Equal(New Date(2028, 2, 29), CDate(drNew("EXP_DATE")))
        ' The new batch gets a rate row at the location with TRF 35, the rate used in the amount
        ' worked out above.
        Assert.Equal(35.0, CDbl(Rows("SELECT TRF FROM SndBatchRate WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB777'")(0)(0)))
        Assert.Equal(30.0, CDbl(Rows("SELECT SUM(QTY) FROM SndStockLedger WHERE DOC_ID = ?", drDoc("DOC_ID"))(0)(0)))
        ' The row with an empty PROD_ID is the document-level tax element 05, 12 % of 980 =
        ' 117.60, compared to 2 decimal places.
        Assert.Equal(117.6, CDbl(Rows("SELECT ELE_VALUE FROM SndGrnTaxData WHERE DOC_ID = ? AND PROD_ID = '' AND ELE_ID = '05'", drDoc("DOC_ID"))(0)(0)), 2)

        ' Find lists it; a double click shows its lines again.
        frm.cmdFind.PerformClick()
        Ui.Pump()
        ' The saved receipt is found by its reference in column 5. Row and RowSel are both set so
        ' that row alone is selected when the double click is raised.
        Dim intRow As Integer = FindRow(frm.grdFind, 5, "INV-101")
        frm.grdFind.Row = intRow
        frm.grdFind.RowSel = intRow
        Raise(frm.grdFind, "OnDoubleClick", EventArgs.Empty)
        Ui.Pump()
        Assert.Equal("1", frm.txtGrnNo.Text)
        ' Column 10 of the line grid holds the batch.
        Assert.Equal("PB777", frm.grdGrn.get_TextMatrix(FindRow(frm.grdGrn, 10, "PB777"), 10))
        Assert.Equal("SAFE CARRIERS", frm.txtTransporter.Text)
    End Sub

    ''' <summary>The GRN tax details dialog shows the net of the tax lines, round off included, in its Net Value box.</summary>
    <Fact>
    Public Sub GrnTaxDetailsShowTheNetValue()
        LoginAtDepot()
        ' The dialog reads a table named TaxDetails, built here with string, integer and double
        ' columns.
        Dim dt As New DataTable("TaxDetails")
        For Each strCol As String In New String() {"DOC_ID", "SEQ_ID", "ELE_ID", "ELE_NAME", "EFFECT", "ELE_TYPE"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        dt.Columns.Add("ELE_POSITION", GetType(Integer))
        For Each strCol As String In New String() {"ELE_RATE", "BASED_ON", "ELE_VALUE"}
            dt.Columns.Add(strCol, GetType(Double))
        Next
        ' Goods 980, input tax 12 % = 117.60, then the round off to 1098.
        dt.Rows.Add("G1", "1", "01", "GOODS VALUE", "A", "V", 1, 0, 980, 980)
        ' The input tax row is rate 12 on a base of 980, value 117.6.
        dt.Rows.Add("G1", "2", "05", "INPUT TAX", "A", "P", 5, 12, 980, 117.6)
        ' The round-off row comes in with value 0, so the net of 1098 rather than 1097.60 is
        ' worked out by the dialog itself.
        dt.Rows.Add("G1", "3", "98", "ROUND OFF", "A", "V", 98, 0, 0, 0)
        Dim frm As New FrmGRNTaxDetails
        ' The table is added before Show so it is there when the dialog loads.
        frm.dstTaxDetails.Tables.Add(dt)
        frm.Show()
        Ui.Pump()
        ' Val reads the leading number of the box's text, compared to 2 decimal places.
        Assert.Equal(1098.0, Val(frm.txtProdValue.Text), 2)
        frm.Close()
    End Sub

    <Fact>
    Public Sub TaxDetailsSendTheReceiptAgainAfterAFailedReply()
        LoginAtDepot()
        Dim frm As FrmPurchase = OpenGrn("P", "PGRN", "mnuPurchase", "Goods Reciept Note(Purchase)")
        AddHeader(frm, "MEDILINK PHARMA SUPPLIERS", "INV-104", "700")
        AddLine(frm, "PARACETAMOL 500MG TAB", "PB001", "20", "0")
        ' The first OK gets a failure reply (the header reaches the service without its source),
        ' the second goes with the source.
        WhenShown(Of FrmTaxDetails)(Sub(dlg)
                                        ' The dialog's header dataset carries the source account
                                        ' as AccId. It is blanked for the first OK and put back
                                        ' for the second.
                                        Dim drHead As DataRow = dlg.HeaderDst.Tables(0).Rows(0)
                                        Dim objAcc As Object = drHead("AccId")
                                        drHead("AccId") = ""
                                        dlg.cmdOk.PerformClick()
                                        drHead("AccId") = objAcc
                                        dlg.cmdOk.PerformClick()
                                        ' The dialog is closed only if the successful OK left it
                                        ' open.
                                        If dlg.Visible Then dlg.Close()
                                    End Sub)
        Ui.Answer("Yes")
        frm.cmdTaxDetails.PerformClick()
        Ui.Pump()
        Assert.Contains("Select the source of the goods", Ui.Messages)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("GRN No. 1 Saved Successfully"))
        Dim drDoc As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'PGRN' AND LOC_ID = 'PNDP'")(0)
        ' One line of 20 at rate 35 is 700, and 12 % of 700 is the 84 of input tax expected.
        Assert.Equal(84.0, CDbl(Rows("SELECT ELE_VALUE FROM SndGrnTaxData WHERE DOC_ID = ? AND PROD_ID = '' AND ELE_ID = '05'", drDoc("DOC_ID"))(0)(0)), 2)
        Assert.NotEmpty(Rows("SELECT * FROM SndGrnTaxData WHERE DOC_ID = ? AND PROD_ID <> ''", drDoc("DOC_ID")))
    End Sub

    <Fact>
    Public Sub NewBatchTakesTheRatesOfTheLocationsState()
        LoginAtDepot()
        ' The latest batch also has Gujarat's rates, which sort before Maharashtra's.
        BusServices.Db.Execute("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF) VALUES ('C01', 'L01', 'PNDP', 'P00001', 'PB001', 'GJ', 70, 65, 60, 55)")
        Dim frm As FrmPurchase = OpenGrn("P", "PGRN", "mnuPurchase", "Goods Reciept Note(Purchase)")
        AddHeader(frm, "MEDILINK PHARMA SUPPLIERS", "INV-103", "400")
        AddNewBatchLine(frm, "PARACETAMOL 500MG TAB", "PB778", "10", "0")
        SaveThroughTaxDetails(frm)
        Dim drLine As DataRowCollection = Rows("SELECT MRP FROM SndFGRNDetail WHERE BATCH_ID = 'PB778'")
        Assert.True(drLine.Count = 1, String.Join(" | ", Ui.Messages))
        ' The new batch PB778 must carry MRP 50, not the GJ row's 70, which is the rate set of the
        ' location's state.
        Assert.Equal(50.0, CDbl(drLine(0)(0)))
    End Sub

    <Fact>
    Public Sub PurchaseGrnWithoutTransporterShowsTheFormsMessageAndSavesNothing()
        LoginAtDepot()
        Dim frm As FrmPurchase = OpenGrn("P", "PGRN", "mnuPurchase", "Goods Reciept Note(Purchase)")
        AddHeader(frm, "MEDILINK PHARMA SUPPLIERS", "INV-102", "700")
        ' The transporter is cleared after AddHeader filled it, so the tax details step stops with
        ' the form's message and no PGRN is written.
        frm.txtTransporter.Text = ""
        AddLine(frm, "PARACETAMOL 500MG TAB", "PB001", "20", "0")
        frm.cmdTaxDetails.PerformClick()
        Ui.Pump()
        Assert.Contains("Enter Transporter.", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'PGRN'").Count)
    End Sub

    <Fact>
    Public Sub NonSaleablePurchaseNeedsAReasonAndPostsStockButNotToTheSaleableBatch()
        LoginAtDepot()
        ' The reason is seeded with SOURCE_ID 'N', and it is picked later by its REASON_ID.
        BusServices.Db.Execute("INSERT INTO SndHoReason (REASON_ID, REASON_NAME, SOURCE_ID) VALUES ('N901', 'DAMAGED IN TRANSIT', 'N')")
        Dim frm As FrmPurchase = OpenGrn("N", "NGRN", "mnuNonSaleablePurchase", "Goods Reciept Note(NonSaleable Purchase)")
        AddHeader(frm, "MEDILINK PHARMA SUPPLIERS", "INV-201", "560")
        AddLine(frm, "AMOXYCILLIN 250MG CAP", "AB001", "10", "0")
        ' The first attempt has no reason selected, so it is refused and writes no NGRN.
        frm.cmdTaxDetails.PerformClick()
        Ui.Pump()
        Assert.Contains("Enter Reason Name for Non-Saleable Purchase", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'NGRN'").Count)

        frm.cmbReason.SelectedValue = "N901"
        SaveThroughTaxDetails(frm)
        Dim drDoc As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'NGRN'")(0)
        ' After the reason is set and the receipt saved, no message may name FrmTaxDetails.
        Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("FrmTaxDetails"))
        Assert.Equal("N901", Rows("SELECT REASON_ID FROM SndFGRN WHERE DOC_ID = ?", drDoc("DOC_ID"))(0)(0))
        Assert.Equal(10.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ?", drDoc("DOC_ID"))(0)(0)))
        ' The stock ledger gets the 10 received while the saleable batch AB001 stays at 0.
        Assert.Equal(0.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'AB001'")(0)(0)))
    End Sub

    <Fact>
    Public Sub FactoryGrnIsSavedWithSaveFromTheManufacturer()
        LoginAtDepot()
        Dim frm As FrmPurchase = OpenGrn("F", "FGRN", "mnuFactory", "Goods Reciept Note(Factory)")
        AddHeader(frm, "CALDEMEX LABORATORIES", "FTN-301", "1120")
        AddLine(frm, "AMOXYCILLIN 250MG CAP", "AB001", "20", "0")
        Ui.Answer("Yes")
        ' A factory receipt is saved directly with Save, without the tax details dialog. The
        ' source "CALDEMEX LABORATORIES" is stored as ACC_ID M0001, and DOC_AMT equals the 1120
        ' typed as the STN value.
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("GRN No. 1 Saved Successfully"))
        Dim drDoc As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'FGRN'")(0)
        Assert.Equal("M0001", drDoc("ACC_ID"))
        Assert.Equal(1120.0, CDbl(drDoc("DOC_AMT")))
        Assert.Equal(20.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'AB001'")(0)(0)))
    End Sub

    ''' <summary>With GRNs from the SAP import and the received quantity set editable, the received-quantity box is offered to type in.</summary>
    <Fact>
    Public Sub SapImportGrnOffersTheReceivedQuantityWhenItIsEditable()
        ' The parameter is set for PNDP before login and before the form opens.
        BusServices.Db.Execute("UPDATE SndIbisParameter SET PARAM_VALUE = 'TRUE' WHERE LOC_ID = 'PNDP' AND PARAM_ID = 'gblnPurchasegrnviewenableforSapImport'")
        LoginAtDepot()
        Dim frm As FrmPurchase = OpenGrn("P", "PGRN", "mnuPurchase", "Goods Reciept Note(Purchase)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        Assert.True(frm.txtRecQty.Visible)
        Assert.False(frm.txtRecQty.ReadOnly)
        frm.Close()
    End Sub

    ''' <summary>Mumbai depot sends 12 of batch PB001 to the Pune depot: a stock transfer note (DOC_TYPE ST) posted as the STN pack list posts it.</summary>
    Private Shared Function SendTransferFromMumbai() As String
        BusServices.Db.Execute("INSERT INTO SndBatch (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, MFG_DATE, EXP_DATE, QTY) VALUES ('C01', 'L01', 'MBDP', 'P00001', 'PB001', '2026-01-01', '2028-12-31', 50)")
        BusServices.Db.Execute("INSERT INTO SndBatchRate (COM_ID, LOB_ID, LOC_ID, PROD_ID, BATCH_ID, STATE_ID, MRP, UED, NRP, TRF) VALUES ('C01', 'L01', 'MBDP', 'P00001', 'PB001', 'MH', 50, 45, 40, 35)")
        ' One posting line is added for PB001 with 12 units.
        Dim dtLines As DataTable = BusServices.bsPackList.NewPostLines()
        dtLines.Rows.Add("P00001", "PB001", 12, 0, 35, 0, 12)
        Dim objLogin As New BusServices.WsPackList.fnaLoginData With {.CompCode = "C01", .LOB = "L01", .LocCode = "MBDP", .LogDate = ModGlobal.gStrLoginDate, .UserId = "ADM"}
        Dim objInfo As New BusServices.WsPackList.fnaPackList With {.StrPklCustBillBase = ""}
        ' PostDocument posts type ST from MBDP to account LPNDP and fills objInfo.DocId, which the
        ' function returns.
        BusServices.bsPackList.PostDocument(objInfo, objLogin, "ST", "", "LPNDP", "", dtLines, Nothing, Nothing, Nothing)
        ' Its dispatch (LR, packages, transporter) as the order process records it.
        BusServices.Db.Execute("INSERT INTO SndTransporter (TRANSPORTER_ID, TRANSPORTER_NAME) VALUES ('T901', 'DECCAN ROADWAYS')")
        ' The dispatch row is keyed on "MBDP/ST/000001", the id the test expects the posting to
        ' produce. Its LR number and transporter are what the receipt must pick up.
        BusServices.Db.Execute("INSERT INTO SndDocDispatch (DOC_ID, COM_ID, LOC_ID, LR_NO, LR_DATE, PACKAGES, TRANSPORTER_ID) VALUES ('MBDP/ST/000001', 'C01', 'MBDP', 'LR-5501', ?, 3, 'T901')", BusServices.bsBilling.LoginDate(ModGlobal.gStrLoginDate))
        Return objInfo.DocId
    End Function

    <Fact>
    Public Sub InterDepotGrnReceivesTheTransferAnotherDepotSent()
        LoginAtDepot()
        Dim strStnNo As String = SendTransferFromMumbai()
        Dim frm As FrmPurchase = OpenGrn("T", "TGRN", "mnuInterDepot", "Goods Reciept Note(Inter Depot)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' The reference is the sent note's id, and View loads its source and lines from it.
        frm.txtRefNo.Text = strStnNo
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal("MUMBAI DEPOT", frm.cmbSource.Text)
        Assert.Equal("PB001", frm.grdGrn.get_TextMatrix(1, 10))
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("GRN No. 1 Saved Successfully"))
        Dim drDoc As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_TYPE = 'TGRN' AND LOC_ID = 'PNDP'")(0)
        ' The receipt's account is the sending depot's account, LMBDP.
        Assert.Equal("LMBDP", drDoc("ACC_ID"))
        Dim drGrn As DataRow = Rows("SELECT * FROM SndFGRN WHERE DOC_ID = ?", drDoc("DOC_ID"))(0)
        Assert.Equal("MBDP/ST/000001", drGrn("STN_ID"))
        ' The LR number and carrier come from the sender's dispatch row, not from anything typed
        ' on this form.
        Assert.Equal("LR-5501 DECCAN ROADWAYS", drGrn("LR_NO") & " " & drGrn("CARRIER"))
        Assert.Equal(12.0, CDbl(Rows("SELECT IN_QTY FROM SndFGRNDetail WHERE DOC_ID = ?", drDoc("DOC_ID"))(0)(0)))
        Assert.Equal(12.0, CDbl(Rows("SELECT QTY FROM SndBatch WHERE LOC_ID = 'PNDP' AND BATCH_ID = 'PB001'")(0)(0)))
        Assert.Equal(12.0, CDbl(Rows("SELECT QTY FROM SndStockLedger WHERE DOC_ID = ?", drDoc("DOC_ID"))(0)(0)))
        Assert.Equal(38.0, CDbl(Rows("SELECT SUM(QTY) FROM SndStockLedger WHERE LOC_ID = 'MBDP' AND BATCH_ID = 'PB001'")(0)(0)))
        ' The same note cannot be received twice.
        Dim frm2 As FrmPurchase = OpenGrn("T", "TGRN", "mnuInterDepot", "Goods Reciept Note(Inter Depot)")
        frm2.cmdAdd.PerformClick()
        Ui.Pump()
        frm2.txtRefNo.Text = strStnNo
        frm2.cmdView.PerformClick()
        Ui.Pump()
        ' Viewing the same note a second time is refused, and SndFGRN still holds one receipt for
        ' it.
        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Invalid STN Number"))
        Assert.Equal(1, Rows("SELECT * FROM SndFGRN WHERE STN_ID = 'MBDP/ST/000001'").Count)
    End Sub

    <Fact>
    Public Sub CtrlBOpensTheBarcodeDialogWhoseBatchesFillTheGrnLines()
        LoginAtDepot()
        ' The brand row is seeded for PNDP, the login location in this test.
        BusServices.Db.Execute("INSERT INTO SndHoBrand (BRAND_CODE, COM_ID, BRAND_ID, BRAND_NAME, LOB_ID, LOC_ID) VALUES ('A', 'C01', 'M01', 'ACME', 'L01', 'PNDP')")
        BusServices.Db.Execute("UPDATE SndHoProduct SET MFG_ID = 'M01', BARCODE_CODE = 'P1' WHERE PROD_ID = 'P00001'")
        Dim frm As FrmPurchase = OpenGrn("P", "PGRN", "mnuPurchase", "Goods Reciept Note(Purchase)")
        frm.cmdAdd.PerformClick()
        Ui.Pump()
        ' Brand A, product P1, made March (C) 2026 (6): two new batches of PARACETAMOL.
        WhenShown(Of FrmBarcode)(Sub(dlg)
                                     dlg.txtBarcode.Text = "AP1C6B0012" & vbCrLf & "AP1C6B0013"
                                     dlg.cmdOk.PerformClick()
                                 End Sub)
        ' ChrW(2) is the character a Ctrl+B key press produces.
        Raise(frm, "OnKeyPress", New KeyPressEventArgs(ChrW(2)))
        Ui.Pump()
        ' One line a code: the product, the code as the batch, made 03/2026, one unit at the rate of the product's latest batch.
        For intRow As Integer = 1 To 2
            Assert.Equal("PARACETAMOL 500MG TAB", frm.grdGrn.get_TextMatrix(intRow, 8))
            Assert.Equal("03/2026", frm.grdGrn.get_TextMatrix(intRow, 11))
            Assert.Equal("1", frm.grdGrn.get_TextMatrix(intRow, 13))
            ' Column 11 holds the made date, column 13 the quantity and column 22 the rate.
            Assert.Equal("35", frm.grdGrn.get_TextMatrix(intRow, 22))
        Next
        Assert.Equal("AP1C6B0012 AP1C6B0013", frm.grdGrn.get_TextMatrix(1, 10) & " " & frm.grdGrn.get_TextMatrix(2, 10))
        frm.Close()
    End Sub

End Class

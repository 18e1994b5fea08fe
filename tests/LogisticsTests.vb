' Exercises the head office's logistics screens: dispatch confirmation with gate passes, LR
' update, F and C forms, finished goods entry and finished goods approval. Helpers seed invoices,
' transfer GRNs and pending finished goods straight into the tables with SQL. The Open helpers
' show a form, set its filters and, for most screens, click View, handing the form back to the
' test. Each test then edits the bound DataTable or grid cells, clicks Save, Update, Approve or
' Reject, and checks both the messages and the stored rows. Like LedgerTests, the class is in the
' "UI" collection, so the two never run in parallel.
Imports CALDEMEX

''' <summary>Dispatch confirmation, LR update, F and C forms, finished goods entry and approval.</summary>
<Collection("UI")>
Public Class LogisticsTests

    ''' <summary>
    ''' Each Fact gets a new instance, and so a new database.
    ''' </summary>
    Public Sub New()
        Ui.NewDatabase()
    End Sub

    ''' <summary>A customer (in the given state) and an invoice to it at the head office, dated the login date.</summary>
    Private Shared Sub Invoice(ByVal strDocId As String, ByVal strNo As String, Optional ByVal strState As String = "MH", Optional ByVal strLrNo As String = Nothing)
        ' INSERT OR IGNORE skips the row on a key conflict, so several invoices for one state
        ' share the customer. For example, state KA gives account LGKA, named LOGI CHEMISTS KA,
        ' with STATE_ID KA.
        Exec("INSERT OR IGNORE INTO SndAccounts (ACC_ID, COM_ID, LOC_ID, LOB_ID, ACC_CODE, ACC_NAME, ACC_TYPE, STATE_ID) VALUES (?, 'C01', 'HDOF', 'L01', ?, ?, 'D', ?)", _
             "LG" & strState, "LG" & strState, "LOGI CHEMISTS " & strState, strState)
        ' DOC_NO is stored as the number and USER_DOC_NO as the text. CObj makes the If return
        ' Object: without it the If would be typed Date and Nothing would become the minimum Date
        ' instead of a null LR_DT.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, ACC_ID, DOC_AMT, STATUS, LR_NO, LR_DT) " & _
             "VALUES (?, 'C01', 'HDOF', 'L01', 'IN', 'SI', ?, ?, ?, ?, 1180, 'A', ?, ?)", strDocId, CInt(strNo), strNo, gStrLoginDate.Date, "LG" & strState, strLrNo, If(strLrNo Is Nothing, Nothing, CObj(gStrLoginDate.Date)))
        ' One line of 10 at 100 gives 1000, while the document amount of 1180 is set on its own in
        ' the header.
        Exec("INSERT INTO SndDocDetail (DOC_ID, LINE_NO, PROD_ID, BATCH_ID, QTY, RATE, AMOUNT) VALUES (?, 1, 'P00001', 'B001', 10, 100, 1000)", strDocId)
    End Sub

    '---------------------------------------------------------------- dispatch confirmation

    Private Shared Function OpenDispatch() As FrmDispatchConfirmation
        ' The view runs without Show All, so only invoices that have no dispatch date are listed.
        Dim frm As New FrmDispatchConfirmation
        frm.strMnuItem = "mnuDispatchConfirmation"
        frm.Text = "Dispatch Confirmation"
        frm.Show()
        Ui.Pump()
        frm.cmbLocation.SelectedValue = "HDOF"
        frm.cmbDocType.SelectedValue = "IN"
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub DispatchConfirmationSavesIssueDispatchAndEwayBill()
        Ui.Login()
        Invoice("HDOF/IN/T501", "501")
        Invoice("HDOF/IN/T502", "502")
        ' Giving T502 a dispatch date leaves only T501 undispatched.
        Exec("UPDATE SndDocument SET DISPATCH_DATE = ? WHERE DOC_ID = 'HDOF/IN/T502'", gStrLoginDate.Date)
        Dim frm As FrmDispatchConfirmation = OpenDispatch()
        Dim dt As DataTable = CType(frm.dgrdDispatch.DataSource, DataTable)
        Assert.Equal(1, dt.Rows.Count)                       ' the dispatched one is not listed
        Assert.Equal("501", dt.Rows(0)("DOC_NO").ToString)
        Assert.Equal("LOGI CHEMISTS MH", dt.Rows(0)("ACC_NAME"))
        ' Edit is clicked before the bound DataTable is changed, so the save treats these rows as
        ' edited.
        frm.CmdEdit.PerformClick()
        dt.Rows(0)("ISSUE_DATE") = gStrLoginDate.Date
        ' Dispatch falls one day after issue, which passes the order check tested in the next
        ' Fact.
        dt.Rows(0)("DISPATCH_DATE") = gStrLoginDate.Date.AddDays(1)
        dt.Rows(0)("EWAY_NO") = "EWB771"
        dt.Rows(0)("EWAY_DATE") = gStrLoginDate.Date
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Data Updated Successfully.", Ui.Messages)
        Dim dr As DataRow = Rows("SELECT * FROM SndDocument WHERE DOC_ID = 'HDOF/IN/T501'")(0)
        Assert.Equal("EWB771", dr("EWAY_NO"))
        Assert.Equal(gStrLoginDate.Date.AddDays(1), CDate(dr("DISPATCH_DATE")))
        ' Show All lists both
        frm.cmbLocation.SelectedValue = "HDOF"
        frm.cmbDocType.SelectedValue = "IN"
        ' With Show All ticked, the already dispatched T502 is listed too.
        frm.chkShowAll.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(2, CType(frm.dgrdDispatch.DataSource, DataTable).Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub DispatchBeforeIssueIsRefusedAndNothingSaved()
        Ui.Login()
        Invoice("HDOF/IN/T503", "503")
        Dim frm As FrmDispatchConfirmation = OpenDispatch()
        Dim dt As DataTable = CType(frm.dgrdDispatch.DataSource, DataTable)
        frm.CmdEdit.PerformClick()
        ' Issue falls two days and dispatch one day after the login date, so dispatch precedes
        ' issue by a day. The save is refused, and DISPATCH_DATE stays DBNull.
        dt.Rows(0)("ISSUE_DATE") = gStrLoginDate.Date.AddDays(2)
        dt.Rows(0)("DISPATCH_DATE") = gStrLoginDate.Date.AddDays(1)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Dispatch Date of Document No. 503 cannot be before its Issue Date.", Ui.Messages)
        Assert.True(IsDBNull(Rows("SELECT DISPATCH_DATE FROM SndDocument WHERE DOC_ID = 'HDOF/IN/T503'")(0)(0)))
        frm.Close()
    End Sub

    <Fact>
    Public Sub GatePassIsNumberedAndGivenToTheSelectedInvoices()
        Ui.Login()
        Invoice("HDOF/IN/T504", "504")
        Invoice("HDOF/IN/T505", "505")
        ' T505 already has gate pass 7, so the gate pass filter leaves only T504. The number
        ' generated later is expected to be 8, one above that.
        Exec("UPDATE SndDocument SET GATE_PASS_NO = '7' WHERE DOC_ID = 'HDOF/IN/T505'")
        Dim frm As New FrmDispatchConfirmation
        frm.strMnuItem = "mnuDispatchConfirmation"
        frm.Show()
        Ui.Pump()
        frm.chkGatePassNo.Checked = True
        frm.cmbLocation.SelectedValue = "HDOF"
        frm.cmbDocType.SelectedValue = "IN"
        frm.cmdView.PerformClick()
        Ui.Pump()
        Dim dt As DataTable = CType(frm.dgrdDispatch.DataSource, DataTable)
        Assert.Equal(1, dt.Rows.Count)                       ' 505 has its gate pass already
        frm.CmdEdit.PerformClick()
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()                           ' no gate pass generated yet
        Ui.Pump()
        Assert.Contains("Please Genarate Gate Pass No", Ui.Messages)
        ' Ticking the row alone is not enough, because Generate waits for the cell edit to end.
        dt.Rows(0)("chk") = True
        ' OnCellEndEdit is protected in DataGridView, so it is called by reflection for column 0,
        ' row 0.
        Dim mi = GetType(DataGridView).GetMethod("OnCellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        mi.Invoke(frm.dgrdDispatch, New Object() {New DataGridViewCellEventArgs(0, 0)})   ' leaving the ticked cell enables Generate
        frm.CmdGenerateGatePassNo.PerformClick()
        Assert.Equal("8", frm.TxtNewGatePassNo.Text)
        ' The second save stores the generated 8 on T504.
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("8", Rows("SELECT GATE_PASS_NO FROM SndDocument WHERE DOC_ID = 'HDOF/IN/T504'")(0)(0))
        frm.Close()
    End Sub

    '---------------------------------------------------------------- LR update

    Private Shared Function OpenLrUpdate() As frmUpdateLR
        ' Unlike OpenDispatch, this helper does not click View, because the caller must first type
        ' the document number.
        Dim frm As New frmUpdateLR
        frm.strMnuItem = "mnuLRUpdate"
        frm.Text = "LR Update"
        frm.Show()
        Ui.Pump()
        frm.cmbLocation.SelectedValue = "HDOF"
        frm.cmbDivision.SelectedValue = "L01"
        frm.cmbDocType.SelectedValue = "IN"
        frm.dtDocDate.Value = gStrLoginDate
        Return frm
    End Function

    <Fact>
    Public Sub LrUpdateFindsTheInvoiceAndChangesItsLr()
        Ui.Login()
        Invoice("HDOF/IN/T601", "601", "MH", "LR-OLD")
        ' The transporter row lets the view show SPEED CARGO for TLG1.
        Exec("INSERT INTO SndTransporter (TRANSPORTER_ID, TRANSPORTER_NAME) VALUES ('TLG1', 'SPEED CARGO')")
        Exec("UPDATE SndDocument SET TRANSPORTER_ID = 'TLG1' WHERE DOC_ID = 'HDOF/IN/T601'")
        Dim frm As frmUpdateLR = OpenLrUpdate()
        frm.txtDocNo.Text = "601"
        frm.CmdView.PerformClick()
        Ui.Pump()
        Assert.Equal("LR-OLD", frm.txtOldLrNo.Text)
        Dim dt As DataTable = CType(frm.dgrdDetails.DataSource, DataTable)
        Assert.Equal("SPEED CARGO", dt.Rows(0)("TRANSPORTER_NAME"))
        ' The new LR number is typed into the same box that showed the old one.
        frm.txtOldLrNo.Text = "LR-NEW"
        frm.dtLrDate.Value = gStrLoginDate.AddDays(1)
        frm.txtRemarks.Text = "typing error"
        Ui.Answer("Yes")
        frm.CmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains("LR No and LR Date Updated Successfully for Document No. 601", Ui.Messages)
        Dim dr As DataRow = Rows("SELECT LR_NO, LR_DT FROM SndDocument WHERE DOC_ID = 'HDOF/IN/T601'")(0)
        Assert.Equal("LR-NEW", dr("LR_NO"))
        Assert.Equal(gStrLoginDate.Date.AddDays(1), CDate(dr("LR_DT")))
        ' The log row keeps the old number and the remarks next to the new number.
        Dim drLog As DataRow = Rows("SELECT OLD_LR_NO, NEW_LR_NO, REMARKS FROM SndLRUpdateLog WHERE DOC_ID = 'HDOF/IN/T601'")(0)
        Assert.Equal("LR-OLD", drLog("OLD_LR_NO"))
        Assert.Equal("typing error", drLog("REMARKS"))
        Assert.Equal("", frm.txtDocNo.Text)                  ' cleared after the update
        frm.Close()
    End Sub

    <Fact>
    Public Sub LrUpdateWithoutDocumentNumberShowsTheMessageAndSavesNothing()
        Ui.Login()
        Invoice("HDOF/IN/T602", "602", "MH", "LR-A")
        Dim frm As frmUpdateLR = OpenLrUpdate()
        ' An LR is typed but the document number is left blank.
        frm.txtOldLrNo.Text = "LR-B"
        Ui.Answer("Yes")
        frm.CmdUpdate.PerformClick()
        Ui.Pump()
        Assert.Contains("Eneter User Doc No.", Ui.Messages)
        Assert.Equal("LR-A", Rows("SELECT LR_NO FROM SndDocument WHERE DOC_ID = 'HDOF/IN/T602'")(0)(0))
        ' an invoice without an LR is not found
        Invoice("HDOF/IN/T603", "603")
        ' T603 was seeded without an LR, so the view cannot find it.
        frm.txtDocNo.Text = "603"
        frm.CmdView.PerformClick()
        Ui.Pump()
        Assert.Contains("Invalid Details Or Value is already Null ", Ui.Messages)
        frm.Close()
    End Sub

    '---------------------------------------------------------------- F and C forms

    Private Shared Function OpenFForm(ByVal strType As String) As FrmFForm
        ' F_Form opens the F Form menu item; any other type opens the C Form item. The type itself
        ' is passed on unchanged.
        Dim frm As New FrmFForm
        If strType = "F_Form" Then
            frm.strMnuItem = "menuFForm" : frm.Text = "F Form"
        Else
            frm.strMnuItem = "mnuCForm" : frm.Text = "C Form"
        End If
        frm.strFormType = strType
        frm.Show()
        Ui.Pump()
        ' The date range covers the five days up to login, and only pending documents are shown.
        frm.dtpFrom.Value = gStrLoginDate.AddDays(-5)
        frm.dtpFrom.Checked = True
        frm.dtpTo.Value = gStrLoginDate
        frm.dtpTo.Checked = True
        frm.optPendingFform.Checked = True
        Return frm
    End Function

    <Fact>
    Public Sub FFormNumberIsSavedOnTheTransferGrn()
        Ui.Login()
        ' A transfer GRN numbered 71 and its SndFGRN row from PNDP, with reference STN-9 and no F
        ' form number yet.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, DOC_AMT, STATUS) VALUES ('HDOF/TGRN/T1', 'C01', 'HDOF', 'L01', 'TGRN', 'GR', 71, '71', ?, 5000, 'A')", gStrLoginDate.Date)
        Exec("INSERT INTO SndFGRN (DOC_ID, COM_ID, LOC_ID, LOB_ID, ACC_ID, REF_NO, REF_DATE, LR_NO, LR_DATE, STN_VALUE) VALUES ('HDOF/TGRN/T1', 'C01', 'HDOF', 'L01', 'PNDP', 'STN-9', ?, 'LR-9', ?, 4999.5)", gStrLoginDate.Date, gStrLoginDate.Date)
        Dim frm As FrmFForm = OpenFForm("F_Form")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Dim dt As DataTable = CType(frm.dgvFform.DataSource, DataTable)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("STN-9", dt.Rows(0)("REF_NO"))
        ' The account name comes from the PNDP account that is already in the database.
        Assert.Equal("PUNE DEPOT", dt.Rows(0)("ACC_NAME"))
        Assert.True(frm.cmdSave.Enabled)
        ' Typing the number into the bound table is what the save reads.
        dt.Rows(0)("F_FORM_NO") = "F-1001"
        Ui.Answer("Yes")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("F Form Details Saved Successfully (1 Document(s)).", Ui.Messages)
        Assert.Equal("F-1001", Rows("SELECT F_FORM_NO FROM SndFGRN WHERE DOC_ID = 'HDOF/TGRN/T1'")(0)(0))
        frm.cmdView.PerformClick()                           ' no longer pending
        Ui.Pump()
        Assert.Contains("Record Not Found", Ui.Messages)
        frm.Close()
    End Sub

    <Fact>
    Public Sub CFormListsInterstateInvoicesAndSavesTheNumber()
        Ui.Login()
        ' T701 goes to a Karnataka customer and T702 to a Maharashtra one, so only T701 is
        ' interstate.
        Invoice("HDOF/IN/T701", "701", "KA")
        Invoice("HDOF/IN/T702", "702", "MH")
        Dim frm As FrmFForm = OpenFForm("C_Form")
        frm.cmdView.PerformClick()
        Ui.Pump()
        Dim dt As DataTable = CType(frm.dgvFform.DataSource, DataTable)
        Assert.Equal(1, dt.Rows.Count)                       ' the Maharashtra customer needs no C form
        Assert.Equal("701", dt.Rows(0)("USER_DOC_NO").ToString)
        dt.Rows(0)("C_FORM_NO") = "C-55"
        Ui.Answer("Yes")
        frm.cmdSave.PerformClick()
        Ui.Pump()
        Assert.Equal("C-55", Rows("SELECT C_FORM_NO FROM SndDocument WHERE DOC_ID = 'HDOF/IN/T701'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub FFormWithoutDatesShowsTheMessage()
        Ui.Login()
        Dim frm As FrmFForm = OpenFForm("F_Form")
        ' Clearing both date checks triggers the date message, and Save stays disabled.
        frm.dtpFrom.Checked = False
        frm.dtpTo.Checked = False
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Contains("Please Select Date", Ui.Messages)
        Assert.False(frm.cmdSave.Enabled)
        frm.Close()
    End Sub

    '---------------------------------------------------------------- finished goods entry

    Private Shared Function OpenEntry() As FrmEntryFinishedGoods
        ' The main window's binding context, so that the grid's first edit does not rebind and end itself.
        Dim frm As New FrmEntryFinishedGoods With {.BindingContext = New BindingContext}
        ' Only the menu item is set here, and no view is run, because the entry screen starts
        ' empty.
        frm.strMnuItem = "menuFGoodsEntry"
        frm.Show()
        Ui.Pump()
        Return frm
    End Function

    ''' <summary>Adds a grid line as picking the product and typing the cells does.</summary>
    Private Shared Sub AddLine(ByVal frm As FrmEntryFinishedGoods, ByVal strProd As String, ByVal strBatch As String, ByVal intQty As Integer, ByVal intSample As Integer)
        ' Rows.Add returns the new row's index, and every step below uses it.
        Dim g As DataGridView = frm.grdFGoods
        Dim i As Integer = g.Rows.Add()
        ' Editing starts on Prod_Code so the editing combo box exists, and the product is then
        ' chosen by its exact text.
        g.CurrentCell = g.Rows(i).Cells("Prod_Code")
        g.BeginEdit(True)
        CType(g.EditingControl, ComboBox).SelectedIndex = CType(g.EditingControl, ComboBox).FindStringExact(strProd)
        g.CurrentCell = g.Rows(i).Cells("Batch")               ' ends the pick: the product goes to Prod_ID and Prod_Name, Qty 1
        ' The batch is typed in lower case in the first line. Ending its edit is what turns "fg01"
        ' into the FG01 checked after the save.
        g.Rows(i).Cells("Batch").Value = strBatch
        RaiseEndEdit(g, "Batch", i)                        ' upper case
        ' Quantities are set as text, as typed cells would hold them.
        g.Rows(i).Cells("Qty").Value = CStr(intQty)
        g.Rows(i).Cells("Smpl_Qty").Value = CStr(intSample)
        g.Rows(i).Cells("Lab_Name").Value = "QC LAB"
        g.Rows(i).Cells("Remarks").Value = "ok"
    End Sub

    ''' <summary>Raises CellEndEdit, as leaving a cell the user typed in does.</summary>
    Private Shared Sub RaiseEndEdit(ByVal g As DataGridView, ByVal strColumn As String, ByVal intRow As Integer)
        ' OnCellEndEdit is protected, so it is invoked by reflection, with the column index looked
        ' up from the column name.
        GetType(DataGridView).GetMethod("OnCellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(g, New Object() {New DataGridViewCellEventArgs(g.Columns(strColumn).Index, intRow)})
    End Sub

    <Fact>
    Public Sub FinishedGoodsEntryIsSavedAndFoundAgain()
        Ui.Login()
        Dim frm As FrmEntryFinishedGoods = OpenEntry()
        ' Add is clicked before the header and lines are filled.
        frm.CmdAdd.PerformClick()
        frm.txtRefNo.Text = "SUPINV-1"
        frm.txtSupplierName.Text = "ACME LABS"
        frm.txtRemarks.Text = "first lot"
        AddLine(frm, "PARA500", "fg01", 100, 5)
        AddLine(frm, "AMOX250", "FG02", 50, 0)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        ' Number 1 is expected because this is the first finished goods document in the new
        ' database.
        Assert.Contains("Finished Goods Doc No. 1 Saved Successfully.", Ui.Messages)
        ' The join to SndDocument brings in the document remarks, which are stored apart from the
        ' finished goods header.
        Dim dr As DataRow = Rows("SELECT H.*, D.REMARKS AS DOC_REMARKS FROM SndFinishedGoods H INNER JOIN SndDocument D ON D.DOC_ID = H.DOC_ID WHERE H.REF_NO = 'SUPINV-1'")(0)
        Assert.Equal("ACME LABS", dr("SUPPLIER_NAME"))
        Assert.Equal("N", dr("FG_STATUS"))
        Assert.Equal("first lot", dr("DOC_REMARKS"))
        Dim drs As DataRowCollection = Rows("SELECT * FROM SndFinishedGoodsDetail WHERE DOC_ID = ? ORDER BY SEQ_ID", dr("DOC_ID"))
        Assert.Equal(2, drs.Count)
        ' PARA500 resolves to product P00001, and the batch is saved in upper case.
        Assert.Equal("P00001 FG01", drs(0)("PROD_ID") & " " & drs(0)("BATCH_ID"))
        Assert.Equal(100.0, CDbl(drs(0)("QTY")))
        Assert.Equal(5.0, CDbl(drs(0)("SAMPLING_QTY")))
        ' find it by its supplier and open it
        frm.txtSupplierName.Text = "ACME LABS"
        frm.CmdFind.PerformClick()
        Ui.Pump()
        Assert.Equal(1, frm.grdFill.Rows.Count)
        frm.grdFill.CurrentCell = frm.grdFill.Rows(0).Cells("DOC_NO")
        ' The double-click handler is called directly, with the current cell on DOC_NO, to load
        ' the found document.
        frm.grdFill_DoubleClick(frm.grdFill, EventArgs.Empty)
        Ui.Pump()
        Assert.Equal("SUPINV-1", frm.txtRefNo.Text)
        Assert.Equal(2, frm.grdFGoods.Rows.Count)
        ' cancel it
        Ui.Answer("Yes")
        frm.CmdDelete.PerformClick()
        Ui.Pump()
        Assert.Contains("Finished Goods Cancelled Successfully.", Ui.Messages)
        ' Cancelling sets the status to C.
        Assert.Equal("C", Rows("SELECT FG_STATUS FROM SndFinishedGoods WHERE REF_NO = 'SUPINV-1'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub FinishedGoodsSampleAboveQuantityOrPendingBatchIsRefused()
        Ui.Login()
        Dim frm As FrmEntryFinishedGoods = OpenEntry()
        frm.CmdAdd.PerformClick()
        frm.txtRefNo.Text = "SUPINV-2"
        ' A sample of 10 against a quantity of 5 is refused, so nothing is saved.
        AddLine(frm, "PARA500", "FG03", 5, 10)
        Ui.Answer("Yes")
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Quantity Should Not Be Less Than Sample Quantity ", Ui.Messages)
        Assert.Equal(0, Rows("SELECT * FROM SndFinishedGoods").Count)
        ' a batch still pending approval cannot be entered again
        Exec("INSERT INTO SndFinishedGoods (DOC_ID, COM_ID, LOC_ID, FG_STATUS) VALUES ('HDOF/FGEN/X', 'C01', 'HDOF', 'N')")
        Exec("INSERT INTO SndFinishedGoodsDetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, QTY) VALUES ('HDOF/FGEN/X', 1, 'P00001', 'FG03', 5)")
        frm.grdFGoods.Rows(0).Cells("Smpl_Qty").Value = "1"
        frm.CmdSave.PerformClick()
        Ui.Pump()
        Assert.Contains("Data is duplicated in field - Sam of RowNo 1 Already On Pending ", Ui.Messages)
        Assert.Equal(1, Rows("SELECT * FROM SndFinishedGoods").Count)
        frm.Close()
    End Sub

    '---------------------------------------------------------------- finished goods approval

    Private Shared Sub PendingGoods(ByVal strDocId As String, ByVal intNo As Integer)
        ' Adds an FGEN document, a pending (N) header and one detail of 20. Number 11, for
        ' example, gives REF11 and batch AP11.
        Exec("INSERT INTO SndDocument (DOC_ID, COM_ID, LOC_ID, LOB_ID, DOC_TYPE, DOC_SUB_TYPE, DOC_NO, USER_DOC_NO, DOC_DATE, STATUS) VALUES (?, 'C01', 'HDOF', 'L01', 'FGEN', 'FG', ?, ?, ?, 'A')", _
             strDocId, intNo, CStr(intNo), gStrLoginDate.Date)
        Exec("INSERT INTO SndFinishedGoods (DOC_ID, COM_ID, LOC_ID, LOB_ID, REF_NO, REF_DATE, SUPPLIER_NAME, FG_STATUS) VALUES (?, 'C01', 'HDOF', 'L01', ?, ?, 'ACME LABS', 'N')", _
             strDocId, "REF" & intNo, gStrLoginDate.Date)
        Exec("INSERT INTO SndFinishedGoodsDetail (DOC_ID, SEQ_ID, PROD_ID, BATCH_ID, QTY) VALUES (?, 1, 'P00001', ?, 20)", strDocId, "AP" & intNo)
    End Sub

    Private Shared Function OpenApproval() As FrmFinishedGoodsApproval
        ' The view filters on CNF HDOF, status Pending and the login day.
        Dim frm As New FrmFinishedGoodsApproval
        frm.strMnuItem = "mnuFGoodsApproval"
        frm.Show()
        Ui.Pump()
        frm.cmbCNFName.SelectedValue = "HDOF"
        frm.cmbStatus.Text = "Pending"
        frm.dtpFrom.Value = gStrLoginDate : frm.dtpFrom.Checked = True
        frm.dtpTo.Value = gStrLoginDate : frm.dtpTo.Checked = True
        frm.cmdView.PerformClick()
        Ui.Pump()
        Return frm
    End Function

    <Fact>
    Public Sub FinishedGoodsAreApprovedWithTheirCoa()
        Ui.Login()
        PendingGoods("HDOF/FGEN/A1", 11)
        PendingGoods("HDOF/FGEN/A2", 12)
        Dim frm As FrmFinishedGoodsApproval = OpenApproval()
        Assert.Equal(2, frm.grdDetails.Rows.Count)
        Dim row As DataGridViewRow = frm.grdDetails.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("DOC_ID").Value) = "HDOF/FGEN/A1")
        Assert.Equal("Pending", row.Cells("FG_STATUS").Value)
        ' The 23 characters of this text become 23 bytes in UTF-8, the size later expected in
        ' COA_FILE.
        Dim strCoa As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(strCoa, "certificate of analysis")
        row.Cells("Approve").Value = True
        row.Cells("COA_PATH").Value = strCoa
        row.Cells("REMARKS").Value = "passed QC"
        row.Cells("UPLOAD_EMAIL").Value = "qc@example.com"
        ' An email cell is left in edit mode as the approval starts, as a user might leave it.
        frm.grdDetails.CurrentCell = row.Cells("UPLOAD_EMAIL")
        frm.grdDetails.BeginEdit(True)
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Assert.Contains("Finished Goods Approved Successfully!!!", Ui.Messages)
        Dim dr As DataRow = Rows("SELECT * FROM SndFinishedGoods WHERE DOC_ID = 'HDOF/FGEN/A1'")(0)
        Assert.Equal("A", dr("FG_STATUS"))
        Assert.Equal("passed QC", dr("APPROVAL_REMARKS"))
        Assert.Equal("ADM", dr("APPROVED_BY"))
        Assert.Equal(23, CType(dr("COA_FILE"), Byte()).Length)
        ' A2 was not ticked, so it stays pending.
        Assert.Equal("N", Rows("SELECT FG_STATUS FROM SndFinishedGoods WHERE DOC_ID = 'HDOF/FGEN/A2'")(0)(0))
        ' reject the other one
        frm.cmbCNFName.SelectedValue = "HDOF"
        frm.cmbStatus.Text = "Pending"
        frm.cmdView.PerformClick()
        Ui.Pump()
        ' Only A2 is still pending after A1's approval.
        Assert.Equal(1, frm.grdDetails.Rows.Count)
        frm.grdDetails.Rows(0).Cells("Approve").Value = True
        frm.grdDetails.Rows(0).Cells("COA_PATH").Value = strCoa    ' the COA is read on rejection too
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Assert.Contains("Finished Goods Rejected Successfully!!!", Ui.Messages)
        Assert.Equal("D", Rows("SELECT FG_STATUS FROM SndFinishedGoods WHERE DOC_ID = 'HDOF/FGEN/A2'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ApprovalWithoutCoaShowsTheMessageAndLeavesItPending()
        Ui.Login()
        PendingGoods("HDOF/FGEN/A3", 13)
        Dim frm As FrmFinishedGoodsApproval = OpenApproval()
        frm.grdDetails.Rows(0).Cells("Approve").Value = True
        Ui.Answer("Yes")
        frm.cmdApproveOK.PerformClick()
        Ui.Pump()
        Assert.Contains("COA upload should not be balnk - On RowNo 1 ", Ui.Messages)
        Assert.Equal("N", Rows("SELECT FG_STATUS FROM SndFinishedGoods WHERE DOC_ID = 'HDOF/FGEN/A3'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub GoodsAreRejectedWithoutACoa()
        Ui.Login()
        PendingGoods("HDOF/FGEN/A5", 15)
        Dim frm As FrmFinishedGoodsApproval = OpenApproval()
        ' No COA path is set, yet the rejection still goes through.
        frm.grdDetails.Rows(0).Cells("Approve").Value = True
        Ui.Answer("Yes")
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Assert.Contains("Finished Goods Rejected Successfully!!!", Ui.Messages)
        Assert.Equal("D", Rows("SELECT FG_STATUS FROM SndFinishedGoods WHERE DOC_ID = 'HDOF/FGEN/A5'")(0)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub WithoutACnfNameNothingIsListedOrRejected()
        Ui.Login()
        PendingGoods("HDOF/FGEN/A4", 14)
        Dim frm As FrmFinishedGoodsApproval = OpenApproval()
        Assert.Equal(1, frm.grdDetails.Rows.Count)
        Dim strCoa As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(strCoa, "certificate of analysis")
        frm.grdDetails.Rows(0).Cells("Approve").Value = True
        frm.grdDetails.Rows(0).Cells("COA_PATH").Value = strCoa
        ' Blanking the CNF name makes the rejection refuse, so A4 stays N. A view run with a blank
        ' CNF lists nothing.
        frm.cmbCNFName.Text = ""
        Ui.Answer("Yes")
        frm.cmdReject.PerformClick()
        Ui.Pump()
        Assert.Contains("Select CNF Name ", Ui.Messages)
        Assert.DoesNotContain("Finished Goods Rejected Successfully!!!", Ui.Messages)
        Assert.Equal("N", Rows("SELECT FG_STATUS FROM SndFinishedGoods WHERE DOC_ID = 'HDOF/FGEN/A4'")(0)(0))
        frm.cmdView.PerformClick()
        Ui.Pump()
        Assert.Equal(0, frm.grdDetails.Rows.Count)
        frm.Close()
    End Sub

End Class

''' <summary>
''' Stock adjustment (SAM) documents and entries. One class serves every adjustment menu; the handler
''' tells one from another: mstrdoctype (SAMH shortage, SAMX excess, SAMD breakage, SAMS sample, SAME
''' expiry, SAMB batch transfer, SAMF stand-alone FRC, SAMR sales return to free replacement),
''' mstrSamType (A write off/back with mstrSamReason, E expiry, B batch transfer, F FRC, G RGA to FRC),
''' mblnApprovalEntry (an entry menu: saves a request that waits for approval) and
''' mblnApprovalRequiredForSam (a document menu whose kind needs approval: the document is made by
''' approving a pending entry, picked in Entry No).
''' Excess adds stock; every other kind takes it out of the batch; a batch transfer moves it to another
''' batch of the same product; FRC kinds give it free to a customer.
''' </summary>
Public Class FrmSam

    Public strMnuItem As String
    ''' <summary>
    ''' Sent as DOC_TYPE in the saved header and used as the filter in FindDocuments; IsIncrease on
    ''' it decides which batches are listed and whether a quantity is capped by the available stock.
    ''' </summary>
    Public mstrdoctype As String = ""
    ''' <summary>
    ''' Drives the whole form: F and G show the customer and need one to save, B shows the target
    ''' batch and takes batch transfer reasons, A needs a reason at save, and G needs a reference
    ''' number.
    ''' </summary>
    Public mstrSamType As String = ""
    ''' <summary>
    ''' When not empty, ClearForm preselects it and EnableEntry keeps the reason combo disabled, so
    ''' the user cannot change it.
    ''' </summary>
    Public mstrSamReason As String = ""
    ''' <summary>
    ''' Set before the form is shown, because Load derives mblnFromEntry from this flag and the next
    ''' one only once; a later change does not alter that flag.
    ''' </summary>
    Public mblnApprovalRequiredForSam As Boolean
    Public mblnApprovalEntry As Boolean

    ''' <summary>
    ''' Rights flags passed to SetRightsAndlabels1 at load; only the add, save and find flags are
    ''' read afterwards, to enable their buttons.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>True on a document menu whose kind needs approval: lines come from a pending entry.</summary>
    Dim mblnFromEntry As Boolean
    ''' <summary>
    ''' True while controls are filled by code, so the product and entry-number change handlers
    ''' return at once instead of querying batches or loading an entry.
    ''' </summary>
    Dim mblnLoading As Boolean

    Private Sub FrmSam_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EnableMenus(Me)
    End Sub

    Private Sub FrmSam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            mblnLoading = True
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' Must be set before FillCombo runs, since FillCombo loads the pending entries only
            ' when this is True.
            mblnFromEntry = mblnApprovalRequiredForSam And Not mblnApprovalEntry
            ' The grid columns made here are the cell names that AddLine, ToDataSet and
            ' ShowDocument read, so their names and order must stay in step with those methods.
            Call SetGridCaption()
            Call FillCombo()
            ' Only the kinds that give stock to a customer show the customer; only a batch transfer
            ' shows the batch it moves to; a return to free replacement names its RGA.
            lblCustomer.Visible = IsFrc()
            cmbCustomer.Visible = IsFrc()
            lblToBatch.Visible = (mstrSamType = "B")
            cmbToBatch.Visible = (mstrSamType = "B")
            If mstrSamType = "G" Then lblRefNo.Text = "RGA No:"
            lblEntryNo.Visible = mblnFromEntry
            cmbEntryNo.Visible = mblnFromEntry
            If mblnApprovalEntry Then lblDocNo.Text = "Entry No:"
            ' The form opens locked with nothing to save; Add or a viewed document is needed
            ' before any entry.
            Call ClearForm()
            Call EnableEntry(False)
            cmdAdd.Enabled = mblnCanAdd
            CmdSave.Enabled = False
            cmdFind.Enabled = mblnCanFind
            If mblnFromEntry Then txtInformation.Text = "Approval is required: pick a pending entry, then Save to approve it."
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            ' Runs even if loading throws, so the change handlers are not left switched off.
            mblnLoading = False
        End Try
    End Sub

    Private Function IsFrc() As Boolean
        ' The two kinds that give stock free to a customer; both need a customer and send its id
        ' as ACC_ID.
        Return mstrSamType = "F" Or mstrSamType = "G"
    End Function

    Private Sub SetGridCaption()
        With dgvDetails
            ' Cleared first so that calling this again does not add the columns twice.
            .Columns.Clear()
            ' Columns in the order code, name, batch, to batch, available quantity, quantity,
            ' product id; the Rows.Add calls in AddLine and ShowDocument pass values in this same
            ' order.
            .Columns.Add("PROD_CODE", "Prod Code")
            .Columns.Add("PROD_NAME", "Product Name")
            .Columns("PROD_NAME").Width = 260
            .Columns.Add("BATCH_ID", "Batch")
            .Columns.Add("TO_BATCH_ID", "To Batch")
            .Columns("TO_BATCH_ID").Visible = (mstrSamType = "B")
            .Columns.Add("AVL_QTY", "Avl Qty")
            .Columns.Add("QTY", "Qty")
            ' The product id is the key for the duplicate-line check and the value saved in
            ' DETAIL, so it is kept although hidden.
            .Columns.Add("PROD_ID", "PROD_ID")
            .Columns("PROD_ID").Visible = False
        End With
    End Sub

    Private Sub FillCombo()
        Dim objSam As New BusServices.bsStockAdjustment
        Dim objUtil As New Utilities.Utilities
        Dim ds As DataSet
        ds = objSam.Open_Data("%", gStrLocCode, "F", "Y", "Y", gStrLOBCode, gStrCompCode, "")
        ' Each product item carries name, code and id as col1, col2 and col3; later code relies on
        ' col3 being the id passed to GetBatches and col2 the code shown in the grid.
        objUtil.Fill_IBISCombo(cmbProduct, ds, New String() {"PROD_Name", "PROD_CODE", "PROD_ID"})
        ' An empty product list only shows a message; the form still loads.
        If ds.Tables(0).Rows.Count = 0 Then txtInformation.Text = "Product Not present"
        ' Batch transfers take the batch transfer reasons (B); every other kind the write off/back ones (A).
        ds = objSam.GetReasons(If(mstrSamType = "B", "B", "A"))
        objUtil.Fill_IBISCombo(cmbReason, ds, New String() {"REASON_NAME", "REASON_ID"})
        If IsFrc() Then
            Dim objFrc As New BusServices.bsFrcStandAlone
            ds = objFrc.GetCustomer(gStrLocCode, gStrLOBCode, gStrCompCode, "%", "D", "%", False)
            ' Customer items hold name, code and id; ToDataSet sends col3 as ACC_ID.
            objUtil.Fill_IBISCombo(cmbCustomer, ds, New String() {"ACC_NAME", "ACC_CODE", "acc_id"})
        End If
        If mblnFromEntry Then Call FillEntries()
    End Sub

    ''' <summary>The entries of this kind still waiting for approval.</summary>
    Private Sub FillEntries()
        Dim objSam As New BusServices.bsStockAdjustment
        Dim objUtil As New Utilities.Utilities
        ' Reads entries ("Y") whose status is P, the status ShowDocument reports as pending
        ' approval.
        Dim ds As DataSet = objSam.FindDocuments(gStrCompCode, gStrLOBCode, gStrLocCode, mstrdoctype, "Y", "P")
        ' Emptied before each refill, so calls from Add or after an approval show the current list
        ' instead of adding to it.
        cmbEntryNo.Items.Clear()
        ' DOC_ID becomes col1, the value read both by the entry-number handler and by Save as the
        ' entry being approved.
        objUtil.Fill_IBISCombo(cmbEntryNo, ds, New String() {"DOC_ID", "DOC_DATE", "REMARKS"})
    End Sub

    Private Sub ClearForm()
        ' Resetting the product and entry combos below would otherwise fire their handlers and
        ' start a batch lookup or an entry load.
        mblnLoading = True
        txtDocNo.Text = ""
        ' When no login date is set, the system date is used.
        dtpDocDate.Value = If(gStrLoginDate = Date.MinValue, Today, gStrLoginDate)
        txtRefNo.Text = ""
        ' An unchecked reference date is sent as DBNull by ToDataSet.
        dtpRefDate.Checked = False
        txtRemarks.Text = ""
        txtQty.Text = ""
        txtAvlQty.Text = ""
        cmbProduct.SelectedIndex = -1
        cmbBatch.Items.Clear()
        cmbToBatch.Items.Clear()
        cmbCustomer.SelectedIndex = -1
        cmbEntryNo.SelectedIndex = -1
        dgvDetails.Rows.Clear()
        ' A reason that the menu passes is fixed; otherwise the user may pick one.
        cmbReason.SelectedIndex = -1
        If mstrSamReason <> "" Then cmbReason.SelectedItem = mstrSamReason
        mblnLoading = False
    End Sub

    Private Sub EnableEntry(ByVal blnEnable As Boolean)
        gbHeader.Enabled = blnEnable
        gbDetail.Enabled = blnEnable
        ' The reason can be picked only while entry is on, no reason is fixed by the menu, and the
        ' lines are not taken from a pending entry.
        cmbReason.Enabled = blnEnable And mstrSamReason = "" And Not mblnFromEntry
        ' Lines of an approval come from the entry; they are not picked again.
        Dim blnLines As Boolean = blnEnable And Not mblnFromEntry
        cmbProduct.Enabled = blnLines
        cmbBatch.Enabled = blnLines
        cmbToBatch.Enabled = blnLines
        txtQty.Enabled = blnLines
        cmdAddLine.Enabled = blnLines
        cmdRemoveLine.Enabled = blnLines
        ' On approval the customer and reference come from the entry as well, so they stay locked
        ' too.
        cmbCustomer.Enabled = blnEnable And Not mblnFromEntry
        txtRefNo.Enabled = blnEnable And Not mblnFromEntry
        dtpRefDate.Enabled = blnEnable And Not mblnFromEntry
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Call ClearForm()
            ' Refreshed at each new document so that the list of pending entries is current.
            If mblnFromEntry Then Call FillEntries()
            Call EnableEntry(True)
            ' A placeholder until Save writes the id returned by InsertData.
            txtDocNo.Text = "New"
            CmdSave.Enabled = mblnCanSave
            txtInformation.Text = ""
            tbSam.SelectedTab = tbDetails
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>Lists the product's batches: with stock (all of them for excess), expired ones only for expiry.</summary>
    Private Sub cmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectedIndexChanged
        ' Skips the lookups while the form itself is changing the selection.
        If mblnLoading Then Exit Sub
        Try
            Dim objSam As New BusServices.bsStockAdjustment
            Dim objUtil As New Utilities.Utilities
            Dim ds As DataSet
            ' Old batch lists are cleared first so a batch of the previous product cannot be
            ' paired with the new one.
            cmbBatch.Items.Clear()
            cmbToBatch.Items.Clear()
            txtAvlQty.Text = ""
            If cmbProduct.SelectedIndex < 0 Then Exit Sub
            ' The batch list depends on the document date in effect when the product is picked,
            ' together with the increase flag of this kind and whether it is an expiry.
            ds = objSam.GetBatches(gStrCompCode, gStrLocCode, cmbProduct.SelectedItem.col3, BusServices.bsStockAdjustment.IsIncrease(mstrdoctype), mstrSamType = "E", dtpDocDate.Value)
            objUtil.Fill_IBISCombo(cmbBatch, ds, New String() {"BATCH_ID", "QTY"})
            If ds.Tables(0).Rows.Count = 0 Then
                If mstrSamType = "E" Then
                    txtInformation.Text = "No expired batch with stock for this product."
                Else
                    txtInformation.Text = "No batch with stock for this product."
                End If
            Else
                txtInformation.Text = ""
            End If
            If mstrSamType = "B" Then
                ' The target list is always fetched as for an increase and never as expiry, so it
                ' is not restricted the way the source list is.
                ds = objSam.GetBatches(gStrCompCode, gStrLocCode, cmbProduct.SelectedItem.col3, True, False, dtpDocDate.Value)
                objUtil.Fill_IBISCombo(cmbToBatch, ds, New String() {"BATCH_ID", "QTY"})
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbBatch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBatch.SelectedIndexChanged
        If cmbBatch.SelectedIndex < 0 Then
            txtAvlQty.Text = ""
        Else
            ' col2 is the batch's QTY column, the figure AddLine caps a decrease against.
            txtAvlQty.Text = cmbBatch.SelectedItem.col2
        End If
    End Sub

    ''' <summary>Checks the picked product, batch and quantity and adds them as a line; False (with the message shown) when they don't do.</summary>
    Private Function AddLine() As Boolean
        ' Checks run in a fixed order: product, batch, quantity, duplicate, stock, then target
        ' batch; the first failure focuses its control and stops.
        If cmbProduct.SelectedIndex < 0 Then
            MsgBox("Please select the product.", MsgBoxStyle.Information, "Message")
            cmbProduct.Focus()
            Return False
        End If
        If cmbBatch.SelectedIndex < 0 Then
            MsgBox("Please select the batch.", MsgBoxStyle.Information, "Message")
            cmbBatch.Focus()
            Return False
        End If
        ' IsNumeric guards the CDbl below; Val <= 0 rejects zero and negatives, so "0" is refused
        ' and "2.5" accepted.
        If Not IsNumeric(txtQty.Text) OrElse Val(txtQty.Text) <= 0 Then
            MsgBox("Please enter a valid quantity.", MsgBoxStyle.Information, "Message")
            txtQty.Focus()
            Return False
        End If
        Dim dblQty As Double = CDbl(txtQty.Text)
        ' Val of an empty box gives 0, so with no available quantity any decrease is refused
        ' below.
        Dim dblAvl As Double = Val(txtAvlQty.Text)
        Dim strProdId As String = cmbProduct.SelectedItem.col3
        Dim strBatch As String = cmbBatch.SelectedItem.col1
        Dim strToBatch As String = ""
        ' Lines already on the document for the same batch take from the same stock.
        For Each dgr As DataGridViewRow In dgvDetails.Rows
            ' Matches on product id and batch together: the same batch twice is refused, but the
            ' same product with another batch is accepted.
            If CStr(dgr.Cells("PROD_ID").Value) = strProdId AndAlso CStr(dgr.Cells("BATCH_ID").Value) = strBatch Then
                MsgBox("Product " & cmbProduct.SelectedItem.col1 & " batch " & strBatch & " is already entered.", MsgBoxStyle.Information, "Message")
                Return False
            End If
        Next
        ' Only kinds where IsIncrease is False are capped; with 10 available, 12 is refused on a
        ' shortage but accepted on an excess.
        If Not BusServices.bsStockAdjustment.IsIncrease(mstrdoctype) And dblQty > dblAvl Then
            MsgBox("Quantity cannot be more than the available quantity (" & dblAvl & ").", MsgBoxStyle.Information, "Message")
            txtQty.Focus()
            Return False
        End If
        If mstrSamType = "B" Then
            If cmbToBatch.SelectedIndex < 0 Then
                MsgBox("Please select the batch to transfer to.", MsgBoxStyle.Information, "Message")
                Return False
            End If
            strToBatch = cmbToBatch.SelectedItem.col1
            If strToBatch = strBatch Then
                MsgBox("The batch to transfer to must differ from the batch transferred from.", MsgBoxStyle.Information, "Message")
                Return False
            End If
        End If
        ' Non-transfer lines store an empty target batch, which ToDataSet sends as is.
        dgvDetails.Rows.Add(cmbProduct.SelectedItem.col2, cmbProduct.SelectedItem.col1, strBatch, strToBatch, dblAvl, dblQty, strProdId)
        txtQty.Text = ""
        ' Resetting the product fires its handler, which also empties both batch lists and the
        ' available quantity ready for the next line.
        cmbProduct.SelectedIndex = -1
        Return True
    End Function

    Private Sub cmdAddLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddLine.Click
        ' The result is not needed here, since AddLine has already shown its message on failure.
        Call AddLine()
    End Sub

    Private Sub cmdRemoveLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveLine.Click
        If dgvDetails.CurrentRow IsNot Nothing Then dgvDetails.Rows.Remove(dgvDetails.CurrentRow)
    End Sub

    ''' <summary>Approving: the picked entry's lines and header are shown, to be saved as the document.</summary>
    Private Sub cmbEntryNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEntryNo.SelectedIndexChanged
        If mblnLoading Or cmbEntryNo.SelectedIndex < 0 Then Exit Sub
        Try
            ' Loads the entry's header and lines without locking the form, so Save can approve
            ' what is shown.
            Call ShowDocument(cmbEntryNo.SelectedItem.col1, False)
            ' The entry's own id is replaced because saving creates a new document; the entry id
            ' stays in cmbEntryNo for Save to read.
            txtDocNo.Text = "New"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim objSam As New BusServices.bsStockAdjustment
        Dim strEntryId As String = ""
        Try
            ' On approval an entry must be picked, and its lines are already in the grid, so no
            ' new line is added.
            If mblnFromEntry Then
                If cmbEntryNo.SelectedIndex < 0 Then
                    MsgBox("Please select the entry to approve.", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                ' A non-empty id marks this save as an approval; it is passed to InsertData and
                ' used in the result message.
                strEntryId = cmbEntryNo.SelectedItem.col1
            ElseIf dgvDetails.Rows.Count = 0 OrElse cmbProduct.SelectedIndex >= 0 OrElse txtQty.Text <> "" Then
                ' What is picked but not yet added is added now (and checked as Add Line checks it).
                If Not AddLine() Then Exit Sub
            End If
            ' Only write off/back kinds require a reason; the others may save without one and send
            ' DBNull.
            If mstrSamType = "A" And cmbReason.SelectedIndex < 0 Then
                MsgBox("Please select the reason.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If IsFrc() And cmbCustomer.SelectedIndex < 0 Then
                MsgBox("Please select the customer.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If mstrSamType = "G" And Trim(txtRefNo.Text) = "" Then
                MsgBox("Please enter the RGA No.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If MsgBox("Do you want to save?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Message") <> MsgBoxResult.Yes Then Exit Sub

            Dim ds As DataSet = ToDataSet()
            ' The entry flag and the entry id tell InsertData whether this is a request, an
            ' approval or a plain document; the returned id is shown to the user.
            Dim strDocId As String = objSam.InsertData(ds, mblnApprovalEntry, strEntryId, gStrCompCode, gStrLOBCode, gStrLocCode, gstrUserId, Now, gstrSystemIPAddress)
            txtDocNo.Text = strDocId
            ' After a save the form is locked again, so another document needs Add.
            Call EnableEntry(False)
            CmdSave.Enabled = False
            If mblnApprovalEntry Then
                txtInformation.Text = "Entry " & strDocId & " saved; it waits for approval."
                MsgBox("Entry No : " & strDocId & " saved and sent for approval.", MsgBoxStyle.Information, "Message")
            Else
                If strEntryId <> "" Then
                    txtInformation.Text = "Entry " & strEntryId & " approved as document " & strDocId & "."
                Else
                    txtInformation.Text = "Document " & strDocId & " saved."
                End If
                MsgBox("Saved Successfully. Doc No : " & strDocId, MsgBoxStyle.Information, "Message")
                ' The approved entry is re-read from the pending list so that the combo reflects
                ' the current state.
                If mblnFromEntry Then Call FillEntries()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>The header (table HEADER) and the grid's lines (table DETAIL) for InsertData.</summary>
    Private Function ToDataSet() As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add("HEADER")
        For Each strCol As String In New String() {"DOC_TYPE", "SAM_TYPE", "REASON_ID", "ACC_ID", "REF_NO", "REMARKS"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        dt.Columns.Add("DOC_DATE", GetType(Date))
        ' Typed as Object so the column can hold either a Date or DBNull.
        dt.Columns.Add("REF_DATE", GetType(Object))
        Dim dr As DataRow = dt.NewRow
        dr("DOC_TYPE") = mstrdoctype
        dr("SAM_TYPE") = mstrSamType
        ' The time part is dropped so that only the calendar date is saved.
        dr("DOC_DATE") = dtpDocDate.Value.Date
        ' col2 of a reason item is REASON_ID, as set in FillCombo.
        dr("REASON_ID") = If(cmbReason.SelectedIndex >= 0, cmbReason.SelectedItem.col2, DBNull.Value)
        dr("ACC_ID") = If(IsFrc() And cmbCustomer.SelectedIndex >= 0, cmbCustomer.SelectedItem.col3, DBNull.Value)
        dr("REF_NO") = Trim(txtRefNo.Text)
        dr("REF_DATE") = If(dtpRefDate.Checked, CObj(dtpRefDate.Value.Date), DBNull.Value)
        dr("REMARKS") = Trim(txtRemarks.Text)
        dt.Rows.Add(dr)
        dt = ds.Tables.Add("DETAIL")
        For Each strCol As String In New String() {"PROD_ID", "BATCH_ID", "TO_BATCH_ID"}
            dt.Columns.Add(strCol, GetType(String))
        Next
        dt.Columns.Add("QTY", GetType(Double))
        For Each dgr As DataGridViewRow In dgvDetails.Rows
            dr = dt.NewRow
            dr("PROD_ID") = dgr.Cells("PROD_ID").Value
            dr("BATCH_ID") = dgr.Cells("BATCH_ID").Value
            ' Concatenating with an empty string turns an empty cell into "" rather than Nothing.
            dr("TO_BATCH_ID") = dgr.Cells("TO_BATCH_ID").Value & ""
            dr("QTY") = CDbl(dgr.Cells("QTY").Value)
            dt.Rows.Add(dr)
        Next
        Return ds
    End Function

    ''' <summary>Lists the saved documents (or, on an entry menu, the entries) of this kind.</summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Try
            Dim objSam As New BusServices.bsStockAdjustment
            ' Entry menus list entries ("Y") and document menus list documents ("N"); "%" takes
            ' the place where FillEntries passes P, so every status is listed.
            Dim ds As DataSet = objSam.FindDocuments(gStrCompCode, gStrLOBCode, gStrLocCode, mstrdoctype, If(mblnApprovalEntry, "Y", "N"), "%")
            ' The result table must be named SAM; the count below reads the same table.
            dgvFind.DataSource = ds.Tables("SAM")
            tbSam.SelectedTab = tbView
            If ds.Tables("SAM").Rows.Count = 0 Then
                txtInformation.Text = "No documents found."
            Else
                txtInformation.Text = ds.Tables("SAM").Rows.Count & " document(s) found."
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            If dgvFind.CurrentRow Is Nothing Then
                MsgBox("Please select a document to view.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            Call ShowDocument(dgvFind.CurrentRow.Cells("DOC_ID").Value, True)
            tbSam.SelectedTab = tbDetails
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgvFind_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvFind.CellDoubleClick
        ' A row index below 0 is the header row, so double-clicking a header does nothing.
        If e.RowIndex >= 0 Then cmdView.PerformClick()
    End Sub

    ''' <summary>Shows a saved document or entry; blnReadOnly for a viewed one (nothing to save).</summary>
    Private Sub ShowDocument(ByVal strDocId As String, ByVal blnReadOnly As Boolean)
        Dim objSam As New BusServices.bsStockAdjustment
        ' The service returns HEADER and DETAIL tables; an unknown id has no header row, and the
        ' form is then left unchanged.
        Dim ds As DataSet = objSam.GetDocument(strDocId)
        If ds.Tables("HEADER").Rows.Count = 0 Then Exit Sub
        Dim drH As DataRow = ds.Tables("HEADER").Rows(0)
        ' The previous value is restored in Finally, so a call made during loading does not switch
        ' the guard off early.
        Dim blnWasLoading As Boolean = mblnLoading
        mblnLoading = True
        Try
            txtDocNo.Text = drH("DOC_ID")
            dtpDocDate.Value = CDate(drH("DOC_DATE"))
            cmbReason.SelectedIndex = -1
            If Not IsDBNull(drH("REASON_ID")) Then cmbReason.SelectedItem = CStr(drH("REASON_ID"))
            cmbCustomer.SelectedIndex = -1
            If Not IsDBNull(drH("ACC_ID")) Then cmbCustomer.SelectedItem = CStr(drH("ACC_ID"))
            txtRefNo.Text = drH("REF_NO") & ""
            If IsDBNull(drH("REF_DATE")) Then
                dtpRefDate.Checked = False
            Else
                dtpRefDate.Value = CDate(drH("REF_DATE"))
                dtpRefDate.Checked = True
            End If
            txtRemarks.Text = drH("REMARKS") & ""
            dgvDetails.Rows.Clear()
            For Each dr As DataRow In ds.Tables("DETAIL").Rows
                ' Values are passed in the grid's column order, and the available quantity is
                ' taken as saved with the document.
                dgvDetails.Rows.Add(dr("PROD_CODE"), dr("PROD_NAME"), dr("BATCH_ID"), dr("TO_BATCH_ID"), dr("AVL_QTY"), dr("QTY"), dr("PROD_ID"))
            Next
        Finally
            mblnLoading = blnWasLoading
        End Try
        ' Only a viewed document is locked; on approval the controls stay as EnableEntry left them
        ' so Save can run.
        If blnReadOnly Then
            Call EnableEntry(False)
            CmdSave.Enabled = False
            ' Status P shows "Pending approval."; an entry that is not pending shows the document
            ' it became; any other document shows nothing.
            txtInformation.Text = If(CStr(drH("STATUS")) = "P", "Pending approval.", If(drH("IS_ENTRY") = "Y", "Approved as document " & drH("APPROVED_DOC_ID") & ".", ""))
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Returns the form to its state after load: empty, locked, with only Add and Find
        ' available as rights allow.
        Call ClearForm()
        Call EnableEntry(False)
        CmdSave.Enabled = False
        cmdAdd.Enabled = mblnCanAdd
        txtInformation.Text = ""
    End Sub

End Class

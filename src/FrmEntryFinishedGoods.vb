''' <summary>
''' Lets a user enter a finished-goods document, with header fields and a grid of product lines, and
''' lets them find, view and cancel existing documents through the wsEntryFinishedGoods web service.
''' Load reads the user's rights and the product lookup. Add builds an editable grid from fresh
''' service data and sets _StrMode to "ADD". Save checks the lines with ValidateDetails, packs the
''' header, lines and session values into two DataSets, and sends them to InsertData. Find turns the
''' header fields into a SQL filter and lists matching documents in grdFill; DsOpenData keeps that
''' result so a double-click can load one document read-only. Delete sends the DOC_ID held in
''' txtDocNo.Tag.
''' </summary>
Public Class FrmEntryFinishedGoods

    Dim dstData As DataSet
    ''' <summary>
    ''' Mode flag. CmdAdd_Click sets it to "ADD" and CmdFind_Click sets it to "FIND". CellEndEdit
    ''' only syncs cells while it is "ADD", and Save only inserts then. ClearForm leaves it
    ''' unchanged.
    ''' </summary>
    Private _StrMode As String
    ''' <summary>
    ''' The shown code only ever assigns False to this flag and mblnEditFlag (after an insert). This
    ''' means the guards in CmdFind_Click and grdFill_DoubleClick that read them always pass.
    ''' </summary>
    Dim mblnAddFlag As Boolean
    Dim mblnEditFlag As Boolean


    Dim DsProReaAr As New DataSet

    ''' <summary>
    ''' Filled by SetRightsAndlabels1 at Load. Each command handler checks its own flag together
    ''' with its button's Enabled state before acting, so a keyboard shortcut cannot act while the
    ''' button is disabled.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean

    Public strParamDoc_No As String
    ''' <summary>
    ''' Menu key passed to SetRightsAndlabels1 in Load, so it has to be set before the form is
    ''' shown.
    ''' </summary>
    Public strMnuItem As String

    ''' <summary>
    ''' Result of the last Find. grdFill rows come from its EFGoods table, and a double-click
    ''' filters that same table by the row's hidden DOC_ID to fill the header.
    ''' </summary>
    Dim DsOpenData As New DataSet
    ''' <summary>
    ''' Product lookup fetched once at Load. ClearForm rebuilds the entry grid's columns from it
    ''' every time it runs.
    ''' </summary>
    Dim DSLoadGrid As New DataSet
    Dim DSOpenGDtls As New DataSet
    ''' <summary>
    ''' When this is "AprvlDtls", Load skips rights, the lookup fetch and ClearForm. The rights
    ''' flags then stay False, so every command handler exits at its guard.
    ''' </summary>
    Public strParam As String
    ''' <summary>
    ''' Set by EditingControlShowing each time a cell editor opens. TryCast leaves it Nothing for
    ''' text-box editors, so CellEndEdit reads it only after edits in the two combo columns.
    ''' </summary>
    Private cmbEditingControlProd As DataGridViewComboBoxEditingControl

    Private Sub FrmEntryFinishedGoods_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Ctrl plus a letter arrives as a control character numbered by the letter's place in the
    ''' alphabet. The called handlers check their own rights and Enabled state, so a shortcut for a
    ''' disabled button does nothing.
    ''' </summary>
    Private Sub FrmEntryFinishedGoods_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then  ' for ctrl+A 
            CmdAdd_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 19 Then  ' for ctrl+S
            CmdSave_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 6 Then  'for Ctrl+F
            CmdFind_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 4 Then  'for Ctrl+D
            CmdDelete_Click(sender, e)
        ElseIf Asc(e.KeyChar) = 18 Then  'for Ctrl+R
            CmdCancel_Click(sender, e)
        End If
    End Sub

    Private Sub FrmFinishedGoods_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If strParam <> "AprvlDtls" Then
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Dim dsEntry As New BusServices.wsEntryFinishedGoods.wsEntryFinishedGoods
            ' Fetched before ClearForm, because ClearForm builds the grid columns from DSLoadGrid.
            DSLoadGrid = dsEntry.Details()
            ClearForm()
        End If
    End Sub

    ''' <summary>
    ''' Builds the editable entry grid. With AutoGenerateColumns off, only the two combo columns are
    ''' bound, both to ProductID. The Prod_ID, Batch, Qty, Smpl_Qty, Lab_Name and Remarks values
    ''' live only in grid cells, and ValidateDetails and getdata read them from there. Both combos
    ''' list the ProdDtls table and use ProductID as their value, so a row's product is stored as an
    ''' id and shown as either code or name.
    ''' </summary>
    Private Sub FillGridClmn(ByVal dstData As DataSet)
        Try
            grdFGoods.AutoGenerateColumns = False
            grdFGoods.Columns.Clear()
            grdFGoods.AllowUserToAddRows = True
            grdFGoods.AllowUserToDeleteRows = True
            grdFGoods.AllowUserToOrderColumns = False
            grdFGoods.AllowUserToResizeColumns = False
            grdFGoods.AllowUserToResizeRows = False
            grdFGoods.DataSource = dstData.Tables("FGoods")
            grdFGoods.RowHeadersWidth = 30
            With grdFGoods
                Dim clmnSND_ID As New DataGridViewTextBoxColumn
                clmnSND_ID.Name = "Prod_ID"
                clmnSND_ID.Visible = False
                .Columns.Add(clmnSND_ID)
                Dim clmnCode As New DataGridViewComboBoxColumn
                clmnCode.DataSource = dstData.Tables("ProdDtls")
                clmnCode.DisplayMember = "ProductCode"
                clmnCode.ValueMember = "ProductID"
                clmnCode.DataPropertyName = "ProductID"
                clmnCode.Name = "Prod_Code"
                clmnCode.HeaderText = "Product Code"
                clmnCode.Width = 130
                clmnCode.Visible = True
                .Columns.Add(clmnCode)
                Dim clmnName As New DataGridViewComboBoxColumn
                clmnName.DataSource = dstData.Tables("ProdDtls")
                ' Both combo columns use the same ProdDtls table, so this sort also orders the
                ' code list by product name.
                dstData.Tables("ProdDtls").DefaultView.Sort = " ProductName asc"
                clmnName.DisplayMember = "ProductName"
                clmnName.ValueMember = "ProductID"
                clmnName.DataPropertyName = "ProductID"
                clmnName.Name = "Prod_Name"
                clmnName.HeaderText = "Product Name"
                clmnName.Width = 250
                clmnName.Visible = True
                .Columns.Add(clmnName)
                Dim clmnBatch As New DataGridViewTextBoxColumn
                clmnBatch.Name = "Batch"
                clmnBatch.HeaderText = "Batch"
                clmnBatch.Width = 70
                clmnBatch.Visible = True
                .Columns.Add(clmnBatch)
                Dim clmnQty As New DataGridViewTextBoxColumn
                clmnQty.Name = "Qty"
                clmnQty.HeaderText = "Qty"
                clmnQty.Width = 70
                clmnQty.Visible = True
                clmnQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                .Columns.Add(clmnQty)
                Dim clmnSmpQty As New DataGridViewTextBoxColumn
                clmnSmpQty.Name = "Smpl_Qty"
                clmnSmpQty.HeaderText = "Sample Qty"
                clmnSmpQty.Width = 70
                clmnSmpQty.Visible = True
                clmnSmpQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                .Columns.Add(clmnSmpQty)
                Dim clmnLab_Name As New DataGridViewTextBoxColumn
                clmnLab_Name.Name = "Lab_Name"
                clmnLab_Name.HeaderText = "Lab Name"
                clmnLab_Name.Width = 139
                clmnLab_Name.Visible = True
                .Columns.Add(clmnLab_Name)
                Dim clmnRemarks As New DataGridViewTextBoxColumn
                clmnRemarks.Name = "Remarks"
                clmnRemarks.HeaderText = "Remarks"
                clmnRemarks.Width = 220
                clmnRemarks.Visible = True
                .Columns.Add(clmnRemarks)
                ' Right-aligns the numeric headers to match their cells. Turning off sorting keeps
                ' the row order the user entered.
                grdFGoods.Columns("Qty").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                grdFGoods.Columns("Qty").SortMode = DataGridViewColumnSortMode.NotSortable
                grdFGoods.Columns("Smpl_Qty").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                grdFGoods.Columns("Smpl_Qty").SortMode = DataGridViewColumnSortMode.NotSortable


            End With
        Catch ex As Exception
            ' The error is shown but not rethrown, so the caller carries on with a partly built
            ' grid.
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim _isValid As Boolean = True
        ' Also stops the Ctrl+A shortcut while an entry is already in progress, because CmdAdd is
        ' disabled below.
        If Not mblnCanAdd Or CmdAdd.Enabled = False Then
            Exit Sub
        End If
        txtRefNo.Focus()
        Dim dsEntry As New BusServices.wsEntryFinishedGoods.wsEntryFinishedGoods
        Dim dstData As New DataSet
        Try
            ' Fetches a fresh lookup for each new entry instead of reusing DSLoadGrid, so the grid
            ' starts from a new FGoods table.
            dstData = dsEntry.Details
            If Not IsNothing(dstData) Then
                Call FillGridClmn(dstData)
                ' Both dates reset to the login date and are unchecked. An unchecked reference
                ' date makes getdata leave REF_DATE at its "" default.
                DtpDocDate.Value = gStrLoginDate
                DtpDocDate.Checked = False
                txtRefNo.Text = ""
                DtpRefDate.Value = gStrLoginDate
                DtpRefDate.Checked = False
                txtSupplierName.Text = ""
                txtRemarks.Text = ""
                txtDocNo.Text = ""
                txtDocNo.Enabled = False
                ' Placeholder only. getdata never reads txtDocNo, and the box is disabled so it
                ' cannot be edited.
                txtDocNo.Text = "<New>"
                DtpDocDate.Enabled = False
                CmdAdd.Enabled = False
                CmdFind.Enabled = False
                grdFGoods.Enabled = True
                _StrMode = ""
                ' Setting "ADD" turns on the cell syncing in CellEndEdit and makes Save call
                ' InsertData.
                _StrMode = "ADD"
                txtInformation.Text = "Adding Order Entry"
                ' This is the only place that enables Save, so a save is only possible after Add.
                CmdSave.Enabled = _isValid And mblnCanSave
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' When the user starts editing either product column, the row's id and every value cell are
    ''' blanked, so a changed product does not keep the previous product's batch, quantities, lab or
    ''' remarks.
    ''' </summary>
    Private Sub grdFGoods_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs)
        Dim _CuIndex As Integer = grdFGoods.CurrentCell.ColumnIndex
        If _CuIndex = grdFGoods.Columns("Prod_Code").Index OrElse _CuIndex = grdFGoods.Columns("Prod_Name").Index Then
            grdFGoods.CurrentRow.Cells("Prod_ID").Value = DBNull.Value
            grdFGoods.CurrentRow.Cells("Batch").Value = DBNull.Value
            grdFGoods.CurrentRow.Cells("Qty").Value = DBNull.Value
            grdFGoods.CurrentRow.Cells("Smpl_Qty").Value = DBNull.Value
            grdFGoods.CurrentRow.Cells("Lab_Name").Value = DBNull.Value
            grdFGoods.CurrentRow.Cells("Remarks").Value = DBNull.Value
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when every row passes. On the first failure it shows a message, moves the
    ''' current cell to the failing cell and returns False. An exception also returns False, because
    ''' the result is set to False before any check. Example: Qty 10 with Sample Qty 12 is rejected,
    ''' Qty 10 with 10 passes, and Qty 0 is rejected.
    ''' </summary>
    Public Function ValidateDetails() As Boolean

        Dim i As Integer
        Dim no_of_Rows As Integer = 0
        Try
            ValidateDetails = False
            ' This loop only checks whether any row exists; it stops at the first row that has a
            ' product, so the count never goes above 1.
            For j As Integer = 0 To grdFGoods.RowCount - 1
                If grdFGoods.Rows(j).Cells("Prod_ID").Value <> "" Then
                    no_of_Rows = no_of_Rows + 1
                    Exit For
                End If
            Next

            If no_of_Rows = 0 Then
                MsgBox("No Finished Goods Details Are Available.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            'Validate Qty,Sam etc shoud not be 0(Zero) or Negative.
            For x As Integer = 0 To grdFGoods.RowCount - 1

                ' Rows with no product id are skipped by every check below.
                If grdFGoods.Rows(x).Cells("Prod_ID").Value <> "" Then
                    If grdFGoods.Rows(x).Cells("Prod_ID").Value <> "" Then
                        If Not IsDBNull(grdFGoods.Rows(x).Cells("Qty").Value) Then
                            ' Val reads only a leading number, so "abc" gives 0 and is rejected,
                            ' and "5kg" gives 5 and passes.
                            If Val(grdFGoods.Rows(x).Cells("Qty").Value) <= 0 Then
                                MsgBox("Please Enter Valid Quantity ", MsgBoxStyle.Information, "Message")
                                grdFGoods.CurrentCell = grdFGoods.Rows(x).Cells("Qty")
                                Exit Function
                            End If
                        Else
                            MsgBox("Quantity Should Not Be Blank ", MsgBoxStyle.Information, "Message")
                            grdFGoods.CurrentCell = grdFGoods.Rows(x).Cells("Qty")
                            Exit Function
                        End If
                        ' Sample quantity may be zero but not negative.
                        If Val(grdFGoods.Rows(x).Cells("Smpl_Qty").Value) < 0 Then
                            MsgBox("Please Enter Valid Sample Quantity ", MsgBoxStyle.Information, "Message")
                            grdFGoods.CurrentCell = grdFGoods.Rows(x).Cells("Smpl_Qty")
                            Exit Function
                        End If
                        ' Equal quantities pass. Only a sample larger than the quantity is
                        ' rejected.
                        If Val(grdFGoods.Rows(x).Cells("Qty").Value) < Val(grdFGoods.Rows(x).Cells("Smpl_Qty").Value) Then
                            MsgBox("Quantity Should Not Be Less Than Sample Quantity ", MsgBoxStyle.Information, "Message")
                            grdFGoods.CurrentCell = grdFGoods.Rows(x).Cells("Qty")
                            Exit Function
                        End If

                        ''VALIDATION IF SAME PRODUCT and BATCH ALREADY ON PENDING STATUS.
                        Dim ws As New BusServices.wsEntryFinishedGoods.wsEntryFinishedGoods
                        Dim dsStatus As New DataSet
                        dsStatus = ws.checkPendingGoods(dsStatus)
                        For i = 0 To dsStatus.Tables("ProdStatus").Rows.Count - 1
                            If dsStatus.Tables("ProdStatus").Rows(i)("PROD_ID") = grdFGoods.Rows(x).Cells("Prod_ID").Value And dsStatus.Tables("ProdStatus").Rows(i)("BATCH_ID") = grdFGoods.Rows(x).Cells("Batch").Value Then
                                MsgBox("Data is duplicated in field - Sam of RowNo " & x + 1 & " Already On Pending ", MsgBoxStyle.Information, "Message")
                                grdFGoods.CurrentCell = grdFGoods.Rows(x).Cells("Prod_Code")
                                Exit Function
                            End If
                        Next

                        ' Row x is compared only with later rows, so each pair is checked once.
                        ' For example, if rows 1 and 3 share a product and batch, the message
                        ' names rows 1 and 3 and focuses row 3.
                        For i = x + 1 To grdFGoods.RowCount - 1
                            With grdFGoods
                                ' A later row whose id is DBNull, as CellBeginEdit leaves it, ends
                                ' validation with the blank-code message.
                                If Not (IsDBNull(.Rows(x).Cells("Prod_ID").Value) Or IsDBNull(.Rows(i).Cells("Prod_ID").Value)) Then
                                    If (.Rows(x).Cells("Prod_ID").Value = .Rows(i).Cells("Prod_ID").Value And .Rows(x).Cells("Batch").Value = .Rows(i).Cells("Batch").Value) Then
                                        MsgBox("Data is duplicated in field - Sam of RowNo " & x + 1 & " and Sam of RowNo " & i + 1, MsgBoxStyle.Information, "Message")
                                        grdFGoods.CurrentCell = grdFGoods.Rows(i).Cells("Prod_Code")
                                        Exit Function
                                    End If
                                Else
                                    MsgBox("Product Code is blank ")
                                    Exit Function
                                End If
                            End With
                        Next i
                    End If
                End If
            Next x
            ' Reached only after every row has passed every check.
            ValidateDetails = True

        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Function

    ''' <summary>
    ''' In ADD mode, keeps the code, name and id cells pointing at the same product, uppercases
    ''' batches and repairs non-numeric quantities. CurrentCell.ColumnIndex identifies which column
    ''' has just finished editing.
    ''' </summary>
    Private Sub grdFGoods_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFGoods.CellEndEdit
        Dim _double As Double = 0
        Try
            If _StrMode = "ADD" Then
                Dim _CurRowIndex As Integer
                _CurRowIndex = grdFGoods.CurrentCell.ColumnIndex
                If _CurRowIndex = grdFGoods.Columns("Prod_Code").Index Then
                    grdFGoods.Refresh()
                    ' Mono's grid reads the new row's cells as empty until this event ends, so a pick there
                    ' (the code, or the name below) is taken from the editing combo, whose value is the id.
                    grdFGoods.CurrentRow.Cells("Prod_Name").Value = cmbEditingControlProd.SelectedValue
                    grdFGoods.CurrentRow.Cells("Prod_ID").Value = cmbEditingControlProd.SelectedValue
                    ' Picking a product resets the quantities to 1 and 0, so re-picking a product
                    ' on a row overwrites quantities already typed.
                    If cmbEditingControlProd.SelectedValue <> "" Then
                        Me.grdFGoods.CurrentRow.Cells("Qty").Value = 1
                        Me.grdFGoods.CurrentRow.Cells("Smpl_Qty").Value = 0
                    End If
                ElseIf _CurRowIndex = grdFGoods.Columns("Prod_Name").Index Then
                    grdFGoods.Refresh()
                    Me.grdFGoods.CurrentRow.Cells("Prod_Code").Value = cmbEditingControlProd.SelectedValue
                    grdFGoods.CurrentRow.Cells("Prod_ID").Value = cmbEditingControlProd.SelectedValue
                    If cmbEditingControlProd.SelectedValue <> "" Then
                        Me.grdFGoods.CurrentRow.Cells("Qty").Value = 1
                        Me.grdFGoods.CurrentRow.Cells("Smpl_Qty").Value = 0
                    End If
                ElseIf _CurRowIndex = grdFGoods.Columns("Batch").Index Then
                    ' Uppercasing stores every batch in one case, for example "b12a" becomes
                    ' "B12A", which keeps ValidateDetails' batch comparisons consistent.
                    If grdFGoods.CurrentRow.Cells("Batch").Value <> "" Then
                        grdFGoods.CurrentRow.Cells("Batch").Value = StrConv(grdFGoods.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString, VbStrConv.Uppercase)
                    End If
                ElseIf _CurRowIndex = grdFGoods.Columns("Qty").Index Then

                    ' TryParse failure, for example "abc", puts back 1 and keeps focus on the
                    ' cell. A value such as "2.5" is left as typed.
                    If Not Double.TryParse(grdFGoods.CurrentRow.Cells("Qty").Value, _double) Then
                        grdFGoods.CurrentRow.Cells("Qty").Value = 1
                        grdFGoods.CurrentCell = grdFGoods.CurrentRow.Cells("Qty")
                    End If
                ElseIf _CurRowIndex = grdFGoods.Columns("Smpl_Qty").Index Then
                    If Not Double.TryParse(grdFGoods.CurrentRow.Cells("Smpl_Qty").Value, _double) Then
                        ' A non-numeric sample becomes 1, not 0. With the default Qty of 1, this
                        ' still passes the check that Qty is not less than Sample Qty.
                        grdFGoods.CurrentRow.Cells("Smpl_Qty").Value = 1
                        grdFGoods.CurrentCell = grdFGoods.CurrentRow.Cells("Smpl_Qty")
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub grdFGoods_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdFGoods.EditingControlShowing
        ' Captured so CellEndEdit can read the chosen product id while the new row's cell values
        ' are not yet committed.
        cmbEditingControlProd = TryCast(e.Control, DataGridViewComboBoxEditingControl)
    End Sub

    ''' <summary>
    ''' Every grid data error is shown to the user. Only formatting and preferred-size errors
    ''' explicitly have ThrowException set to False; other contexts keep whatever the grid set.
    ''' </summary>
    Private Sub grdFGoods_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdFGoods.DataError
        Try
            MessageBox.Show(e.Exception.Message)
            If e.Context = DataGridViewDataErrorContexts.Formatting _
            Or e.Context = DataGridViewDataErrorContexts.PreferredSize Then
                e.ThrowException = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the buttons and then calls ClearForm, which sets most of them again. _StrMode is left
    ''' unchanged.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Dim _isValid As Boolean = True
        Me.Cursor = System.Windows.Forms.Cursors.AppStarting
        Try
            grdFGoods.Enabled = False
            CmdAdd.Enabled = _isValid And mblnCanAdd
            CmdSave.Enabled = False
            CmdFind.Enabled = _isValid And mblnCanFind
            CmdCancel.Enabled = True
            CmdDelete.Enabled = False
            grdFGoods.Enabled = False
            ClearForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns the form to its idle state. It re-enables header fields that a double-click locked,
    ''' rebuilds the entry grid from DSLoadGrid so any typed rows are dropped, empties the find grid
    ''' and shows the details tab. The entry grid stays disabled until Add. txtDocNo.Tag is not
    ''' cleared here.
    ''' </summary>
    Private Sub ClearForm()
        Dim _isValid As Boolean = True
        txtDocNo.Enabled = True
        DtpDocDate.Enabled = True
        txtDocNo.Text = ""
        DtpDocDate.Value = gStrLoginDate
        DtpDocDate.Checked = False
        txtRefNo.Text = ""
        txtRefNo.Enabled = True
        DtpRefDate.Enabled = True
        DtpRefDate.Value = gStrLoginDate
        DtpRefDate.Checked = False
        txtSupplierName.Text = ""
        txtSupplierName.Enabled = True
        txtRemarks.Text = ""
        txtRemarks.Enabled = True
        CmdAdd.Enabled = _isValid And mblnCanAdd
        CmdSave.Enabled = False
        CmdFind.Enabled = _isValid And mblnCanFind
        CmdDelete.Enabled = False

        grdFGoods.Columns.Clear()
        Call FillGridClmn(DSLoadGrid)


        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox3.Enabled = True
        sstabMain.Enabled = True
        grdFGoods.Enabled = False
        txtInformation.Text = "Finished Goods"
        grdFill.Columns.Clear()
        '-- Fill Find Grid (Open Grid) With Coloumn Heading
        Dim DsFindClmn As New DataSet
        ' FindFillGridClmn uses no data from its argument, so an empty DataSet is enough to build
        ' the column headings.
        Call FindFillGridClmn(DsFindClmn)
        sstabMain.SelectedTab = tabDtls
    End Sub

    ''' <summary>
    ''' Adds the Goods and GoodsDtls tables to the caller's DataSet, with every column a string
    ''' defaulting to "". CmdSave_Click uses the DataSet it passed in, not the return value. Calling
    ''' this twice on the same DataSet fails on the duplicate table name, and that error is
    ''' rethrown.
    ''' </summary>
    Public Function GetGridDataSet(ByVal DsDetails As DataSet) As DataSet    '--  used to create column and store column value Dataset
        Try
            Dim _DtDetails As DataTable
            _DtDetails = DsDetails.Tables.Add("Goods")
            With _DtDetails
                .Columns.Add("REF_No", Type.GetType("System.String"))
                .Columns("REF_No").DefaultValue = ""
                .Columns.Add("REF_DATE", Type.GetType("System.String"))
                .Columns("REF_DATE").DefaultValue = ""
                .Columns.Add("SUPPLIER_NAME", Type.GetType("System.String"))
                .Columns("SUPPLIER_NAME").DefaultValue = ""
            End With
            _DtDetails = DsDetails.Tables.Add("GoodsDtls")
            With _DtDetails
                .Columns.Add("PROD_ID", Type.GetType("System.String"))
                .Columns("PROD_ID").DefaultValue = ""
                .Columns.Add("BATCH_ID", Type.GetType("System.String"))
                .Columns("BATCH_ID").DefaultValue = ""
                .Columns.Add("QTY", Type.GetType("System.String"))
                .Columns("QTY").DefaultValue = ""
                .Columns.Add("SAMPLING_QTY", Type.GetType("System.String"))
                .Columns("SAMPLING_QTY").DefaultValue = ""
                .Columns.Add("LAB_NAME", Type.GetType("System.String"))
                .Columns("LAB_NAME").DefaultValue = ""
                .Columns.Add("REMARKS", Type.GetType("System.String"))
                .Columns("REMARKS").DefaultValue = ""
            End With

        Catch Ex As Exception
            ' Adds the form's type name and the failing method's name to the message, so the
            ' caller can see where it came from.
            Throw New ApplicationException(Ex.Message & vbCrLf & TypeName(Me) & ":" & Ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Fills one Goods row from the header and one GoodsDtls row per grid line that has a product.
    ''' Must run after GetGridDataSet, because it looks up both tables by name. On an exception it
    ''' shows the message and returns Nothing, which CmdSave_Click checks for.
    ''' </summary>
    Private Function getdata(ByVal DsDetails As DataSet) As DataSet
        Dim _DrDetails As DataRow

        Try

            _DrDetails = DsDetails.Tables("Goods").NewRow

            With Me

                _DrDetails("REF_No") = Me.txtRefNo.Text
                ' The date is written month-first as text. An unchecked date leaves the column's
                ' "" default.
                If DtpRefDate.Checked Then _DrDetails("REF_DATE") = DtpRefDate.Value.ToString("MM/dd/yyyy")
                _DrDetails("SUPPLIER_NAME") = Me.txtSupplierName.Text

                DsDetails.Tables("Goods").Rows.Add(_DrDetails)
            End With

            If grdFGoods.RowCount > 0 Then
                For i As Integer = 0 To grdFGoods.RowCount - 1
                    Dim _gridRow As DataGridViewRow = grdFGoods.Rows(i)
                    _DrDetails = DsDetails.Tables("GoodsDtls").NewRow
                    With _gridRow
                        ' Skips the grid's placeholder new row and any row without a product id.
                        ' Cell values are copied as they are, after ValidateDetails has already
                        ' checked them.
                        If Not .IsNewRow AndAlso Not IsDBNull(.Cells("Prod_ID").Value) Then
                            _DrDetails("PROD_ID") = .Cells("PROD_ID").Value
                            _DrDetails("BATCH_ID") = .Cells("Batch").Value
                            _DrDetails("QTY") = .Cells("QTY").Value
                            _DrDetails("SAMPLING_QTY") = .Cells("Smpl_Qty").Value
                            _DrDetails("LAB_NAME") = .Cells("Lab_Name").Value
                            _DrDetails("REMARKS") = .Cells("Remarks").Value
                            DsDetails.Tables("GoodsDtls").Rows.Add(_DrDetails)
                        End If
                    End With
                Next
            End If

            getdata = DsDetails

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Fills the single dsProperty row from session values in ModGlobal. DOC_DATE is the login
    ''' date, not DtpDocDate, which Add disables. Must run after getPropertyClmn, which creates the
    ''' table.
    ''' </summary>
    Private Function getPropertyData(ByVal dsDetails As DataSet) As DataSet
        Try

            Dim dr As DataRow = dsDetails.Tables("dsProperty").NewRow

            With Me
                dr("LOB_ID") = ModGlobal.gStrLOBCode
                dr("LOC_ID") = ModGlobal.gStrLocCode
                dr("COM_ID") = ModGlobal.gStrCompCode
                dr("YEAR_ID") = ModGlobal.gStrLOBYear
                dr("DOC_DATE") = gStrLoginDate
                dr("REMARKS") = Trim(Me.txtRemarks.Text)
                dr("USER_ID") = gstrUserId
                dr("CURRENCYID") = ModGlobal.gstrCurrency
                dr("EXCHANGERATE") = ModGlobal.gstrExchangeRate
                dsDetails.Tables("dsProperty").Rows.Add(dr)
            End With
            getPropertyData = dsDetails

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Creates the dsProperty table. DOC_DATE is typed DateTime, so the login date is converted
    ''' when getPropertyData assigns it, and other columns are strings.
    ''' </summary>
    Private Function getPropertyClmn(ByVal dsDetails As DataSet) As DataSet  '--  used to create column and store value categories Dataset
        Try
            Dim dt As DataTable = dsDetails.Tables.Add("dsProperty")

            With dt

                .Columns.Add("LOB_ID", Type.GetType("System.String"))
                .Columns.Add("LOC_ID", Type.GetType("System.String"))
                .Columns.Add("COM_ID", Type.GetType("System.String"))
                .Columns.Add("YEAR_ID", Type.GetType("System.String"))
                .Columns.Add("DOC_DATE", Type.GetType("System.DateTime"))
                .Columns.Add("REMARKS", Type.GetType("System.String"))
                .Columns.Add("USER_ID", Type.GetType("System.String"))
                .Columns.Add("CURRENCYID", Type.GetType("System.String"))
                .Columns.Add("EXCHANGERATE", Type.GetType("System.String"))
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Asks Yes/No/Cancel. No discards the entry, Cancel falls through and keeps it, and Yes
    ''' validates and inserts. The table-building calls run before their fill calls, because each
    ''' fill method finds its table by name.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If mblnCanSave = False Or CmdSave.Enabled = False Then
            Exit Sub
        End If

        Dim dsDetails As New DataSet
        Dim _GoodsDtls As New DataSet
        Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
            Case MsgBoxResult.No
                ' ClearForm runs here and again inside CmdCancel_Click.
                Call ClearForm()
                Call CmdCancel_Click(sender, e)
            Case MsgBoxResult.Yes
                Try
                    If Not ValidateDetails() Then
                        Exit Sub
                    End If

                    Dim ws As New BusServices.wsEntryFinishedGoods.wsEntryFinishedGoods
                    Dim dsData As New DataSet

                    Dim _InsValue As String = ""
                    Call GetGridDataSet(dsData)
                    dsData = getdata(dsData)
                    If IsNothing(dsData) Then Exit Sub

                    Dim dsProperty As New DataSet

                    Call getPropertyClmn(dsProperty)
                    dsProperty = getPropertyData(dsProperty)

                    ' Outside ADD mode nothing is sent; the form is just cleared below.
                    If _StrMode = "ADD" Then
                        With dsProperty.Tables(0).Rows(0)
                            ' InsertData returns a text message, which is shown to the user as it
                            ' is.
                            _InsValue = ws.InsertData(dsData, dsProperty)
                        End With
                        MsgBox(_InsValue, MsgBoxStyle.Information, "Message")
                        mblnAddFlag = False
                        mblnEditFlag = False
                    End If
                    Call ClearForm()
                    ws = Nothing
                    dsData = Nothing
                    txtDocNo.ReadOnly = False
                    txtDocNo.Focus()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
                    Me.Cursor = Cursors.Default
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Builds six unbound, read-only columns with DOC_ID hidden. getGridFilldata inserts values by
    ''' position in this order, so the column order and its value order must stay in step.
    ''' </summary>
    Private Sub FindFillGridClmn(ByVal dstData As DataSet)
        Try
            grdFill.AutoGenerateColumns = False
            grdFill.Columns.Clear()
            grdFill.AllowUserToAddRows = False
            grdFill.AllowUserToDeleteRows = False
            grdFill.AllowUserToResizeColumns = False
            grdFill.AllowUserToResizeRows = False
            grdFill.RowHeadersWidth = 30
            With grdFill
                Dim clmnDocID As New DataGridViewTextBoxColumn
                clmnDocID.Name = "DOC_ID"
                clmnDocID.Visible = False
                clmnDocID.ReadOnly = True
                .Columns.Add(clmnDocID)
                Dim clmnRecNo As New DataGridViewTextBoxColumn
                clmnRecNo.Name = "DOC_NO"
                clmnRecNo.Visible = True
                clmnRecNo.Width = 100
                clmnRecNo.ReadOnly = True
                .Columns.Add(clmnRecNo)
                Dim clmnRecDt As New DataGridViewTextBoxColumn
                clmnRecDt.Name = "DOC_DATE"
                clmnRecDt.HeaderText = "Doc Date"
                clmnRecDt.Width = 100
                clmnRecDt.Visible = True
                clmnRecDt.ReadOnly = True
                .Columns.Add(clmnRecDt)
                Dim clmnSupNo As New DataGridViewTextBoxColumn
                clmnSupNo.Name = "REF_NO"
                clmnSupNo.HeaderText = "Ref No"
                clmnSupNo.Width = 100
                clmnSupNo.Visible = True
                clmnSupNo.ReadOnly = True
                .Columns.Add(clmnSupNo)
                Dim clmnSupDt As New DataGridViewTextBoxColumn
                clmnSupDt.Name = "REF_DATE"
                clmnSupDt.HeaderText = "Ref Date"
                clmnSupDt.Width = 100
                clmnSupDt.Visible = True
                clmnSupDt.ReadOnly = True
                .Columns.Add(clmnSupDt)
                Dim clmnSuppName As New DataGridViewTextBoxColumn
                clmnSuppName.Name = "SUPPLIER_NAME"
                clmnSuppName.HeaderText = "Supplier Name"
                clmnSuppName.Width = 200
                clmnSuppName.Visible = True
                clmnSuppName.ReadOnly = True
                .Columns.Add(clmnSuppName)


            End With
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a SQL fragment that begins with " AND ", so it must follow an existing condition.
    ''' Company and location are always included, and each filled header field adds an exact-match
    ''' condition. Quotes in typed text are doubled, for example A'B becomes 'A''B'. Checked dates
    ''' are sent as month-first literals. With only txtRefNo set to R1, the fragment ends with " AND
    ''' SndFinishedGoods.REF_NO = 'R1'".
    ''' </summary>
    Private Function BuildFilterString() As String
        Try
            BuildFilterString = " AND snddocument.COM_ID = '" & gStrCompCode & "' AND snddocument.LOC_ID = '" & gStrLocCode & "'"
            With Me
                If Trim(.txtDocNo.Text) <> "" Then BuildFilterString = BuildFilterString & "  AND snddocument.DOC_NO = '" & Replace(Trim(.txtDocNo.Text), "'", "''") & "'"
                If Trim(.txtRefNo.Text) <> "" Then BuildFilterString = BuildFilterString & " AND SndFinishedGoods.REF_NO = '" & Replace(Trim(.txtRefNo.Text), "'", "''") & "'"
                If DtpDocDate.Checked = True Then BuildFilterString = BuildFilterString & " AND snddocument.DOC_DATE = '" & DtpDocDate.Value.ToString("MM/dd/yyyy") & "'"
                If DtpRefDate.Checked = True Then BuildFilterString = BuildFilterString & " AND SndFinishedGoods.REF_DATE = '" & DtpRefDate.Value.ToString("MM/dd/yyyy") & "'"
                If Trim(.txtSupplierName.Text) <> "" Then BuildFilterString = BuildFilterString & " AND SndFinishedGoods.SUPPLIER_NAME = '" & Replace(Trim(.txtSupplierName.Text), "'", "''") & "' "
            End With
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try

    End Function
    ''' <summary>
    ''' Sorts the EFGoods view by DOC_NO and then DOC_DATE, both descending, and inserts rows in
    ''' view order. The row count comes from Tables(0) while the rows are read from the EFGoods
    ''' view, so EFGoods is expected to be the first table.
    ''' </summary>
    Private Sub getGridFilldata(ByVal DsOpenData As DataSet)
        Try
            If Not IsNothing(DsOpenData) Then
                DsOpenData.Tables("EFGoods").DefaultView.Sort = " DOC_NO Desc, DOC_DATE Desc "
                For i As Integer = 0 To DsOpenData.Tables(0).Rows.Count - 1
                    Dim retrievedRow As DataRowView = DsOpenData.Tables("EFGoods").DefaultView.Item(i)
                    grdFill.Rows.Insert(i, retrievedRow.Item("DOC_ID").ToString, CStr(retrievedRow.Item("DOC_NO")), retrievedRow.Item("DOC_DATE").ToString, retrievedRow.Item("REF_NO").ToString, retrievedRow.Item("REF_DATE").ToString, retrievedRow.Item("SUPPLIER_NAME").ToString)
                    retrievedRow = Nothing
                Next i
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the entry grid bound to the opened document's FGoodsDtls view, with adding and
    ''' deleting turned off. The combos use the same table as their list, so only products in this
    ''' document can appear. Batch and sample columns are named BATCH_ID and SAMPLING_QTY here, not
    ''' Batch and Smpl_Qty, so code that uses the entry grid's names only matches the grid
    ''' FillGridClmn builds. If the document has no lines, the grid is left as it was.
    ''' </summary>
    Public Sub FillGDtls(ByVal DSOpenGDtls As DataSet)
        Try
            Dim clmnCode As DataGridViewComboBoxColumn
            Dim clmnsreno As DataGridViewTextBoxColumn

            If DSOpenGDtls.Tables("FGoodsDtls").DefaultView.Count > 0 Then
                With grdFGoods
                    .Columns.Clear()
                    .AutoGenerateColumns = False
                    ' Clears the old binding before binding the new view.
                    .DataSource = Nothing
                    .DataSource = DSOpenGDtls.Tables("FGoodsDtls").DefaultView
                    grdFGoods.AllowUserToAddRows = False
                    grdFGoods.AllowUserToDeleteRows = False
                    grdFill.AllowUserToResizeColumns = False
                    grdFill.AllowUserToResizeRows = False
                    .RowHeadersWidth = 30
                    clmnsreno = New DataGridViewTextBoxColumn
                    clmnsreno.Name = "PROD_ID"
                    clmnsreno.DataPropertyName = "PROD_ID"
                    clmnsreno.HeaderText = "Products ID"
                    .Columns.Add(clmnsreno)
                    ' Visible is set after the column is added; the id stays in the row for the
                    ' combos to look up.
                    clmnsreno.Visible = False
                    clmnCode = New DataGridViewComboBoxColumn
                    clmnCode.DataSource = DSOpenGDtls.Tables("FGoodsDtls")
                    clmnCode.DisplayMember = "PROD_CODE"
                    clmnCode.ValueMember = "PROD_ID"
                    clmnCode.DataPropertyName = "PROD_ID"
                    clmnCode.Name = "Prod_Code"
                    clmnCode.HeaderText = "Product Code"
                    clmnCode.Width = 130
                    clmnCode.Visible = True
                    .Columns.Add(clmnCode)

                    clmnCode = New DataGridViewComboBoxColumn
                    clmnCode.DataSource = DSOpenGDtls.Tables("FGoodsDtls")
                    clmnCode.DisplayMember = "PROD_NAME"
                    clmnCode.ValueMember = "PROD_ID"
                    clmnCode.DataPropertyName = "PROD_ID"
                    clmnCode.Name = "Prod_Name"
                    clmnCode.HeaderText = "Product Name"
                    clmnCode.Width = 250
                    clmnCode.Visible = True
                    .Columns.Add(clmnCode)

                    clmnsreno = New DataGridViewTextBoxColumn
                    clmnsreno.Name = "BATCH_ID"
                    clmnsreno.DataPropertyName = "BATCH_ID"
                    clmnsreno.HeaderText = "Batch"
                    clmnsreno.Width = 70
                    clmnsreno.Visible = True
                    .Columns.Add(clmnsreno)

                    clmnsreno = New DataGridViewTextBoxColumn
                    clmnsreno.Name = "Qty"
                    clmnsreno.DataPropertyName = "Qty"
                    clmnsreno.HeaderText = "Qty"
                    clmnsreno.Width = 70
                    clmnsreno.Visible = True
                    clmnsreno.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns.Add(clmnsreno)

                    clmnsreno = New DataGridViewTextBoxColumn
                    clmnsreno.Name = "SAMPLING_QTY"
                    clmnsreno.DataPropertyName = "SAMPLING_QTY"
                    clmnsreno.HeaderText = "Sample Qty"
                    clmnsreno.Width = 70
                    clmnsreno.Visible = True
                    clmnsreno.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns.Add(clmnsreno)

                    clmnsreno = New DataGridViewTextBoxColumn
                    clmnsreno.Name = "Lab_Name"
                    clmnsreno.DataPropertyName = "Lab_Name"
                    clmnsreno.HeaderText = "Lab Name"
                    clmnsreno.Width = 139
                    clmnsreno.Visible = True
                    .Columns.Add(clmnsreno)

                    clmnsreno = New DataGridViewTextBoxColumn
                    clmnsreno.Name = "Remarks"
                    clmnsreno.DataPropertyName = "Remarks"
                    clmnsreno.HeaderText = "Remarks"
                    clmnsreno.Width = 220
                    clmnsreno.Visible = True
                    .Columns.Add(clmnsreno)
                    grdFGoods.Columns("Qty").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                    grdFGoods.Columns("Qty").SortMode = DataGridViewColumnSortMode.NotSortable
                    grdFGoods.Columns("SAMPLING_QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                    grdFGoods.Columns("SAMPLING_QTY").SortMode = DataGridViewColumnSortMode.NotSortable
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Filters the EFGoods view to one DOC_ID and copies the first match into the header. The
    ''' filter stays on DsOpenData's view until the next call replaces it. Null REF_NO,
    ''' SUPPLIER_NAME or REMARKS leave their boxes unchanged, and null dates fall back to the login
    ''' date, unchecked.
    ''' </summary>
    Public Sub FillGoodsDtls(ByVal DsOpenData As DataSet, ByVal strDOC_ID As String)
        Dim drset As DataRowView
        Try
            If Not (IsNothing(DsOpenData)) Then
                DsOpenData.Tables("EFGoods").DefaultView.RowFilter = "DOC_ID='" & strDOC_ID & "'"
                If DsOpenData.Tables("EFGoods").DefaultView.Count > 0 Then
                    drset = DsOpenData.Tables("EFGoods").DefaultView.Item(0)
                    txtDocNo.Text = drset("DOC_NO")
                    If Not IsDBNull(drset("REF_NO")) = True Then txtRefNo.Text = drset("REF_NO")
                    ' Tag holds the DOC_ID that CmdDelete_Click sends to the service.
                    txtDocNo.Tag = drset("DOC_ID")
                    If Not IsDBNull(drset("DOC_DATE")) Then
                        DtpDocDate.Value = drset("DOC_DATE")
                        DtpDocDate.Checked = True
                    Else
                        DtpDocDate.Value = gStrLoginDate
                        DtpDocDate.Checked = False
                    End If
                    If Not IsDBNull(drset("REF_DATE")) Then
                        DtpRefDate.Value = drset("REF_DATE")
                        DtpRefDate.Checked = True
                    Else
                        DtpRefDate.Value = gStrLoginDate
                        DtpRefDate.Checked = False
                    End If
                    If Not IsDBNull(drset("SUPPLIER_NAME")) Then
                        txtSupplierName.Text = drset("SUPPLIER_NAME")
                    End If
                    If Not IsDBNull(drset("REMARKS")) Then txtRemarks.Text = drset("REMARKS")
                    drset = Nothing
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets FIND mode, turns the header fields into a filter, fetches matching documents into
    ''' DsOpenData and lists them on the second tab. With no results it shows a message and clears
    ''' the form. The button states below run on either path, so after a search Cancel is the only
    ''' way back to Add and Find.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim _Strsql As String
        If mblnCanFind = False Or CmdFind.Enabled = False Then
            Exit Sub
        End If
        Dim dsFinshdGds As New BusServices.wsEntryFinishedGoods.wsEntryFinishedGoods
        Try
            Me.Cursor = System.Windows.Forms.Cursors.AppStarting
            txtInformation.Text = "Finding Records... Please Wait"
            _StrMode = "FIND"
            If Not (mblnAddFlag And mblnEditFlag) Then
                _Strsql = BuildFilterString()
                DsOpenData = dsFinshdGds.OpenDocEFGoods(_Strsql, gStrCompCode, gStrLocCode)
                ' Rebuilding the columns also removes the rows from any earlier search before the
                ' new rows are inserted.
                Call FindFillGridClmn(DsOpenData)
                If DsOpenData.Tables("EFGoods").Rows.Count > 0 Then
                    Call getGridFilldata(DsOpenData)
                    sstabMain.SelectedIndex = 1
                Else
                    MsgBox("No Records Present", MsgBoxStyle.Information, "Message")
                    txtDocNo.Focus()
                    Call ClearForm()
                End If
            End If
            CmdAdd.Enabled = False
            CmdSave.Enabled = False
            CmdDelete.Enabled = False
            CmdFind.Enabled = False
            CmdCancel.Enabled = True
            grdFGoods.Enabled = False
            txtInformation.Text = "Finished Goods Details..."
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Loads the header from DsOpenData and the lines from OpenDocDtls, both keyed by the current
    ''' row's hidden DOC_ID, and then locks the header fields. The locking and button changes run
    ''' even when grdFill is empty.
    ''' </summary>
    Public Sub grdFill_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFill.DoubleClick
        Dim _isValid As Boolean = True
        Try
            If Not (mblnAddFlag Or mblnEditFlag) Then
                If grdFill.Rows.Count > 0 Then
                    If Not IsNothing(DsOpenData) Then
                        If DsOpenData.Tables(0).Rows.Count > 0 Then
                            Call FillGoodsDtls(DsOpenData, grdFill.CurrentRow.Cells("DOC_ID").Value.ToString)
                            sstabMain.SelectedIndex = 0
                        End If
                    End If

                    Dim DsOpenGDtls As New DataSet

                    Dim dWs As New BusServices.wsEntryFinishedGoods.wsEntryFinishedGoods
                    ' Lines are fetched from the service each time a row is double-clicked, not
                    ' taken from the search result.
                    DsOpenGDtls = dWs.OpenDocDtls(gStrCompCode, gStrLocCode, grdFill.CurrentRow.Cells("DOC_ID").Value.ToString)
                    Call FillGDtls(DsOpenGDtls)
                    sstabMain.SelectedIndex = 0
                End If
            End If
            txtDocNo.Enabled = False
            txtRefNo.Enabled = False
            DtpRefDate.Enabled = False
            txtSupplierName.Enabled = False
            DtpDocDate.Enabled = False
            txtRemarks.Enabled = False
            txtInformation.Text = "Finished Goods Details..."
            ' Delete becomes available only here, after a document has been opened.
            CmdDelete.Enabled = _isValid And mblnCanDelete
            CmdSave.Enabled = False
            CmdCancel.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            sstabMain.SelectedTab = tabDtls
        Catch ex As Exception
            MsgBox("ERROR Occured : " & ex.Message & ".", MsgBoxStyle.Critical, "Error Message")
        End Try

    End Sub

    ''' <summary>
    ''' Needs both a document number and the DOC_ID in txtDocNo.Tag, which only FillGoodsDtls sets.
    ''' A Yes answer sends the id to CheckOrderStatus, shows the text it returns and resets the form
    ''' through CmdCancel_Click. Any other answer leaves the form as it is.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        If Not (mblnCanDelete) Or Not CmdDelete.Enabled Then
            Exit Sub
        End If
        Try

            ' After Cancel, Tag still holds the old DOC_ID but the document number is blank, so
            ' this check fails until another document is opened.
            If Trim(txtDocNo.Text) <> "" And Trim(txtDocNo.Tag) <> "" Then
                Select Case MsgBox("Are you sure you want to cancel this Finished Goods ! ", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, "Confirmation Message")
                    Case MsgBoxResult.Cancel, MsgBoxResult.No
                        Exit Sub
                    Case MsgBoxResult.Yes
                        Me.Cursor = Cursors.AppStarting
                        Dim dsCmplnt As New BusServices.wsEntryFinishedGoods.wsEntryFinishedGoods

                        Dim _TrDetails As String
                        _TrDetails = dsCmplnt.CheckOrderStatus(Trim(txtDocNo.Tag))

                        MsgBox(_TrDetails, MsgBoxStyle.Information, "Message")
                        dsCmplnt = Nothing
                        Me.Cursor = Cursors.Default
                        Call CmdCancel_Click(sender, e)
                End Select

            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

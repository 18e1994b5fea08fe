Imports DataObjects
Imports System.Data.SqlClient
Imports Utilities
Imports BusinessLogic
Imports DataLayer
Imports BusinessEntities
Imports System.Math
Imports BusinessEntity


Partial Public Class frmOrderEntryNew
    Inherits System.Windows.Forms.Form


#Region "Events"
    ''' <summary>
    ''' Loads the order picked in the find grid into the entry form. Header fields come from the
    ''' grid row's cells and the product lines come from a web service call. Each line is then
    ''' enriched from the cached product and LOB tables before the status and buttons are set. Any
    ''' error shows its message and leaves the form partly filled. The cleanup after the Try always
    ''' runs.
    ''' </summary>
    Private Sub dgrdFind_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdFind.DoubleClick
        Dim objWS As New BusServices.WsOrderEntryNew.WsOrderEntryNew
        Dim ds As New DataSet
        Dim dt As New DataTable

        Try
            Dim drTemp As DataGridViewRow
            Dim bCurrRowFromDatabase As Boolean
            drTemp = dgrdFind.CurrentRow
            txtOrderNo.Text = drTemp.Cells("ORDER NO").Value
            ' Tag holds DOC_ID, the document key used for the service call below, while Text shows
            ' the readable order number.
            txtOrderNo.Tag = drTemp.Cells("DOC_ID").Value
            DtpOrderDate.Value = CDate(drTemp.Cells("ORDER DATE").Value)
            ' A found order keeps its number and date; only the other fields stay open for change.
            txtOrderNo.ReadOnly = True
            DtpOrderDate.Enabled = False
            If IsDBNull(drTemp.Cells("REF NO").Value) Then
                txtRefNo.Text = ""
            Else
                txtRefNo.Text = drTemp.Cells("REF NO").Value
            End If
            ' A null reference date unchecks the picker, and the value is still set to the login
            ' date so the control always holds a valid date.
            If IsDBNull(drTemp.Cells("REF DATE").Value) Then
                DtpRefDate.Checked = False
                DtpRefDate.Value = gStrLoginDate
            Else
                DtpRefDate.Checked = True
                DtpRefDate.Value = CDate(drTemp.Cells("REF DATE").Value)
            End If
            ' Setting Text here raises cmbCustLocCodeName_SelectedIndexChanged, which matches the
            ' name combo and clears the cached customer type, state and tax base.
            cmbCustLocCode.Text = drTemp.Cells("ACC_CODE").Value
            chkSpecialPrice.Checked = drTemp.Cells("SP PRICE").Value
            ' The button is enabled only so its click handler can run here; it is disabled again
            ' after the Try, whether or not loading succeeds.
            CmdGetProducts.Enabled = True
            CmdGetProducts_Click(sender, e)
            txtOrderValue.Text = drTemp.Cells("Order Value").Value
            If IsDBNull(drTemp.Cells("CREDIT_DAYS").Value) Then
                TxtCreditDays.Text = ""
            Else
                TxtCreditDays.Text = drTemp.Cells("Credit_Days").Value
            End If
            ' For SOIN documents the shared combos hold institution and tax form, and the cheque
            ' and cash discount fields are filled. Other types use the same combos for PF customer
            ' and STN type.
            If mstrDocType = "SOIN" Then
                If IsDBNull(drTemp.Cells("Inst Name").Value) Then
                    cmbPfCustInst.SelectedIndex = -1
                Else
                    cmbPfCustInst.Text = drTemp.Cells("Inst Name").Value
                End If
                If IsDBNull(drTemp.Cells("Tax Form").Value) Then
                    cmbStnTypeTaxForm.SelectedIndex = -1
                Else
                    cmbStnTypeTaxForm.Text = drTemp.Cells("Tax Form").Value
                End If
                chkOctroi.Checked = drTemp.Cells("Octroi").Value
                chkCashDisc.Checked = drTemp.Cells("Cash Disc").Value
                chkSpecialPrice.Checked = drTemp.Cells("SP PRICE").Value
                If IsDBNull(drTemp.Cells("Chq. No").Value) Then
                    TxtChqNo.Text = ""
                Else
                    TxtChqNo.Text = drTemp.Cells("Chq. No").Value
                End If
                If IsDBNull(drTemp.Cells("Chq Amt").Value) Then
                    txtchqAmt.Text = ""
                Else
                    txtchqAmt.Text = drTemp.Cells("Chq Amt").Value
                End If
                If IsDBNull(drTemp.Cells("Cash Disc %").Value) Then
                    txtCashDisc.Text = ""
                Else
                    txtCashDisc.Text = drTemp.Cells("Cash Disc %").Value
                End If

            Else


                If IsDBNull(drTemp.Cells("Pf Customer").Value) Then
                    cmbPfCustInst.SelectedIndex = -1
                Else
                    cmbPfCustInst.Text = drTemp.Cells("Pf Customer").Value
                End If

                If IsDBNull(drTemp.Cells("STN Type").Value) Then
                    cmbStnTypeTaxForm.SelectedIndex = -1
                Else
                    cmbStnTypeTaxForm.Text = drTemp.Cells("STN Type").Value
                End If
            End If

            ' The returned DataSet is read through three tables: SOD for the lines, DOC for header
            ' remarks and ProdCate for the product category.
            ds = objWS.dgrdFind_DoubleClick(drTemp.Cells("DOC_ID").Value, _
                                                   gstrAllowDecimalInQty)
            ' The loop below edits this copy by position, so it must keep the same row order and
            ' count as SOD.
            mdtOrdDet = ds.Tables("SOD").Copy
            FillOrderDetails(mdtOrdDet, False)
            SetNotReadOnlyColumnColor()
            dgrdOrder.AllowUserToAddRows = False


            ' Filtering a copy keeps the shared mdtProduct view unchanged. mdtLob is filtered in
            ' place, so its default view is left on the last line's LOB.
            dt = mdtProduct.Copy
            Dim i As Integer
            Dim drOrdDet As DataRow
            For i = 0 To ds.Tables("SOD").Rows.Count - 1
                drOrdDet = mdtOrdDet.Rows(i)
                dt.DefaultView.RowFilter = "PROD_ID = '" & _
                    drOrdDet("Prod_ID") & _
                    "'"


                ' A product missing from the cache leaves its line without LOB or carton data. A
                ' product that is found must have its LOB in mdtLob, or reading row 0 of the view
                ' throws.
                If dt.DefaultView.Count <> 0 Then
                    mdtLob.DefaultView.RowFilter = "LOB_ID = '" & _
                        dt.DefaultView(0).Item("LOB_ID") & _
                        "'"

                    drOrdDet.Item("LOB_ID") = mdtLob.DefaultView(0).Item("LOB_ID").ToString
                    drOrdDet.Item("LOB_NAME") = mdtLob.DefaultView(0).Item("LOB_NAME")
                    drOrdDet.Item("PACKS_PER_CARTON") = dt.DefaultView(0).Item("PACKS_PER_CARTON")

                    ' Cartons are QTY divided by pack size, rounded to two places. For example, 25
                    ' packs at 12 per carton give 2.08. A null or zero pack size leaves
                    ' NO_OF_CARTONS as the service returned it.
                    If Not IsDBNull(dt.DefaultView(0).Item("PACKS_PER_CARTON")) Then
                        If dt.DefaultView(0).Item("PACKS_PER_CARTON") <> 0 Then
                            drOrdDet.Item("NO_OF_CARTONS") = Math.Round(drOrdDet.Item("QTY") _
                                / dt.DefaultView(0).Item("PACKS_PER_CARTON"), 2)
                        End If
                    End If

                End If
                ' Any line whose pending quantity differs from its ordered quantity marks the
                ' whole order as partly executed.
                If drOrdDet.Item("PENDING_QTY") <> drOrdDet.Item("QTY") Then
                    bCurrRowFromDatabase = True
                End If
                ' Accepting changes keeps the derived LOB and carton values from showing as
                ' pending edits on an order just loaded.
                drOrdDet.AcceptChanges()
                drOrdDet = Nothing
            Next
            ' A status starting with P is shown as Part Executed or Pending from the flag above;
            ' any other status is copied as it stands.
            If drTemp.Cells("Status").Value.ToString.Substring(0, 1) = "P" Then
                CmbStatus.Text = IIf(bCurrRowFromDatabase, "Part Executed", "Pending")
            Else
                CmbStatus.Text = drTemp.Cells("Status").Value
            End If
            ' Only row 0 of DOC and ProdCate is read; an empty table throws into the Catch.
            If IsDBNull(ds.Tables("DOC").Rows(0).Item("Remarks")) Then
                txtRemarks.Text = ""
            Else
                txtRemarks.Text = ds.Tables("DOC").Rows(0).Item("Remarks")
            End If
            ' The null test is on Prod_Anal_ID, while the text shown comes from PROD_ANAL_NAME.
            If IsDBNull(ds.Tables("ProdCate").Rows(0).Item("Prod_Anal_ID")) Then
                cmbProdCatg.Text = ""
            Else
                cmbProdCatg.Text = ds.Tables("ProdCate").Rows(0).Item("PROD_ANAL_NAME")
            End If
            sstabMain.SelectedTab = sstabDetails
            ' Edit needs permission and a Pending order. Delete also allows Part Executed.
            CmdEdit.Enabled = mblnCanEdit And CmbStatus.Text = "Pending"
            CmdDelete.Enabled = mblnCanDelete And (CmbStatus.Text = "Pending" Or CmbStatus.Text = "Part Executed")
            ' The count comes from the rows of the bound DataTable, not from grid rows.
            lblNoOfProducts.Text = "No Of Products : " & CType(dgrdOrder.DataSource, DataTable).Rows.Count

            drTemp = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWS = Nothing
        ds = Nothing
        dt = Nothing
        CmdGetProducts.Enabled = False

    End Sub

    ''' <summary>
    ''' Control characters from Ctrl+letter chords are routed to the toolbar buttons through
    ''' PerformClick. Shortcuts therefore run the same click handlers as the mouse. Other keys are
    ''' ignored.
    ''' </summary>
    Private Sub FrmOrderEntryNew_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = 1 Then 'ctrl + letter
            CmdAdd.PerformClick()
        ElseIf Asc(e.KeyChar) = 19 Then 'ctrl + letter
            CmdSave.PerformClick()
        ElseIf Asc(e.KeyChar) = 5 Then 'ctrl + letter
            CmdEdit.PerformClick()
        ElseIf Asc(e.KeyChar) = 6 Then 'ctrl + letter
            CmdFind.PerformClick()
        ElseIf Asc(e.KeyChar) = 4 Then 'ctrl + letter
            CmdDelete.PerformClick()
        ElseIf Asc(e.KeyChar) = 18 Then 'ctrl + letter
            CmdCancel.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both customer combos, and the sender decides which one drives the other.
    ''' </summary>
    Private Sub cmbCustLocCodeName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustLocName.SelectedIndexChanged, _
        cmbCustLocCode.SelectedIndexChanged
        Try
            ' During data binding, SelectedValue can be the bound DataRowView itself, so its text
            ' is the type name. Returning skips that transient state.
            If cmbCustLocCode.SelectedValue IsNot Nothing Then
                If cmbCustLocCode.SelectedValue.ToString = "System.Data.DataRowView" Then Return
            End If
            If cmbCustLocName.SelectedValue IsNot Nothing Then
                If cmbCustLocName.SelectedValue.ToString = "System.Data.DataRowView" Then Return
            End If
            If sender.name = cmbCustLocName.Name Then
                If cmbCustLocName.SelectedIndex = -1 Then
                    cmbCustLocCode.SelectedIndex = -1
                Else
                    ' The row is picked by SelectedIndex, so combo items must follow the
                    ' DataSource table's row order. Setting the other combo's Text raises this
                    ' handler again for that combo, which only sets this one back to the same
                    ' value.
                    cmbCustLocCode.Text = CType(cmbCustLocName.DataSource, DataTable).Rows(cmbCustLocName.SelectedIndex).Item("ACC_CODE")
                End If
            Else
                If cmbCustLocCode.SelectedIndex = -1 Then
                    cmbCustLocName.SelectedIndex = -1
                Else
                    ' With gblnCustomerCitywise set, the name column read is ACC_NAME_CITY,
                    ' otherwise ACC_NAME. The name combo must be bound to the matching column.
                    cmbCustLocName.Text = CType(cmbCustLocCode.DataSource, DataTable).Rows(cmbCustLocCode.SelectedIndex).Item("ACC_NAME" & IIf(gblnCustomerCitywise, "_CITY", ""))
                End If
            End If
            ' Clearing these on every customer change keeps values from the previous customer from
            ' being reused.
            mstrCustTypeID = ""
            mstrStateID = ""
            mstrTaxBase = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' After a cell edit, refreshes the derived columns of the current row. A product code or name
    ''' edit looks up the product, sets LOB, defaults the delivery date, resets free quantity and
    ''' cartons, and may fill a special rate. A quantity edit resets free quantity and recomputes
    ''' cartons.
    ''' </summary>
    Private Sub dgrdOrder_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOrder.CellEndEdit
        Dim dtTmp As New DataTable
        ' Rows without a PROD_ID, such as a fresh row before a product is chosen, are skipped.
        If dgrdOrder.CurrentRow Is Nothing Then Exit Sub
        If IsDBNull(dgrdOrder.CurrentRow.Cells("PROD_ID").Value) Then
            Exit Sub
        ElseIf dgrdOrder.CurrentRow.Cells("PROD_ID").Value Is Nothing Then
            Exit Sub
        End If

        Try
            Select Case dgrdOrder.CurrentCell.ColumnIndex
                Case dgrdOrder.Columns("PROD_CODE").Index, _
                dgrdOrder.Columns("PROD_NAME").Index
                    Dim drTmp As DataGridViewRow
                    drTmp = dgrdOrder.CurrentRow
                    dtTmp = mdtProduct.Copy
                    Debug.Print("1")
                    dtTmp.DefaultView.RowFilter = "PROD_ID = '" & _
                        drTmp.Cells("Prod_ID").Value & _
                        "'"

                    ' An unknown product clears the derived cells and exits before Refresh.
                    If dtTmp.DefaultView.Count = 0 Then
                        Debug.Print("2")
                        drTmp.Cells("LOB_ID").Value = DBNull.Value
                        drTmp.Cells("LOB_NAME").Value = DBNull.Value
                        drTmp.Cells("PROD_NAME").Value = DBNull.Value
                        drTmp.Cells("DEL_DATE").Value = DBNull.Value
                        drTmp.Cells("NEAR_EXP").Value = False
                        drTmp.Cells("FREE_QTY").Value = DBNull.Value
                        drTmp.Cells("NO_OF_CARTONS").Value = DBNull.Value
                        drTmp.Cells("PACKS_PER_CARTON").Value = DBNull.Value
                        Exit Sub
                    End If
                    Debug.Print("3")
                    mdtLob.DefaultView.RowFilter = "LOB_ID = '" & _
                        dtTmp.DefaultView(0).Item("LOB_ID") & _
                        "'"
                    Debug.Print("4")
                    drTmp.Cells("LOB_ID").Value = mdtLob.DefaultView(0).Item("LOB_ID").ToString
                    drTmp.Cells("LOB_NAME").Value = mdtLob.DefaultView(0).Item("LOB_NAME")
                    ' The login date is filled in only when no delivery date exists, so a date the
                    ' user entered is kept.
                    If IsDBNull(drTmp.Cells("DEL_DATE").Value) Then
                        drTmp.Cells("DEL_DATE").Value = gStrLoginDate
                    End If
                    drTmp.Cells("NEAR_EXP").Value = False
                    ' Cartons are cleared before SetNoOfCrtns, so a null QTY or a zero pack size
                    ' leaves them empty rather than stale.
                    drTmp.Cells("FREE_QTY").Value = 0
                    drTmp.Cells("NO_OF_CARTONS").Value = DBNull.Value
                    SetNoOfCrtns(dtTmp.DefaultView(0))
                    Debug.Print("4")
                    ' A special rate is applied only when RATE is null or zero, so a user-entered
                    ' rate survives. For example, RATE 0 with an INST_PRICE of 120 becomes 120.
                    If chkSpecialPrice.Checked Then
                        Debug.Print("5")
                        mdtInstPrice.DefaultView.RowFilter = "PROD_ID = '" & _
                            drTmp.Cells("Prod_ID").Value & _
                            "' "

                        If mdtInstPrice.DefaultView.Count > 0 Then
                            If IsDBNull(drTmp.Cells("RATE").Value) = True Then
                                Debug.Print("6")
                                drTmp.Cells("RATE").Value = mdtInstPrice.DefaultView(0).Item("INST_PRICE")
                            ElseIf drTmp.Cells("RATE").Value = 0 Then
                                Debug.Print("7")
                                drTmp.Cells("RATE").Value = mdtInstPrice.DefaultView(0).Item("INST_PRICE")
                            End If
                        End If
                    End If
                    Debug.Print("8")
                    drTmp = Nothing
                Case dgrdOrder.Columns("QTY").Index
                    Debug.Print("9")
                    If Not dgrdOrder.CurrentRow.Cells("PROD_ID").Value Is Nothing Then
                        Debug.Print("10")
                        dgrdOrder.CurrentRow.Cells("FREE_QTY").Value = 0
                        Debug.Print("11")
                        dtTmp = mdtProduct.Copy
                        Debug.Print("1")
                        Dim drTmp As DataGridViewRow
                        drTmp = dgrdOrder.CurrentRow
                        dtTmp.DefaultView.RowFilter = "PROD_ID = '" & _
                            drTmp.Cells("Prod_ID").Value & _
                            "'"

                        ' Unlike the product branch, this path leaves PACKS_PER_CARTON unchanged
                        ' when the product is unknown.
                        If dtTmp.DefaultView.Count = 0 Then
                            Debug.Print("2")
                            drTmp.Cells("LOB_ID").Value = DBNull.Value
                            drTmp.Cells("LOB_NAME").Value = DBNull.Value
                            drTmp.Cells("PROD_NAME").Value = DBNull.Value
                            drTmp.Cells("DEL_DATE").Value = DBNull.Value
                            drTmp.Cells("NEAR_EXP").Value = False
                            drTmp.Cells("FREE_QTY").Value = DBNull.Value
                            drTmp.Cells("NO_OF_CARTONS").Value = DBNull.Value
                            Exit Sub
                        End If
                        drTmp = Nothing
                        ' Cartons are not cleared first here, so a null QTY keeps the previous
                        ' carton value.
                        SetNoOfCrtns(dtTmp.DefaultView(0))
                    End If

            End Select
            ' The repaint shows cells that were changed in code.
            dgrdOrder.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        dtTmp = Nothing
    End Sub

    ''' <summary>
    ''' Copies the pack size from a product row to the current grid row and derives cartons. For
    ''' example, QTY 30 at 24 per carton gives 1.25. A zero pack size is still copied, but cartons
    ''' are not touched.
    ''' </summary>
    Private Sub SetNoOfCrtns(ByVal drv As DataRowView)
        Dim drTmp As DataGridViewRow
        drTmp = dgrdOrder.CurrentRow
        If Not IsDBNull(drv.Item("PACKS_PER_CARTON")) Then
            drTmp.Cells("PACKS_PER_CARTON").Value = drv.Item("PACKS_PER_CARTON")
            If drv.Item("PACKS_PER_CARTON") <> 0 Then
                If IsDBNull(drTmp.Cells("QTY").Value) = False Then
                    drTmp.Cells("NO_OF_CARTONS").Value = _
                    Math.Round(drTmp.Cells("QTY").Value _
                            / drv.Item("PACKS_PER_CARTON"), 2)

                End If
            End If
        End If
        drTmp = Nothing
    End Sub

    Private Sub dgrdOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdOrder.Click

    End Sub

    ''' <summary>
    ''' Turns grid data errors into user messages by matching the exception text. These are the
    ''' English .NET messages, so under another UI culture they fall to the last branch and the raw
    ''' message is shown. Every branch sets Cancel so the bad value stays in the cell for
    ''' correction.
    ''' </summary>
    Private Sub dgrdOrder_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgrdOrder.DataError
        If dgrdOrder.CurrentRow Is Nothing Then
            Exit Sub
        End If
        Try
            If e.Exception.Message = "Input string was not in a correct format." Then
                MsgBox("Please enter valid quantity")
                e.Cancel = True
            ElseIf e.Exception.Message = "String was not recognized as a valid DateTime." Then
                MsgBox("Please enter valid delivery date")
                e.Cancel = True
            ElseIf e.Exception.Message = "Column 'PROD_ID' does not allow nulls." Then
                MsgBox("Please enter valid product")
                dgrdOrder.CurrentCell = dgrdOrder.CurrentRow.Cells("PROD_NAME")
                e.Cancel = True
            ElseIf e.Exception.Message = "Column 'DEL_DATE' does not allow nulls." Then
                MsgBox("Please enter valid delivery date")
                dgrdOrder.CurrentCell = dgrdOrder.CurrentRow.Cells("DEL_DATE")
                e.Cancel = True
            ElseIf e.Exception.Message = "Column 'QTY' does not allow nulls." Then
                MsgBox("Please enter valid quantity")
                dgrdOrder.CurrentCell = dgrdOrder.CurrentRow.Cells("QTY")
                e.Cancel = True
            ElseIf e.Exception.Message.Contains("Column 'PROD_ID, DEL_DATE' is constrained to be unique") Then
                MsgBox("Duplicate Product Delivery Date Found")
                dgrdOrder.CurrentCell = dgrdOrder.CurrentRow.Cells("DEL_DATE")
                e.Cancel = True
            ElseIf e.Exception.Message.Contains("Value was either too large or too small for an Int32.") Then
                MsgBox("Please enter integer value for this field")
                dgrdOrder.CurrentCell = dgrdOrder.CurrentRow.Cells(e.ColumnIndex)
                e.Cancel = True
            Else
                MsgBox(e.Exception.Message)
                e.Cancel = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub dgrdOrder_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgrdOrder.RowHeaderMouseClick
        If dgrdOrder.CurrentRow Is Nothing Then
            Exit Sub
        End If
        Try
            ' A row header click moves the current cell to LOB_NAME on that row.
            dgrdOrder.CurrentCell = dgrdOrder.CurrentRow.Cells("LOB_NAME")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub dgrdOrder_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgrdOrder.RowsRemoved
        ' The count is kept only while saving is enabled. Otherwise the label is left as it was.
        If CmdSave.Enabled = False Then Exit Sub
        If dgrdOrder.DataSource Is Nothing Then
            lblNoOfProducts.Text = ""
        Else
            ' The label shows RowCount less one, so 5 grid rows display "No Of Products : 4".
            lblNoOfProducts.Text = "No Of Products : " & dgrdOrder.RowCount - 1
        End If
    End Sub

#End Region

End Class

Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

#Region "Local Variables"

#End Region

#Region "EventRegion"

    Private Sub cmdGetDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetDetails.Click

        Try

            ' ValidateData returns False after showing its own message and focusing the offending
            ' control, so nothing below runs and the grid keeps its previous contents.
            If Not ValidateData() Then Exit Sub

            Dim oDs As New DataSet
            Dim oDtTemp As New DataTable
            Dim oDs1 As New DataSet
            Dim oRow As DataRow
            Dim oWsRGA As New BusServices.WsRGA.WsRGA
            Dim i, j As Integer
            Dim dblRetQty As Decimal = 0
            Dim rowindex As Integer

            txtMfgExpDate.Text = ""
            dgrdInvDetails.DataSource = Nothing

            ' The active-customer check runs in either of two cases: inactive customers are
            ' disallowed, or the LOB code occurs anywhere inside the institution LOB list while
            ' cross-LOB returns are on. InStr matches substrings, so a code contained in a longer
            ' listed code also counts.
            If UCase(gstrInactiveCustomersInRGA) = "FALSE" Or (InStr(gstrInstitutionLobs, gStrLOBCode) > 0 And UCase(gstrInstitutionRGAAcrossLOB) = "TRUE") Then
                Dim strStatus As String = ""
                strStatus = oWsRGA.CheckCustomerActive(gStrCompCode, gStrLOBCode, gStrLocCode, cmbCustName.SelectedValue, cmbProdName.SelectedValue)
                ' An empty status string means the customer may proceed; any other text is shown
                ' as the reason and stops the request.
                If strStatus <> "" Then MsgBox(strStatus, MsgBoxStyle.Information, "Message") : Exit Sub

            End If

            Me.Cursor = Cursors.AppStarting

            ' The request is a one-row table of untyped (string) columns, wrapped in a DataSet
            ' because the service method takes and returns DataSets.
            oDtTemp.Columns.Add("COM_ID")
            oDtTemp.Columns.Add("LOB_ID")
            oDtTemp.Columns.Add("LOC_ID")
            oDtTemp.Columns.Add("ACC_ID")
            oDtTemp.Columns.Add("PROD_ID")
            oDtTemp.Columns.Add("BATCH_ID")
            oDtTemp.Columns.Add("STATE_ID")
            oDtTemp.Columns.Add("LOC_STATE_ID")
            oDtTemp.Columns.Add("REASON_ID")
            oDtTemp.Columns.Add("RETURN_QTY")

            dtCustomer.DefaultView.RowFilter = "ACC_ID='" & cmbCustName.SelectedValue & "'"
            oRow = oDtTemp.NewRow
            oRow.Item("COM_ID") = gStrCompCode
            oRow.Item("LOB_ID") = gStrLOBCode
            oRow.Item("LOC_ID") = gStrLocCode
            oRow.Item("ACC_ID") = cmbCustName.SelectedValue
            oRow.Item("PROD_ID") = cmbProdName.SelectedValue
            ' Batch comes from the combo only when the flag is exactly "TRUE"; ValidateData still
            ' insists txtBatch is non-blank in both modes.
            If gblnIsBatchComboVisible = "TRUE" Then
                If cmbBatch.SelectedValue Is Nothing Then
                    MsgBox("Batch Format Not Available", MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                oRow.Item("BATCH_ID") = cmbBatch.SelectedValue
            Else
                oRow.Item("BATCH_ID") = txtBatch.Text
            End If
            oRow.Item("STATE_ID") = dtCustomer.DefaultView(0).Item("STATE_ID")
            oRow.Item("LOC_STATE_ID") = gStrLocState
            oRow.Item("REASON_ID") = cmbReason.SelectedValue
            ' Val reads the leading number of the text, so "12abc" sends 12 and the quantity is
            ' never rejected here for trailing characters.
            oRow.Item("RETURN_QTY") = Val(txtReturnQty.Text)
            oDtTemp.Rows.Add(oRow)
            oDs.Tables.Add(oDtTemp)
            ' The reply is read by table name (BatchRate, Invoice, RGA, RGAApproval, CN, Tax); a
            ' missing table yields Nothing and the next access raises an exception caught below.
            oDs1 = oWsRGA.cmdGetDetails_Click(oDs)

            dgrdInvDetails.DataSource = Nothing
            ' Clearing the columns removes the unbound Select, carton, stock and price columns
            ' inserted on the previous call, so SetdgrdInvDetails can insert them again without
            ' duplicate names.
            dgrdInvDetails.Columns.Clear()

            ' No batch rate rows ends the request with the grid empty and the invoice group left
            ' hidden.
            If oDs1.Tables("BatchRate").Rows.Count = 0 Then
                MsgBox("Batch Format Not Available", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            If oDs1.Tables("Invoice").Rows.Count > 0 Then
                ' Runs before the allocation loop so that any OUT_QTY values it leaves in the
                ' Invoice table are the ones the return quantity is spread over.
                GetLatestInvStatus(oDs1.Tables("Invoice"), oDs1.Tables("RGA"), oDs1.Tables("RGAApproval"), oDs1.Tables("CN"),
            oDs1.Tables("BatchRate"), oDs1.Tables("Tax"))
                ' Greedy allocation in invoice order: each row takes the lesser of its outstanding
                ' qty and what is left. Example: return 25 over OUT_QTY 10, 20, 30 gives RET_QTY
                ' 10 then 15, the remainder hits 0 and the loop stops before the third row.
                dblRetQty = Val(txtReturnQty.Text)
                For i = 0 To oDs1.Tables("Invoice").Rows.Count - 1
                    If Val(oDs1.Tables("Invoice").Rows(i).Item("OUT_QTY")) > dblRetQty Then
                        oDs1.Tables("Invoice").Rows(i).Item("RET_QTY") = dblRetQty
                    Else
                        oDs1.Tables("Invoice").Rows(i).Item("RET_QTY") = Val(oDs1.Tables("Invoice").Rows(i).Item("OUT_QTY"))
                    End If
                    ' Subtracts the value just stored, so equal outstanding and remaining
                    ' quantities (the Else branch) also bring the remainder to exactly zero.
                    dblRetQty = dblRetQty - oDs1.Tables("Invoice").Rows(i).Item("RET_QTY")
                    If dblRetQty <= 0 Then
                        Exit For
                    End If
                Next

                ' Rows the loop never reached keep the RET_QTY the service sent; those at zero,
                ' like the third row in the example above, are removed before binding.
                Dim deletableRows As DataRow() = oDs1.Tables("Invoice").Select("RET_QTY=0")
                For j = 0 To deletableRows.Count - 1
                    oDs1.Tables("Invoice").Rows.Remove(deletableRows(j))
                Next

                dgrdInvDetails.DataSource = oDs1.Tables("Invoice")
            Else
                dgrdInvDetails.DataSource = oDs1.Tables("Invoice")
            End If

            SetdgrdInvDetails()
            If oDs1.Tables("Invoice").Rows.Count > 0 Then
                ' Sums the DataTable column OUT_QTY, which keeps its name even though the grid
                ' column bound to it is renamed INV_QTY; an all-zero total calls AddLegacyInvoice
                ' with the invoice, rate and tax tables.
                If Val(oDs1.Tables("Invoice").Compute("sum(OUT_QTY)", "")) = 0 Then
                    AddLegacyInvoice(oDs1.Tables("Invoice"), oDs1.Tables("BatchRate"), oDs1.Tables("Tax"))
                End If
            End If

            dgrdInvDetails.Refresh()


            grpInvoice.Visible = True
            grpInvoice.BringToFront()

            dgrdInvDetails.Focus()
            For i = 0 To dgrdInvDetails.Columns.Count - 1
                With dgrdInvDetails.Columns(i)
                    ' Uses the grid names given by SetdgrdInvDetails (INV_QTY, INV_NO, STAX and so
                    ' on), so this loop only finds them because that call ran first.
                    If .Name = "DOC_ID" Or .Name = "INV_NO" Or .Name = "INV_DATE" Or .Name = "INV_NO" Or .Name = "BATCH_ID" Or .Name = "MRP" Or .Name = "RATE" Or .Name = "STAX" Or .Name = "PRICE" Or
                .Name = "INV_QTY" Or .Name = "INV_FQTY" Or .Name = "LOB_ID" Or .Name = "RET_QTY" Or .Name = "RET_FQTY" Then
                        .ReadOnly = True
                    End If

                End With
            Next

            ' Walks backwards so RemoveAt does not shift rows not yet visited; rows with zero
            ' invoice qty are dropped unless their INV_NO is "Inv", and rows given a return
            ' quantity start ticked.
            For rowindex = dgrdInvDetails.RowCount - 1 To 0 Step -1
                If (Val(dgrdInvDetails.Rows(rowindex).Cells("INV_QTY").Value) = 0) And dgrdInvDetails.Rows(rowindex).Cells("INV_NO").Value <> "Inv" Then
                    dgrdInvDetails.Rows.RemoveAt(rowindex)
                    Continue For
                End If
                If (Val(dgrdInvDetails.Rows(rowindex).Cells("RET_QTY").Value) > 0) Then
                    dgrdInvDetails.Rows(rowindex).Cells("Select").Value = True
                End If
            Next

            For i = 0 To dgrdInvDetails.Rows.Count - 1
                ' Rows whose INV_NO is "Inv" get their quantity, rate, price, tax and free-return
                ' cells opened for entry, after the column-wide locks set above.
                If dgrdInvDetails.Rows(i).Cells("INV_NO").Value = "Inv" Then
                    dgrdInvDetails.Rows(i).Cells("INV_QTY").ReadOnly = False
                    dgrdInvDetails.Rows(i).Cells("INV_FQTY").ReadOnly = False
                    dgrdInvDetails.Rows(i).Cells("MRP").ReadOnly = False
                    dgrdInvDetails.Rows(i).Cells("RATE").ReadOnly = False
                    dgrdInvDetails.Rows(i).Cells("PRICE").ReadOnly = False
                    dgrdInvDetails.Rows(i).Cells("STAX").ReadOnly = False
                    dgrdInvDetails.Rows(i).Cells("RET_FQTY").ReadOnly = False
                End If
                dgrdInvDetails.Rows(i).Cells("RET_QTY").ReadOnly = False
                dgrdInvDetails.Rows(i).Cells("PRICE").Value = Val(dgrdInvDetails.Rows(i).Cells("RATE").Value)
            Next
            dgrdInvDetails.Refresh()
            For i = 0 To dgrdInvDetails.Rows.Count - 1
                dgrdInvDetails.Rows(i).Cells("PRICE").Value = Val(dgrdInvDetails.Rows(i).Cells("RATE").Value)
            Next
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function ValidateData() As Boolean
        Dim objException As Exception

        Try
            ' Checks run in a fixed order and stop at the first failure; the function's default
            ' return of False is what the caller sees, because ValidateData = True is reached only
            ' when every check passes.
            If CmbCustCode.SelectedItem Is Nothing Then
                MsgBox("Select Customer Code", MsgBoxStyle.Information, "Message")
                CmbCustCode.Focus()
                Exit Function
            ElseIf cmbCustName.SelectedItem Is Nothing Then
                MsgBox("Select Customer Name", MsgBoxStyle.Information, "Message")
                cmbCustName.Focus()
                Exit Function
            ElseIf cmbReason.SelectedItem Is Nothing Then
                MsgBox("Select Reason", MsgBoxStyle.Information, "Message")
                cmbReason.Focus()
                Exit Function
            ElseIf CmbProdCode.SelectedItem Is Nothing Then
                MsgBox("Select Product Code", MsgBoxStyle.Information, "Message")
                CmbProdCode.Focus()
                Exit Function
            ElseIf cmbProdName.SelectedItem Is Nothing Then
                MsgBox("Select Product Name", MsgBoxStyle.Information, "Message")
                cmbProdName.Focus()
                Exit Function
            ElseIf LTrim(RTrim(txtBatch.Text)) = "" Then
                MsgBox("Enter Batch No", MsgBoxStyle.Information, "Message")
                txtBatch.Focus()
                Exit Function
            ElseIf LTrim(RTrim(txtReturnQty.Text)) = "" Or Val(txtReturnQty.Text) = 0 Then
                MsgBox("Enter Return Quantity", MsgBoxStyle.Information, "Message")
                txtReturnQty.Focus()
                Exit Function
            End If

            ValidateData = True

        Catch ex As Exception
            objException = ex
        End Try

        ' Any unexpected error is rethrown as an ApplicationException carrying the form's type
        ' name and the failing method name; cmdGetDetails_Click catches it and shows the text.
        If Not objException Is Nothing Then
            Throw New ApplicationException(objException.Message & vbCrLf & _
                                        TypeName(Me) & " : " & objException.TargetSite.Name)
        End If
        objException = Nothing

    End Function

    Private Sub cmdInvCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvCancel.Click

        Try
            ' Only hides the invoice group; the grid stays bound until the next Get Details
            ' rebuilds it.
            grpInvoice.Visible = False
            cmbProdName.Focus()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "User Defined Function"

    Private Sub SetdgrdInvDetails()
        Dim objException As Exception
        Dim CRefCol As DataGridViewTextBoxColumn
        Dim CNumCol As DataGridViewTextBoxColumn
        Dim UpdateStockColumn As DataGridViewComboBoxColumn

        Dim UpdatePriceCol As DataGridViewTextBoxColumn
        Dim i As Integer

        Try
            With dgrdInvDetails
                If dgrdInvDetails.DataSource IsNot Nothing Then
                    For i = 0 To dgrdInvDetails.Columns.Count - 1
                        With dgrdInvDetails.Columns(i)
                            If .Name = "DOC_ID" Or .Name = "DOC_NO" Or .Name = "SEQ_ID" Or .Name = "DISC_RATE" Or .Name = "DISC_PRICE" Or .Name = "BATCH_ITEM" Or .Name = "SP_DISC" Or .Name = "DISC_PER" Or
                           .Name = "MFG_DATE" Or .Name = "EXP_DATE" Or .Name = "OCT_RATE" Or .Name = "LOB_ID" Then
                                .Visible = False
                            End If
                        End With
                    Next
                End If

                Dim ChkBoxColumn As New DataGridViewCheckBoxColumn
                ChkBoxColumn.HeaderText = "Select"
                ChkBoxColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                ChkBoxColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ChkBoxColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                ChkBoxColumn.ReadOnly = False
                ChkBoxColumn.Width = 50
                ChkBoxColumn.Name = "Select"
                ' Inserting at index 0 shifts every bound column one place right, which the fixed
                ' positions 23 to 26 below already take into account.
                .Columns.Insert(0, ChkBoxColumn)


                CRefCol = New DataGridViewTextBoxColumn()
                CRefCol.HeaderText = "C.Ref No."
                CRefCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                CRefCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                CRefCol.SortMode = DataGridViewColumnSortMode.NotSortable
                CRefCol.Name = "C_REF_NO"
                ' Index 23 requires at least 23 columns in the grid at this point; a reply with
                ' fewer bound columns makes Insert throw, and the error is wrapped and rethrown
                ' below.
                .Columns.Insert(23, CRefCol)

                CNumCol = New DataGridViewTextBoxColumn()
                CNumCol.HeaderText = "No.Of Cartons"
                CNumCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                CNumCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                CNumCol.SortMode = DataGridViewColumnSortMode.NotSortable
                CNumCol.Name = "C_NO"
                .Columns.Insert(24, CNumCol)

                UpdateStockColumn = New DataGridViewComboBoxColumn()
                UpdateStockColumn.HeaderText = "Updt Stock"
                UpdateStockColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                UpdateStockColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                UpdateStockColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                UpdateStockColumn.Visible = False
                UpdateStockColumn.Name = "UpdateStock"
                .Columns.Insert(25, UpdateStockColumn)

                UpdatePriceCol = New DataGridViewTextBoxColumn()
                UpdatePriceCol.HeaderText = "Price1"
                UpdatePriceCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                UpdatePriceCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                UpdatePriceCol.SortMode = DataGridViewColumnSortMode.NotSortable
                ' Hidden column named PRICE, captioned "Price1", that cmdGetDetails_Click fills
                ' from RATE for each row; the visible price is the RATE column, captioned "Price".
                UpdatePriceCol.Name = "PRICE"
                UpdatePriceCol.Visible = False
                .Columns.Insert(26, UpdatePriceCol)

                If UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                    .Columns("C_REF_NO").Width = 60
                    .Columns("C_NO").Width = 60
                Else
                    .Columns("C_REF_NO").Visible = False
                    .Columns("C_NO").Visible = False
                End If
                ' Only the grid column Name changes; its DataPropertyName still binds to OUT_QTY,
                ' FREE_QTY, TAX_RATE, USER_DOC_NO and DOC_DATE, and all later code looks the
                ' columns up by the new names.
                .Columns("OUT_QTY").Name = "INV_QTY"
                .Columns("FREE_QTY").Name = "INV_FQTY"
                .Columns("TAX_RATE").Name = "STAX"
                .Columns("USER_DOC_NO").Name = "INV_NO"
                .Columns("DOC_DATE").Name = "INV_DATE"
                .Columns("INV_NO").HeaderText = "Inv No"
                .Columns("INV_DATE").HeaderText = "Inv Date"
                .Columns("INV_QTY").HeaderText = "Inv Qty"
                .Columns("INV_FQTY").HeaderText = "Inv Free"
                .Columns("STAX").HeaderText = "S.Tax"
                .Columns("RATE").HeaderText = "Price"
                .Columns("MRP").HeaderText = "Mrp"

                .Columns("INV_QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_FQTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("STAX").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("RATE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("MRP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_FQTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("STAX").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("MRP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("INV_QTY").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("INV_FQTY").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("STAX").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("RATE").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("MRP").SortMode = DataGridViewColumnSortMode.NotSortable


                .Columns("INV_NO").Width = 100
                .Columns("INV_DATE").Width = 100
                .Columns("INV_QTY").Width = 50
                .Columns("INV_FQTY").Width = 50
                .Columns("STAX").Width = 50
                .Columns("RATE").Width = 70
                .Columns("MRP").Width = 70

            End With

        Catch ex As Exception
            objException = ex
            ' Wraps the error with the form's type name and the failing method name before passing
            ' it on to the Get Details handler.
            Throw New ApplicationException(objException.Message & vbCrLf & _
                                       TypeName(Me) & " : " & objException.TargetSite.Name)
        End Try

    End Sub

#End Region


End Class

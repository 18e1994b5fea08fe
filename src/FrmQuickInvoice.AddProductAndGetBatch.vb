Imports System.Data.SqlClient
Imports System.Data
Imports Utilities
Imports BusServices
Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

#Region " Methods "

    Private Sub cmdAddProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProduct.Click
        Try
            Dim intConvFact As Decimal = 1
            Dim intRowCount As Integer
            '================ Validations ===============
            If CmbProdName.SelectedItem Is Nothing Then           'Check whether a product is selected
                MsgBox("Please select product")
                Exit Sub
            End If

            If cmbBatch.SelectedItem Is Nothing Then              'Check whether a batch is selected
                MsgBox("Please select batch")
                Exit Sub
            End If

            ' Val turns empty or non-numeric text into 0, so a blank available qty rejects any
            ' positive order qty here.
            If Val(TxtOrdQty.Text) > Val(txtAvlQty.Text) Then      'check whether the entered qty is not greater than avl qty
                MsgBox("Order Quantity cannot be greater that Available Qunatity")
                Exit Sub
            End If

            ' Runs after the stock check, so a blank or zero qty passes that check and is rejected
            ' only here.
            If Val(TxtOrdQty.Text) <= 0 Then                     'Check whether a qty is entered
                MsgBox("Enter valid order qty")
                Exit Sub
            End If

            ' A product and batch pair may appear only once; a product may still be added again
            ' under a different batch.
            For intRowCount = 0 To dgrdOrder.RowCount - 1

                'CHECK WHTHER THE SELECTED COMBOBOX DATA IS AVL IN GRDVIEW
                Dim drv As DataGridViewRow
                drv = dgrdOrder.Rows(intRowCount)

                ' Grid BATCH_ID is written from cmbBatch.Text, while this compares it with the
                ' batch item's COL1. Both sides of And are evaluated.
                If drv.Cells("PROD_ID").Value = CmbProdName.SelectedItem.COL3 _
                    And drv.Cells("BATCH_ID").Value = cmbBatch.SelectedItem.COL1 Then

                    MsgBox("The selected product and Batch is already added to the list")
                    Exit Sub

                End If
                drv = Nothing
            Next
            Dim dtbFreeDiscDetails As DataTable
            Dim _intRow As Integer

            _intRow = dgFreeDetails.RowCount
            dtbFreeDiscDetails = New DataTable
            ' GetFreeItemDetails receives a new empty table. A False return aborts silently, and
            ' the checks below read whatever rows the table holds afterwards.
            If GetFreeItemDetails(dtbFreeDiscDetails) = False Then Exit Sub
            ' When the flag is set, the first scheme row must exist and be of type S000005;
            ' otherwise the line is refused.
            If UCase(RetailDiscSchemeMandatory) = "TRUE" Then
                If dtbFreeDiscDetails.Rows.Count() = 0 Then
                    MsgBox("Please define Rate Disc By % Scheme For Product : " & CmbProdName.Text)
                    Exit Sub
                ElseIf dtbFreeDiscDetails.Rows.Count() > 0 AndAlso dtbFreeDiscDetails.Rows(0)("SCHEME_TYPE") <> "S000005" Then
                    MsgBox("Please define Rate Disc By % Scheme For Product : " & CmbProdName.Text)
                    Exit Sub
                End If
            End If

            dgrdOrder.Rows.Add()                              'ADD THE SELECTED ITEM IN THE GRID
            Dim rowDtl As DataGridViewRow
            rowDtl = dgrdOrder.Rows(dgrdOrder.RowCount - 1)       'VARIABLE TO HOLD ROWS OF GRIDVIEW
            rowDtl.Cells("PROD_ID").Value = CmbProdName.SelectedItem.COL3
            rowDtl.Cells("PROD_CODE").Value = cmbProdCode.Text
            rowDtl.Cells("PROD_NAME").Value = CmbProdName.Text
            rowDtl.Cells("BATCH_ID").Value = cmbBatch.Text
            rowDtl.Cells("RATE").Value = txtPrice.Text
            ' The selected index is used as a row index into the batch source table, so the combo
            ' items must stay in the same order as that table.
            Dim drBatch As DataRow = cmbBatch.SourceDataTable.Rows(cmbBatch.SelectedIndex)                  'OBJECT TO HOLD SELECTED BATCH INFORMATION
            rowDtl.Cells("Lobid").Value = drBatch("LOB_ID")
            rowDtl.Cells("QTY").Value = TxtOrdQty.Text
            rowDtl.Cells("ALLOC_QTY").Value = Math.Round((Val(TxtOrdQty.Text)), 2)
            Dim dblPrice As Double
            ' The filter is cleared first so the new PROD_ID filter replaces any filter left by a
            ' previous add. If no row matches, the factor stays 1 and the rates stay per batch
            ' unit.
            mdstHoProduct.Tables(0).DefaultView.RowFilter = ""
            mdstHoProduct.Tables(0).DefaultView.RowFilter = "PROD_ID='" & CmbProdName.SelectedItem.COL3 & "'"
            If mdstHoProduct.Tables(0).DefaultView.Count > 0 Then
                rowDtl.Cells("CONV_FACTOR").Value = mdstHoProduct.Tables(0).DefaultView(0)("RETAIL_CONV_FACTOR")
                intConvFact = mdstHoProduct.Tables(0).DefaultView(0)("RETAIL_CONV_FACTOR")
            End If
            rowDtl.Cells("UCP").Value = ""                           'INTERPRET THE PRODUCT INFO.IN THE VARIABLES AND ADD IT IN THE GRDVIEW
            rowDtl.Cells("Octroi").Value = txtOctroi.Text
            ' Default price when no S000005 scheme applies is the batch MRP; the MRP cell below
            ' divides it by the factor, e.g. MRP 120 with factor 10 gives 12.00.
            dblPrice = drBatch("MRP")
            If dtbFreeDiscDetails.Rows.Count() > 0 AndAlso dtbFreeDiscDetails.Rows(0)("SCHEME_TYPE") = "S000005" Then
                rowDtl.Cells("DiscRate").Value = dtbFreeDiscDetails.Rows(0)("DISC_RATE")
                ' Customers whose col4 is "O" have only IGST backed out of the tax-inclusive MRP;
                ' all others have CGST plus SGST backed out. Example: MRP 118 with IGST 18 gives
                ' 118 - 118×18/118 = 100.00.
                If cmbCustCode.SelectedItem.col4 = "O" Then
                    dblPrice = Math.Round(Val(drBatch("MRP")) - ((drBatch("MRP") * Val(txtIgst.Text)) / (100 + Val(txtIgst.Text))), 2)
                Else
                    dblPrice = drBatch("MRP") - Math.Round(((drBatch("MRP") * (Val(txtCgst.Text) + Val(txtSgst.Text))) / (100 + (Val(txtCgst.Text) + Val(txtSgst.Text)))), 2)
                End If
                ' Discount is applied to the tax-exclusive price, then divided by the factor.
                ' Example: price 100, DISC_RATE 10, factor 1 gives (100 - 10)/1 = 90.00. With
                ' factor 10 it gives 9.00.
                rowDtl.Cells("RATE").Value = Math.Round(((dblPrice - ((dblPrice * dtbFreeDiscDetails.Rows(0)("DISC_RATE")) / 100)) / intConvFact), 2)
            Else
                rowDtl.Cells("DiscRate").Value = ""
            End If
            rowDtl.Cells("TAX_RATE").Value = txtTax.Text
            rowDtl.Cells("CGST").Value = txtCgst.Text
            rowDtl.Cells("SGST").Value = txtSgst.Text
            rowDtl.Cells("IGST").Value = txtIgst.Text
            ' ORGMRP keeps the batch MRP per retail unit. MRP below is taken from dblPrice, so in
            ' the scheme branch it holds the tax-exclusive price divided by the factor.
            rowDtl.Cells("ORGMRP").Value = Math.Round(drBatch("MRP") / intConvFact, 2)
            rowDtl.Cells("MRP").Value = Math.Round(dblPrice / intConvFact, 2)
            rowDtl.Cells("UED").Value = Math.Round(drBatch("UED") / intConvFact, 2)
            rowDtl.Cells("NRP").Value = Math.Round(drBatch("NRP") / intConvFact, 2)
            rowDtl.Cells("TRF").Value = Math.Round(drBatch("TRF") / intConvFact, 2)
            rowDtl.Cells("RATE1").Value = Math.Round(drBatch("RATE1") / intConvFact, 2)
            rowDtl.Cells("RATE2").Value = Math.Round(drBatch("RATE2") / intConvFact, 2)
            rowDtl.Cells("RATE3").Value = Math.Round(drBatch("RATE3") / intConvFact, 2)
            rowDtl.Cells("RATE4").Value = Math.Round(drBatch("RATE4") / intConvFact, 2)
            rowDtl.Cells("RATE4").Value = Math.Round(drBatch("RATE4") / intConvFact, 2)
            rowDtl.Cells("RATE5").Value = Math.Round(drBatch("RATE5") / intConvFact, 2)
            rowDtl.Cells("RATE6").Value = Math.Round(drBatch("RATE6") / intConvFact, 2)
            rowDtl.Cells("RATE7").Value = Math.Round(drBatch("RATE7") / intConvFact, 2)
            rowDtl.Cells("RATE8").Value = Math.Round(drBatch("RATE8") / intConvFact, 2)
            rowDtl.Cells("RATE9").Value = Math.Round(drBatch("RATE9") / intConvFact, 2)
            rowDtl.Cells("MFG_DATE").Value = drBatch("MFG_DATE")
            rowDtl.Cells("EXP_DATE").Value = drBatch("EXP_DATE")
            ' If dgFreeDetails gained rows during this click, the scheme type and number come from
            ' its last row. Otherwise only an S000005 scheme is recorded, and any other scheme
            ' leaves both cells blank.
            If _intRow <> dgFreeDetails.RowCount Then
                rowDtl.Cells("SCHEME_TYPE").Value = dgFreeDetails.Rows(dgFreeDetails.RowCount - 1).Cells("SCHEME_TYPE").Value
                rowDtl.Cells("SCHEME_NO").Value = dgFreeDetails.Rows(dgFreeDetails.RowCount - 1).Cells("SCHEME_NO").Value
            Else
                If dtbFreeDiscDetails.Rows.Count() > 0 AndAlso dtbFreeDiscDetails.Rows(0)("SCHEME_TYPE") = "S000005" Then
                    rowDtl.Cells("SCHEME_TYPE").Value = dtbFreeDiscDetails.Rows(0)("SCHEME_TYPE")
                    rowDtl.Cells("SCHEME_NO").Value = dtbFreeDiscDetails.Rows(0)("SCHEME_NO")
                Else
                    rowDtl.Cells("SCHEME_TYPE").Value = ""
                    rowDtl.Cells("SCHEME_NO").Value = ""
                End If
            End If
            ' The running total grows by qty × the row's final Rate. Example: qty 3 at Rate 9.00
            ' adds 27.00. Removing a grid row does not reduce it here.
            txtOrderValue.Text = Math.Round(Val(txtOrderValue.Text) + (Val(TxtOrdQty.Text) * Val(rowDtl.Cells("RATE").Value)), 2)
            rowDtl = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub cmdGetBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetBatch.Click
        Dim objMisc As New bsMiscelleanous
        Dim objBatch As New bsBatch
        Dim ds As New DataSet
        Dim hFields As Utilities.Utilities = New Utilities.Utilities
        Dim Objbs As New BusServices.bsOrderEntry
        Try
            Dim strLOBID, strLOBName, strRateCol As String
            Dim hFieldArr() As String
            ' Exit Try skips the rest of the lookup, but the references below are still released.
            If cmbCustCode.SelectedItem Is Nothing Then
                MsgBox("Please select customer")
                Exit Try
            End If
            ' Price and available qty are cleared on every lookup, so values from an earlier
            ' product do not carry over when no special price is found.
            txtPrice.Text = ""
            txtAvlQty.Text = ""
            If CmbProdName.SelectedItem IsNot Nothing Then
                strLOBID = CmbProdName.SourceDataTable.Rows(CmbProdName.SelectedIndex)("LOB_ID")
                strLOBName = CmbProdName.SourceDataTable.Rows(CmbProdName.SelectedIndex)("LOB_NAME")
                strRateCol = "Rate" & CInt(cmbCustCode.SourceDataTable.Rows(cmbCustCode.SelectedIndex)("CUST_TYPE_ID"))
                ' Batches are fetched for the product's line of business in the current location,
                ' company and mstrState_ID.
                ds = objBatch.GetBatchesQtyRate(gStrLocCode, strLOBID, gStrCompCode, CmbProdName.SelectedItem.col3, "%", "Y", mstrState_ID, True, False)
                If ds.Tables(0).Rows.Count > 0 Then
                    hFieldArr = New String() {"Batch_ID", "avl_Qty"}
                    ' Fills cmbBatch from the result using the column list Batch_ID and avl_Qty.
                    hFields.Fill_IBISCombo(cmbBatch, ds, hFieldArr)
                Else
                    ' With no batches, the combo is emptied so batches of the previously looked-up
                    ' product cannot be chosen.
                    cmbBatch.SelectedIndex = -1
                    cmbBatch.Text = ""
                    cmbBatch.Items.Clear()
                End If
                If CmbCustName.SelectedItem IsNot Nothing Then
                    ' The special price is looked up only when a customer name is selected and the
                    ' box is ticked. Only the first row's INST_PRICE is used.
                    If chkSpecialPrice.Checked = True Then
                        ds = Nothing
                        Dim strMsg As String = ""
                        ds = Objbs.GetSpecialPrice(gStrLocCode, cmbCustCode.SelectedItem.col3, gStrLoginDate, strMsg, "")
                        If Not IsNothing(ds) Then
                            If ds.Tables(0).Rows.Count > 0 Then
                                txtPrice.Text = ds.Tables(0).Rows(0)("INST_PRICE")
                            End If
                        End If

                    End If
                End If
            End If
            ' Runs after the product branch whatever it did, and is keyed on the product-code
            ' combo rather than the product-name combo.
            GetProdTaxOctroiInfo(cmbProdCode.SelectedItem.col3)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        ' Runs whether the lookup succeeded, failed or exited early.
        objMisc = Nothing
        objBatch = Nothing
        hFields = Nothing
        ds = Nothing
        Objbs = Nothing
    End Sub
#End Region
End Class

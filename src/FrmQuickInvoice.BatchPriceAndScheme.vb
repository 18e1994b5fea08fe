Option Strict Off
Option Explicit On

Imports BusServices.WsRetailOrderEntry
Imports bsDc = BusServices.bsChallan
Imports BusServices
Imports BusServices.WsPharmaReports
Imports System.Drawing.Printing

Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form


#Region "Variables"

#End Region

 
    '****************************
    'fixes the av. qty gone from last batch of each custtype
    '****************************
    'HAS NO OTHER AFFECT
    Public Function GetAllocQty(ByVal strProdID As String, ByVal strBatchID As String) As Decimal
        ' Adds up what this invoice already takes from one product batch, both as sold lines and
        ' as free goods, so the batch screen can show the stock left. For example, 30 on order
        ' rows plus 5 on free rows returns 35.
        Try
            Dim dcmlPrevAllocQty As Decimal
            Dim intRowCount As Integer
            Dim drow As DataGridViewRow
            Dim drowDet As DataGridViewRow
            For intRowCount = 0 To dgrdOrder.RowCount - 1
                drow = dgrdOrder.Rows(intRowCount)
                ' Both the product and the batch must match; the same product from another batch
                ' is not counted.
                If drow.Cells("PROD_ID").Value = strProdID And drow.Cells("BATCH_ID").Value = strBatchID Then
                    dcmlPrevAllocQty = dcmlPrevAllocQty + drow.Cells("ALLOC_QTY").Value
                End If
                drow = Nothing
            Next
            For intRowCount = 0 To dgFreeDetails.RowCount - 1
                drowDet = dgFreeDetails.Rows(intRowCount)
                ' Free lines are matched on the free product and free batch, not on the main
                ' product they were given with.
                If drowDet.Cells("FREE_PROD_ID").Value = strProdID And drowDet.Cells("FREE_BATCH_ID").Value = strBatchID Then
                    dcmlPrevAllocQty = dcmlPrevAllocQty + drowDet.Cells("ALLOC_QTY").Value
                End If
                drowDet = Nothing
            Next
            Return dcmlPrevAllocQty

        Catch ex As Exception
            ' Only the message survives, with the form's type name and the failing method's name
            ' appended, so the caller's handler sees where it came from.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    '------------------------------------
    'showing the rate of the product according to cust type
    '------------------------------------
    'NO AFFECT
    Private Sub cmbBatch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBatch.SelectedIndexChanged
        Dim dblRate As Double
        Dim CustType As String = ""
        Dim strRateColName As String
        Try
            ' Nothing happens while the batch list has no selection, so the stock and price boxes
            ' keep their old values.
            If Not cmbBatch.SelectedItem Is Nothing Then
                Dim AllocQty As Decimal
                ' Stock left is the batch stock in col2 minus this invoice's allocations. For
                ' example, col2 of 100 with 35 already allocated shows 65.
                AllocQty = Val(cmbBatch.SelectedItem.col2) - GetAllocQty(cmbProdCode.SelectedItem.col3, cmbBatch.SelectedItem.col1)
                txtAvlQty.Text = AllocQty

                Dim dstProductQty As New DataSet
                Dim bsbatch As New BusServices.bsBatch
                If Not CmbCustName.SelectedItem Is Nothing Then
                    ' With no customer selected CustType stays empty.
                    CustType = CmbCustName.SourceDataTable.Rows(CmbCustName.SelectedIndex).Item("CUST_TYPE_ID")
                End If
                ' Only CUST_TYPE_ID values 01 to 09 choose a rate column, Rate1 to Rate9 of the
                ' selected batch row.
                Select Case CustType
                    Case "01"
                        strRateColName = "Rate1"
                    Case "02"
                        strRateColName = "Rate2"
                    Case "03"
                        strRateColName = "Rate3"
                    Case "04"
                        strRateColName = "Rate4"
                    Case "05"
                        strRateColName = "Rate5"
                    Case "06"
                        strRateColName = "Rate6"
                    Case "07"
                        strRateColName = "Rate7"
                    Case "08"
                        strRateColName = "Rate8"
                    Case "09"
                        strRateColName = "Rate9"
                End Select
                dblRate = cmbBatch.SourceDataTable.Rows(cmbBatch.SelectedIndex).Item(strRateColName)
                ' The trade discount is a percentage taken off the customer-type rate. For
                ' example, a rate of 120 with 10 in the discount box gives 108.
                dblRate = dblRate * (1 - (Val(txtTradeDisc.Text) / 100))
                ' The view is cleared first so the product filter below is the only condition on
                ' it.
                mdstHoProduct.Tables(0).DefaultView.RowFilter = ""
                mdstHoProduct.Tables(0).DefaultView.RowFilter = "PROD_ID='" & CmbProdName.SelectedItem.COL3 & "'"
                If mdstHoProduct.Tables(0).DefaultView.Count > 0 Then
                    ' When the product is found in the master, the discounted rate is divided by
                    ' its conversion factor to give a per-unit price. For example, 108 with a
                    ' factor of 12 gives 9.00; without a master row the pack rate is shown
                    ' unchanged.
                    dblRate = Math.Round((dblRate / mdstHoProduct.Tables(0).DefaultView.Item(0)("RETAIL_CONV_FACTOR")), 2)
                End If
                txtPrice.Text = Math.Round(dblRate, 2)
            End If
        Catch ex As Exception
            ' Any error in the lookup, including a missing product or customer selection, ends
            ' here as a message box and leaves the price box as it was.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

    End Sub

    'NO AFFECT
    Private Function ValidateGridRow() As Boolean
        ' Checks product, batch and quantity in that order and stops at the first failure, putting
        ' focus on the control at fault.
        Try
            Dim blnBool As Boolean = True
            If Not CmbProdName.SelectedItem Is Nothing Then
                If CmbProdName.SelectedItem.col1 = "" Then
                    MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    blnBool = False
                    CmbProdName.Focus()
                    ' Exit Function returns the Boolean default, False, so every failed check
                    ' reports False to the caller.
                    Exit Function
                End If
            Else
                MsgBox("Product Does Not Exist in the List", MsgBoxStyle.Information, "Message")
                blnBool = False
                CmbProdName.Focus()
                Exit Function
            End If

            If Not cmbBatch.SelectedItem Is Nothing Then
                If cmbBatch.SelectedItem.col1 = "" Then
                    MsgBox("Batch Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    blnBool = False
                    cmbBatch.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Batch Does Not Exist in the List", MsgBoxStyle.Information, "Message")
                blnBool = False
                cmbBatch.Focus()
                Exit Function
            End If

            ' Val reads non-numeric text as 0, so a blank or non-numeric quantity is rejected here
            ' as zero.
            If Val(TxtOrdQty.Text) = 0 Then
                MsgBox("Quantity Cannot Be Zero", MsgBoxStyle.Information, "Message")
                blnBool = False
                TxtOrdQty.Focus()
                Exit Function
            End If
            Return blnBool

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    'NO AFFECT
    Private Sub TxtQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOrdQty.KeyPress
        ' A failure in the key filtering is shown both in the information box and in a message
        ' box.
        Try

            AllowNumbersOnly(e)
            DoNotAllowDecimal(e)
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub SetSpecialPrice()

    End Sub

    ''' <summary>
    ''' Rounds down to a whole number by rounding to the nearest and stepping back one when that
    ''' went up. For example, 2.7 rounds to 3, which is above 2.7, so 2 is returned; -2.3 rounds to
    ''' -2, so -3 is returned; 2.3 returns 2.
    ''' </summary>
    Public Function Floor_Number(ByVal pdblNum As Double) As Double
        Floor_Number = pdblNum

        If Val(pdblNum) < Math.Round(pdblNum) Then
            Floor_Number = Math.Round(pdblNum) - 1
        Else
            Floor_Number = Math.Round(pdblNum)
        End If
    End Function

    'NO AFFECT
    Public Function Get_Scheme(ByVal strComId As String, _
ByVal strLobId As String, _
ByVal strPROD_ID As String, _
ByVal dblAllocatedQty As Double, _
ByVal dtApplyDate As Date, _
ByVal strLOC_ID As String, _
ByVal strCustType As String, _
ByVal strTaxBase As String, _
ByVal strACC_ID As String, _
ByVal strInst_id As String, _
ByVal strSchBaseType As String, _
ByRef strFreeProd_id As String, _
ByRef strSchemeNo As String, _
ByRef strSchemeType As String, _
ByRef dblfreeQty As Double, _
ByVal dblOrderQty As Double, _
ByRef dblRefOrderQty As Double, _
ByVal StrFilePath As String, _
Optional ByRef dblOrderValue As Double = 0, _
Optional ByVal blnCalOrdRefQty As Boolean = False, _
Optional ByRef blnIsMultiple As Boolean = False, _
Optional ByRef lngMultiple As Long = 0, _
Optional ByRef strRateDiscPerc As String = "", _
Optional ByRef strRateDiscPercNo As String = "", _
Optional ByVal strcall As String = "", _
Optional ByVal isGracePeriodCall As Boolean = False, _
Optional ByRef dblInvValue As Double = 0, _
Optional ByRef OrdQty As Double = 0) As DataTable

        ' Fetches candidate scheme rows from the order-entry service, narrows them to one account,
        ' tax base, customer type and location combination, then keeps only the slab rows whose
        ' range holds the order value or quantity.
        Dim ObjScheme As New BusServices.WsRetailOrderEntry.WsRetailOrderEntry
        Dim dsGetScheme As New DataSet
        Dim ObjMisc As New BusServices.bsMiscelleanous
        Dim strCheckSlabOnOrdQtyFlag As String
        Dim strDiscSchemeOnQty As String
        Dim lngCount As Long

        Try
            dsGetScheme = ObjScheme.Get_Scheme(strComId, strLobId, strPROD_ID, dblAllocatedQty, dtApplyDate, strLOC_ID, strCustType, strTaxBase, strACC_ID, strInst_id, strSchBaseType, strFreeProd_id, strSchemeNo, strSchemeType, dblfreeQty, dblOrderQty, dblRefOrderQty, dblOrderValue, blnCalOrdRefQty, blnIsMultiple, lngMultiple, strRateDiscPerc, strRateDiscPercNo, strcall, isGracePeriodCall)
            '' check Slab On OrderQty
            strCheckSlabOnOrdQtyFlag = ObjMisc.returnParamValue(strComId, strLobId, strLOC_ID, "gblnSchemeSlabOrdQtyWise", StrFilePath, strcall)
            ' These ByRef outputs are set after the service call, so whatever that call left in
            ' them is overwritten; OrdQty always comes back equal to the order quantity.
            blnIsMultiple = True
            lngCount = 0
            strSchemeType = ""
            OrdQty = dblOrderQty

            ' When the service returns no rows the empty table is returned unfiltered.
            If dsGetScheme.Tables(0).Rows.Count <> 0 Then

                Dim strAccIdFilter As String
                Dim strTax_Base As String
                Dim strCustType_ID As String
                Dim dr As DataRowView
                Dim strExp As String
                Dim strLocIdFilter As String

                ' After this sort the first view row supplies the account, tax base, customer type
                ' and location that all returned rows must share.
                dsGetScheme.Tables(0).DefaultView.Sort = " acc_id , tax_base , CUST_TYPE_ID , loc_id "

                dr = dsGetScheme.Tables(0).DefaultView(0)
                ' The value is wrapped in single quotes to form a DataView filter literal, for
                ' example acc_id = 'NA'.
                strAccIdFilter = IIf(dr.Item("acc_id") = "NA", "'NA'", "'" & Trim(dr.Item("acc_id") & "'"))
                strExp = " acc_id = " & strAccIdFilter & " and "

                strTax_Base = IIf(dr.Item("tax_base") = "X", "'X'", "'" & Trim(dr.Item("tax_base") & "'"))
                strExp = strExp & " tax_base =  " & strTax_Base & " and "

                strCustType_ID = IIf(dr.Item("CUST_TYPE_ID") = "NA", "'NA'", "'" & Trim(dr.Item("CUST_TYPE_ID") & "'"))
                strExp = strExp & " CUST_TYPE_ID = " & strCustType_ID & " and "

                ' A location of NAN in the first row is kept as NAN, so the filter asks for the
                ' location-independent rows.
                strLocIdFilter = IIf(dr.Item("loc_id") = "NAN", "'NAN'", "'" & Trim(dr.Item("loc_id") & "'"))
                strExp = strExp & " loc_id = " & strLocIdFilter & " and "

                dr = Nothing
                strDiscSchemeOnQty = ObjMisc.returnParamValue(strComId, strLobId, strLOC_ID, "gstrDiscSchemeOnQty", StrFilePath, strcall)

                ' Scheme type S000006, and S000005 unless the discount-on-quantity setting reads
                ' TRUE in any casing, is matched on order value; all other types are matched on a
                ' quantity.
                If dsGetScheme.Tables(0).DefaultView(0)("SCHEME_TYPE") = "S000006" Or (dsGetScheme.Tables(0).DefaultView(0)("SCHEME_TYPE") = "S000005" And UCase(strDiscSchemeOnQty) <> "TRUE") Then
                    ' Slab bounds are inclusive. For example, an order value of 500 picks a 500 to
                    ' 999 slab.
                    strExp = strExp & " FROM_SLAB <=" & dblOrderValue & " and  UPTO_SLAB >= " & dblOrderValue & " "
                    dsGetScheme.Tables(0).DefaultView.RowFilter = strExp
                Else
                    ' With slab-on-order-quantity on, OrdQty (the order quantity) is used in both
                    ' branches, so blnCalOrdRefQty makes no difference here.
                    If strCheckSlabOnOrdQtyFlag = "TRUE" Then

                        If blnCalOrdRefQty Then
                            strExp = "(" & strExp & " FROM_SLAB <=" & OrdQty & " and  UPTO_SLAB >= " & OrdQty & " ) "
                        Else
                            strExp = "(" & strExp & " FROM_SLAB <=" & OrdQty & " and  UPTO_SLAB >= " & OrdQty & "  ) "
                        End If

                        dsGetScheme.Tables(0).DefaultView.RowFilter = strExp
                    Else
                        ' With that setting off, blnCalOrdRefQty chooses the order quantity,
                        ' otherwise the allocated quantity is matched. For example, 25 allocated
                        ' against slabs 1 to 24 and 25 to 49 keeps only the 25 to 49 row.
                        If blnCalOrdRefQty Then
                            strExp = "(" & strExp & " FROM_SLAB <=" & dblOrderQty & " and  UPTO_SLAB >= " & dblOrderQty & " ) "
                        Else
                            strExp = "(" & strExp & " FROM_SLAB <=" & dblAllocatedQty & " and  UPTO_SLAB >= " & dblAllocatedQty & "  ) "
                        End If
                        dsGetScheme.Tables(0).DefaultView.RowFilter = strExp
                    End If

                End If
            End If
            dblRefOrderQty = dblOrderQty
            ' ToTable copies the sorted, filtered view, so the caller gets only the matching slab
            ' rows, or an empty table when no slab fits.
            Return dsGetScheme.Tables(0).DefaultView.ToTable
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    'NO AFFECT
    Private Sub AddFreeProductToGrid(ByVal dgrd As DataGridView)
        ' Copies each free-goods row with an allocated quantity above zero from the given grid
        ' into dgFreeDetails, stamped with the currently selected main product and batch.
        Dim intRowCount As Integer
        Dim drowDet As DataGridViewRow
        For intRowCount = 0 To dgrd.RowCount - 1
            ' Rows with no allocated quantity are skipped, as are rows with zero or less in the
            ' ElseIf below.
            If dgrd.Rows(intRowCount).Cells("ALLOC_QTY").Value Is Nothing Then

            ElseIf dgrd.Rows(intRowCount).Cells("ALLOC_QTY").Value > 0 Then
                dgFreeDetails.Rows.Add()
                drowDet = dgFreeDetails.Rows(dgFreeDetails.RowCount - 1)
                drowDet.Cells("FREE_PROD_ID").Value = dgrd.Rows(intRowCount).Cells("FREE_PROD_ID").Value
                ' The main product and batch come from the combo selections, not from the source
                ' row, so both must still be selected when this runs.
                drowDet.Cells("MAIN_PROD_ID").Value = cmbProdCode.SelectedItem.col3
                drowDet.Cells("MAIN_BATCH_ID").Value = cmbBatch.SelectedItem.col1
                drowDet.Cells("FREE_PROD_CODE").Value = dgrd.Rows(intRowCount).Cells("FREE_PROD_CODE").Value
                drowDet.Cells("FREE_PROD_NAME").Value = dgrd.Rows(intRowCount).Cells("FREE_PROD_NAME").Value
                drowDet.Cells("LOB_ID").Value = dgrd.Rows(intRowCount).Cells("LOB_ID").Value
                ' The source BATCH_ID becomes FREE_BATCH_ID, which GetAllocQty matches when
                ' working out stock left for that batch.
                drowDet.Cells("FREE_BATCH_ID").Value = dgrd.Rows(intRowCount).Cells("BATCH_ID").Value
                drowDet.Cells("MRP").Value = dgrd.Rows(intRowCount).Cells("MRP").Value
                drowDet.Cells("UED").Value = dgrd.Rows(intRowCount).Cells("UED").Value
                drowDet.Cells("NRP").Value = dgrd.Rows(intRowCount).Cells("NRP").Value
                drowDet.Cells("TRF").Value = dgrd.Rows(intRowCount).Cells("TRF").Value
                drowDet.Cells("RATE").Value = dgrd.Rows(intRowCount).Cells("RATE").Value
                drowDet.Cells("RATE1").Value = dgrd.Rows(intRowCount).Cells("RATE1").Value
                drowDet.Cells("RATE2").Value = dgrd.Rows(intRowCount).Cells("RATE2").Value
                drowDet.Cells("RATE3").Value = dgrd.Rows(intRowCount).Cells("RATE3").Value
                drowDet.Cells("RATE4").Value = dgrd.Rows(intRowCount).Cells("RATE4").Value
                drowDet.Cells("RATE5").Value = dgrd.Rows(intRowCount).Cells("RATE5").Value
                drowDet.Cells("RATE6").Value = dgrd.Rows(intRowCount).Cells("RATE6").Value
                drowDet.Cells("RATE7").Value = dgrd.Rows(intRowCount).Cells("RATE7").Value
                drowDet.Cells("RATE8").Value = dgrd.Rows(intRowCount).Cells("RATE8").Value
                drowDet.Cells("RATE9").Value = dgrd.Rows(intRowCount).Cells("RATE9").Value
                drowDet.Cells("RATE").Value = dgrd.Rows(intRowCount).Cells("RATE").Value
                drowDet.Cells("TAX_RATE").Value = dgrd.Rows(intRowCount).Cells("TAX_RATE").Value
                drowDet.Cells("Octroi").Value = dgrd.Rows(intRowCount).Cells("Octroi").Value

                drowDet.Cells("MFG_DATE").Value = dgrd.Rows(intRowCount).Cells("MFG_DATE").Value
                drowDet.Cells("EXP_DATE").Value = dgrd.Rows(intRowCount).Cells("EXP_DATE").Value
                ' Copying the allocated quantity means the free goods now reduce the free
                ' product's available stock shown by the batch selection.
                drowDet.Cells("ALLOC_QTY").Value = dgrd.Rows(intRowCount).Cells("ALLOC_QTY").Value
                drowDet.Cells("UCP").Value = dgrd.Rows(intRowCount).Cells("UCP").Value
                drowDet.Cells("SCHEME_TYPE").Value = dgrd.Rows(intRowCount).Cells("SCHEME_TYPE").Value
                drowDet.Cells("SCHEME_NO").Value = dgrd.Rows(intRowCount).Cells("SCHEME_NO").Value

                ' Main product code and name are taken from the combo texts as displayed.
                drowDet.Cells("MAIN_PROD_CODE").Value = cmbProdCode.Text
                drowDet.Cells("MAIN_PROD_NAME").Value = CmbProdName.Text
                drowDet = Nothing
            End If
        Next
    End Sub
End Class

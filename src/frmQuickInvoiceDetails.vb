''' <summary>
''' Dialog that lists the scheme's free products, one group of stock batches per product, each group
''' ending in a thin gray separator row. The caller must set mobjFrmQuickInvoice and call fillGrid
''' before showing the dialog.
''' </summary>
Public Class frmQuickInvoiceDetails
    ''' <summary>
    ''' Becomes True only in cmdAdd_Click, after validate passes. It stays False when the dialog is
    ''' left through Cancel, so the caller reads it after the dialog closes to learn whether to
    ''' accept the allocations.
    ''' </summary>
    Public mblnokClicked As Boolean
    ''' <summary>
    ''' Owning invoice form. fillGrid reads its trade discount text, its ordered quantity text and
    ''' its GetAllocQty, so it must be assigned before fillGrid runs.
    ''' </summary>
    Public mobjFrmQuickInvoice As FrmQuickInvoice
    ''' <summary>
    ''' Builds the grid columns, then for each free-product row adds the scheme's own batch first
    ''' and every other batch of that product after it. The granted free quantity is spread across
    ''' those batches in that order until it is used up. dtFreeProd must supply FREE_PROD_ID,
    ''' MAIN_PROD_ID, BATCH_ID, FREE_QTY, SCHEME_TYPE, SCHEME_NO and Cust_Type_ID. dtProduct must
    ''' supply PROD_ID, PROD_CODE, PROD_NAME, RETAIL_CONV_FACTOR, LTAX_RATE, CGST, SGST and IGST.
    ''' </summary>
    Sub fillGrid(ByVal dtFreeProd As DataTable, ByVal dtProduct As DataTable)

        Try
            Dim drCurrent As DataRow
            Dim intOrdQty As Integer
            Dim strMainProdId As String
            Dim strFreeProdId As String
            Dim decCurrentFreeQty As Integer
            Dim decfactor As Decimal = 1
            Dim strBatchId As String
            Dim strProdCode As String
            Dim objBatch As New BusServices.bsBatch
            Dim strProdName As String
            Dim objDataset As New DataSet
            Dim drHot As DataRowView
            Dim dblrate As Double
            Dim strCustTypeID As String
            Dim drNew As DataRowView
            Dim rs2 As DataSet
            Dim strSchemeType As String
            Dim strscheme_no As String
            Dim dblTradeDisc As Double
            Dim objCommon As New BusServices.bsCommon
            Dim j As Integer
            ' The discount text is converted implicitly to Double, so non-numeric text raises an
            ' error that the Catch below rewraps.
            dblTradeDisc = mobjFrmQuickInvoice.txtTradeDisc.Text
            ' Columns are added on every call, so fillGrid is meant to run once per dialog
            ' instance. The hidden columns carry the values the invoice needs for every batch row.
            With dgFreeDetails.Columns
                .Add("FREE_PROD_ID", "FREE_PROD_ID")
                .Add("MAIN_PROD_ID", "MAIN_PROD_ID")
                .Add("FREE_PROD_CODE", "PROD CODE")
                .Add("FREE_PROD_NAME", "PROD NAME")
                .Add("FREE_PROD_CODE_DISPLAY", "PROD CODE")
                .Item("FREE_PROD_CODE_DISPLAY").Width = 100
                .Add("FREE_PROD_NAME_DISPLAY", "PROD NAME")
                .Item("FREE_PROD_NAME_DISPLAY").Width = 200
                .Add("LOB_ID", "LOB_ID")
                .Add("LOB_NAME", "LOB_NAME")
                .Add("BATCH_ID", "BATCH")
                .Item("BATCH_ID").Width = 50
                .Add("MRP", "MRP")
                .Item("MRP").Width = 75
                .Add("UED", "UED")
                .Add("NRP", "NRP")
                .Add("TRF", "TRF")
                .Add("UED", "UED")
                .Add("NRP", "NRP")
                .Add("TRF", "TRF")
                .Add("RATE", "RATE")
                .Item("RATE").Width = 75
                .Add("RATE1", "RATE1")
                .Add("RATE2", "RATE2")
                .Add("RATE3", "RATE3")
                .Add("RATE4", "RATE4")
                .Add("RATE5", "RATE5")
                .Add("RATE6", "RATE6")
                .Add("RATE7", "RATE7")
                .Add("RATE8", "RATE8")
                .Add("RATE9", "RATE9")
                .Add("TAX_RATE", "TAX_RATE")
                .Add("Octroi", "Octroi")
                .Add("MFG_DATE", "MFG_DATE")
                .Add("EXP_DATE", "EXP_DATE")
                .Add("AVL_QTY", "Avl Qty")
                .Add("ORD_QTY", "Order QTY")
                .Add("ORD_QTY_DISPLAY", "Order QTY")
                .Add("ALLOC_QTY", "ALLOC QTY")
                .Add("UCP", "UCP")
                .Add("SCHEME_TYPE", "SCHEME_TYPE")
                .Add("SCHEME_NO", "SCHEME_NO")
                .Add("CGST", "TAX_RATE")
                .Add("SGST", "TAX_RATE")
                .Add("IGST", "TAX_RATE")

            End With
            ' The empty Case branches keep those eight columns visible and hide everything else.
            For j = 0 To dgFreeDetails.Columns.Count - 1
                Select Case dgFreeDetails.Columns(j).Name
                    Case "FREE_PROD_CODE_DISPLAY"
                    Case "FREE_PROD_NAME_DISPLAY"
                    Case "BATCH_ID"
                    Case "MRP"
                    Case "RATE"
                    Case "AVL_QTY"
                    Case "ORD_QTY_DISPLAY"
                    Case "ALLOC_QTY"
                    Case Else
                        dgFreeDetails.Columns(j).Visible = False
                End Select
                ' ALLOC_QTY is the only cell the user may edit, and the green background below
                ' marks it.
                dgFreeDetails.Columns(j).ReadOnly = (dgFreeDetails.Columns(j).Name <> "ALLOC_QTY")
            Next
            dgFreeDetails.Columns("ALLOC_QTY").DefaultCellStyle.BackColor = Color.GreenYellow
            ' Each pass handles one granted free product and always ends with a separator row,
            ' even when the product is not found in dtProduct.
            For i As Integer = 0 To dtFreeProd.Rows.Count - 1
                drCurrent = dtFreeProd.Rows(i)

                strFreeProdId = CStr(drCurrent("FREE_PROD_ID"))
                strMainProdId = CStr(drCurrent("MAIN_PROD_ID"))
                strBatchId = CStr(drCurrent("BATCH_ID"))
                ' intOrdQty starts at the full free quantity and is then reduced batch by batch as
                ' stock is allocated.
                decCurrentFreeQty = CInt(drCurrent("FREE_QTY"))
                intOrdQty = decCurrentFreeQty
                strSchemeType = CStr(drCurrent("SCHEME_TYPE"))
                strscheme_no = CStr(drCurrent("SCHEME_NO"))
                strCustTypeID = CStr(drCurrent("Cust_Type_ID"))

                ' The product id is placed inside quotes in the filter string. The filter stays
                ' set afterwards, and the tax cells below rely on DefaultView.Item(0) still being
                ' this product.
                dtProduct.DefaultView.RowFilter = "PROD_ID = '" & strFreeProdId & "'"
                If dtProduct.DefaultView.Count > 0 Then
                    drHot = dtProduct.DefaultView.Item(0)
                    strProdCode = CStr(drHot("PROD_CODE"))
                    strProdName = CStr(drHot("PROD_NAME"))
                    ' Prices and rates from the batch data are divided by this factor and rounded
                    ' to two places. For example, an MRP of 240 with a factor of 12 shows as 20.
                    decfactor = CDec(drHot("RETAIL_CONV_FACTOR"))
                    '... by this method we will get descounts.
                    rs2 = objBatch.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, gStrCompCode, strFreeProdId, "%", "Y", gStrLocState, True, False)

                    ' The scheme's own batch is taken first so that it receives the free quantity
                    ' before any other batch.
                    rs2.Tables(0).DefaultView.RowFilter = "BATCH_ID='" & strBatchId & "'"
                    If rs2.Tables(0).DefaultView.Count > 0 Then


                        ' Unlike the rows in the loop below, this row always shows the product
                        ' code, name and order quantity, because it opens the group.
                        dgFreeDetails.Rows.Add()
                        drNew = rs2.Tables(0).DefaultView.Item(0)
                        With dgFreeDetails.Rows(dgFreeDetails.RowCount - 1)
                            .Cells("FREE_PROD_ID").Value = strFreeProdId
                            .Cells("MAIN_PROD_ID").Value = strMainProdId
                            .Cells("FREE_PROD_CODE").Value = strProdCode
                            .Cells("FREE_PROD_NAME").Value = strProdName
                            .Cells("FREE_PROD_CODE_DISPLAY").Value = strProdCode
                            .Cells("FREE_PROD_NAME_DISPLAY").Value = strProdName
                            .Cells("LOB_ID").Value = gStrLOBCode
                            .Cells("LOB_NAME").Value = gstrLOBName
                            .Cells("BATCH_ID").Value = strBatchId
                            .Cells("MRP").Value = Math.Round(drNew("MRP") / decfactor, 2)
                            .Cells("UED").Value = Math.Round(drNew("UED") / decfactor, 2)
                            .Cells("NRP").Value = Math.Round(drNew("NRP") / decfactor, 2)
                            .Cells("TRF").Value = Math.Round(drNew("TRF") / decfactor, 2)
                            ' The customer type id picks the rate column. For type 3 with RATE3 =
                            ' 120 and a 10% trade discount, the rate is 120 × 0.9 = 108. With a
                            ' factor of 12, RATE shows 9.
                            dblrate = CDbl(drNew("RATE" & CInt(strCustTypeID)))
                            dblrate = dblrate * (1 - Val(dblTradeDisc) / 100)

                            .Cells("RATE").Value = Math.Round(dblrate / decfactor, 2)
                            .Cells("RATE1").Value = Math.Round(drNew("RATE1") / decfactor, 2)
                            .Cells("RATE2").Value = Math.Round(drNew("RATE2") / decfactor, 2)
                            .Cells("RATE3").Value = Math.Round(drNew("RATE3") / decfactor, 2)
                            .Cells("RATE4").Value = Math.Round(drNew("RATE4") / decfactor, 2)
                            .Cells("RATE5").Value = Math.Round(drNew("RATE5") / decfactor, 2)
                            .Cells("RATE6").Value = Math.Round(drNew("RATE6") / decfactor, 2)
                            .Cells("RATE7").Value = Math.Round(drNew("RATE7") / decfactor, 2)
                            .Cells("RATE8").Value = Math.Round(drNew("RATE8") / decfactor, 2)
                            .Cells("RATE9").Value = Math.Round(drNew("RATE9") / decfactor, 2)
                            ' Available quantity is batch stock minus what the invoice has already
                            ' allocated from this batch. For example, stock 20 with 5 already
                            ' allocated gives 15.
                            .Cells("AVL_QTY").Value = Val(drNew("AVL_QTY")) - CDbl(mobjFrmQuickInvoice.GetAllocQty(strFreeProdId, strBatchId))
                            ' When the free product is also the ordered product, the quantity
                            ' being ordered on the invoice form is held back as well. Continuing
                            ' the example, an order of 8 leaves 7.
                            If strFreeProdId = strMainProdId Then
                                .Cells("AVL_QTY").Value = .Cells("AVL_QTY").Value - Val(mobjFrmQuickInvoice.TxtOrdQty.Text)
                            End If
                            '..........taxration.................
                            .Cells("TAX_RATE").Value = dtProduct.DefaultView.Item(0)("LTAX_RATE")
                            ' Tax values come from the product row, not the batch, so every batch
                            ' of a product shows the same taxes.
                            .Cells("CGST").Value = dtProduct.DefaultView.Item(0)("CGST")
                            .Cells("SGST").Value = dtProduct.DefaultView.Item(0)("SGST")
                            .Cells("IGST").Value = dtProduct.DefaultView.Item(0)("IGST")

                            .Cells("MFG_DATE").Value = drNew("MFG_DATE")
                            .Cells("EXP_DATE").Value = drNew("EXP_DATE")
                            ' ORD_QTY holds the granted free quantity on every row of the group,
                            ' because validate reads it from the group's first row.
                            .Cells("ORD_QTY").Value = decCurrentFreeQty
                            .Cells("ORD_QTY_DISPLAY").Value = decCurrentFreeQty

                            ' This is the greedy split. With 10 free and 6 available, the row gets
                            ' 6 and 4 remain. A later batch with 8 available gets 4, and every
                            ' batch after that gets 0.
                            If .Cells("AVL_QTY").Value < 0 Then .Cells("AVL_QTY").Value = 0
                            If intOrdQty > .Cells("AVL_QTY").Value Then
                                .Cells("ALLOC_QTY").Value = .Cells("AVL_QTY").Value
                                intOrdQty = intOrdQty - .Cells("AVL_QTY").Value
                            Else
                                .Cells("ALLOC_QTY").Value = intOrdQty
                                intOrdQty = 0
                            End If
                            .Cells("UCP").Value = drNew("UCP")
                            .Cells("SCHEME_TYPE").Value = strSchemeType
                            .Cells("SCHEME_NO").Value = strscheme_no
                        End With
                    End If
                    rs2.Tables(0).DefaultView.RowFilter = ""
                    ' The remaining batches of the same product follow the scheme batch. They
                    ' continue the allocation with whatever intOrdQty still holds.
                    rs2.Tables(0).DefaultView.RowFilter = "BATCH_ID<>'" & strBatchId & "'"
                    Dim j1 As Integer
                    ' If the scheme batch was not found, intOrdQty is still the full free
                    ' quantity, and these batches absorb it in the order the view returns them.
                    For j1 = 0 To rs2.Tables(0).DefaultView.Count - 1
                        dgFreeDetails.Rows.Add()
                        drNew = rs2.Tables(0).DefaultView.Item(j1)

                        With dgFreeDetails.Rows(dgFreeDetails.RowCount - 1)
                            .Cells("FREE_PROD_ID").Value = strFreeProdId
                            .Cells("MAIN_PROD_ID").Value = strMainProdId
                            .Cells("FREE_PROD_CODE").Value = strProdCode
                            .Cells("FREE_PROD_NAME").Value = strProdName

                            .Cells("ORD_QTY").Value = decCurrentFreeQty

                            ' Code, name and order quantity appear only on a group's first row, so
                            ' the product reads once per group. The hidden FREE_PROD columns are
                            ' filled on every row.
                            If dgFreeDetails.RowCount = 1 Then
                                .Cells("FREE_PROD_CODE_DISPLAY").Value = strProdCode
                                .Cells("FREE_PROD_NAME_DISPLAY").Value = strProdName

                                .Cells("ORD_QTY_DISPLAY").Value = decCurrentFreeQty
                            ElseIf strFreeProdId <> dgFreeDetails.Rows(dgFreeDetails.RowCount - 2).Cells("FREE_PROD_ID").Value Then
                                .Cells("FREE_PROD_CODE_DISPLAY").Value = strProdCode
                                .Cells("FREE_PROD_NAME_DISPLAY").Value = strProdName

                                .Cells("ORD_QTY_DISPLAY").Value = decCurrentFreeQty
                            End If
                            .Cells("LOB_ID").Value = gStrLOBCode
                            .Cells("LOB_NAME").Value = gstrLOBName
                            .Cells("BATCH_ID").Value = drNew("Batch_ID")
                            .Cells("MRP").Value = Math.Round(drNew("MRP") / decfactor, 2)
                            .Cells("UED").Value = Math.Round(drNew("UED") / decfactor, 2)
                            .Cells("NRP").Value = Math.Round(drNew("NRP") / decfactor, 2)
                            .Cells("TRF").Value = Math.Round(drNew("TRF") / decfactor, 2)

                            dblrate = CDbl(drNew("RATE" & CInt(strCustTypeID)))
                            dblrate = dblrate * (1 - Val(dblTradeDisc) / 100)

                            .Cells("RATE").Value = Math.Round(dblrate / decfactor, 2)
                            .Cells("RATE1").Value = Math.Round(drNew("RATE1") / decfactor, 2)
                            .Cells("RATE2").Value = Math.Round(drNew("RATE2") / decfactor, 2)
                            .Cells("RATE3").Value = Math.Round(drNew("RATE3") / decfactor, 2)
                            .Cells("RATE4").Value = Math.Round(drNew("RATE4") / decfactor, 2)
                            .Cells("RATE5").Value = Math.Round(drNew("RATE5") / decfactor, 2)
                            .Cells("RATE6").Value = Math.Round(drNew("RATE6") / decfactor, 2)
                            .Cells("RATE7").Value = Math.Round(drNew("RATE7") / decfactor, 2)
                            .Cells("RATE8").Value = Math.Round(drNew("RATE8") / decfactor, 2)
                            .Cells("RATE9").Value = Math.Round(drNew("RATE9") / decfactor, 2)
                            ' The other-batch rows subtract only the invoice's existing
                            ' allocation, not the ordered quantity on the invoice form.
                            .Cells("AVL_QTY").Value = Val(drNew("AVL_QTY")) - CDbl(mobjFrmQuickInvoice.GetAllocQty(strFreeProdId, drNew("Batch_ID")))

                            '..........taxration.................
                            .Cells("TAX_RATE").Value = dtProduct.DefaultView.Item(0)("LTAX_RATE")
                            .Cells("CGST").Value = dtProduct.DefaultView.Item(0)("CGST")
                            .Cells("SGST").Value = dtProduct.DefaultView.Item(0)("SGST")
                            .Cells("IGST").Value = dtProduct.DefaultView.Item(0)("IGST")

                            .Cells("MFG_DATE").Value = drNew("MFG_DATE")
                            .Cells("EXP_DATE").Value = drNew("EXP_DATE")
                            .Cells("UCP").Value = drNew("UCP")
                            .Cells("SCHEME_TYPE").Value = strSchemeType
                            .Cells("SCHEME_NO").Value = strscheme_no

                            ' This is the same split as above, applied to the remaining quantity.
                            ' Once intOrdQty reaches 0, every later row gets 0.
                            If intOrdQty > .Cells("AVL_QTY").Value Then
                                .Cells("ALLOC_QTY").Value = .Cells("AVL_QTY").Value
                                intOrdQty = intOrdQty - .Cells("AVL_QTY").Value
                            Else
                                .Cells("ALLOC_QTY").Value = intOrdQty
                                intOrdQty = 0
                            End If
                        End With
                    Next
                End If
                ' The separator row has no FREE_PROD_ID and no ALLOC_QTY. validate uses it as the
                ' point where it checks a group's total, and ValidateAllocQtyAsInteger skips it.
                dgFreeDetails.Rows.Add()
                dgFreeDetails.Rows(dgFreeDetails.RowCount - 1).Height = 2
                dgFreeDetails.Rows(dgFreeDetails.RowCount - 1).DefaultCellStyle.BackColor = Color.Gray
            Next
        Catch ex As Exception
            ' The caller receives an ApplicationException whose message also names this form type
            ' and the method that failed.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The dialog closes with mblnokClicked set only when every check passes. Validation messages
    ''' keep the dialog open so the user can correct the allocations.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            If Not validate() Then Exit Sub
            mblnokClicked = True
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Walks the rows in grid order and sums ALLOC_QTY for each product group. It stops at the
    ''' first problem, shows a message and returns without setting its result to True. The grouping
    ''' depends on fillGrid's layout, with the rows of a product kept together and each group closed
    ''' by a separator row.
    ''' </summary>
    Private Function validate()
        Dim objError As Exception
        Dim intOrdQty As Integer
        Dim strMainProdId As String
        Dim strFreeProdId As String
        Dim strMainProdName As String
        Dim intAllocQtySum As Integer
        Try
            ' Non-numeric or negative entries are rejected first, so the sums below only see
            ' numeric values.
            If Not ValidateAllocQtyAsInteger() Then
                GoTo ExitFunction
            End If
            For i As Integer = 0 To dgFreeDetails.RowCount - 1
                With dgFreeDetails.Rows(i)
                    ' Separator rows have an empty product id and fall through to the Else branch.
                    ' That is where the group's total must match the granted quantity.
                    If .Cells("FREE_PROD_ID").Value <> "" Then
                        ' The first row, or a row with a new product id, starts a new group. It
                        ' resets the running sum and takes the granted quantity from that row.
                        If i = 0 Then
                            strFreeProdId = .Cells("FREE_PROD_ID").Value
                            strMainProdName = .Cells("FREE_PROD_NAME").Value

                            intOrdQty = .Cells("ORD_QTY").Value
                            intAllocQtySum = Val(.Cells("ALLOC_QTY").Value)
                        ' The product id changes only after a separator row, so this branch
                        ' normally starts the next group.
                        ElseIf .Cells("FREE_PROD_ID").Value <> strFreeProdId Then
                            ' or is get combination of free pro with both main and free prod
                            strFreeProdId = .Cells("FREE_PROD_ID").Value
                            strMainProdName = .Cells("FREE_PROD_NAME").Value

                            intOrdQty = .Cells("ORD_QTY").Value
                            intAllocQtySum = Val(.Cells("ALLOC_QTY").Value)
                        Else
                            intAllocQtySum = intAllocQtySum + Val(.Cells("ALLOC_QTY").Value)
                        End If
                        ' Checked on every row, so an excess is reported as soon as the running
                        ' sum passes the granted quantity.
                        If intAllocQtySum > intOrdQty Then
                            MsgBox("Total Allocated Qty Is Greater Than Order Free Qty for " & strMainProdName)
                            GoTo ExitFunction
                        End If
                        ' Each batch is also checked on its own, so a batch can never be given
                        ' more than its computed available quantity.
                        If .Cells("ALLOC_QTY").Value > .Cells("AVL_QTY").Value Then
                            MsgBox("Allocated Qty Is Greater Than Avalable Qty For " & strMainProdName & " -" & .Cells("BATCH_ID").Value)
                            GoTo ExitFunction
                        End If
                    Else
                        ' At the separator, the group must be allocated exactly. With 10 granted,
                        ' allocations of 6 and 3 fail here because they total only 9.
                        If intAllocQtySum <> intOrdQty Then
                            MsgBox("Total Allocated Qty must be equal to Order Free Qty For " & strMainProdName)
                            GoTo ExitFunction
                        End If
                    End If
                End With
            Next
            ' This is reached only when every row and every group has passed, since each failure
            ' jumps straight to ExitFunction.
            validate = True
        Catch ex As Exception
            objError = ex
        End Try
' Both validation failures and caught errors arrive here. Only caught errors are rethrown, wrapped
' like the one in fillGrid.
ExitFunction:
        If Not objError Is Nothing Then
            Throw New ApplicationException(objError.Message & vbNewLine & TypeName(Me) & ":" & objError.TargetSite.Name)
        End If
        objError = Nothing
    End Function
    ''' <summary>
    ''' Checks each ALLOC_QTY cell that holds a value, one row at a time, and reports the first bad
    ''' entry with the product name and batch.
    ''' </summary>
    Private Function ValidateAllocQtyAsInteger()
        Dim objError As Exception
        Try
            For i As Integer = 0 To dgFreeDetails.RowCount - 1
                With dgFreeDetails.Rows(i)
                    ' Cells with no value are skipped, which covers the separator rows. Val later
                    ' counts such cells as zero in validate's sums.
                    If .Cells("ALLOC_QTY").Value IsNot Nothing Then
                        ' IsNumeric accepts any numeric text, including decimals, so values that
                        ' are not whole numbers are rejected separately.
                        If Not IsNumeric(.Cells("ALLOC_QTY").Value) Then
                            MsgBox("Please enter valid quantity for " & .Cells("FREE_PROD_NAME").Value & " Color " & .Cells("BATCH_ID").Value)
                            GoTo ExitFunction
                        ElseIf Val(.Cells("ALLOC_QTY").Value) < 0 Then
                            MsgBox("Please enter valid quantity for " & .Cells("FREE_PROD_NAME").Value & " Color " & .Cells("BATCH_ID").Value)
                            GoTo ExitFunction
                        ElseIf CDbl(.Cells("ALLOC_QTY").Value) <> Math.Floor(CDbl(.Cells("ALLOC_QTY").Value)) Then
                            MsgBox("Please enter valid quantity for " & .Cells("FREE_PROD_NAME").Value & " Color " & .Cells("BATCH_ID").Value)
                            GoTo ExitFunction
                        End If
                    End If
                End With
            Next
            ' Set only when no row failed. An early exit leaves the result unset.
            ValidateAllocQtyAsInteger = True
        Catch ex As Exception
            objError = ex
        End Try
ExitFunction:
        If Not objError Is Nothing Then
            Throw New ApplicationException(objError.Message & vbNewLine & TypeName(Me) & ":" & objError.TargetSite.Name)
        End If
        objError = Nothing
    End Function
    Private Sub frmQuickInvoiceDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

    End Sub

    ''' <summary>
    ''' Closing through Cancel leaves mblnokClicked False.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter keeps the dialog open.
        If MsgBox("Do you want to cancel this product entry", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then Me.Close()
    End Sub
End Class

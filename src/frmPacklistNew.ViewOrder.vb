Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts both tables into a new DataSet, which fails if either already belongs to another
    ''' DataSet, and sends them to the service. The reply comes back through dstdata. Returns True
    ''' when the packlist may go ahead, and False when the transaction-date check fails, the user
    ''' declines, or every line of business is stopped.
    ''' </summary>
    Private Function ValidateStopSupply(ByVal dtStopSupplyLobList As DataTable, ByVal dtAllocLobList As DataTable, ByRef dstdata As DataSet) As Boolean
        Dim blnexecute As Boolean
        Dim objException As System.Exception
        Dim IntCnt As Integer
        Dim dsStopSupply As DataSet = New DataSet
        Dim objVoucher As New BusServices.WsPackListNew.WsPackListNew
        Dim strMsg, strMsg1 As String
        Dim dtStopSupply As DataTable = New DataTable
        Dim drStopSupply As DataRow

        Try
            dsStopSupply.Tables.Add(dtStopSupplyLobList)
            dsStopSupply.Tables.Add(dtAllocLobList)

            dstdata = objVoucher.validateStopSupply(dsStopSupply)
            ' Exit Function here returns False, because blnexecute has not yet been set.
            If ValidatelastTransactDate(dstdata) = False Then
                Exit Function
            End If
            If gstrSubTranType.Contains("G") = False Then
                ' Shows the credit-limit, overdue and bounced-cheque messages for each stop-supply
                ' row before any filtering.
                For Each drStopSupply In dstdata.Tables("StopSupply").Rows
                    StopSupplyMsgCrLimit(drStopSupply)
                    StopSupplyMsgOverdueLimit(drStopSupply)
                    StopSupplyMsgBounceCheque(drStopSupply)
                Next
                ' SendOrderForApproval leaves its own RowFilter on the shared default view, so the
                ' filter set on the next line must replace it.
                SendOrderForApproval(dstdata)

                ' Lists the lines of business that will not execute in strMsg and those that will
                ' in strMsg1, one name per line.
                dstdata.Tables("StopSupply").DefaultView.RowFilter = "ExecuteOrder =FALSE"
                For IntCnt = 0 To dstdata.Tables("StopSupply").DefaultView.Count - 1
                    strMsg = strMsg + vbCrLf & dstdata.Tables("StopSupply").DefaultView.Item(IntCnt).Item("LOB_NAME")
                Next

                dstdata.Tables("StopSupply").DefaultView.RowFilter = "ExecuteOrder =TRUE"
                For IntCnt = 0 To dstdata.Tables("StopSupply").DefaultView.Count - 1
                    strMsg1 = strMsg1 + vbCrLf & dstdata.Tables("StopSupply").DefaultView.Item(IntCnt).Item("LOB_NAME")
                Next
                ' If both lists have names, the user chooses; if only blocked ones exist, it
                ' refuses; if only executable ones exist, or the table is empty, it goes on
                ' without asking.
                If strMsg1 <> "" And strMsg <> "" Then
                    strMsg = "Packlist will NOT Be Generated For" + strMsg + vbCrLf & " because of stop supply" & vbCrLf
                    strMsg1 = "Packlist will be generated For" + strMsg1 + vbCrLf
                    strMsg1 = strMsg1 + "Do you wish to create this packlist?"
                    If MsgBox(strMsg1 + strMsg, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Return False
                    End If
                End If
                If strMsg1 = "" And strMsg <> "" Then
                    strMsg = "Packlist will NOT be generated  because of stop supply"
                    MsgBox(strMsg)
                    Return False
                End If
            End If
            blnexecute = True
        Catch ex As Exception
            objException = ex
        Finally
            objVoucher = Nothing
            dsStopSupply = Nothing
        End Try

        ' Rethrows with the message, form type name and failing method name, so the caller sees an
        ' ApplicationException rather than the original exception type.
        If Not objException Is Nothing Then
            Throw New System.ApplicationException(objException.Message & vbCrLf & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If
        Return blnexecute
    End Function
    ''' <summary>
    ''' Sends the whole dataset, not just the filtered rows, for approval when at least one row has
    ''' a bounced-cheque, overdue or credit-limit status of 'S'. Any failure is rethrown as an
    ''' ApplicationException.
    ''' </summary>
    Private Sub SendOrderForApproval(ByVal dstdata As DataSet)
        Dim objException As System.Exception
        Dim objVoucher As New BusServices.WsPackListNew.WsPackListNew
        Try
            dstdata.Tables("StopSupply").DefaultView.RowFilter = "ChqBounceStatus = 'S' OR OverdueStatus ='S' or CreditLimitStatus='S'"
            If dstdata.Tables("StopSupply").DefaultView.Count > 0 Then
                objVoucher.SendOrderForApproval(dstdata)
            End If

        Catch ex As Exception
            objException = ex
        Finally
            objVoucher = Nothing
        End Try

        If Not objException Is Nothing Then
            Throw New System.ApplicationException(objException.Message & vbCrLf & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If
    End Sub

    ''' <summary>
    ''' Checks the grid before allocation: all allocated rows must share one grace period, free
    ''' quantity must not exceed allocated quantity, the net value is checked against the cheque
    ''' amount, and the new-product scheme limit applies. Returns False when any check stops it.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim objException As Exception
        Dim blnValid As Boolean
        Dim dtFilterBatch As DataTable = New DataTable
        Dim objVoucher As New BusServices.WsPackListNew.WsPackListNew
        Dim dsdata As New DataSet
        Dim dsTriggers As New DataSet
        Dim i, j As Integer
        Dim drow As DataGridViewRow
        Dim dblTotalSaleValue As Double
        Dim blnIsFirstGrtr As Boolean
        Dim dblIsFirstGrt As Double
        ' 56789 marks that no allocated row has been read yet; the first row with a nonzero
        ' ALLOC_QTY replaces it.
        Dim dblGracePeriod As Double = 56789
        Dim drSchemefilter As DataRow
        Try
            Dim k As Integer
            For i = 0 To dgrdOrd.RowCount - 1
                With dgrdOrd.Rows(i)
                    ' Rows with no allocation are ignored by all three row checks and by the
                    ' total.
                    If .Cells("ALLOC_QTY").Value <> 0 Then
                        If dblGracePeriod = 56789 Then
                            dblGracePeriod = .Cells("GRACE_PERIOD").Value
                        ElseIf dblGracePeriod <> .Cells("GRACE_PERIOD").Value Then
                            MsgBox("Cannot Execute this order as multiple grace periods are applicable")
                            Return False
                        End If
                        If .Cells("ALLOC_QTY").Value < .Cells("ALLOC_FREE_QTY").Value Then
                            MsgBox("Cannot Execute this order as allocated free qty is greater than allocated qty")
                            Return False
                        End If
                        ' Only paid quantity counts. For example, ALLOC_QTY 10, ALLOC_FREE_QTY 2,
                        ' RATE 50 and DISC_RATE 10 add (10−2)×50×0.9 = 360.
                        dblTotalSaleValue += (.Cells("ALLOC_QTY").Value - .Cells("ALLOC_FREE_QTY").Value) * .Cells("RATE").Value * (1 - (.Cells("DISC_RATE").Value / 100))
                    End If
                End With
            Next
            If mblnChqAmtInOrderEntry = True Then
                If dblTotalSaleValue > mdblChqAmt Then
                    If MsgBox("Total Packlist Value Exceeds Cheque Amount : Rs." & mdblChqAmt & vbCrLf & "Wish To Continue?", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                        ' Declining leaves blnValid False, so the function returns False.
                        Exit Function
                    End If
                End If
            End If


            ' Stops at the first row with no scheme type and a positive discount and takes that
            ' row's NewProdSchemeLimit.
            For k = 0 To dgrdOrd.RowCount - 1

                Dim row = dgrdOrd.Rows(k)
                If row.Cells("SCHEME_TYPE").Value = "" And row.Cells("DISC_RATE").Value > 0 Then
                    blnIsFirstGrtr = True
                    dblIsFirstGrt = row.Cells("NewProdSchemeLimit").Value
                    Exit For
                End If
            Next
            If blnIsFirstGrtr = True Then
                ' Comparing a Double with Nothing is a comparison with 0, so a limit of 5000
                ' blocks allocation and a limit of 0 lets it pass.
                If dblIsFirstGrt <> Nothing Then
                    MsgBox(" First Invoice Value Exceeds Rs. " & dblIsFirstGrt & " So Can't Allocate")
                    Exit Function
                End If
            End If
            blnValid = True
        Catch ex As Exception
            objException = ex
        Finally
            dtFilterBatch = Nothing
            objVoucher = Nothing
            dsdata = Nothing
            dsTriggers = Nothing
        End Try

        If Not objException Is Nothing Then
            Throw New System.ApplicationException(objException.Message & vbCrLf & TypeName(Me) & ":" & objException.TargetSite.Name)
        End If

        Return blnValid
    End Function

    ''' <summary>
    ''' Asks the service for the selected order, keeps its scheme, special-price and account data,
    ''' and removes products with no batch or no rate. Under MT pricing it recomputes rates from
    ''' MRP, margins and GST, then fills the grid and sets which allocation cells can be edited.
    ''' </summary>
    Private Sub cmdViewOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewOrder.Click
        Dim dsview As New DataSet
        Dim dsDataTobePassed As New DataSet

        Dim dtViewOrder As New DataTable
        Dim objBusService As New BusServices.WsPackListNew.WsPackListNew
        Dim ordersnotinsdv, strNoStockProds As String
        Try
            If cmbOrderNo.SelectedItem Is Nothing Then Exit Sub
            dtViewOrder.Columns.Add("DOC_ID")
            dtViewOrder.Columns.Add("DOC_TYPE")
            dtViewOrder.Columns.Add("DOC_SUB_TYPE")
            dtViewOrder.Columns.Add("LOGINDATE", System.Type.GetType("System.DateTime"))
            dtViewOrder.Columns.Add("ISNonSaleableSTN", System.Type.GetType("System.String"))
            dtViewOrder.Columns.Add("REASON_ID", System.Type.GetType("System.String"))
            dtViewOrder.TableName = "ViewOrder"
            Dim drViewOrder As DataRow = dtViewOrder.NewRow
            drViewOrder("DOC_ID") = cmbOrderNo.SelectedValue
            drViewOrder("DOC_TYPE") = mstrDocType
            drViewOrder("DOC_SUB_TYPE") = gstrSubTranType
            ' gStrLoginDate is converted to the column's DateTime type when it is assigned.
            drViewOrder("LOGINDATE") = gStrLoginDate
            drViewOrder("REASON_ID") = cmbReason.SelectedValue
            If ChkNonSaleableSTN.Checked = True Then
                drViewOrder("ISNonSaleableSTN") = "Y"
            Else : drViewOrder("ISNonSaleableSTN") = "N"
            End If
            dtViewOrder.Rows.Add(drViewOrder)
            dsDataTobePassed.Tables.Add(dtViewOrder)
            ' A Timeout of -1 means no time limit, so the form waits for the service call however
            ' long it takes.
            objBusService.Timeout = -1
            dsview = objBusService.cmdViewOrder_Click(dsDataTobePassed)
            Dim i As Integer
            mdtScheme = Nothing
            mdtScheme = New DataTable()
            mdtScheme = dsview.Tables("Scheme").Copy()
            mdtSpPrice = Nothing
            mdtSpPrice = New DataTable()
            mdtSpPrice = dsview.Tables("SpPrice").Copy()


            ' Reset before every view so that a customer with no ACCOUNTS row or the flag off gets
            ' no trade discount.
            mdblTradeDiscPerc = 0
            Dim dblSTCK_MARGIN As Decimal = 0
            Dim dblMTApplicablePTR As Decimal = 0
            Dim dblMT_Margin As Decimal = 0
            Dim dblAccSTCK_MARGIN As Decimal = 0
            Dim dblAccMT_Margin As Decimal = 0
            If dsview.Tables.Contains("ACCOUNTS") Then
                If dsview.Tables("ACCOUNTS").Rows.Count > 0 Then
                    cmbTransporter.Text = dsview.Tables("ACCOUNTS").Rows(0).Item("TRANSPORTER_NAME")
                    If mblnCashTradeDiscCustwise Then
                        mdblTradeDiscPerc = CDbl(dsview.Tables("ACCOUNTS").Rows(0).Item("TRADE_DISC"))

                    End If
                    ' The account margins act as defaults; a product's MTMargin row replaces them,
                    ' and products that have no row of their own use the account defaults.
                    If UCase(gstrMTPrice) = "TRUE" Then
                        dblSTCK_MARGIN = CDec(dsview.Tables("ACCOUNTS").Rows(0).Item("STCK_MARGIN"))
                        dblMT_Margin = CDec(dsview.Tables("ACCOUNTS").Rows(0).Item("MT_MARGIN"))
                        dblAccSTCK_MARGIN = dblSTCK_MARGIN
                        dblAccMT_Margin = dblMT_Margin
                    End If
                End If
            End If
            Dim j As Int32
            ' Walks backwards so RemoveAt does not shift rows that have not been visited yet.
            For j = dsview.Tables("Order").Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = dsview.Tables("Order").Rows(j)

                ' A missing batch puts the product on the no-stock list; a batch with no rate puts
                ' it on the no-rate list, and both are removed.
                If IsDBNull(dr("BATCH_ID")) Then
                    strNoStockProds += " " & vbCrLf & dr("PROD_CODE") & " : " & dr("PROD_NAME")
                    dsview.Tables("Order").Rows.RemoveAt(j)
                ElseIf IsDBNull(dr("RATE")) Then
                    ordersnotinsdv += " " & vbCrLf & dr("PROD_CODE") & " : " & dr("PROD_NAME") & " For Batch : " & dr("BATCH_ID")
                    dsview.Tables("Order").Rows.RemoveAt(j)
                End If
            Next

            Dim MTPTR As Decimal = 0
            Dim dblTotalPurchaseMargin As Decimal
            Dim dblMTApllicableMRP As Decimal = 0
            Dim dblSTCK_AMT As Decimal = 0
            Dim dblTaxTitlePerc As Decimal = 0

            If UCase(gstrMTPrice) = "TRUE" Then
                ' Added without a type, so MTPTR is a string column.
                dsview.Tables("Order").Columns.Add("MTPTR")
                For j = 0 To dsview.Tables("Order").Rows.Count - 1
                    dblMTApllicableMRP = 0
                    dblMTApplicablePTR = 0
                    dblSTCK_AMT = 0
                    dsview.Tables("MTMargin").DefaultView.RowFilter = ""
                    dsview.Tables("MTMargin").DefaultView.RowFilter = "PROD_ID='" & dsview.Tables("Order").Rows(j).Item("PROD_ID") & "'"
                    If dsview.Tables("MTMargin").DefaultView.Count > 0 Then
                        dblMT_Margin = Val(dsview.Tables("MTMargin").DefaultView(0)("MT_MARGIN"))
                        dblSTCK_MARGIN = Val(dsview.Tables("MTMargin").DefaultView(0)("STCK_MARGIN"))
                    Else
                        dblMT_Margin = dblAccMT_Margin
                        dblSTCK_MARGIN = dblAccSTCK_MARGIN
                    End If

                    ' Rows where either margin is not positive keep the rate the service sent.
                    If dblMT_Margin > 0 AndAlso dblSTCK_MARGIN > 0 Then
                        With dsview.Tables("Order").Rows(j)
                            dsview.Tables("OrderTax").DefaultView.RowFilter = ""
                            dsview.Tables("OrderTax").DefaultView.RowFilter = "PROD_ID='" & dsview.Tables("Order").Rows(j).Item("PROD_ID") & "'"
                            If dsview.Tables("OrderTax").DefaultView.Count > 0 Then
                                ' The tax rate is CGST + SGST + IGST for the product, or 0 when it
                                ' has no OrderTax row.
                                dblTaxTitlePerc = Val(dsview.Tables("OrderTax").DefaultView(0)("CGST")) + Val(dsview.Tables("OrderTax").DefaultView(0)("SGST")) + Val(dsview.Tables("OrderTax").DefaultView(0)("IGST"))
                            Else : dblTaxTitlePerc = 0
                            End If
                            ' Example: MRP 100 with MT margin 20 gives 80; at 12% tax the PTR is
                            ' 80 − 80×12/112 = 71.43. A stockist margin of 10 then gives 71.4286 −
                            ' 71.4286×10/110 = 64.94.
                            dblMTApllicableMRP = .Item("MRP") - ((.Item("MRP") * dblMT_Margin) / 100)
                            dblMTApplicablePTR = dblMTApllicableMRP - ((dblMTApllicableMRP * dblTaxTitlePerc) / (100 + dblTaxTitlePerc))
                            dblSTCK_AMT = (dblMTApplicablePTR) - (dblMTApplicablePTR * dblSTCK_MARGIN) / (100 + dblSTCK_MARGIN)
                            dblSTCK_AMT = Math.Round(dblSTCK_AMT, 2)
                        End With
                        ' The stockist amount becomes the row's Rate, and MTPTR and PTR both
                        ' receive the rounded PTR.
                        dsview.Tables("Order").Rows(j).Item("Rate") = dblSTCK_AMT
                        dsview.Tables("Order").Rows(j).Item("MTPTR") = Math.Round(dblMTApplicablePTR, 2)
                        dsview.Tables("Order").Rows(j).Item("PTR") = Math.Round(dblMTApplicablePTR, 2)
                    End If
                Next
            End If
            PopulateOrderGrid(dsview)
            PopulateAllocation(dsview)
            ' Every column is made read-only and only ALLOC_QTY is reopened. The first allocation
            ' cell is then entered and left so that editing starts there.
            If dgrdOrd.ColumnCount > 0 Then
                Dim i_int As Integer
                For i_int = 0 To dgrdOrd.ColumnCount - 1
                    dgrdOrd.Columns(i_int).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    dgrdOrd.Columns(i_int).ReadOnly = True
                Next
                dgrdOrd.Columns("DISP_PROD_NAME").Width = "150"
                dgrdOrd.Columns("ALLOC_QTY").ReadOnly = False
                If dgrdOrd.RowCount > 0 Then
                    dgrdOrd.CurrentCell = dgrdOrd.Rows(0).Cells("ALLOC_QTY")
                    dgrdOrd.BeginEdit(False)
                    dgrdOrd.EndEdit()
                End If
            End If
            ' The no-stock and no-rate messages are shown only when every order row was removed.
            If dgrdOrd.RowCount > 0 Then
                MergeData()
                CmdAllocate.Focus()
            Else
                If strNoStockProds <> "" Then
                    strNoStockProds = "Stock not Availble Following Products : " & strNoStockProds

                End If
                If ordersnotinsdv <> "" Then
                    strNoStockProds = strNoStockProds & vbCrLf & "Rates not Availble Following Products : " & ordersnotinsdv

                End If
                If strNoStockProds <> "" Then
                    MsgBox(strNoStockProds, MsgBoxStyle.Information, "Message")
                End If
            End If
            Dim k_int As Integer
            For k_int = 0 To dgrdOrd.RowCount - 1
                dgrdOrd.Rows(k_int).Cells("ALLOC_QTY").Style.BackColor = Color.LightGreen
            Next
            'MT price allocation
            If CType(CmbOrderAccCode.DataSource, DataTable).Rows(CmbOrderAccCode.SelectedIndex)("CUST_TYPE_ID") = "06" And UCase(gstrMTPrice) = "TRUE" Then
                ' Customer type "06" under MT pricing can always edit allocations; otherwise
                ' mblnAllowAllocationEdit decides.
                dgrdOrd.Columns("ALLOC_QTY").ReadOnly = False
            Else
                dgrdOrd.Columns("ALLOC_QTY").ReadOnly = Not mblnAllowAllocationEdit
            End If
        Catch ex As Exception
            ' Errors are shown here rather than rethrown, so a failed view leaves the grid as it
            ' was before the failing step.
            MsgBox(ex.Message)
        End Try
        dtViewOrder = Nothing
        objBusService = Nothing
        dsview = Nothing
        dsDataTobePassed = Nothing
    End Sub

End Class

Imports Excel = Microsoft.Office.Interop.Excel
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Math

Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the grid once, relying on rows of the same PROD_ID being adjacent. The ordered
    ''' quantity is spread over a product's rows in grid order, and each group is finished when the
    ''' next PROD_ID appears.
    ''' </summary>
    Private Sub PopulateAllocation(ByVal dstData As DataSet)
        Try
            Dim dblTotalAllocQty As Double
            Dim dblAvlQty As Double
            Dim dblOrdQty As Double
            Dim strPROD_ID As String = ""
            Dim rowBackColor As Color = Color.Aqua
            Dim intCount As Integer
            Dim i As Integer

            For i = 0 To dgrdOrd.RowCount - 1
                ' A change of PROD_ID means row i-1 was the last row of the previous group. On the
                ' first row strPROD_ID is empty and the total is 0, so no scheme is calculated.
                If strPROD_ID <> dgrdOrd.Rows(i).Cells("PROD_ID").Value Then

                    Call UpdateTotalAllocQty(i - 1, dblTotalAllocQty, strPROD_ID)

                    If dblTotalAllocQty > 0 Then
                        Call CalculateScheme(i - 1, strPROD_ID, dblTotalAllocQty)
                        If mblnFreeQtyFromOrderEntry Then
                            Call ApplyFreeQtyFromOrder(i - 1, strPROD_ID, dblTotalAllocQty)
                        End If
                        If mstrDocType = "ININ" And gstrSubTranType.Contains("G") Then
                            If UCase(gstrFreeQtyforStn) = "TRUE" Then
                                Call ApplyFreeQtyFromOrder(i - 1, strPROD_ID, dblTotalAllocQty)

                            End If
                        End If
                    End If

                    ' The colour flips at every new product, so the first group is LemonChiffon,
                    ' the second Aqua, and so on.
                    If rowBackColor = Color.Aqua Then
                        rowBackColor = Color.LemonChiffon
                    Else
                        rowBackColor = Color.Aqua
                    End If

                    ' Group counters restart here. dblAvlQty then tracks how much of the product's
                    ' order reference quantity is still unallocated.
                    intCount = 0
                    dblTotalAllocQty = 0

                    strPROD_ID = dgrdOrd.Rows(i).Cells("PROD_ID").Value
                    dblOrdQty = CalculateOrderRefQty(i, dstData, strPROD_ID)
                    dblAvlQty = dblOrdQty

                End If

                dgrdOrd.Rows(i).Cells("ORD_REF_QTY").Value = dblOrdQty

                dgrdOrd.Rows(i).DefaultCellStyle.BackColor = rowBackColor

                If dblAvlQty > 0 Then

                    ' Each row takes the smallest of the order quantity, its own AVL_QTY and what
                    ' remains. For example, an order of 10 over stock rows of 6 and 8 gives 6,
                    ' then min(10, 8, 4) = 4, for a total of 10.
                    dgrdOrd.Rows(i).Cells("ALLOC_QTY").Value = Math.Min(Math.Min(dgrdOrd.Rows(i).Cells("ORD_REF_QTY").Value, dgrdOrd.Rows(i).Cells("AVL_QTY").Value), dblAvlQty)
                    ' Commits any pending cell edit before the allocated value is read back into
                    ' the totals.
                    dgrdOrd.EndEdit()
                    dblTotalAllocQty = dblTotalAllocQty + dgrdOrd.Rows(i).Cells("ALLOC_QTY").Value
                    dblAvlQty = dblAvlQty - dgrdOrd.Rows(i).Cells("ALLOC_QTY").Value

                End If

                If mblnCashTradeDiscCustwise Then
                    ' Rate 100 at a 2.5 percent discount becomes 97.5. Rows with a nonzero
                    ' INST_SP_PRICE have this rate replaced when CalculateScheme runs for their
                    ' group.
                    dgrdOrd.Rows(i).Cells("RATE").Value = Math.Round(dgrdOrd.Rows(i).Cells("RATE").Value * (1 - mdblTradeDiscPerc / 100), 2)
                End If

            Next
            ' The last product group has no following PROD_ID change, so it is finished here after
            ' the loop.
            If dgrdOrd.ColumnCount > 0 Then

                Call UpdateTotalAllocQty(dgrdOrd.RowCount - 1, dblTotalAllocQty, strPROD_ID)

                If dblTotalAllocQty > 0 Then
                    Call CalculateScheme(dgrdOrd.RowCount - 1, strPROD_ID, dblTotalAllocQty)
                    If mblnFreeQtyFromOrderEntry Then
                        Call ApplyFreeQtyFromOrder(dgrdOrd.RowCount - 1, strPROD_ID, dblTotalAllocQty)
                    End If
                    If mstrDocType = "ININ" And gstrSubTranType.Contains("G") Then
                        If UCase(gstrFreeQtyforStn) = "TRUE" Then
                            Call ApplyFreeQtyFromOrder(dgrdOrd.RowCount - 1, strPROD_ID, dblTotalAllocQty)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Only the message is carried over, with the form's type name and the failing method's
            ' name appended; the original exception is not attached.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Shows product details only on the first visible row of each product group, so a group reads
    ''' as one block. Rows above the first displayed row and undisplayed rows are left unchanged.
    ''' </summary>
    Private Sub MergeData()
        Try

            Dim strLOB_NAME As String
            Dim strPROD_CODE As String
            Dim strPROD_NAME As String
            Dim strPROD_ID As String

            For i As Integer = dgrdOrd.FirstDisplayedScrollingRowIndex To dgrdOrd.RowCount - 1
                With dgrdOrd.Rows(i)
                    ' The top visible row always shows details, even when it continues a group
                    ' that began above it.
                    If i = dgrdOrd.FirstDisplayedScrollingRowIndex Then
                        Call ForDisplayColumn(dgrdOrd.Rows(i), True)

                    ElseIf i = dgrdOrd.FirstDisplayedScrollingRowIndex + 1 Then
                        If dgrdOrd.Rows(i - 1).Cells("PROD_ID").Value = .Cells("PROD_ID").Value Then
                            Call ForDisplayColumn(dgrdOrd.Rows(i), False)
                        Else
                            Call ForDisplayColumn(dgrdOrd.Rows(i), True)
                        End If

                    ' A visible row follows an off-screen row only at the edge of the view, and
                    ' that case is treated as the start of a group.
                    ElseIf .Displayed Then
                        If dgrdOrd.Rows(i - 1).Displayed Then
                            If dgrdOrd.Rows(i - 1).Cells("PROD_ID").Value = .Cells("PROD_ID").Value Then
                                Call ForDisplayColumn(dgrdOrd.Rows(i), False)
                            Else
                                Call ForDisplayColumn(dgrdOrd.Rows(i), True)
                            End If
                        Else
                            Call ForDisplayColumn(dgrdOrd.Rows(i), True)
                        End If
                    End If


                End With
            Next

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' With True, copies the product columns into their DISP_ counterparts. With False, blanks
    ''' those DISP_ columns so repeated rows of a group show nothing.
    ''' </summary>
    Private Sub ForDisplayColumn(ByVal dgvr As DataGridViewRow, ByVal blnDisplayValue As Boolean)
        Dim dgRow As DataGridViewRow
        Try
            dgRow = dgvr

            If blnDisplayValue Then

                dgRow.Cells("DISP_LOB_NAME").Value = dgRow.Cells("LOB_NAME").Value
                dgRow.Cells("DISP_PROD_CODE").Value = dgRow.Cells("PROD_CODE").Value
                dgRow.Cells("DISP_PROD_NAME").Value = dgRow.Cells("PROD_NAME").Value
                dgRow.Cells("DISP_ORD_REF_QTY").Value = dgRow.Cells("ORD_REF_QTY").Value
                dgRow.Cells("DISP_TOTAL_ALLOC_QTY").Value = dgRow.Cells("TOTAL_ALLOC_QTY").Value
                dgRow.Cells("DISP_GRACE_PERIOD").Value = dgRow.Cells("GRACE_PERIOD").Value
                dgRow.Cells("DISP_DISC_RATE").Value = dgRow.Cells("DISC_RATE").Value
            Else
                dgRow.Cells("DISP_LOB_NAME").Value = ""
                dgRow.Cells("DISP_PROD_CODE").Value = ""
                dgRow.Cells("DISP_PROD_NAME").Value = ""
                dgRow.Cells("DISP_ORD_REF_QTY").Value = ""
                dgRow.Cells("DISP_TOTAL_ALLOC_QTY").Value = ""
                dgRow.Cells("DISP_GRACE_PERIOD").Value = ""
                dgRow.Cells("DISP_DISC_RATE").Value = ""
            End If

            ' This only clears the local reference; the row in the grid is unaffected.
            dgRow = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Sub



    ''' <summary>
    ''' Resets every row of the product first, so a repeated calculation starts clean. It then
    ''' applies schemes and free quantity to the group, with row i as the group's last row, and
    ''' refreshes the merged display.
    ''' </summary>
    Private Function CalculateScheme(ByVal i As Integer, ByVal strPROD_ID As String, ByVal dblTotalAllocQty As Double) As Double
        Try
            For j As Integer = 0 To dgrdOrd.RowCount - 1
                With dgrdOrd.Rows(j)
                    ' The reset covers all rows of the product anywhere in the grid, not only the
                    ' rows next to row i.
                    If strPROD_ID = .Cells("PROD_ID").Value Then
                        .Cells("GRACE_PERIOD").Value = 0
                        ' A zero INST_SP_PRICE leaves the existing rate untouched.
                        If .Cells("INST_SP_PRICE").Value <> 0 Then
                            If mblnLeastPriceForInvoice Then
                                .Cells("Rate").Value = Math.Min(.Cells("INST_SP_PRICE").Value, .Cells("CUST_RATE").Value)
                            Else
                                .Cells("Rate").Value = .Cells("INST_SP_PRICE").Value
                            End If
                        Else
                        End If

                        .Cells("SCHEME_No").Value = ""
                        .Cells("SCHEME_TYPE").Value = ""
                        .Cells("ALLOC_FREE_QTY").Value = 0
                        .Cells("SCHEME_SP_PRICE").Value = 0
                        .Cells("DISC_RATE").Value = 0
                    End If
                End With
            Next
            ' Special-price orders keep the special price with no schemes, free quantity or
            ' display refresh, unless both flags allow schemes.
            If mblnIsSpPriceOrder Then
                If Not mblnSpecialPriceAndScheme Then
                    Exit Function
                End If
            End If

            With dgrdOrd.Rows(i)

                ApplyNonGracePeriodSchemes(i, strPROD_ID, dblTotalAllocQty)

                ApplyGracePeriodSchemes(i, strPROD_ID, dblTotalAllocQty)
                If mblnFreeQtyFromOrderEntry Then
                    Call ApplyFreeQtyFromOrder(i, strPROD_ID, dblTotalAllocQty)
                End If
                If mstrDocType = "ININ" And gstrSubTranType.Contains("G") Then
                    If UCase(gstrFreeQtyforStn) = "TRUE" Then
                        Call ApplyFreeQtyFromOrder(i, strPROD_ID, dblTotalAllocQty)
                    End If
                End If

                Call MergeData()

            End With

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

    ''' <summary>
    ''' The order's free ratio is read from row i and scaled to the allocated total, rounded to
    ''' whole units. For example, 2 free on an order of 12 with 6 allocated gives 1.
    ''' </summary>
    Private Sub ApplyFreeQtyFromOrder(ByVal i As Integer, ByVal strPROD_ID As String, ByVal dblTotalAllocQty As Double)
        Dim dblFreeQty As Double
        Dim dblFreeQty_ As Double
        Dim intLastRow As Integer = -1
        Try
            With dgrdOrd.Rows(i)
                dblFreeQty = Math.Round((.Cells("ORD_FREE_QTY").Value / .Cells("ORD_QTY").Value) * dblTotalAllocQty, 0)
                dblFreeQty_ = dblFreeQty
            End With
            For j As Integer = 0 To dgrdOrd.RowCount - 1
                With dgrdOrd.Rows(j)
                    If strPROD_ID = .Cells("PROD_ID").Value Then
                        ' The free quantity is split in proportion to each row's ALLOC_QTY,
                        ' rounded to whole units with Math.Round's half-to-even rule and never more
                        ' than remains. For example, 2 free over rows of 6 and 4 gives round(1.2) =
                        ' 1 and round(0.8) = 1. Once nothing remains, later rows are skipped.
                        If dblFreeQty_ > 0 Then
                            .Cells("ALLOC_FREE_QTY").Value = Math.Min(Math.Round(((dblFreeQty / dblTotalAllocQty) * .Cells("ALLOC_QTY").Value), 0), dblFreeQty_)
                            dblFreeQty_ = dblFreeQty_ - .Cells("ALLOC_FREE_QTY").Value
                        End If
                        If .Cells("ALLOC_QTY").Value > 0 Then intLastRow = j
                    End If
                End With
            Next
            ' What the rounded shares leave over goes to the product's last allocated row. For
            ' example, 1 free over rows of 6 and 6 gives round(0.5) = 0 to each, then 1 to the second.
            If dblFreeQty_ > 0 And intLastRow >= 0 Then dgrdOrd.Rows(intLastRow).Cells("ALLOC_FREE_QTY").Value += dblFreeQty_
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Picks one grace-period scheme for the product whose slab holds the allocated total, and
    ''' writes its number, type and BASE_VALUE as grace period onto every row of the product.
    ''' </summary>
    Private Sub ApplyGracePeriodSchemes(ByVal i As Integer, ByVal strPROD_ID As String, ByVal dblTotalAllocQty As Double)
        Dim strSchemeNo As String
        Dim strSchemeType As String
        Dim dblGracePeriod As Double
        Dim strFilter As String
        Dim objPacklist As New BusServices.WsPackListNew.WsPackListNew
        Try
            ' Both slab ends are inclusive, so a total of 25 matches a slab of 20 to 50. Single
            ' quotes in PROD_ID are doubled to keep the filter literal valid.
            strFilter = "PROD_ID ='" & Replace(strPROD_ID, "'", "''") & "' and " _
                      & dblTotalAllocQty & " >= FROM_SLAB and " _
                      & dblTotalAllocQty & " <=UPTO_SLAB  and GracePeriod='Y'"
            With mdtScheme
                .DefaultView.RowFilter = strFilter
                If .DefaultView.Count > 0 Then
                    ' The sort is applied after filtering, so item 0 is the matching row with the
                    ' highest LOC_ID, then CUST_TYPE_ID, TAX_BASE and ACC_ID.
                    .DefaultView.Sort = "LOC_ID DESC, CUST_TYPE_ID DESC,TAX_BASE DESC,ACC_ID DESC"
                    Select Case .DefaultView.Item(0).Item("SCHEME_TYPE")
                        Case "S000003"
                            ' Scheme type S000003 applies only when
                            ' CheckProductInvoicedForCustomer returns False for the selected
                            ' customer, product and location.
                            If Not objPacklist.CheckProductInvoicedForCustomer(CmbOrderAccCode.SelectedValue, strPROD_ID, gStrLocCode) Then
                                strSchemeNo = .DefaultView.Item(0).Item("SCHEME_NO")
                                strSchemeType = .DefaultView.Item(0).Item("SCHEME_TYPE")
                                dblGracePeriod = .DefaultView.Item(0).Item("BASE_VALUE")
                            End If
                        Case "S000008"
                            strSchemeNo = .DefaultView.Item(0).Item("SCHEME_NO")
                            strSchemeType = .DefaultView.Item(0).Item("SCHEME_TYPE")
                            dblGracePeriod = .DefaultView.Item(0).Item("BASE_VALUE")
                    End Select
                    ' strSchemeNo stays Nothing when no case matched, and Visual Basic compares
                    ' Nothing as equal to "", so no row is changed.
                    If strSchemeNo <> "" Then
                        For j As Integer = 0 To dgrdOrd.RowCount - 1
                            With dgrdOrd.Rows(j)
                                If strPROD_ID = .Cells("PROD_ID").Value Then
                                    .Cells("SCHEME_NO").Value = strSchemeNo
                                    .Cells("SCHEME_TYPE").Value = strSchemeType
                                    .Cells("GRACE_PERIOD").Value = dblGracePeriod
                                End If

                            End With
                        Next
                    End If
                End If
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        Finally
            ' Drops the local reference to the service object on every exit path.
            objPacklist = Nothing
        End Try
    End Sub

End Class

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports CALDEMEX.clsSNSReport
Imports CALDEMEX.SNSReports.Reports
Imports Microsoft.Reporting.WinForms
Imports Printing

Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Picks one non-grace scheme for the product and applies it to every grid row with that
    ''' PROD_ID. It matches slabs against the product's total allocated quantity, so TOTAL_ALLOC_QTY
    ''' and ALLOC_QTY must be final before this runs.
    ''' </summary>
    Private Sub ApplyNonGracePeriodSchemes(ByVal i As Integer, ByVal strPROD_ID As String, ByVal dblTotalAllocQty As Double)
        Dim excp As Exception = Nothing

        Try
            Dim dblFreeProdPivot As Double
            Dim dblTotalAllocFreeQty As Double
            Dim dblRunningCustRate As Double
            Dim dblTotalFreeQty As Double
            Dim dblDiscRate As Double
            Dim dblSPPrice As Double

            ' drowOrd is fetched but the rest of the method reads rows by PROD_ID, so row i only
            ' needs to exist. An out-of-range i throws and is rewrapped below.
            Dim drowOrd As DataGridViewRow = dgrdOrd.Rows(i)

            Dim strFil As String
            strFil = "PROD_ID ='" & strPROD_ID & "' and GracePeriod='N'"
            mdtScheme.DefaultView.RowFilter = strFil

            If mdtScheme.DefaultView.Count > 0 Then
                ' Sorting descending on these five keys decides which matching row becomes row 0,
                ' and that row supplies the scheme number. The Sort stays in force when the
                ' RowFilter is replaced below.
                mdtScheme.DefaultView.Sort = "LOC_ID DESC, CUST_TYPE_ID DESC,TAX_BASE DESC,ACC_ID DESC,INST_ID DESC"


                Dim strSchemeNoFound As String
                Dim strSchemeTypeFound As String
                strSchemeNoFound = mdtScheme.DefaultView(0)("SCHEME_No")
                strSchemeTypeFound = mdtScheme.DefaultView(0)("SCHEME_TYPE")

                ' The second filter keeps only the slab of the chosen scheme whose
                ' FROM_SLAB..UPTO_SLAB range contains the total allocated quantity. If no slab
                ' matches, nothing is written to any row.
                strFil = "SCHEME_No ='" & strSchemeNoFound & "' and " & dblTotalAllocQty & " >= FROM_SLAB and " & dblTotalAllocQty & " <=UPTO_SLAB "
                mdtScheme.DefaultView.RowFilter = strFil

                If mdtScheme.DefaultView.Count > 0 Then

                    Select Case mdtScheme.DefaultView(0)("SCHEME_TYPE")
                        Case "S000001", "S000002"
                            'if alloc prod_id =free prod_id na capping, nidile capping
                            If mdtScheme.DefaultView(0)("PROD_ID") = mdtScheme.DefaultView(0)("FREE_PROD_ID") Then
                                With mdtScheme.DefaultView(0)
                                    ' Free goods are counted inside each full pack of base plus
                                    ' free. Example: total 25, BASE_VALUE 10, FREE_VALUE 2 gives
                                    ' Int(25/12)=2 packs, so 2*2 = 4 free.
                                    dblFreeProdPivot = Int(dblTotalAllocQty / (.Item("BASE_VALUE") + .Item("FREE_VALUE"))) * .Item("FREE_VALUE")
                                    dblTotalFreeQty = dblFreeProdPivot
                                End With
                            Else

                            End If

                        Case "S000003"
                        Case "S000004", "S000010"
                            ' On a special-price order the scheme number and type are blanked. The
                            ' loop then writes empty SCHEME_No/SCHEME_TYPE to every batch and
                            ' takes Case Else.
                            If mblnIsSpPriceOrder Then
                                strSchemeNoFound = ""
                                strSchemeTypeFound = ""
                            Else
                                dblSPPrice = mdtScheme.DefaultView(0)("BASE_VALUE")
                            End If

                        Case "S000005", "S000011"
                            dblDiscRate = mdtScheme.DefaultView(0)("BASE_VALUE")

                        Case "S000006"
                            MsgBox("Value Disc. By (%) on Product Value Scheme Defined in master is no longer applicable. Pls Contact HO")

                        Case "S000007"
                            MsgBox("Value Disc. By (%) on Document Value Scheme Defined in master is no longer applicable. Pls Contact HO")

                        Case "S000008"

                        Case "S000009"
                            dblSPPrice = mdtScheme.DefaultView(0)("BASE_VALUE")

                        Case Else

                    End Select

                    ' Every row with this PROD_ID is touched, wherever it sits in the grid, not
                    ' just the contiguous block.
                    For j As Integer = 0 To dgrdOrd.RowCount - 1 'Apply Free Prod-Disc Scheme and Sp-Price Scheme to all batches row of the product
                        Dim drow As DataGridViewRow = dgrdOrd.Rows(j)
                        If strPROD_ID = drow.Cells("PROD_ID").Value Then
                            drow.Cells("SCHEME_No").Value = strSchemeNoFound
                            drow.Cells("SCHEME_TYPE").Value = strSchemeTypeFound
                            Select Case strSchemeTypeFound
                                Case "S000001", "S000002"
                                    If dblTotalFreeQty > 0 Then
                                        ' Each batch's exact share of the free quantity is its
                                        ' ALLOC_QTY fraction of the total. dblRunningCustRate
                                        ' carries the rounding remainder into the next batch so
                                        ' the rounded shares add up to the pivot.
                                        dblTotalAllocFreeQty = (dblFreeProdPivot / dblTotalAllocQty) * drow.Cells("ALLOC_QTY").Value

                                        ' Example with pivot 4 and total 25. Batch A (10): share
                                        ' 1.6 rounds to 2, carry -0.4, 2 left. Batch B (15): share
                                        ' 2.4, 2.4-0.4 rounds to 2, carry 0, 0 left. Math.Round
                                        ' here is banker's rounding, so 2.5 becomes 2.
                                        If Math.Round(((dblFreeProdPivot / dblTotalAllocQty) * drow.Cells("ALLOC_QTY").Value), 0) > dblTotalFreeQty Then
                                            drow.Cells("ALLOC_FREE_QTY").Value = Math.Floor(dblTotalAllocFreeQty + dblRunningCustRate)
                                        Else
                                            drow.Cells("ALLOC_FREE_QTY").Value = Math.Round(dblTotalAllocFreeQty + dblRunningCustRate, 0)
                                        End If
                                        dblRunningCustRate = dblTotalAllocFreeQty + dblRunningCustRate - Val(drow.Cells("ALLOC_FREE_QTY").Value)
                                        ' Once the remaining free quantity reaches 0, the If above
                                        ' skips later batches. Their ALLOC_FREE_QTY is left as it
                                        ' was.
                                        dblTotalFreeQty = dblTotalFreeQty - drow.Cells("ALLOC_FREE_QTY").Value
                                    End If

                                Case "S000003"
                                Case "S000004", "S000010"
                                    If mblnSpPriceAndSchemeRateElderOnly Then
                                        drow.Cells("SCHEME_SP_PRICE").Value = dblSPPrice
                                    Else
                                        ' Example: CUST_RATE 50 with BASE_VALUE 4.5 gives a scheme
                                        ' price and Rate of 45.5.
                                        drow.Cells("SCHEME_SP_PRICE").Value = Math.Round(drow.Cells("CUST_RATE").Value - dblSPPrice, 2)
                                    End If

                                    drow.Cells("Rate").Value = drow.Cells("SCHEME_SP_PRICE").Value

                                Case "S000005", "S000011"
                                    drow.Cells("DISC_RATE").Value = dblDiscRate

                                Case "S000006", "S000007", "S000008"

                                Case "S000009"
                                    ' The scheme price is pulled toward UED by STCK_MARGIN percent
                                    ' of the gap. Example: price 100, UED 80, margin 10 gives 100
                                    ' - 20*10/100 = 98.
                                    drow.Cells("SCHEME_SP_PRICE").Value = Math.Round(dblSPPrice - ((dblSPPrice - drow.Cells("UED").Value) * drow.Cells("STCK_MARGIN").Value / 100), 2)
                                    drow.Cells("Rate").Value = drow.Cells("SCHEME_SP_PRICE").Value

                                Case Else

                            End Select
                        End If
                    Next


                Else
                    'No Scheme Found

                End If

            Else
                'No NonGrace Scheme Found

            End If

        Catch ex As Exception
            excp = ex
        End Try

        ' Any failure reaches the caller as an ApplicationException carrying only the message plus
        ' class and method name. The original exception is not attached as the inner exception.
        If Not excp Is Nothing Then
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" & excp.TargetSite.Name)
        End If
        excp = Nothing

    End Sub

    ''' <summary>
    ''' Binds the Order table to the grid and reads the order-level flags. It then inserts unbound
    ''' DISP_ columns ahead of their source columns and hides the raw columns.
    ''' </summary>
    Private Sub PopulateOrderGrid(ByVal dstData As DataSet)
        Dim excp As Exception = Nothing
        Try

            ' The sort is set before binding, so each product's batches sit in adjacent rows
            ' ordered by expiry and batch. UpdateTotalAllocQty relies on that adjacency when it
            ' walks upward.
            dstData.Tables("Order").DefaultView.Sort = "LOB_ID,PROD_NAME,EXP_DATE,BATCH_ID"
            dgrdOrd.DataSource = Nothing
            dgrdOrd.DataSource = dstData.Tables("Order")

            ' Reads row 0 of SalesOrder. An empty table or a DBNull value throws and is rewrapped
            ' below.
            mblnIsSpPriceOrder = dstData.Tables("SalesOrder").Rows(0)("IF_SP_PRICE") = "Y"
            mdblChqAmt = dstData.Tables("SalesOrder").Rows(0)("CHQ_AMT")

            Dim dgCell As DataGridViewCell
            Dim dgColumn As DataGridViewColumn

            dgCell = New DataGridViewTextBoxCell

            ' Removing any earlier copy first lets this method run again on a rebind without
            ' adding a duplicate column. Columns.Insert would not replace a column of the same
            ' name.
            If dgrdOrd.Columns.Contains("DISP_ORD_REF_QTY") Then
                dgrdOrd.Columns.Remove("DISP_ORD_REF_QTY")
            End If

            dgColumn = New DataGridViewColumn
            dgColumn.Name = "DISP_ORD_REF_QTY"
            dgColumn.HeaderText = "Ord.Qty"
            dgColumn.CellTemplate = dgCell
            ' Inserting at the source column's index places the display column just left of it.
            ' These DISP_ columns have no DataPropertyName, so this method leaves them empty.
            dgrdOrd.Columns.Insert(dgrdOrd.Columns("ORD_QTY").Index, dgColumn)

            If dgrdOrd.Columns.Contains("DISP_LOB_NAME") Then
                dgrdOrd.Columns.Remove("DISP_LOB_NAME")
            End If

            dgColumn = New DataGridViewColumn
            dgColumn.Name = "DISP_LOB_NAME"
            dgColumn.HeaderText = "Team"
            dgColumn.CellTemplate = dgCell
            dgrdOrd.Columns.Insert(dgrdOrd.Columns("LOB_NAME").Index, dgColumn)

            If dgrdOrd.Columns.Contains("DISP_PROD_NAME") Then
                dgrdOrd.Columns.Remove("DISP_PROD_NAME")
            End If

            dgColumn = New DataGridViewColumn
            dgColumn.Name = "DISP_PROD_NAME"
            dgColumn.HeaderText = "Prod Name"
            dgColumn.CellTemplate = dgCell
            dgrdOrd.Columns.Insert(dgrdOrd.Columns("PROD_NAME").Index, dgColumn)

            If dgrdOrd.Columns.Contains("DISP_PROD_CODE") Then
                dgrdOrd.Columns.Remove("DISP_PROD_CODE")
            End If

            dgColumn = New DataGridViewColumn
            dgColumn.Name = "DISP_PROD_CODE"
            dgColumn.HeaderText = "Prod Code"
            dgColumn.CellTemplate = dgCell
            dgrdOrd.Columns.Insert(dgrdOrd.Columns("PROD_CODE").Index, dgColumn)

            If dgrdOrd.Columns.Contains("DISP_TOTAL_ALLOC_QTY") Then
                dgrdOrd.Columns.Remove("DISP_TOTAL_ALLOC_QTY")
            End If
            dgColumn = New DataGridViewColumn
            dgColumn.Name = "DISP_TOTAL_ALLOC_QTY"
            dgColumn.HeaderText = "Total Alloc Qty"
            dgColumn.CellTemplate = dgCell
            dgrdOrd.Columns.Insert(dgrdOrd.Columns("TOTAL_ALLOC_QTY").Index, dgColumn)


            If dgrdOrd.Columns.Contains("DISP_GRACE_PERIOD") Then
                dgrdOrd.Columns.Remove("DISP_GRACE_PERIOD")
            End If
            dgColumn = New DataGridViewColumn
            dgColumn.Name = "DISP_GRACE_PERIOD"
            dgColumn.HeaderText = "Gr.P"
            dgColumn.CellTemplate = dgCell
            dgrdOrd.Columns.Insert(dgrdOrd.Columns("GRACE_PERIOD").Index, dgColumn)

            If dgrdOrd.Columns.Contains("DISP_DISC_RATE") Then
                dgrdOrd.Columns.Remove("DISP_DISC_RATE")
            End If
            dgColumn = New DataGridViewColumn
            dgColumn.Name = "DISP_DISC_RATE"
            dgColumn.HeaderText = "Disc%"
            dgColumn.CellTemplate = dgCell
            dgrdOrd.Columns.Insert(dgrdOrd.Columns("DISC_RATE").Index, dgColumn)

            dgrdOrd.Columns("EXP_DATE").HeaderText = "Exp.Dt"
            dgrdOrd.Columns("BATCH_ID").HeaderText = "Batch"
            dgrdOrd.Columns("AVL_QTY").HeaderText = "Avl.Qty"
            dgrdOrd.Columns("ALLOC_QTY").HeaderText = "Alloc.Qty"
            dgrdOrd.Columns("ALLOC_FREE_QTY").HeaderText = "Alloc.F.Qty"


            Dim n As Integer
            Dim dgrColumn As DataGridViewColumn
            ' Every column is made unsortable so the user cannot reorder rows away from the
            ' product-grouped sort the row-walking methods need.
            For n = 0 To dgrdOrd.ColumnCount - 1
                dgrColumn = dgrdOrd.Columns(n)
                dgrColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                ' Names are compared in upper case, so bound names such as SCHEME_No still match.
                ' The listed raw columns are hidden while their DISP_ versions or other columns
                ' stay visible.
                Select Case dgrColumn.Name.ToUpper
                    Case "COM_ID", "LOC_ID", "DOC_ID", "MFG_DATE", "ORD_FREE_QTY", "LOB_ID", _
                         "LOB_NAME", "PROD_ID", _
                         "PROD_CODE", "PROD_NAME", "INST_SP_PRICE", "SCHEME_SP_PRICE", _
                         "SCHEME_NO", "SCHEME_TYPE", "ISUCP", "UED", "STCK_MARGIN", _
                         "NEAR_EXP", "ORD_QTY", "CUST_RATE", "TOTAL_ALLOC_QTY", "ORD_REF_QTY", _
                         "DISC_RATE", "GRACE_PERIOD", "IF_SP_PRICE", "CHQ_AMT", _
                         "NEWPRODSCHEMELIMIT", "MTPTR", "FREEPROD_ID", "FREEPROD_QTY", _
                         "INST_ID", "REASON_ID"
                        dgrColumn.Visible = False
                End Select


            Next n
        Catch ex As Exception
            excp = ex
        End Try

        If Not excp Is Nothing Then
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" & excp.TargetSite.Name)
        End If
        excp = Nothing
    End Sub

    ''' <summary>
    ''' Writes the product total into row i and every row directly above it with the same PROD_ID,
    ''' stopping at the first different product. Example: P in rows 3-5 with i=5 updates rows 5, 4
    ''' and 3, then stops at row 2. Rows below i are not touched.
    ''' </summary>
    Private Sub UpdateTotalAllocQty(ByVal i As Integer, ByVal dblTotalAllocQty As Double, ByVal strPROD_ID As String)
        Dim excp As Exception = Nothing
        Try

            For j As Integer = i To 0 Step -1
                Dim drow As DataGridViewRow = dgrdOrd.Rows(j)

                If strPROD_ID = drow.Cells("PROD_ID").Value Then
                    drow.Cells("TOTAL_ALLOC_QTY").Value = dblTotalAllocQty
                Else
                    Exit For
                End If
            Next
        Catch ex As Exception
            excp = ex
        End Try

        If Not excp Is Nothing Then
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" & excp.TargetSite.Name)
        End If
        excp = Nothing
    End Sub


    ''' <summary>
    ''' Returns the order quantity for row i, adding exclusive free goods when a non-grace slab
    ''' matches ORD_QTY. It uses the dataset's Scheme table, not mdtScheme.
    ''' </summary>
    Private Function CalculateOrderRefQty(ByVal i As Integer, ByVal dstData As DataSet, ByVal strPROD_ID As String) As Double
        Dim dblRefQty As Double = 0
        Dim excp As Exception = Nothing

        Try

            Dim dblOrdQty As Double
            Dim row As DataGridViewRow = dgrdOrd.Rows(i)
            ' A DBNull ORD_QTY fails this conversion and is rewrapped below.
            dblOrdQty = row.Cells("ORD_QTY").Value

            Dim strFil As String = "PROD_ID ='" & strPROD_ID & "' and "
            strFil = strFil & row.Cells("ORD_QTY").Value & " >= FROM_SLAB and "
            strFil = strFil & row.Cells("ORD_QTY").Value & " <=UPTO_SLAB " & " and GracePeriod='N'"

            dstData.Tables("Scheme").DefaultView.RowFilter = strFil
            If dstData.Tables("Scheme").DefaultView.Count > 0 Then

                ' The sort is applied after the count check and has no INST_ID key. Ties on these
                ' four columns are broken differently here than in ApplyNonGracePeriodSchemes.
                dstData.Tables("Scheme").DefaultView.Sort = "LOC_ID DESC, CUST_TYPE_ID DESC,TAX_BASE DESC,ACC_ID DESC"
                Select Case dstData.Tables("Scheme").DefaultView(0)("SCHEME_TYPE")

                    Case "S000001", "S000002"
                        If dstData.Tables("Scheme").DefaultView(0)("IS_EXCLUSIVE") = "Y" Then
                            With dstData.Tables("Scheme").DefaultView(0)
                                ' Here the free quantity is counted per BASE_VALUE alone, not per
                                ' base plus free. Example: ORD_QTY 25, BASE_VALUE 10, FREE_VALUE 2
                                ' gives 25 + Int(2.5)*2 = 29.
                                dblOrdQty = dblOrdQty + Int(dblOrdQty / .Item("BASE_VALUE")) * .Item("FREE_VALUE")

                            End With
                        End If

                    Case Else
                End Select

            End If


            'SP Price based order
            If mblnIsSpPriceOrder Then
                ' A special-price order without mblnSpecialPriceAndScheme returns the raw ORD_QTY,
                ' so any exclusive free goods worked out above are dropped.
                If Not mblnSpecialPriceAndScheme Then
                    dblRefQty = dgrdOrd.Rows(i).Cells("ORD_QTY").Value
                Else
                    dblRefQty = dblOrdQty

                End If
            Else

                dblRefQty = dblOrdQty
            End If


        Catch ex As Exception
            excp = ex
        End Try

        If Not excp Is Nothing Then
            Throw New ApplicationException(excp.Message & vbCrLf & TypeName(Me) & ":" & excp.TargetSite.Name)
        End If
        excp = Nothing

        ' With no matching slab or a non-free scheme type, the result equals ORD_QTY. The initial
        ' 0 is never returned on error because failures are rethrown first.
        Return dblRefQty

    End Function


End Class

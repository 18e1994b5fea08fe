Imports System.Data
Imports BusServices.WsPackListNew
Imports BusServices.WsDbFunctions
Imports BusServices.WsMasters

Imports Utilities.FileExport
Imports Utilities.DataSetRelated
Imports Utilities.Excel


Partial Public Class frmPacklistNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Once an allocated quantity is committed, this reads the product id and the product's summed
    ''' allocation from the current row and passes them with the row index to CalculateScheme. The
    ''' summed allocation is the one that CellValidating has just written into TOTAL_ALLOC_QTY.
    ''' </summary>
    Private Sub dgrdOrd_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOrd.CellValidated
        Try
            If e.ColumnIndex = dgrdOrd.Columns("ALLOC_QTY").Index Then
                With dgrdOrd.CurrentRow
                    CalculateScheme(e.RowIndex, .Cells("PROD_ID").Value, .Cells("TOTAL_ALLOC_QTY").Value)
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a new ALLOC_QTY value before the grid accepts it. The value must be numeric, and a
    ''' whole number when decimals are off. It must not exceed the row's AVL_QTY. Added to the other
    ''' rows of the same product, it must not exceed ORD_REF_QTY. Setting e.Cancel keeps the user in
    ''' the cell with the old value.
    ''' </summary>
    Private Sub dgrdOrd_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgrdOrd.CellValidating
        Try
            ' Comparisons group from the left, so this reads (ColumnIndex = ALLOC_QTY index) =
            ' False, and every other column leaves unchecked.
            If e.ColumnIndex = dgrdOrd.Columns("ALLOC_QTY").Index = False Then Exit Sub
            If IsNumeric(e.FormattedValue) = False Then
                MsgBox("Please Enter valid Allocated Quantity")
                e.Cancel = True
                Exit Sub
            End If

            ' IsNumeric alone would accept "2.5". When decimals are not allowed, the text must
            ' also parse as an Integer.
            If mblnAllowDecimalInQty = False Then
                Dim n As Integer
                If Integer.TryParse(e.FormattedValue, n) = False Then
                    MsgBox("Please Enter valid Allocated Quantity")
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' The check runs against this row's own AVL_QTY. Rows of the same product are not
            ' pooled here.
            If dgrdOrd.CurrentRow.Cells("AVL_QTY").Value < CDbl(e.FormattedValue) Then
                MsgBox("Allocated Qty exceeds Available Qty")
                e.Cancel = True
                Exit Sub
            End If

            Dim strProdId As String
            Dim SumOfSameProd As Double
            Dim retRow, intRowEnd As Integer
            Dim intRow As Integer
            Dim intRowTot As Integer

            strProdId = dgrdOrd.CurrentRow.Cells("PROD_ID").Value

            retRow = -1
            ' The cell has not committed yet, so the current row's ALLOC_QTY still holds the old
            ' value and the pending FormattedValue is used in its place. Example: the current row
            ' changes from 5 to 7 and another row of the same product holds 3, so the sum is 10,
            ' not 8.
            For intRow = 0 To dgrdOrd.RowCount - 1
                With dgrdOrd.Rows(intRow)
                    If strProdId = .Cells("PROD_ID").Value Then
                        ' retRow keeps the first matching row and intRowEnd the last. The loop
                        ' below writes the total to every row between them, so rows of one product
                        ' are expected to sit next to each other.
                        If retRow = -1 Then retRow = intRow
                        intRowEnd = intRow
                        If intRow = dgrdOrd.CurrentRow.Index Then
                            SumOfSameProd += e.FormattedValue
                        Else
                            SumOfSameProd += .Cells("ALLOC_QTY").Value
                        End If
                    End If
                End With
            Next

            For intRowTot = retRow To intRowEnd
                dgrdOrd.Rows(intRowTot).Cells("TOTAL_ALLOC_QTY").Value = SumOfSameProd
            Next

            MergeData()
            ' The sum is rounded to 2 places before it is compared with the current row's order
            ' quantity. So 10.004 against an order of 10 passes, while 10.01 is refused.
            If Math.Round(SumOfSameProd, 2) > dgrdOrd.CurrentRow.Cells("ORD_REF_QTY").Value Then
                MsgBox("Total Allocation exceeds Order Qty")
                e.Cancel = True
                Exit Sub
            End If
            e.Cancel = False
            ' This stores the accepted text in the cell directly, and the grid converts it to the
            ' column's type.
            dgrdOrd.CurrentCell.Value = e.FormattedValue
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When a cell value cannot be converted to its column type, that failure is matched by its
    ''' message text. It then gets the same prompt as a rejected quantity, and the edit is
    ''' cancelled. Any other data error shows its own message.
    ''' </summary>
    Private Sub dgrdOrd_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgrdOrd.DataError
        Try
            If e.Exception.Message = "Input string was not in a correct format." Then
                MsgBox("Please Enter valid Allocated Quantity")
                e.Cancel = True
            Else
                MsgBox(e.Exception.Message)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' MergeData runs again each time the order grid scrolls. A failure is rethrown as an
    ''' ApplicationException carrying the original message, the form's type name and the failing
    ''' method's name.
    ''' </summary>
    Private Sub dgrdOrd_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgrdOrd.Scroll
        Dim objExcep As Exception
        Try
            MergeData()
        Catch ex As Exception
            objExcep = ex
        End Try
        If Not objExcep Is Nothing Then
            Throw New ApplicationException(objExcep.Message & vbNewLine & TypeName(Me) & ":" & objExcep.TargetSite.Name)
        End If
        objExcep = Nothing
    End Sub


    ''' <summary>
    ''' Reloads the accounts with pending orders and reports any error in a message box.
    ''' </summary>
    Private Sub CmdOrdAcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            FillPendingOrdAccounts()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the accounts with pending packing lists and reports any error in a message box.
    ''' </summary>
    Private Sub CmdPklAcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            FillPendingPklAccounts()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected packing list. A one-row parameter table built from the two combos, the
    ''' document type and the sub type goes to the service, which returns the PklList and
    ''' TaxDataProductWise tables. The customer's debit notes are fetched as well. The product grid
    ''' is shown, then product-wise tax rows are merged into one row per element and rate with a
    ''' running net value. Finally the debit note grid is bound. Any failure ends the work at that
    ''' point and is shown in a message box.
    ''' </summary>
    Private Sub CmdViewPkl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdViewPkl.Click

        Dim dblPklTotalValue As Double

        Dim dsData As New DataSet
        Dim dsDBData As New DataSet
        Dim dsExport As New DataSet
        Dim dtParam As New DataTable

        Dim wsDBGeneration As New WsPackListNew
        Dim wsDB As New WsPackListNew

        Dim dr1 As DataRow

        Try
            ' Exit Try jumps past the Catch, so the references are still released at the end with
            ' nothing loaded.
            If cmbPklNo.SelectedItem Is Nothing Then
                Exit Try
            End If

            dtParam.Columns.Add("DOC_ID")
            dtParam.Columns.Add("ACC_ID")
            dtParam.Columns.Add("DOC_TYPE")
            dtParam.Columns.Add("DOC_SUB_TYPE")

            dr1 = dtParam.NewRow
            dr1("DOC_ID") = cmbPklNo.SelectedValue
            dr1("ACC_ID") = CmbPklAccCode.SelectedValue
            dr1("DOC_TYPE") = mstrDocType
            dr1("DOC_SUB_TYPE") = gstrSubTranType
            dtParam.Rows.Add(dr1)

            dsExport.Tables.Add(dtParam)

            dsData = wsDB.CmdViewPkl_Click(dsExport)

            Dim strDocId As String
            Dim strAccId As String

            strDocId = dsExport.Tables(0).Rows(0).Item("DOC_ID")
            ' Characters 9 to 12 of the document id are passed to GetDBNoteData as its second
            ' argument. An id shorter than 12 characters throws here, before any grid is bound.
            strAccId = strDocId.Substring(8, 4)
            dsDBData = wsDB.GetDBNoteData(CmbPklAccCode.SelectedValue, strAccId, gStrLocCode, gStrLoginDate)

            dgrdPkl.DataSource = dsData.Tables("PklList")

            If dgrdPkl.ColumnCount > 0 Then
                For intCnt As Integer = 0 To dgrdPkl.ColumnCount - 1
                    With dgrdPkl.Columns(intCnt)
                        ' Both branches set AllCells, so every column auto-sizes to its content
                        ' whichever name matches.
                        Select Case .Name.ToUpper
                            Case "QTY", "FREE_QTY", "RATE"
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                            Case Else
                                .AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        End Select
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .ReadOnly = True
                    End With
                Next

                ' Column lookup by name ignores case, so "PROD_Name" and "Qty" find the same
                ' columns as "PROD_NAME" and "QTY". A name missing from PklList throws, and the
                ' rest of the setup is skipped.
                dgrdPkl.Columns("SEQ_ID").Visible = False
                dgrdPkl.Columns("PROD_CODE").HeaderText = "Prod. Code"
                dgrdPkl.Columns("PROD_NAME").HeaderText = "Prod. Name"
                dgrdPkl.Columns("PROD_NAME").Width = "150"

                dgrdPkl.Columns("BATCH_ID").HeaderText = "Batch No"
                dgrdPkl.Columns("EXP_DATE").HeaderText = "Exp. Date"
                dgrdPkl.Columns("QTY").HeaderText = "Total Qty"
                dgrdPkl.Columns("QTY").Width = "60"

                dgrdPkl.Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgrdPkl.Columns("QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                dgrdPkl.Columns("FREE_QTY").HeaderText = "Free Qty"
                dgrdPkl.Columns("FREE_QTY").Width = "50"
                dgrdPkl.Columns("FREE_QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgrdPkl.Columns("FREE_QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                dgrdPkl.Columns("RATE").HeaderText = "Rate"
                dgrdPkl.Columns("RATE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgrdPkl.Columns("RATE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                dgrdPkl.Columns("MRP").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgrdPkl.Columns("MRP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                dgrdPkl.Columns("DISC_RATE").HeaderText = "Disc(%)"
                dgrdPkl.Columns("DISC_RATE").Width = "60"

                dgrdPkl.Columns("UED").HeaderText = "UED"
                dgrdPkl.Columns("UED").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgrdPkl.Columns("UED").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                dgrdPkl.Columns("PROD_ID").Visible = False
                dgrdPkl.Columns("IS_UCP").Visible = False
                dgrdPkl.Columns("GRACE_PERIOD").Visible = False
                dgrdPkl.Columns("UED_DISC").Visible = False
                dgrdPkl.Columns("REASON_ID").Visible = False
            End If

            ' A copy keeps the view filters below from touching the service's dataset. The field
            ' keeps the per-product tax rows after this method ends.
            mdtTaxDataProductWise = New DataTable
            mdtTaxDataProductWise = dsData.Tables("TaxDataProductWise").Copy
            ' A filter that matches no row makes ToTable return an empty table with the same
            ' columns. That table serves as the shell for the merged tax rows.
            mdtTaxDataProductWise.DefaultView.RowFilter = "1=2"

            dtTaxData = mdtTaxDataProductWise.DefaultView.ToTable.Copy
            dtTaxData.TableName = "TaxData"

            For Each dr As DataRow In mdtTaxDataProductWise.Rows
                ' Rows are merged on element id and rate together. Example: two products each
                ' carrying element X at rate 5 give one row whose ELE_VALUE and BASED_ON are the
                ' sums of both. The same element at rate 12 gets a row of its own.
                dtTaxData.DefaultView.RowFilter = "ELE_ID = '" & dr("ELE_ID") & "' and ELE_RATE='" & dr("ELE_RATE") & "'"
                If dtTaxData.DefaultView.Count = 0 Then
                    dr1 = dtTaxData.NewRow
                    dr1("ELE_ID") = dr("ELE_ID")
                    dr1("ELE_NAME") = dr("ELE_NAME")
                    dr1("ELE_POSITION") = dr("ELE_POSITION")
                    dr1("EFFECT") = dr("EFFECT")
                    dr1("ELE_TYPE") = dr("ELE_TYPE")
                    dr1("ELE_RATE") = dr("ELE_RATE")
                    dr1("BASED_ON") = dr("BASED_ON")
                    dr1("ELE_VALUE") = dr("ELE_VALUE")
                    dr1("FORMULA") = dr("FORMULA")
                    dr1("ACC_ID") = dr("ACC_ID")
                    dtTaxData.Rows.Add(dr1)
                Else
                    ' The view holds only the matching row, so index 0 is that row. Editing
                    ' through the row view updates dtTaxData itself.
                    With dtTaxData.DefaultView(0)
                        .Item("ELE_VALUE") += dr("ELE_VALUE")
                        .Item("BASED_ON") += dr("BASED_ON")
                    End With
                End If
            Next

            ' The column is added without a type, so it holds the running total as text.
            dtTaxData.Columns.Add("NetValue")
            ' Elements are totalled in ELE_POSITION order, with ELE_ID breaking ties. Only EFFECT,
            ' ELE_VALUE and NetValue change inside the loop, so the sorted order stays put while
            ' rows are indexed by position.
            dtTaxData.DefaultView.Sort = "ELE_POSITION,ELE_ID"
            dtTaxData.DefaultView.RowFilter = ""

            ' The running total starts at zero. Each element adds its value when its effect is "A"
            ' and subtracts it otherwise. Element 10 is not counted, yet it still shows the total
            ' reached so far.
            For intCnt As Integer = 0 To dtTaxData.DefaultView.Count - 1
                With dtTaxData.DefaultView.Item(intCnt)
                    If .Item("EFFECT") = "A" Then
                        .Item("EFFECT") = "(+)"
                    Else
                        .Item("EFFECT") = "(-)"
                    End If
                    ' Element 98 rounds the total so far to a whole number. At 1234.37 the
                    ' difference is 1234 - 1234.37 = -0.37, and the total becomes 1234.00.
                    ' Math.Round rounds halves to even, so 1234.50 gives -0.5, which is replaced
                    ' with +0.5 to make 1235. 1235.50 already rounds up to 1236.
                    If .Item("ELE_ID") = "98" Then
                        Dim dblRoundOffDiff As Double = Math.Round(dblPklTotalValue, 0) - Math.Round(dblPklTotalValue, 2)
                        If Math.Round(dblRoundOffDiff, 2) = -0.5 Then
                            .Item("ELE_VALUE") = 0.5
                        Else
                            .Item("ELE_VALUE") = Math.Round(dblRoundOffDiff, 2)
                        End If
                        .Item("EFFECT") = "(+)"
                        dblPklTotalValue = dblPklTotalValue + .Item("ELE_VALUE")
                    Else
                        If .Item("ELE_ID") <> "10" Then
                            If .Item("EFFECT") = "(+)" Then
                                dblPklTotalValue = dblPklTotalValue + .Item("ELE_VALUE")
                            Else
                                dblPklTotalValue = dblPklTotalValue - .Item("ELE_VALUE")
                            End If
                        End If
                    End If
                    ' Each row shows the total after its own element, so the last row in sort
                    ' order carries the packing list's net value.
                    .Item("NetValue") = dblPklTotalValue
                End With
            Next

            ' The label shows the value of element 10 alone. If no such row exists, index 0 throws
            ' and the tax grid is left unbound.
            dtTaxData.DefaultView.RowFilter = "ELE_ID=10"
            lblPklValue.AutoSize = True
            lblPklValue.Text = "PackList Value :" & dtTaxData.DefaultView(0).Item("ELE_VALUE")

            ' Zero-value elements are hidden. The grid is bound to the view itself, so the filter
            ' applies to what it shows.
            dtTaxData.DefaultView.RowFilter = "ELE_VALUE<>0"
            dgrdTaxData.DataSource = dtTaxData.DefaultView

            For intCnt As Integer = 0 To dgrdTaxData.Columns.Count - 1
                dgrdTaxData.Columns(intCnt).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                dgrdTaxData.Columns(intCnt).ReadOnly = True
                dgrdTaxData.Columns(intCnt).SortMode = DataGridViewColumnSortMode.NotSortable
                With dgrdTaxData.Columns(intCnt)
                    Select Case .Name
                        Case "PROD_ID", "SEQ_ID", "BATCH_ID", "ELE_ID", "BASED_ON", "ELE_POSITION", "ELE_TYPE", "FORMULA", "ACC_ID"
                            .Visible = False
                        Case "ELE_NAME"
                            .HeaderText = "Element"
                        Case "ELE_RATE"
                            .HeaderText = "%"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "ELE_VALUE"
                            .HeaderText = "Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        Case "EFFECT"
                            .HeaderText = ""
                        Case "NetValue"
                            .HeaderText = "Net Value"
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End Select
                End With
            Next

            dgrdDBNote.DataSource = dsDBData.Tables("DBNote")

            If dgrdDBNote.ColumnCount > 0 Then
                With Me.dgrdDBNote
                    .Columns("Chk").HeaderText = "Select DB"
                    .Columns("Chk").Width = 30

                    ' The select column can be ticked only when gblnDBDetailsSelectioInPklist is
                    ' False. Every other column of the debit note grid is read-only.
                    If gblnDBDetailsSelectioInPklist = False Then
                        .Columns("Chk").ReadOnly = False
                    Else
                        .Columns("Chk").ReadOnly = True
                    End If

                    .Columns("DOC_ID").Visible = False

                    .Columns("USER_DOC_NO").HeaderText = "Document No"
                    .Columns("USER_DOC_NO").Width = 90
                    .Columns("USER_DOC_NO").ReadOnly = True

                    .Columns("DOC_DATE").HeaderText = "Document Date"
                    .Columns("DOC_DATE").Width = 70
                    .Columns("DOC_DATE").ReadOnly = True

                    .Columns("DAMOUNT").HeaderText = "Dr Amount"
                    .Columns("DAMOUNT").Width = 60
                    .Columns("DAMOUNT").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("DAMOUNT").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("DAMOUNT").ReadOnly = True

                    .Columns("REASON_NAME").HeaderText = "Document Reason"
                    .Columns("REASON_NAME").Width = 100
                    .Columns("REASON_NAME").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("REASON_NAME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Columns("REASON_NAME").ReadOnly = True

                    .Columns("REASON_ID").Visible = False
                End With
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The local references are dropped once the work is done, whether it succeeded or not.
        dtParam = Nothing

        dsData = Nothing
        dsExport = Nothing

        wsDB = Nothing
    End Sub

End Class

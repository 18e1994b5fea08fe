Public Class FrmCRDEDetails
#Region "Variable"
    ''' <summary>
    ''' Read by this form but never set here. The customer and date range go to ViewDetails and
    ''' DisplayDetails, Doc_date goes only to DisplayDetails, and the three codes go to every
    ''' service call and to the parameter lookup.
    ''' </summary>
    Public Property strCust_id As String
    Public Property From_date As Date
    Public Property To_date As Date
    Public Property Doc_date As Date
    Public Property gStrLocCode As String
    Public Property gStrLOBCode As String
    Public Property gStrCompCode As String
    ''' <summary>
    ''' Passed unchanged to DisplayDetails and CheckRequestExists.
    ''' </summary>
    Public gstrCDReasonType As String
    ''' <summary>
    ''' The grid edits this table, either directly or through its DefaultView in edit mode. btnAdd
    ''' calls AcceptChanges before closing, so FormClosed's RejectChanges finds nothing to undo and
    ''' the entries stay. Closing any other way rolls back every edit made since the last accept.
    ''' </summary>
    Public dtInvDetails As DataTable
    ''' <summary>
    ''' Read only by ValidateDetails, which uses it to refuse an invoice, product and batch
    ''' combination that already has rows.
    ''' </summary>
    Public dtInvDetailsSub As DataTable
    Dim dstTemp1 As New DataSet
    ''' <summary>
    ''' These values are cached from the chosen invoice row (new mode) or from the loaded detail row
    ''' (edit mode). dgDetails_CellEndEdit then copies them onto each row whose QTY is edited.
    ''' </summary>
    Dim dblTAX As Double
    Dim dblDiscRate As Double
    Dim dblFQty As Double
    Dim dblEditFQty As Double
    Dim dblStckMrg As Double
    ''' <summary>
    ''' Set only by FillDetails and read only in edit-mode CellEndEdit, where it becomes the row's
    ''' INV_DATE text.
    ''' </summary>
    Dim StrDocDate As Date
    Dim IS_UCP As String
    Dim MRP As String
    Dim UED As String
    Public Property StrMode As String
    ''' <summary>
    ''' Holds the DisplayDetails result with its "Invoice" and "Batch" tables, and is also passed
    ''' back into that call. CmbInvoice_SelectionChangeCommitted filters its Invoice table, so
    ''' btnBatch must have run before an invoice can be committed.
    ''' </summary>
    Dim dstInvHdr As DataSet
    ''' <summary>
    ''' Compared against "TRUE" after UCase, so any letter case of true turns on the GST lookup for
    ''' every invoice.
    ''' </summary>
    Dim GSTforOldInvoiceCNDN As String
#End Region
#Region "Form Events"
#Region "Form Closed"
    ''' <summary>
    ''' Undoes uncommitted grid edits and clears any row filter on the shared table. It then sets
    ''' the sort back to product then invoice, so the table leaves this form in a known view state.
    ''' </summary>
    Private Sub FrmCRDEDetails_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        dtInvDetails.RejectChanges()
        dtInvDetails.DefaultView.RowFilter = ""
        dtInvDetails.DefaultView.Sort = "PROD_ID,INV_ID"
    End Sub
#End Region
#Region "Form Load"
    ''' <summary>
    ''' Reads the GST parameter first in both modes. In EDIT mode, binding to DefaultView means any
    ''' RowFilter already on the table limits the grid. FillDetails reads the header values from
    ''' that same view.
    ''' </summary>
    Private Sub FrmCRDEDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim objMISC As New BusServices.bsMiscelleanous
            Dim strInputXMLFilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            GSTforOldInvoiceCNDN = objMISC.returnParamValue(Me.gStrCompCode, Me.gStrLOBCode, Me.gStrLocCode, "GSTforOldInvoiceCNDN", (gstrFilePath_IbisParameter & "IbisParameters.xml"), "")
            ' In new mode Load does nothing more; the grid and product list are set up only when
            ' LoadForm succeeds.
            If StrMode = "EDIT" Then
                dgDetails.DataSource = dtInvDetails.DefaultView
                GridDetailsVisible()
                FillDetails()
            Else

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region
#End Region
    ''' <summary>
    ''' Fetches the customer's invoiced products for the date range. Only when rows come back does
    ''' it bind the grid to dtInvDetails, fill the product list and return True. On an empty result
    ''' the grid stays unbound and False is returned.
    ''' </summary>
    Public Function LoadForm() As Boolean
        Dim blnLoadForm As Boolean = False
        Dim dsdocdetails As New DataSet
        Dim objbsCDMiscelleanousNew As New BusServices.bsCDMiscelleanousNew
        Dim ObjWs As New BusServices.WSCDMiscelleanousNew.WSCDMiscelleanousNew
        ' With no timeout the UI thread waits as long as the service takes.
        ObjWs.Timeout = System.Threading.Timeout.Infinite

        dsdocdetails = ObjWs.ViewDetails(gStrLocCode, gStrLOBCode, gStrCompCode, strCust_id, From_date, To_date)
        If dsdocdetails.Tables("ViewDetails").Rows.Count > 0 Then
            dgDetails.DataSource = dtInvDetails
            GridDetailsVisible()
            FillCombo(dsdocdetails)
        Else
            ' Jumps past the flag assignment, so the function returns False.
            GoTo Exit_Line
        End If
        blnLoadForm = True
Exit_Line:
        Return blnLoadForm
    End Function
    ''' <summary>
    ''' Fills the product list twice. The second fill uses a copy sorted by PROD_NAME, so the list
    ''' the user sees is in name order. The rest of the form reads col1 as the product name and col3
    ''' as its id, which matches the column order given here.
    ''' </summary>
    Private Sub FillCombo(ByVal dsdocdetails As DataSet)
        Dim strColProductName As String()
        Dim strColProductCode As String()

        Try
            Dim CmnFunction As New Utilities.Utilities
            If dsdocdetails.Tables("ViewDetails").Rows.Count > 0 Then
                strColProductName = New String(3) {"PROD_NAME", "PROD_CODE", "PROD_ID", ""}
                strColProductCode = New String(3) {"PROD_CODE", "PROD_NAME", "PROD_ID", ""}
                With CmnFunction
                    .Fill_IBISCombo(cmbProduct, dsdocdetails, strColProductName)
                    ' ToTable copies the rows in the view's sort order, which is how the sort
                    ' reaches the combo.
                    dsdocdetails.Tables(0).DefaultView.Sort = "PROD_NAME"
                    .Fill_IBISCombo(cmbProduct, dsdocdetails.Tables(0).DefaultView.ToTable, strColProductName)
                End With
            End If
            ' This only clears the local parameter; the caller's DataSet object is unaffected.
            dsdocdetails = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub
#Region "Button Click"
#Region "Get Batch Details"
    ''' <summary>
    ''' Searches invoices and batch data for the selected product (col3) and the typed batch. It
    ''' fills the invoice list with number, DOCID and date as col1 to col3, sorted by DOCID, and
    ''' shows the first batch row's dates. The product id comes from the selection, or from the Tag
    ''' in edit mode, and the search is refused when neither is set.
    ''' </summary>
    Private Sub btnBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBatch.Click
        Dim CmnFunction = New Utilities.Utilities
        Dim objCN = New BusServices.bsCDMiscelleanousNew

        Dim strColInvoice As String()
        Dim objProdId As Object = cmbProduct.Tag
        If Not cmbProduct.SelectedItem Is Nothing Then objProdId = cmbProduct.SelectedItem.col3
        If objProdId Is Nothing Then
            MsgBox("Select Product", MsgBoxStyle.Information, "Message")
            Exit Sub
        End If

        Cursor = Cursors.AppStarting
        dstInvHdr = objCN.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", Doc_date, gstrCDReasonType, From_date, To_date, objProdId, txtBatch.Text, dstInvHdr, strCust_id, "%")
        ' Nothing on the form changes if the service returns no DataSet.
        If Not dstInvHdr Is Nothing Then
            If dstInvHdr.Tables("Invoice").Rows.Count > 0 Then
                strColInvoice = New String(3) {"USERDOCNO", "DOCID", "DocDate", ""}
                CmnFunction.Fill_IBISCombo(CmbInvoice, dstInvHdr.Tables("Invoice"), strColInvoice)
                dstInvHdr.Tables("Invoice").DefaultView.Sort = "DOCID"
                CmnFunction.Fill_IBISCombo(CmbInvoice, dstInvHdr.Tables("Invoice").DefaultView.ToTable, strColInvoice)
            Else
                ' With no matching invoices the list is emptied, so no invoice from an earlier
                ' search stays selectable.
                CmbInvoice.Text = ""
                CmbInvoice.Items.Clear()
            End If
            ' Only the first Batch row is used; any further rows are ignored.
            If dstInvHdr.Tables("Batch").Rows.Count > 0 Then
                txtMfgDate.Text = dstInvHdr.Tables("Batch").Rows(0).Item("MFG_DATE")
                txtExpDate.Text = dstInvHdr.Tables("Batch").Rows(0).Item("EXP_DATE")
            Else
                MsgBox("No Data Available For The Given Batches", MsgBoxStyle.Information, "Message")
            End If
        End If
        Cursor = Cursors.Default
    End Sub
#End Region
#Region "Click Add"
    ''' <summary>
    ''' Commits the grid rows and closes the form. Edit mode drops empty rows, stamps the loaded
    ''' header onto each row, validates, then computes FREE_QTY and PRICE_DIFF. New mode asks for
    ''' confirmation, validates, fills the display names and makes the same two calculations.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim CmnFunction = New Utilities.Utilities
        Cursor = Cursors.AppStarting
        If StrMode = "EDIT" Then
            Dim RwCount As Integer
            Dim DtRow As DataRow
            ' Loops backwards so RemoveAt does not shift rows that have not been visited yet.
            For RwCount = dtInvDetails.Rows.Count - 1 To 0 Step -1
                ' CellEndEdit sets PROD_ID and INV_ID only when a QTY cell is edited, so rows
                ' still blank in both never had a quantity entered.
                If IsDBNull(dtInvDetails.Rows(RwCount).Item("PROD_ID")) And IsDBNull(dtInvDetails.Rows(RwCount).Item("INV_ID")) Then
                    dtInvDetails.Rows.RemoveAt(RwCount)
                End If
            Next

            For Each DtRow In dtInvDetails.Select(dtInvDetails.DefaultView.RowFilter, dtInvDetails.DefaultView.Sort)
                DtRow.Item("PROD_ID") = cmbProduct.Tag
                DtRow.Item("PROD_NAME") = cmbProduct.Text
                DtRow.Item("INV_ID") = CmbInvoice.Tag
                DtRow.Item("INV_NO") = CmbInvoice.Text
                DtRow.Item("RATE") = Val(txtRate.Text)
                DtRow.Item("TAX_RATE") = dblTAX
                DtRow.Item("BATCH_ID") = txtBatch.Text
                DtRow.Item("BATCH_NAME") = txtBatch.Text
                DtRow.Item("DISC_RATE") = dblDiscRate
                DtRow.Item("USER_DOC_NO") = CmbInvoice.Text
                ' ValidateDatatable checks the whole table, so it runs once per row here. On
                ' failure the values already stamped stay as pending changes until they are
                ' rejected.
                If ValidateDatatable() = False Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Scales the old free quantity by the share of the balance being returned. For
                ' example, QTY 30, OLD_FREE_QTY 10 and balance 100 give 3. Math.Round rounds
                ' halves to even, so 2.5 becomes 2.
                DtRow.Item("FREE_QTY") = Math.Round(Val(DtRow.Item("QTY")) * Val(DtRow.Item("OLD_FREE_QTY")) / Val(txtBalanceQty.Text))
                ' Rate minus special rate, to two decimals. For example, 105.50 − 99.25 = 6.25.
                DtRow.Item("PRICE_DIFF") = Math.Round((Val(txtRate.Text) - DtRow.Item("SP_RATE")), 2)
            Next
        Else
            ' On Yes, header and row validation run. No clears the form and keeps it open, and
            ' Cancel just returns.
            Select Case MsgBox("Add To List ", MsgBoxStyle.Question + MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore, "Message")
                Case MsgBoxResult.No
                    ClearForm()
                    Cursor = Cursors.Default
                    Exit Sub
                Case MsgBoxResult.Cancel
                    Cursor = Cursors.Default
                    Exit Sub
                Case MsgBoxResult.Yes
                    If ValidateHeader() = False Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                    If ValidateDatatable() = False Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If

            End Select

            ' An empty table is reported instead of closing with nothing entered.
            If dtInvDetails.Rows.Count = 0 Then
                MsgBox("Please Enter Details", MsgBoxStyle.Information, "Message")
                Cursor = Cursors.Default
                Exit Sub
            End If

            Dim RwCount As Integer
            Dim DtRow As DataRow
            RwCount = 0
            ' The ids were already written by CellEndEdit; here each row gets display names and
            ' the same calculations. Unlike edit mode, free quantity uses the invoice's FreeQty
            ' (dblFQty) for every row. With FreeQty 12, QTY 25 and balance 60 the result is 5.
            For Each DtRow In dtInvDetails.Rows
                DtRow.Item("PROD_NAME") = cmbProduct.SelectedItem.col1
                DtRow.Item("BATCH_NAME") = txtBatch.Text
                DtRow.Item("INV_NO") = CmbInvoice.SelectedItem.col1
                DtRow.Item("FREE_QTY") = Math.Round(Val(DtRow.Item("QTY")) * dblFQty / Val(txtBalanceQty.Text))
                DtRow.Item("PRICE_DIFF") = Math.Round((Val(txtRate.Text) - DtRow.Item("SP_RATE")), 2)
            Next
        End If
        ' Committing here keeps the rows through the RejectChanges in FormClosed.
        dtInvDetails.AcceptChanges()
        Cursor = Cursors.Default
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks each row in turn and stops at the first failure with a message. After the row checks
    ''' it tests the total quantity and then duplicate rows. The result is set to False on entry, so
    ''' any early exit or caught exception returns False.
    ''' </summary>
    Private Function ValidateDatatable() As Boolean
        ValidateDatatable = False
        Try
            Dim RwCount As Integer
            Dim strGETITEMID As String
            Dim intLoop1 As Integer
            Dim intLoop2 As Integer
            Dim intTotQty As Integer = 0
            Dim bsdetailsvali As BusServices.bsCDMiscelleanousNew
            bsdetailsvali = New BusServices.bsCDMiscelleanousNew
            For RwCount = 0 To dtInvDetails.Rows.Count - 1
                If IsDBNull(dtInvDetails.Rows(RwCount).Item("QTY")) Then
                    MsgBox("Qty cannot be Blank", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                ' Each row on its own may not exceed the invoice balance.
                If Val(dtInvDetails.Rows(RwCount).Item("QTY")) > Val(txtBalanceQty.Text) Then
                    MsgBox("Qty cannot be greater than Balance Qty In Row No " & RwCount + 1 & "."".", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                If IsDBNull(dtInvDetails.Rows(RwCount).Item("SP_RATE")) Then
                    MsgBox("RATE cannot be Blank", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                ' The special rate must be strictly below the invoice rate. With a rate of 100,
                ' both 100 and 100.01 are refused, 99.99 passes and zero is not checked.
                If Val(dtInvDetails.Rows(RwCount).Item("SP_RATE")) = Val(txtRate.Text) Then
                    MsgBox("Special Rate Should be less than Rate In Row No " & RwCount + 1 & ".", MsgBoxStyle.Information, "Message")
                    Exit Function
                ElseIf Val(dtInvDetails.Rows(RwCount).Item("SP_RATE")) > Val(txtRate.Text) Then
                    MsgBox("Special Rate cannot be greater than Rate In Row No " & RwCount + 1 & ".", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If

                ' The party fields are tested only for DBNull; any non-null value passes.
                If IsDBNull(dtInvDetails.Rows(RwCount).Item("PARTY_NO")) Then
                    MsgBox("Party No cannot be Blank", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                If IsDBNull(dtInvDetails.Rows(RwCount).Item("PARTY_NAME")) Then
                    MsgBox("Party Name cannot be Blank", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                If IsDBNull(dtInvDetails.Rows(RwCount).Item("PARTY_DATE")) Then
                    MsgBox("Party Date cannot be Blank", MsgBoxStyle.Information, "Message")
                    Exit Function
                ElseIf CDate(dtInvDetails.Rows(RwCount).Item("PARTY_DATE")) < CDate(dtInvDetails.Rows(RwCount).Item("INV_DATE")) Then
                    MsgBox("Party Date cannot be Less than Inv Date In Row No " & RwCount + 1 & ".", MsgBoxStyle.Information, "Message")
                    Exit Function
                ElseIf CDate(dtInvDetails.Rows(RwCount).Item("PARTY_DATE")) > gStrLoginDate Then
                    MsgBox("Party Date cannot be greater than Login Date In Row No " & RwCount + 1 & ".", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If

                strGETITEMID = ""
                ' Refuses the entry while an earlier request for the same invoice, product and
                ' batch awaits approval.
                If bsdetailsvali.CheckRequestExists(dtInvDetails.Rows(RwCount).Item("INV_ID"), dtInvDetails.Rows(RwCount).Item("PROD_ID"), dtInvDetails.Rows(RwCount).Item("BATCH_ID"), strGETITEMID, gstrCDReasonType) = True Then
                    MsgBox("Already Request For Invoice No : " & If(CmbInvoice.SelectedItem Is Nothing, CmbInvoice.Text, CmbInvoice.SelectedItem.col1) & " and Product : " & If(cmbProduct.SelectedItem Is Nothing, cmbProduct.Text, cmbProduct.SelectedItem.col1) & " and Batch : " & dtInvDetails.Rows(RwCount).Item("BATCH_ID") & " is pending for Approval. " & vbCrLf & "Please get that Request cleared from HO!!!")
                    Exit Function
                End If
            Next
            ' The total covers the rows the grid shows through the view.
            For Each DrView As DataRowView In dtInvDetails.DefaultView
                intTotQty += Val(DrView.Item("QTY"))
            Next
            ' Rows that pass one by one can still fail here. With a balance of 50, rows of 30 and
            ' 25 each pass, but their total of 55 is refused.
            If Val(intTotQty) > Val(txtBalanceQty.Text) Then
                MsgBox("totQty cannot be greater than Balance Qty .", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            ' Compares each pair of rows once; rows equal in quantity, special rate and all three
            ' party fields count as duplicates.
            For intLoop1 = 0 To dtInvDetails.Rows.Count - 1
                For intLoop2 = intLoop1 + 1 To dtInvDetails.Rows.Count - 1
                    If Val(dtInvDetails.Rows(intLoop1).Item("QTY")) = Val(dtInvDetails.Rows(intLoop2).Item("QTY")) And Val(dtInvDetails.Rows(intLoop1).Item("SP_RATE")) = Val(dtInvDetails.Rows(intLoop2).Item("SP_RATE")) And Val(dtInvDetails.Rows(intLoop1).Item("PARTY_NO")) = Val(dtInvDetails.Rows(intLoop2).Item("PARTY_NO")) And dtInvDetails.Rows(intLoop1).Item("PARTY_NAME").ToString() = dtInvDetails.Rows(intLoop2).Item("PARTY_NAME").ToString() And dtInvDetails.Rows(intLoop1).Item("PARTY_DATE").ToString() = dtInvDetails.Rows(intLoop2).Item("PARTY_DATE").ToString() Then
                        MsgBox("Duplicate Records :", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                Next
            Next
            ' Reached only when every check has passed.
            ValidateDatatable = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Function

    ''' <summary>
    ''' Edit mode only. It locks the header and fills the header fields and cached values from the
    ''' bound view's rows. Every row overwrites the same fields, so the last row in the view decides
    ''' what is shown. A DBNull in any field raises a cast error, and the catch then leaves the
    ''' remaining fields unchanged.
    ''' </summary>
    Private Sub FillDetails()
        Try
            Enabledisable()

            Dim dt As New DataTable
            ' ToTable copies only the rows the view's filter lets through, in its sort order.
            dt = dtInvDetails.DefaultView.ToTable

            Dim dr As DataRow
            For Each dr In dt.Rows
                cmbProduct.Text = dr.Item("PROD_NAME")
                cmbProduct.Tag = dr.Item("PROD_ID")
                txtBatch.Text = dr.Item("BATCH_ID")
                txtMfgDate.Text = dr.Item("MFG_DATE")
                txtExpDate.Text = dr.Item("EXP_DATE")
                CmbInvoice.Text = dr.Item("INV_NO")
                CmbInvoice.Tag = dr.Item("INV_ID")
                txtBalanceQty.Text = dr.Item("BAL_QTY")
                dblDiscRate = dr.Item("DISC_RATE")
                txtRate.Text = dr.Item("RATE")
                ' dblFQty takes FREE_QTY, while the edit-mode Add formula uses each row's
                ' OLD_FREE_QTY instead.
                dblFQty = dr.Item("FREE_QTY")
                StrDocDate = dr.Item("INV_DATE")
                dblTAX = dr.Item("TAX_RATE")
                IS_UCP = dr.Item("IS_UCP")
                dblEditFQty = dr.Item("OLD_FREE_QTY")
                MRP = dr.Item("MRP")
                dblStckMrg = dr.Item("STCK_MARGIN")
                UED = dr.Item("UED")
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' In edit mode the header controls only display the loaded values; btnBatch and the grid stay
    ''' usable.
    ''' </summary>
    Private Sub Enabledisable()
        cmbProduct.Enabled = False
        txtBatch.Enabled = False
        CmbInvoice.Enabled = False
        txtBalanceQty.Enabled = False
        txtRate.Enabled = False
        txtMfgDate.Enabled = False
        txtExpDate.Enabled = False
    End Sub

    ''' <summary>
    ''' Shows only the five columns the user fills in and hides the rest, which still carry the
    ''' values CellEndEdit writes. The ValueTypes set here make the grid raise DataError on input
    ''' that does not convert.
    ''' </summary>
    Private Sub GridDetailsVisible()
        Try
            Dim colGrid As DataGridViewColumn
            Dim intLoopGrid As Integer
            For intLoopGrid = 0 To dgDetails.Columns.Count - 1
                colGrid = dgDetails.Columns(intLoopGrid)
                With colGrid
                    If .Name = "QTY" Then
                        .Visible = True
                        .HeaderText = "Qty"
                        .ValueType = GetType(System.Int64)
                        .Width = 60
                    ElseIf .Name = "SP_RATE" Then
                        .Visible = True
                        .HeaderText = "Sp Rate"
                        .ValueType = GetType(System.Double)
                        .Width = 80
                    ElseIf .Name = "PARTY_NO" Then
                        .Visible = True
                        .HeaderText = "Party No"
                        .Width = 90
                    ElseIf .Name = "PARTY_NAME" Then
                        .Visible = True
                        .HeaderText = "Party Name"
                        .Width = 100
                    ElseIf .Name = "PARTY_DATE" Then
                        .Visible = True
                        .HeaderText = "Party Date"
                        .ValueType = GetType(System.DateTime)
                        .Width = 90
                    Else
                        .Visible = False
                    End If
                End With
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Resets the header inputs and discards grid edits made since the last accept.
    ''' </summary>
    Private Sub ClearForm()
        Try
            cmbProduct.SelectedIndex = -1
            CmbInvoice.SelectedIndex = -1

            txtBatch.Clear()
            txtMfgDate.Clear()
            txtExpDate.Clear()
            txtBalanceQty.Clear()
            txtRate.Clear()
            dtInvDetails.RejectChanges()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checks product, batch and invoice in that order and stops at the first missing one. The
    ''' result is set to True on entry.
    ''' </summary>
    Private Function ValidateHeader() As Boolean
        ValidateHeader = True
        Try
            If cmbProduct.SelectedItem Is Nothing Then
                MsgBox("Select Product", MsgBoxStyle.Information, "Message")
                ValidateHeader = False
                Exit Function
            End If
            If txtBatch.Text = "" Then
                MsgBox("Please Enter Batch", MsgBoxStyle.Information, "Message")
                ValidateHeader = False
                Exit Function
            End If
            If CmbInvoice.SelectedItem Is Nothing Then
                MsgBox("Select Invoice", MsgBoxStyle.Information, "Message")
                ValidateHeader = False
                Exit Function
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

#End Region
#Region "DataGrid Events"
#Region "Cell End Edit"
    ''' <summary>
    ''' Fires after any cell edit but acts only when the QTY cell was edited. It then copies the
    ''' header context into that row's hidden columns, so a row becomes complete only once its
    ''' quantity has been edited. Edit mode takes the values from the Tags and the cached fields;
    ''' new mode takes them from the selected combo items.
    ''' </summary>
    Private Sub dgDetails_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDetails.CellEndEdit
        Dim CmnFunction = New Utilities.Utilities
        If StrMode = "EDIT" Then
            If dgDetails.CurrentCell.ColumnIndex = dgDetails.Columns("QTY").Index Then
                dgDetails.CurrentRow.Cells("PROD_ID").Value = cmbProduct.Tag
                dgDetails.CurrentRow.Cells("BATCH_ID").Value = txtBatch.Text
                dgDetails.CurrentRow.Cells("BAL_QTY").Value = txtBalanceQty.Text
                dgDetails.CurrentRow.Cells("INV_ID").Value = CmbInvoice.Tag
                ' INV_DATE is stored as dd/MM/yyyy text, which ValidateDatatable later parses with
                ' CDate.
                dgDetails.CurrentRow.Cells("INV_DATE").Value = StrDocDate.ToString("dd/MM/yyyy")
                dgDetails.CurrentRow.Cells("MFG_DATE").Value = txtMfgDate.Text
                dgDetails.CurrentRow.Cells("EXP_DATE").Value = txtExpDate.Text
                dgDetails.CurrentRow.Cells("RATE").Value = Val(txtRate.Text)
                dgDetails.CurrentRow.Cells("TAX_RATE").Value = dblTAX
                dgDetails.CurrentRow.Cells("DISC_RATE").Value = dblDiscRate
                dgDetails.CurrentRow.Cells("USER_DOC_NO").Value = CmbInvoice.Tag
                dgDetails.CurrentRow.Cells("IS_UCP").Value = IS_UCP
                dgDetails.CurrentRow.Cells("OLD_FREE_QTY").Value = dblEditFQty
                dgDetails.CurrentRow.Cells("MRP").Value = MRP
                dgDetails.CurrentRow.Cells("STCK_MARGIN").Value = dblStckMrg
                dgDetails.CurrentRow.Cells("UED").Value = UED
            End If
        Else
            If dgDetails.CurrentCell.ColumnIndex = dgDetails.Columns("QTY").Index Then
                ' A product and an invoice must be selected, because SelectedItem is read without
                ' a check.
                dgDetails.CurrentRow.Cells("PROD_ID").Value = cmbProduct.SelectedItem.col3
                dgDetails.CurrentRow.Cells("BATCH_ID").Value = txtBatch.Text
                dgDetails.CurrentRow.Cells("BAL_QTY").Value = txtBalanceQty.Text
                dgDetails.CurrentRow.Cells("INV_ID").Value = CmbInvoice.SelectedItem.col2
                dgDetails.CurrentRow.Cells("INV_DATE").Value = CDate(CmbInvoice.SelectedItem.col3).ToString("dd/MM/yyyy")
                dgDetails.CurrentRow.Cells("MFG_DATE").Value = txtMfgDate.Text
                dgDetails.CurrentRow.Cells("EXP_DATE").Value = txtExpDate.Text
                dgDetails.CurrentRow.Cells("RATE").Value = Val(txtRate.Text)
                dgDetails.CurrentRow.Cells("TAX_RATE").Value = dblTAX
                dgDetails.CurrentRow.Cells("DISC_RATE").Value = dblDiscRate
                dgDetails.CurrentRow.Cells("USER_DOC_NO").Value = CmbInvoice.SelectedItem.col1
                ' A new row starts with both free quantities equal to the invoice's FreeQty.
                dgDetails.CurrentRow.Cells("FREE_QTY").Value = dblFQty
                dgDetails.CurrentRow.Cells("OLD_FREE_QTY").Value = dblFQty
                dgDetails.CurrentRow.Cells("IS_UCP").Value = IS_UCP
                dgDetails.CurrentRow.Cells("MRP").Value = MRP
                dgDetails.CurrentRow.Cells("STCK_MARGIN").Value = dblStckMrg
                dgDetails.CurrentRow.Cells("UED").Value = UED
            End If
        End If
    End Sub
#End Region
#End Region
#Region "ComboBoX Events"
#Region "Selectin Change Commited"
    ''' <summary>
    ''' Refuses a combination that is already entered. Otherwise it shows the DOCID, filters the
    ''' Invoice table to that DOCID and loads balance, rate, tax, discount, free quantity and
    ''' pricing flags from the first matching row. It then replaces the tax with the GST rate when
    ''' needed and discards grid edits made against the earlier invoice.
    ''' </summary>
    Private Sub CmbInvoice_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbInvoice.SelectionChangeCommitted
        Cursor = Cursors.AppStarting
        If ValidateDetails() = False Then
            Cursor = Cursors.Default
        Else
            If Not CmbInvoice.SelectedItem Is Nothing Then
                ' After this line the combo text is the DOCID, and that text is what goes to
                ' GetInvoiceGSTDetails as the document number.
                CmbInvoice.Text = CmbInvoice.SelectedItem.col2
                dstInvHdr.Tables("Invoice").DefaultView.RowFilter = "DocID ='" & CmbInvoice.SelectedItem.col2 & "'"
                If dstInvHdr.Tables("Invoice").DefaultView.RowFilter.Count > 0 Then
                    txtBalanceQty.Text = dstInvHdr.Tables("Invoice").DefaultView(0).Item("QTY")
                    txtRate.Text = dstInvHdr.Tables("Invoice").DefaultView(0).Item("Price")
                    dblTAX = dstInvHdr.Tables("Invoice").DefaultView(0).Item("Stax")
                    dblDiscRate = dstInvHdr.Tables("Invoice").DefaultView(0).Item("DiscRate")
                    dblFQty = dstInvHdr.Tables("Invoice").DefaultView(0).Item("FreeQty")
                    dblEditFQty = dstInvHdr.Tables("Invoice").DefaultView(0).Item("FreeQty")
                    IS_UCP = dstInvHdr.Tables("Invoice").DefaultView(0).Item("UCP")
                    MRP = dstInvHdr.Tables("Invoice").DefaultView(0).Item("MRP")
                    dblStckMrg = dstInvHdr.Tables("Invoice").DefaultView(0).Item("STCK_MARGIN")
                    UED = dstInvHdr.Tables("Invoice").DefaultView(0).Item("UED")
                    ' Uses the GST lookup when the invoice carries no tax or when the parameter is
                    ' true, and replaces dblTAX with its result.
                    If dblTAX = 0 Or UCase(GSTforOldInvoiceCNDN) = "TRUE" Then
                        dblTAX = GetInvoiceGSTDetails(CmbInvoice.SelectedItem.col2, CmbInvoice.Text, txtBatch.Text, cmbProduct.SelectedItem.col2, CmbInvoice.SelectedItem.col3)
                    End If
                    ' Pending rows belonged to the previous invoice's balance and rate, so they
                    ' are dropped.
                    dtInvDetails.RejectChanges()
                End If
            Else

            End If
            Cursor = Cursors.Default

        End If
    End Sub
#End Region
#End Region

#Region "Dispose"
    ''' <summary>
    ''' Changing the product empties the invoice list and every batch-dependent field and discards
    ''' pending rows. The batch must then be entered and searched again.
    ''' </summary>
    Private Sub cmbProduct_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectionChangeCommitted
        Try
            CmbInvoice.SelectedIndex = -1
            CmbInvoice.DataSource = Nothing
            CmbInvoice.Items.Clear()

            txtBatch.Clear()
            txtMfgDate.Clear()
            txtExpDate.Clear()
            txtBalanceQty.Clear()
            txtRate.Clear()
            dtInvDetails.RejectChanges()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error!!!")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Any change of batch clears the same fields as a product change but keeps the batch text.
    ''' Clicking btnBatch moves focus off this box, so this runs before the search.
    ''' </summary>
    Private Sub txtBatch_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatch.Validated
        Try
            CmbInvoice.SelectedIndex = -1

            CmbInvoice.DataSource = Nothing
            CmbInvoice.Items.Clear()

            txtMfgDate.Clear()
            txtExpDate.Clear()
            txtBalanceQty.Clear()
            txtRate.Clear()
            dtInvDetails.RejectChanges()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error!!!")
        End Try
    End Sub

    ''' <summary>
    ''' Sends a one-row InvInfo table to the service and reads back CGST, SGST and IGST. It returns
    ''' CGST + SGST when either is positive, for example 9 + 9 = 18, otherwise IGST when positive,
    ''' otherwise 0. PROD_ID and BATCH_ID in the request come from the product combo and the batch
    ''' box.
    ''' </summary>
    Private Function GetInvoiceGSTDetails(ByVal strDOC_ID As String, ByVal strDOC_NO As String, ByVal strPROD_ID As String, ByVal strBATCH_ID As String, ByVal strDOC_DATE As String) As Decimal
        Dim ws As New BusServices.WsRetGoodAdv.WsRetGoodAdv
        Try
            Dim dsInv As New DataSet, dtInvInfo As New DataTable, drInvInfo As DataRow
            dtInvInfo.Columns.Add("DOC_ID")
            dtInvInfo.Columns.Add("DOC_NO")
            dtInvInfo.Columns.Add("DOC_DATE")
            dtInvInfo.Columns.Add("PROD_ID")
            dtInvInfo.Columns.Add("LOC_ID")
            dtInvInfo.Columns.Add("LOB_ID")
            dtInvInfo.Columns.Add("COM_ID")
            dtInvInfo.Columns.Add("BATCH_ID")
            dtInvInfo.Columns.Add("CGST")
            dtInvInfo.Columns.Add("SGST")
            dtInvInfo.Columns.Add("IGST")
            ' Columns the service leaves untouched stay empty strings, and Val of an empty string
            ' is 0, so missing rates count as zero.
            dtInvInfo.Columns("CGST").DefaultValue = ""
            dtInvInfo.Columns("SGST").DefaultValue = ""
            dtInvInfo.Columns("IGST").DefaultValue = ""
            drInvInfo = dtInvInfo.NewRow
            drInvInfo("DOC_ID") = strDOC_ID
            drInvInfo("DOC_NO") = strDOC_NO
            drInvInfo("DOC_DATE") = strDOC_DATE
            drInvInfo("PROD_ID") = cmbProduct.SelectedItem.col3
            drInvInfo("LOC_ID") = gStrLocCode
            drInvInfo("LOB_ID") = gStrLOBCode
            drInvInfo("COM_ID") = gStrCompCode
            drInvInfo("BATCH_ID") = txtBatch.Text
            dtInvInfo.Rows.Add(drInvInfo)
            dtInvInfo.TableName = "InvInfo"
            dsInv.Tables.Add(dtInvInfo)
            dsInv = ws.GetInvoiceGSTDetails(dsInv)
            Dim decGSTRate As Decimal = 0.0
            If dsInv.Tables("InvInfo").Rows.Count > 0 Then
                If Val(dsInv.Tables("InvInfo").Rows(0).Item("CGST")) > 0 Or Val(dsInv.Tables("InvInfo").Rows(0).Item("SGST")) > 0 Then
                    decGSTRate = Val(dsInv.Tables("InvInfo").Rows(0).Item("CGST")) + Val(dsInv.Tables("InvInfo").Rows(0).Item("SGST"))
                ElseIf Val(dsInv.Tables("InvInfo").Rows(0).Item("IGST")) > 0 Then
                    decGSTRate = Val(dsInv.Tables("InvInfo").Rows(0).Item("IGST"))
                End If
            End If
            Return decGSTRate
        Catch ex As Exception
            ' After the message the invoice's own tax rate is returned, so the caller keeps it.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Return dblTAX
        End Try
    End Function

    ''' <summary>
    ''' Returns False with a message when dtInvDetailsSub already has a row for the selected invoice
    ''' (col2), product (col3) and typed batch. An empty table always passes, and the filter stays
    ''' on its view afterwards. Both combos must have a selection.
    ''' </summary>
    Private Function ValidateDetails() As Boolean
        Dim blnValidateDetails As Boolean = False
        If dtInvDetailsSub.Rows.Count > 0 Then
            dtInvDetailsSub.DefaultView.RowFilter = "INV_ID = '" & CmbInvoice.SelectedItem.col2 & "' AND PROD_ID='" & cmbProduct.SelectedItem.col3 & "' AND BATCH_ID ='" & txtBatch.Text & "'"
            If dtInvDetailsSub.DefaultView.Count > 0 Then
                MsgBox("Already Exists in grid", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        End If
        blnValidateDetails = True
        Return blnValidateDetails
    End Function

#Region "Grid Cell Edit"
    ''' <summary>
    ''' Raised when a typed value cannot be converted to the column's ValueType, for example text in
    ''' the Int64 QTY column. It shows a message and puts focus back on the offending cell so the
    ''' user can correct it.
    ''' </summary>
    Private Sub dgDetails_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgDetails.DataError
        Try
            If dgDetails.CurrentCell.ColumnIndex = dgDetails.Columns("QTY").Index Then
                If Not IsNumeric(dgDetails.CurrentCell.Value) Then
                    MsgBox("Enter Proper Qty")
                    dgDetails.CurrentCell = dgDetails("QTY", e.RowIndex)
                End If
            ElseIf dgDetails.CurrentCell.ColumnIndex = dgDetails.Columns("SP_RATE").Index Then
                If Not IsNumeric(dgDetails.CurrentCell.Value) Then
                    MsgBox("Enter Proper Rate")
                    dgDetails.CurrentCell = dgDetails("SP_RATE", e.RowIndex)
                End If
            ElseIf dgDetails.CurrentCell.ColumnIndex = dgDetails.Columns("PARTY_NAME").Index Then
                If Not IsInputChar(dgDetails.CurrentCell.Value) Then
                    MsgBox("Enter Proper Party Name")
                    dgDetails.CurrentCell = dgDetails("PARTY_NAME", e.RowIndex)
                End If
            ElseIf dgDetails.CurrentCell.ColumnIndex = dgDetails.Columns("PARTY_DATE").Index Then
                If Not IsDate(dgDetails.CurrentCell.Value) Then
                    MsgBox("Enter Proper Party Date")
                    dgDetails.CurrentCell = dgDetails("PARTY_DATE", e.RowIndex)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error!!!")
        End Try
    End Sub

    Private Sub CmbInvoice_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CmbInvoice.SelectedIndexChanged

    End Sub
#End Region
End Class

Option Strict Off
Option Explicit On
Imports vb = Microsoft.VisualBasic
Imports BusServices.wsQuickInvoice
Imports BusServices.WSMisc
Imports System.Web.Services.Protocols
Imports System.Drawing.Printing
Imports BusServices.WsPackList
Imports BusServices.WSSales
Imports BusServices.WSGeneral
Partial Public Class FrmQuickInvoice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a one-table DataSet named "QuickInvoice" with one row per ordered-grid row, then
    ''' folds the free-grid rows in by product and batch. A free item whose product and batch
    ''' already have a row only raises that row's QTY and FREE_QTY. Any other free item gets its own
    ''' row with QTY equal to FREE_QTY. Example: ordered P1/B1 with ALLOC_QTY 10 and free P1/B1 with
    ''' ALLOC_QTY 2 give one row with QTY 12 and FREE_QTY 2. A free P2/B2 with ALLOC_QTY 3 gives a
    ''' new row with QTY 3, FREE_QTY 3 and DISC_RATE 0.
    ''' </summary>
    Public Function GetDataSet() As System.Data.DataSet
        Dim objDs As New DataSet
        Dim dt As DataTable
        dt = objDs.Tables.Add("QuickInvoice")
        Try
            With dt.Columns

                .Add("LOC_ID", System.Type.GetType("System.String"))
                .Add("LOB_ID", System.Type.GetType("System.String"))
                .Add("ACC_ID", System.Type.GetType("System.String"))
                .Add("DOC_ID", System.Type.GetType("System.String"))
                .Add("DOC_NO", System.Type.GetType("System.String"))
                .Add("DOC_DATE", System.Type.GetType("System.DateTime"))
                .Add("PROD_ID", System.Type.GetType("System.String"))
                .Add("IS_UCP", System.Type.GetType("System.String"))
                .Add("UCP", System.Type.GetType("System.String"))
                .Add("BATCH_ID", System.Type.GetType("System.String"))
                .Add("QTY", System.Type.GetType("System.Double"))
                .Add("ORD_QTY", System.Type.GetType("System.Double"))
                .Add("FREE_QTY", System.Type.GetType("System.Double"))
                .Add("RATE", System.Type.GetType("System.Double"))
                .Add("MRP", System.Type.GetType("System.Double"))
                .Add("MRPRate", System.Type.GetType("System.String"))
                .Add("NRP", System.Type.GetType("System.Double"))
                .Add("UED", System.Type.GetType("System.Double"))
                .Add("TRF", System.Type.GetType("System.Double"))
                .Add("TAX_RATE", System.Type.GetType("System.Double"))
                .Add("CGST", System.Type.GetType("System.String"))
                .Add("SGST", System.Type.GetType("System.String"))
                .Add("IGST", System.Type.GetType("System.String"))
                .Add("DISC_RATE", System.Type.GetType("System.Double"))
                .Add("DISC_PRICE", System.Type.GetType("System.Double"))
                .Add("OCT_RATE", System.Type.GetType("System.Double"))
                .Add("SP_DISC", System.Type.GetType("System.Double"))
                ' The default is taken from the special-discount box once, when the table is
                ' built. No row sets SP_DISC, so every row carries this value. Val turns blank or
                ' non-numeric text into 0.
                .Item("SP_DISC").DefaultValue = Val(txtSPDisc.Text)
                .Add("Is_BillToAgency", System.Type.GetType("System.String"))
                ' No row assigns Is_BillToAgency, so every row gets "N".
                dt.Columns("Is_BillToAgency").DefaultValue = "N"
                .Add("MFG_DATE", System.Type.GetType("System.DateTime"))
                .Add("EXP_DATE", System.Type.GetType("System.DateTime"))
                .Add("COM_ID", System.Type.GetType("System.String"))
                .Add("RATE1", System.Type.GetType("System.Double"))
                .Add("RATE2", System.Type.GetType("System.Double"))
                .Add("RATE3", System.Type.GetType("System.Double"))
                .Add("RATE4", System.Type.GetType("System.Double"))
                .Add("RATE5", System.Type.GetType("System.Double"))
                .Add("RATE6", System.Type.GetType("System.Double"))
                .Add("RATE7", System.Type.GetType("System.Double"))
                .Add("RATE8", System.Type.GetType("System.Double"))
                .Add("RATE9", System.Type.GetType("System.Double"))
                .Add("CONV_FACTOR", System.Type.GetType("System.Double"))
                .Add("Scheme_No", System.Type.GetType("System.String"))
                .Add("Scheme_Type", System.Type.GetType("System.String"))
                ' Both ordered and free rows overwrite these defaults with the grid's scheme
                ' cells.
                .Item("Scheme_No").DefaultValue = ""
                .Item("Scheme_Type").DefaultValue = ""
                ' COM_ID is never set per row, so this default supplies the company code to every
                ' row.
                dt.Columns("COM_ID").DefaultValue = gStrCompCode
            End With
            Dim dblTradeDisc As Double
            Dim dr As DataRow
            dblTradeDisc = txtTradeDisc.Text
            For J As Integer = 0 To dgrdOrder.RowCount - 1
                With dgrdOrder.Rows(J)
                    dr = dt.NewRow
                    dr("LOC_ID") = gStrLocCode
                    dr("LOB_ID") = gStrLOBCode
                    ' Needs a selected customer. With no selection the property access throws, and
                    ' the catch below rethrows the error as an ApplicationException.
                    dr("ACC_ID") = Me.CmbCustName.SelectedItem.col3
                    dr("DOC_ID") = ""
                    ' The login date string is converted to DateTime by the DataRow. Text that
                    ' cannot be parsed as a date fails the whole build.
                    dr("DOC_DATE") = gStrLoginDate
                    dr("PROD_ID") = .Cells("PROD_ID").Value
                    dr("IS_UCP") = "Y"
                    dr("UCP") = "Y"
                    dr("BATCH_ID") = .Cells("BATCH_ID").Value
                    ' QTY is the allocated quantity and ORD_QTY is the quantity ordered. Free-item
                    ' rows never set ORD_QTY.
                    dr("QTY") = .Cells("ALLOC_QTY").Value
                    dr("ORD_QTY") = .Cells("QTY").Value
                    dr("DOC_NO") = 0
                    dr("FREE_QTY") = 0
                    dr("RATE") = .Cells("RATE").Value
                    dr("MRPRATE") = .Cells("MRPRATE").Value
                    ' The MRP column takes the grid's ORGMRP cell, not its MRPRATE cell.
                    dr("MRP") = .Cells("ORGMRP").Value

                    dr("NRP") = .Cells("NRP").Value
                    dr("UED") = .Cells("UED").Value
                    dr("TRF") = .Cells("TRF").Value
                    dr("TAX_RATE") = .Cells("TAX_RATE").Value
                    dr("CGST") = .Cells("CGST").Value
                    dr("SGST") = .Cells("SGST").Value
                    dr("IGST") = .Cells("IGST").Value
                    dr("DISC_RATE") = Val(.Cells("DiscRate").Value)
                    ' The discounted price is stored as the plain grid rate. DISC_RATE travels
                    ' alongside it without being applied here.
                    dr("DISC_PRICE") = .Cells("RATE").Value
                    ' Like TAX_RATE, the octroi rate is the row's own, looked up for its product.
                    dr("OCT_RATE") = .Cells("Octroi").Value

                    dr("RATE1") = .Cells("RATE1").Value
                    dr("RATE2") = .Cells("RATE2").Value
                    dr("RATE3") = .Cells("RATE3").Value
                    dr("RATE4") = .Cells("RATE4").Value
                    dr("RATE5") = .Cells("RATE5").Value
                    dr("RATE6") = .Cells("RATE6").Value
                    dr("RATE7") = .Cells("RATE7").Value
                    dr("RATE8") = .Cells("RATE8").Value
                    dr("RATE9") = .Cells("RATE9").Value
                    dr("SCHEME_NO") = .Cells("SCHEME_NO").Value
                    dr("SCHEME_TYPE") = .Cells("SCHEME_TYPE").Value
                    dr("CONV_FACTOR") = .Cells("CONV_FACTOR").Value
                    dt.Rows.Add(dr)
                End With

            Next
            For K As Integer = 0 To dgFreeDetails.RowCount - 1
                With dgFreeDetails.Rows(K)
                    ' The filter matches rows already in the table, including free rows added
                    ' earlier in this same loop. Two free lines for the same product and batch
                    ' therefore also end up merged into one row.
                    dt.DefaultView.RowFilter = "PROD_ID='" & .Cells("FREE_PROD_ID").Value & "' and BATCH_ID = '" & .Cells("FREE_BATCH_ID").Value & "'"
                    ' No existing row for this product and batch: a free-only row is created. Its
                    ' QTY and FREE_QTY are both the allocated quantity.
                    If dt.DefaultView.Count = 0 Then
                        dr = dt.NewRow
                        dr("LOC_ID") = gStrLocCode
                        dr("LOB_ID") = gStrLOBCode
                        dr("ACC_ID") = Me.CmbCustName.SelectedItem.col3
                        dr("DOC_ID") = ""
                        dr("DOC_DATE") = gStrLoginDate
                        dr("PROD_ID") = .Cells("FREE_PROD_ID").Value
                        dr("IS_UCP") = "Y"
                        dr("UCP") = "Y"
                        dr("BATCH_ID") = .Cells("FREE_BATCH_ID").Value
                        dr("QTY") = .Cells("ALLOC_QTY").Value
                        dr("DOC_NO") = 0
                        dr("FREE_QTY") = .Cells("ALLOC_QTY").Value
                        dr("RATE") = .Cells("RATE").Value
                        dr("MRP") = .Cells("MRP").Value

                        dr("NRP") = .Cells("NRP").Value
                        dr("UED") = .Cells("UED").Value
                        dr("TRF") = .Cells("TRF").Value
                        dr("TAX_RATE") = .Cells("TAX_RATE").Value
                        ' The customer's col4 value decides the GST split for free rows. Any value
                        ' other than "O" copies CGST and SGST and zeroes IGST, while "O" keeps
                        ' only IGST. Ordered rows always copy all three cells as they are.
                        If Me.cmbCustCode.SelectedItem.col4 <> "O" Then
                            dr("CGST") = .Cells("CGST").Value
                            dr("SGST") = .Cells("SGST").Value
                            dr("IGST") = 0
                        Else
                            dr("CGST") = 0
                            dr("SGST") = 0
                            dr("IGST") = .Cells("IGST").Value
                        End If
                        dr("DISC_RATE") = 0
                        dr("DISC_PRICE") = .Cells("RATE").Value
                        ' Free rows from the free-goods dialog carry no octroi, so Val gives them 0.
                        dr("OCT_RATE") = Val(.Cells("Octroi").Value)
                        dr("RATE1") = .Cells("RATE1").Value
                        dr("RATE2") = .Cells("RATE2").Value
                        dr("RATE3") = .Cells("RATE3").Value
                        dr("RATE4") = .Cells("RATE4").Value
                        dr("RATE5") = .Cells("RATE5").Value
                        dr("RATE6") = .Cells("RATE6").Value
                        dr("RATE7") = .Cells("RATE7").Value
                        dr("RATE8") = .Cells("RATE8").Value
                        dr("RATE9") = .Cells("RATE9").Value
                        dr("SCHEME_NO") = .Cells("SCHEME_NO").Value
                        dr("SCHEME_TYPE") = .Cells("SCHEME_TYPE").Value
                        dr("CONV_FACTOR") = If(.Cells("CONV_FACTOR").Value, DBNull.Value)
                        dt.Rows.Add(dr)
                    Else
                        ' Merging into an existing row adds the free quantity to both the billed
                        ' quantity and the free quantity. This keeps QTY equal to the ordered
                        ' allocation plus all free allocations.
                        dt.DefaultView(0)("QTY") = dt.DefaultView(0)("QTY") + .Cells("ALLOC_QTY").Value
                        dt.DefaultView(0)("FREE_QTY") = dt.DefaultView(0)("FREE_QTY") + .Cells("ALLOC_QTY").Value
                    End If
                End With
            Next
            ' The filter is cleared so callers reading DefaultView see every row, not just the
            ' last product and batch matched.
            dt.DefaultView.RowFilter = ""
            GetDataSet = objDs
        Catch ex As Exception
            ' The original exception is wrapped with the form's type name and the name of the
            ' failing method. Only the message text is carried over.
            Throw New System.ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        objDs = Nothing

    End Function


    ''' <summary>
    ''' Sends one "CustProd" row to the quick-invoice service, built from location, line of
    ''' business, company, customer, product, the customer's col4 value as TAX_BASE, and its col5
    ''' value as STATE_ID. The returned rates are copied into the tax, GST and octroi boxes, from which
    ''' the grid row being added takes its rates.
    ''' </summary>
    Private Sub GetProdTaxOctroiInfo(ByVal strProd_ID As String)
        Dim objWSLive As New wsQuickInvoice
        Dim objds As New DataSet
        Dim objdsTaxOctroi As New DataSet
        Dim objDt As New DataTable
        Dim drNew As DataRow
        Try

            objDt.TableName = "CustProd"
            objDt.Columns.Add("LOC_ID")
            objDt.Columns.Add("LOB_ID")
            objDt.Columns.Add("COM_ID")
            objDt.Columns.Add("ACC_ID")
            objDt.Columns.Add("PROD_ID")
            objDt.Columns.Add("TAX_BASE")
            objDt.Columns.Add("STATE_ID")
            drNew = objDt.NewRow
            drNew("LOC_ID") = gStrLocCode
            drNew("LOB_ID") = gStrLOBCode
            drNew("COM_ID") = gStrCompCode
            drNew("ACC_ID") = cmbCustCode.SelectedItem.col3
            drNew("PROD_ID") = strProd_ID
            ' TAX_BASE comes from the same col4 value that GetDataSet compares with "O" when
            ' splitting GST on free rows.
            drNew("TAX_BASE") = Me.cmbCustCode.SelectedItem.col4
            drNew("STATE_ID") = CmbCustName.SelectedItem.col5
            objDt.Rows.Add(drNew)
            objds.Tables.Add(objDt)
            ' All boxes are zeroed first. When the service fails or returns no TAX or Octroi row,
            ' the matching boxes read 0 rather than keeping the previous product's rates.
            txtTax.Text = 0
            txtOctroi.Text = 0
            txtCgst.Text = 0
            txtSgst.Text = 0
            txtIgst.Text = 0
            objdsTaxOctroi = objWSLive.GetProdTaxOctroiInfo(objds)

            ' Only the first returned row is used. If the TAX or Octroi table itself is absent,
            ' the access throws and the message is shown in the catch.
            If objdsTaxOctroi.Tables("TAX").Rows.Count > 0 Then
                ' Val turns a non-numeric or null-converted value into 0.
                txtTax.Text = Val(objdsTaxOctroi.Tables("TAX").Rows(0).Item("Tax"))
                txtCgst.Text = Val(objdsTaxOctroi.Tables("TAX").Rows(0).Item("CGST"))
                txtSgst.Text = Val(objdsTaxOctroi.Tables("TAX").Rows(0).Item("SGST"))
                txtIgst.Text = Val(objdsTaxOctroi.Tables("TAX").Rows(0).Item("IGST"))
            End If

            If objdsTaxOctroi.Tables("Octroi").Rows.Count > 0 Then
                ' Unlike the tax values, octroi is assigned without Val, so a non-numeric value is
                ' kept as text in the box.
                txtOctroi.Text = objdsTaxOctroi.Tables("Octroi").Rows(0).Item("Octroi")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWSLive = Nothing
        objDt = Nothing
        objds = Nothing
        objdsTaxOctroi = Nothing
        drNew = Nothing

    End Sub

    ''' <summary>
    ''' Fetches the selected customer's trade discount, then locks the customer combos and enables
    ''' product entry and the Pack button. Products and packs can therefore only be added after a
    ''' customer is fixed. Exit Try on no selection skips straight to the release line below, with
    ''' nothing enabled.
    ''' </summary>
    Private Sub cmdGetCustDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetCustDet.Click
        Dim objWsQuickInvoice As New BusServices.WsPackList.WsPackList
        Try
            If Me.cmbCustCode.SelectedIndex = -1 Then MsgBox("Please select customer") : Exit Try
            ' Val maps a blank or non-numeric service reply to 0.
            Me.txtTradeDisc.Text = Val(objWsQuickInvoice.GetTradeDisc(Me.cmbCustCode.SelectedItem.col3, gStrLocCode, gStrCompCode))
            Me.cmbCustCode.Enabled = False
            Me.CmbCustName.Enabled = False
            Me.cmbProdCode.Enabled = True
            Me.CmbProdName.Enabled = True
            Me.cmdPack.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        objWsQuickInvoice = Nothing

    End Sub
    ''' <summary>
    ''' Runs only while Save is enabled and after the user confirms, with No as the default button.
    ''' A row that belongs to a pack (non-empty COMBI_MAIN_ID) removes every order and free row with
    ''' that pack id. Otherwise only the current row and the free rows tied to its product and batch
    ''' are removed.
    ''' </summary>
    Private Sub cmdDeleteProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteProduct.Click
        Try

            If Me.dgrdOrder.CurrentRow Is Nothing Then Exit Sub
            Dim I, J, K As Integer
            Dim strCombiId, strBatchId, strProdId As String
            If Me.CmdSave.Enabled = True Then
                If MsgBox("Do you want to remove this product for the list. Its associated free/Pack items will also be deleted? ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    strCombiId = Me.dgrdOrder.CurrentRow.Cells("COMBI_MAIN_ID").Value
                    If strCombiId <> "" Then
                        ''remove items from order grid and free details grid
                        For I = Me.dgrdOrder.RowCount - 1 To 0 Step -1
                            With Me.dgrdOrder.Rows(I)
                                If .Cells("COMBI_MAIN_ID").Value = strCombiId Then
                                    Me.dgrdOrder.Rows.RemoveAt(I)
                                End If
                            End With
                        Next
                        For J = Me.dgFreeDetails.RowCount - 1 To 0 Step -1
                            With Me.dgFreeDetails.Rows(J)
                                If .Cells("COMBI_MAIN_ID").Value = strCombiId Then
                                    Me.dgFreeDetails.Rows.RemoveAt(J)
                                End If
                            End With
                        Next
                    Else
                        strProdId = Me.dgrdOrder.CurrentRow.Cells("PROD_ID").Value
                        strBatchId = Me.dgrdOrder.CurrentRow.Cells("BATCH_ID").Value
                        For K = Me.dgFreeDetails.RowCount - 1 To 0 Step -1
                            With Me.dgFreeDetails.Rows(K)
                                ' Free rows are matched on both main product and main batch. Free
                                ' rows of the same product under another batch stay.
                                If .Cells("MAIN_PROD_ID").Value = strProdId And .Cells("MAIN_BATCH_ID").Value = strBatchId Then
                                    Me.dgFreeDetails.Rows.RemoveAt(K)
                                End If
                            End With
                        Next

                        'Updating order Value
                        With dgrdOrder.CurrentRow
                            ' The removed line's value is subtracted from the running order value
                            ' and rounded to 2 places. Example: 250.00 - 4 × 12.5 = 200.00. This
                            ' must run before the row is removed, because it reads the current
                            ' row's cells.
                            Me.txtOrderValue.Text = Math.Round(Val(txtOrderValue.Text) - (Val(.Cells("ALLOC_QTY").Value) * Val(.Cells("RATE").Value)), 2)
                        End With

                        ' Removal comes last: earlier steps read the current row's product, batch,
                        ' quantity and rate.
                        Me.dgrdOrder.Rows.Remove(dgrdOrder.CurrentRow)
                    End If

                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the pack selection dialog. The dialog receives the products already billed, the
    ''' existing main/free pairs, the state id and the customer's type, so it can work with what is
    ''' already on the invoice. A chosen pack is added to the grids only when the dialog reports OK.
    ''' </summary>
    Private Sub cmdPack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPack.Click
        Dim frmPack As New frmQuickInvoiceCombi
        frmPack.mstrStateID = mstrState_ID

        Dim dtBilled As New DataTable
        dtBilled.Columns.Add("PROD_ID")
        For I As Integer = 0 To Me.dgrdOrder.RowCount - 1
            Dim drowNew As DataRow
            With Me.dgrdOrder.Rows(I)
                drowNew = dtBilled.NewRow
                drowNew("PROD_ID") = .Cells("PROD_ID").Value
                dtBilled.Rows.Add(drowNew)
            End With
        Next

        Dim dtFree As New DataTable
        dtFree.Columns.Add("MAIN_PROD_ID")
        dtFree.Columns.Add("FREE_PROD_ID")
        For I As Integer = 0 To Me.dgFreeDetails.RowCount - 1
            Dim drowNew As DataRow
            With Me.dgFreeDetails.Rows(I)
                drowNew = dtFree.NewRow
                drowNew("MAIN_PROD_ID") = .Cells("MAIN_PROD_ID").Value
                drowNew("FREE_PROD_ID") = .Cells("FREE_PROD_ID").Value
                dtFree.Rows.Add(drowNew)
            End With
        Next
        frmPack.mdtBilled = dtBilled
        frmPack.mdtFree = dtFree
        ' The customer row is looked up by the combo's selected index in its source table, so the
        ' index must line up with the table's row order. A cleared selection (-1) would throw
        ' here. The button is enabled only after a customer has been confirmed.
        Dim drow As DataRow = Me.cmbCustCode.SourceDataTable.Rows(Me.cmbCustCode.SelectedIndex)
        frmPack.mstrCustTypeID = drow.Item("CUST_TYPE_ID")
        drow = Nothing
        frmPack.ShowDialog()
        If frmPack.mblOkClicked Then
            ' The pack's item grid and the selected pack code are passed on to fill the order and
            ' free grids.
            AddCombiProductToGrid(frmPack.dgrdPack, frmPack.cmbPackCode.SelectedValue)
        End If
        dtBilled = Nothing
        dtFree = Nothing
        frmPack.Dispose()
        frmPack = Nothing
    End Sub


End Class

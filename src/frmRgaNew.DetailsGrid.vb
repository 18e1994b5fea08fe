Imports VB = Microsoft.VisualBasic
Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adjusts each invoice row in place. It subtracts already recorded return quantities and
    ''' quantities awaiting approval from OUT_QTY, then overwrites the price and tax fields from the
    ''' highest-sequence credit note. All matching is by the invoice's DOC_ID against MAIN_ID.
    ''' dtCTax is not read here.
    ''' </summary>
    Private Sub GetLatestInvStatus(ByRef dtInv As DataTable, _
                               ByVal dtRGA As DataTable, _
                               ByVal dtRGAApproval As DataTable, _
                               ByVal dtCN As DataTable, _
                               ByVal dtRate As DataTable, _
                               ByVal dtCTax As DataTable _
                               )
        ' Any failure, including an empty view indexed at 0, ends up in the Catch below.
        Try
            Dim Obj As New BusServices.WsRGA.WsRGA
            Dim I As Integer
            ' Each step reassigns the DefaultView filter of a shared table. After the loop, those
            ' views stay filtered to the last invoice's DOC_ID, and callers that read them later
            ' see that filter.
            For I = 0 To dtInv.Rows.Count - 1
                ' DOC_ID is put inside single quotes, so the match is a string comparison against
                ' MAIN_ID.
                dtRGA.DefaultView.RowFilter = "MAIN_ID='" & dtInv.Rows(I).Item("DOC_ID") & "'"
                If dtRGA.DefaultView.Count > 0 Then
                    ' Only the first row of the filtered view is used. Paid and free return
                    ' quantities both come off the same OUT_QTY. Example: OUT_QTY 100 with QTY 10
                    ' and FQTY 2 leaves 88.
                    dtInv.Rows(I).Item("OUT_QTY") = Val(dtInv.Rows(I).Item("OUT_QTY")) - Val(dtRGA.DefaultView(0).Item("QTY"))
                    dtInv.Rows(I).Item("OUT_QTY") = Val(dtInv.Rows(I).Item("OUT_QTY")) - Val(dtRGA.DefaultView(0).Item("FQTY"))
                End If

                ' Pending approvals reduce the balance in the same way. Continuing the example,
                ' QTY 5 and FQTY 0 take 88 down to 83, so quantity already in process cannot be
                ' claimed twice.
                dtRGAApproval.DefaultView.RowFilter = "MAIN_ID='" & dtInv.Rows(I).Item("DOC_ID") & "'"
                If dtRGAApproval.DefaultView.Count > 0 Then
                    dtInv.Rows(I).Item("OUT_QTY") = Val(dtInv.Rows(I).Item("OUT_QTY")) - Val(dtRGAApproval.DefaultView(0).Item("QTY"))
                    dtInv.Rows(I).Item("OUT_QTY") = Val(dtInv.Rows(I).Item("OUT_QTY")) - Val(dtRGAApproval.DefaultView(0).Item("FQTY"))
                End If

                ' The sort is set after the filter and before row 0 is read. The row used is
                ' therefore the one with the largest CNDN_SEQ among this invoice's credit notes,
                ' for example 3 out of 1, 2 and 3.
                dtCN.DefaultView.RowFilter = "MAIN_ID='" & dtInv.Rows(I).Item("DOC_ID") & "'"
                dtCN.DefaultView.Sort = "CNDN_SEQ DESC"
                If dtCN.DefaultView.Count > 0 Then
                    ' RATE and DISC_PRICE both take the credit note's PRICE, replacing whatever
                    ' the invoice row held. With no matching credit note, the row keeps its loaded
                    ' values.
                    dtInv.Rows(I).Item("RATE") = Val(dtCN.DefaultView(0).Item("PRICE"))
                    dtInv.Rows(I).Item("DISC_PRICE") = Val(dtCN.DefaultView(0).Item("PRICE"))
                    dtInv.Rows(I).Item("STAX") = Val(dtCN.DefaultView(0).Item("STAX_RATE"))
                End If
            Next

            ' This runs once, after the loop, and throws if the dtRate view has no rows. It uses
            ' the view's current filter, which AddLegacyInvoice may have narrowed to a state.
            txtMfgExpDate.Text = Format(dtRate.DefaultView(0).Item("MFG_DATE"), "MM/yyyy") & " - " & Format(dtRate.DefaultView(0).Item("EXP_DATE"), "MM/yyyy")

        Catch ex As Exception
            ' Only the message, the form's type name and the name of the method that actually
            ' threw are passed on. The original exception is not attached as an inner exception.
            Throw New ApplicationException(ex.Message & vbCrLf & _
                              TypeName(Me) & " : " & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the manufacture and expiry text from dtRate. When the settings allow, it appends
    ''' one placeholder invoice row for the selected customer and product. The row is priced from
    ''' the rate table for the customer's state and customer type, with its quantities and discounts
    ''' set to zero.
    ''' </summary>
    Private Sub AddLegacyInvoice(ByRef dtInv As DataTable, _
                               ByVal dtRate As DataTable, _
                               ByVal dtCTax As DataTable _
                               )
        Try
            Dim Obj As New BusServices.WsRGA.WsRGA

            ' This reads dtRate before the state filter is applied further down. The text can
            ' therefore come from a different row than the MFG_DATE and EXP_DATE stored on the new
            ' row.
            txtMfgExpDate.Text = Format(dtRate.DefaultView(0).Item("MFG_DATE"), "MM/yyyy") & " - " & Format(dtRate.DefaultView(0).Item("EXP_DATE"), "MM/yyyy")

            ' A row is added only when legacy returns are TRUE and at least one of the two LOB
            ' conditions holds. In every other case the method does nothing beyond the text
            ' update.
            If (gstrPacklistAcrossLOB = "FALSE" Or gstrInstitutionRGAAcrossLOB = "TRUE") And gstrAllowLegacyReturn = "TRUE" Then

                Dim dRow As DataRow
                Dim strMsg As String = ""
                ' NewRow takes dtInv's schema, so every column assigned below must exist in the
                ' invoice table.
                dRow = dtInv.NewRow
                ' A null DOC_ID with DOC_NO 0 and USER_DOC_NO "Inv" marks the row as not tied to
                ' any real invoice document.
                dRow.Item("DOC_ID") = System.DBNull.Value
                dRow.Item("DOC_NO") = 0
                dRow.Item("USER_DOC_NO") = "Inv"
                dRow.Item("DOC_DATE") = gStrLoginDate
                ' The division comes from the web service for the selected product. strMsg is
                ' passed in but not examined afterwards.
                dRow.Item("LOB_ID") = Obj.GetProductDivision(gStrCompCode, gStrLocCode, cmbProdName.SelectedValue, strMsg)
                dRow.Item("SEQ_ID") = "00"
                dRow.Item("OUT_QTY") = 0
                dRow.Item("FREE_QTY") = 0

                ' Both lookups below take row 0 of these views. A selected customer or product
                ' that is missing from its table makes that read throw.
                dtCustomer.DefaultView.RowFilter = "ACC_ID='" & cmbCustName.SelectedValue & "'"
                dtProduct.DefaultView.RowFilter = "PROD_ID='" & cmbProdName.SelectedValue & "'"

                ' Any TAX_BASE other than "O" takes the product's OldSalesTax. "O" takes CST_RATE
                ' from the first visible row of dtCTax instead.
                If dtCustomer.DefaultView(0).Item("TAX_BASE") <> "O" Then
                    dRow.Item("TAX_RATE") = dtProduct.DefaultView(0).Item("OldSalesTax")
                Else
                    dRow.Item("TAX_RATE") = dtCTax.DefaultView(0).Item("CST_RATE")
                End If

                dRow.Item("DISC_RATE") = 0

                ' A state-specific rate row and an 'ALL' row both pass this filter. With no sort
                ' applied, whichever comes first in the table wins, and the filter stays on dtRate
                ' after return.
                dtRate.DefaultView.RowFilter = " STATE_ID='" & dtCustomer.DefaultView(0).Item("STATE_ID") & "' or STATE_ID='ALL'"
                ' The column name is built from the customer type. Val turns "02" into 2, giving
                ' "RATE2". Non-numeric text gives 0, giving "RATE0", and a column that does not
                ' exist throws.
                dRow.Item("RATE") = dtRate.DefaultView(0).Item("RATE" & CStr(Val(dtCustomer.DefaultView(0).Item("CUST_TYPE_ID"))))

                ' DISC_PRICE equals RATE because DISC_RATE, SP_DISC and DISC_PER are all zero for
                ' this row.
                dRow.Item("DISC_PRICE") = dtRate.DefaultView(0).Item("RATE" & CStr(Val(dtCustomer.DefaultView(0).Item("CUST_TYPE_ID"))))
                dRow.Item("MRP") = dtRate.DefaultView(0).Item("MRP")
                dRow.Item("BATCH_ITEM") = dtProduct.DefaultView(0).Item("BATCH_ITEM")
                dRow.Item("SP_DISC") = 0
                dRow.Item("DISC_PER") = 0
                dRow.Item("OCT_RATE") = 0
                ' These dates come from the state-filtered rate row, not from the row shown in
                ' txtMfgExpDate.
                dRow.Item("MFG_DATE") = dtRate.DefaultView(0).Item("MFG_DATE")
                dRow.Item("EXP_DATE") = dtRate.DefaultView(0).Item("EXP_DATE")
                ' The row goes to the end of dtInv, after all real invoice rows.
                dtInv.Rows.Add(dRow)
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & _
                              TypeName(Me) & " : " & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid's columns from scratch. Hidden columns carry IDs and working values
    ''' for each row, and three settings switch the discount, carton and reason-related columns on
    ''' or off.
    ''' </summary>
    Private Sub SetdgrdDetails()
        Try
            Dim i As Integer = 0
            ' Clearing first lets repeated calls rebuild the layout instead of duplicating it. Any
            ' rows already in the grid lose their cells along with the columns.
            dgrdDetails.Columns.Clear()
            With dgrdDetails
                .RowHeadersWidth = 20
                ' Each column is inserted at i, and i then increases, so the order in this method
                ' is the left-to-right grid order. Name is the key used to reach cells and
                ' columns, so names must stay unique.
                Dim dgPRODID As New DataGridViewTextBoxColumn()
                ' Hidden ID columns like this one hold keys needed to save a line without showing
                ' them.
                dgPRODID.Visible = False
                dgPRODID.Name = "PROD_ID"
                .Columns.Insert(i, dgPRODID)
                i += 1

                Dim dgPCode As New DataGridViewTextBoxColumn()
                dgPCode.HeaderText = "Product Code"
                dgPCode.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgPCode.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgPCode.SortMode = DataGridViewColumnSortMode.NotSortable
                dgPCode.Width = 80
                dgPCode.Name = "PROD_CODE"
                .Columns.Insert(i, dgPCode)
                i += 1

                Dim dgPName As New DataGridViewTextBoxColumn()
                dgPName.HeaderText = "Product Name"
                dgPName.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgPName.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgPName.SortMode = DataGridViewColumnSortMode.NotSortable
                dgPName.Width = 120
                dgPName.Name = "PROD_NAME"
                .Columns.Insert(i, dgPName)
                i += 1

                Dim dgUCP As New DataGridViewTextBoxColumn()
                dgUCP.Visible = False
                dgUCP.Name = "UCP"
                .Columns.Insert(i, dgUCP)
                i += 1

                ' The visible division name is set explicitly to visible, while its ID sits in the
                ' hidden LOB_ID column further on.
                Dim dgLobN As New DataGridViewTextBoxColumn()
                dgLobN.Visible = True
                dgLobN.Name = "LOB_NAME"
                dgLobN.HeaderText = "Team"
                dgLobN.Width = 90
                .Columns.Insert(i, dgLobN)
                i += 1

                Dim dgBItem As New DataGridViewTextBoxColumn()
                dgBItem.Visible = False
                dgBItem.Name = "BATCH_ITEM"
                .Columns.Insert(i, dgBItem)
                i += 1

                ' This column is never shown; it only carries a per-row value for code that reads
                ' the row.
                Dim dgNearExp As New DataGridViewTextBoxColumn()
                dgNearExp.Visible = False
                dgNearExp.Name = "NearExpMonths"
                .Columns.Insert(i, dgNearExp)
                i += 1

                Dim dgBatchId As New DataGridViewTextBoxColumn()
                dgBatchId.HeaderText = "Batch"
                dgBatchId.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgBatchId.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgBatchId.SortMode = DataGridViewColumnSortMode.NotSortable
                dgBatchId.Width = 85
                dgBatchId.Name = "BATCH_ID"
                .Columns.Insert(i, dgBatchId)
                i += 1

                Dim dgMfgDt As New DataGridViewTextBoxColumn()
                dgMfgDt.HeaderText = "Mfg Date"
                dgMfgDt.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgMfgDt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgMfgDt.SortMode = DataGridViewColumnSortMode.NotSortable
                dgMfgDt.Width = 70
                dgMfgDt.Name = "MFG_DATE"
                .Columns.Insert(i, dgMfgDt)
                i += 1

                Dim dgExpDt As New DataGridViewTextBoxColumn()
                dgExpDt.HeaderText = "Exp Date"
                dgExpDt.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgExpDt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgExpDt.SortMode = DataGridViewColumnSortMode.NotSortable
                dgExpDt.Width = 70
                dgExpDt.Name = "EXP_DATE"
                .Columns.Insert(i, dgExpDt)
                i += 1

                Dim dgInvId As New DataGridViewTextBoxColumn()
                dgInvId.Visible = False
                dgInvId.Name = "INV_ID"
                .Columns.Insert(i, dgInvId)
                i += 1

                Dim dgInvNo As New DataGridViewTextBoxColumn()
                dgInvNo.HeaderText = "Invoice No"
                dgInvNo.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgInvNo.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgInvNo.SortMode = DataGridViewColumnSortMode.NotSortable
                dgInvNo.Width = 90
                dgInvNo.Name = "INV_NO"
                .Columns.Insert(i, dgInvNo)
                i += 1

                Dim dgInvDt As New DataGridViewTextBoxColumn()
                dgInvDt.HeaderText = "Invoice Date"
                dgInvDt.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgInvDt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgInvDt.SortMode = DataGridViewColumnSortMode.NotSortable
                dgInvDt.Width = 70
                dgInvDt.Name = "INV_DATE"
                .Columns.Insert(i, dgInvDt)
                i += 1

                Dim dgMainSeq As New DataGridViewTextBoxColumn()
                dgMainSeq.Visible = False
                dgMainSeq.Name = "MAIN_SEQ"
                .Columns.Insert(i, dgMainSeq)
                i += 1

                Dim dgSeqId As New DataGridViewTextBoxColumn()
                dgSeqId.Visible = False
                dgSeqId.Name = "SEQ_ID"
                .Columns.Insert(i, dgSeqId)
                i += 1


                Dim dgLOBId As New DataGridViewTextBoxColumn()
                dgLOBId.Visible = False
                dgLOBId.Name = "LOB_ID"
                .Columns.Insert(i, dgLOBId)
                i += 1

                Dim dgPrdLOBId As New DataGridViewTextBoxColumn()
                dgPrdLOBId.Visible = False
                dgPrdLOBId.Name = "PROD_LOB_ID"
                .Columns.Insert(i, dgPrdLOBId)
                i += 1

                ' Invoice quantities and the return quantities after them are right-aligned
                ' numeric columns of equal width.
                Dim dgInvQty As New DataGridViewTextBoxColumn()
                dgInvQty.HeaderText = "Inv Qty"
                dgInvQty.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgInvQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgInvQty.SortMode = DataGridViewColumnSortMode.NotSortable
                dgInvQty.Width = 55
                dgInvQty.Name = "INV_QTY"
                .Columns.Insert(i, dgInvQty)
                i += 1

                Dim dgFreeQty As New DataGridViewTextBoxColumn()
                dgFreeQty.HeaderText = "Inv Free"
                dgFreeQty.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgFreeQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgFreeQty.SortMode = DataGridViewColumnSortMode.NotSortable
                dgFreeQty.Width = 55
                dgFreeQty.Name = "INV_FQTY"
                .Columns.Insert(i, dgFreeQty)
                i += 1


                Dim dgRetQty As New DataGridViewTextBoxColumn()
                dgRetQty.HeaderText = "Ret Qty"
                dgRetQty.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgRetQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgRetQty.SortMode = DataGridViewColumnSortMode.NotSortable
                dgRetQty.Width = 55
                dgRetQty.Name = "RET_QTY"
                .Columns.Insert(i, dgRetQty)
                i += 1

                Dim dgRetFQty As New DataGridViewTextBoxColumn()
                dgRetFQty.HeaderText = "Ret Free"
                dgRetFQty.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgRetFQty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgRetFQty.SortMode = DataGridViewColumnSortMode.NotSortable
                dgRetFQty.Width = 55
                dgRetFQty.Name = "RET_FQTY"
                .Columns.Insert(i, dgRetFQty)
                i += 1

                Dim dgMrp As New DataGridViewTextBoxColumn()
                dgMrp.HeaderText = "Mrp"
                dgMrp.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgMrp.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgMrp.SortMode = DataGridViewColumnSortMode.NotSortable
                dgMrp.Width = 60
                dgMrp.Name = "MRP"
                .Columns.Insert(i, dgMrp)
                i += 1

                ' PRICE is visible, while RATE and DISC_RATE after it stay hidden as working
                ' values.
                Dim dgPrice As New DataGridViewTextBoxColumn()
                dgPrice.HeaderText = "Price"
                dgPrice.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgPrice.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgPrice.SortMode = DataGridViewColumnSortMode.NotSortable
                dgPrice.Width = 60
                dgPrice.Name = "PRICE"
                .Columns.Insert(i, dgPrice)
                i += 1

                Dim dgRate As New DataGridViewTextBoxColumn()
                dgRate.HeaderText = "Rate"
                dgRate.Visible = False
                dgRate.Name = "RATE"
                .Columns.Insert(i, dgRate)
                i += 1

                Dim dgDISCRATE As New DataGridViewTextBoxColumn()
                dgDISCRATE.HeaderText = "DISC_RATE"
                dgDISCRATE.Visible = False
                dgDISCRATE.Name = "DISC_RATE"
                .Columns.Insert(i, dgDISCRATE)
                i += 1

                Dim dgtax As New DataGridViewTextBoxColumn()
                dgtax.HeaderText = "Tax %"
                dgtax.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgtax.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgtax.SortMode = DataGridViewColumnSortMode.NotSortable
                dgtax.Width = 60
                dgtax.Name = "STAX"
                .Columns.Insert(i, dgtax)
                i += 1

                ''For Sp Cash discount and Tax calculation inclusive additional Cost in RGA Form Product details
                Dim dgCASH_DISC As New DataGridViewTextBoxColumn()
                ' The header text and width of these two columns are left at their defaults.
                ' Whether they show at all is decided after OCT_RATE is inserted.
                dgCASH_DISC.Name = "CASH_DISC"
                .Columns.Insert(i, dgCASH_DISC)
                i += 1

                Dim dgSP_DISC As New DataGridViewTextBoxColumn()
                dgSP_DISC.Name = "SP_DISC"
                .Columns.Insert(i, dgSP_DISC)
                i += 1


                ' OCT_RATE is always hidden, whatever the settings say.
                Dim dgOCT_RATE As New DataGridViewTextBoxColumn() ''For Rate Calculation in Product Details
                dgOCT_RATE.Name = "OCT_RATE"
                dgOCT_RATE.Visible = False
                .Columns.Insert(i, dgOCT_RATE)
                i += 1


                ' The two discount columns get a width of 50 only when shown. Any value other than
                ' exactly "TRUE" hides both.
                If gstrSpCashDiscountInRGA = "TRUE" Then
                    dgCASH_DISC.Visible = True
                    dgSP_DISC.Visible = True
                    dgCASH_DISC.Width = 50
                    dgSP_DISC.Width = 50
                Else
                    dgCASH_DISC.Visible = False
                    dgSP_DISC.Visible = False
                End If

                Dim dgValue As New DataGridViewTextBoxColumn()
                dgValue.HeaderText = "Value"
                dgValue.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgValue.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgValue.SortMode = DataGridViewColumnSortMode.NotSortable
                dgValue.Width = 60
                dgValue.Name = "VALUE"
                .Columns.Insert(i, dgValue)
                i += 1

                ' The carton reference and carton count get no width here; the setting check after
                ' them decides it.
                Dim dgRef_no As New DataGridViewTextBoxColumn()
                dgRef_no.HeaderText = "C.Ref No."
                dgRef_no.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgRef_no.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgRef_no.SortMode = DataGridViewColumnSortMode.NotSortable
                dgRef_no.Name = "C_REF_NO"
                .Columns.Insert(i, dgRef_no)
                i += 1


                Dim dgC_no As New DataGridViewTextBoxColumn()
                dgC_no.HeaderText = "No.Of Cartons"
                dgC_no.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dgC_no.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dgC_no.SortMode = DataGridViewColumnSortMode.NotSortable
                dgC_no.Name = "C_NO"
                .Columns.Insert(i, dgC_no)
                i += 1
                ' UCase lets "true" or "True" enable carton columns, unlike the other flags. The
                ' name lookups only work because both columns have already been inserted.
                If UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                    .Columns.Item("C_REF_NO").Width = 60
                    .Columns.Item("C_NO").Width = 60
                Else
                    .Columns.Item("C_REF_NO").Visible = False
                    .Columns.Item("C_NO").Visible = False
                End If
                ' The reason is kept three ways: a hidden ID, a hidden combo, and a visible text
                ' column.
                Dim dgReasonId As New DataGridViewTextBoxColumn()
                dgReasonId.Visible = False
                dgReasonId.Name = "REASON_ID"
                .Columns.Insert(i, dgReasonId)
                i += 1


                Dim dgReasonName As New DataGridViewComboBoxColumn
                dgReasonName.Visible = False
                dgReasonName.Name = "REASON_ID_COMBO"
                dgReasonName.HeaderText = "Reason"
                ' With an empty dtReason, the combo column is inserted without any data source.
                If dtReason.Rows.Count > 0 Then
                    dgReasonName.DataSource = dtReason
                    dgReasonName.DisplayMember = "Reason_Name"
                    dgReasonName.ValueMember = "Reason_ID"
                End If
                .Columns.Insert(i, dgReasonName)
                i += 1

                ' This visible text column is named "Reason", different from the combo's
                ' REASON_ID_COMBO, so lookups by name reach the text column.
                Dim dgReason As New DataGridViewTextBoxColumn()
                dgReason.HeaderText = "Reason"
                dgReason.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgReason.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                dgReason.SortMode = DataGridViewColumnSortMode.NotSortable
                dgReason.Width = 90
                dgReason.Name = "Reason"
                .Columns.Insert(i, dgReason)
                i += 1

                ' This combo column is hidden and gets no items or data source here.
                Dim dgupdtStock As New DataGridViewComboBoxColumn()
                dgupdtStock.HeaderText = "Updt Stock"
                dgupdtStock.Visible = False
                dgupdtStock.Name = "UpdateStock"
                .Columns.Insert(i, dgupdtStock)
                i += 1
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & _
                              TypeName(Me) & " : " & ex.TargetSite.Name)
        End Try
    End Sub

End Class

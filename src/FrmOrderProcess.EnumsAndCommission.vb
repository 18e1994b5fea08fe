Imports System.Web.Services.Protocols
Imports BusServices.WsCommissionLink
Imports BusServices.WsTrial
Imports System.text
Imports System.text.regularexpressions

Imports System.ComponentModel
Imports Microsoft.Reporting.WinForms


Partial Public Class FrmOrderProcess
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column indexes into FgrInvoice. Only the first member has an explicit value, and each later
    ''' one is one more than the one before, as the trailing comments record. Inserting a member
    ''' therefore shifts every column after it.
    ''' </summary>
    Private Enum EnumOrdProc

        InvStn_DocId = 0
        Inv_StnNo			' 1
        InvStn_Date			' 2
        cust_Loc_no			' 3
        Cust_Loc_Name		' 4
        cust_Loc_code		' 5
        InvStn_Value		' 6
        Due_Date            ' 7
        OrdNo				' 8
        ordId               ' 9
        LrNo				' 10
        LrDate				' 11
        Shipper				' 12
        Transport			' 13
        Transport_Id		' 14
        PrevTransport_ID	' 15
        Freight				' 16
        PrevFreight			' 17
        CasDiscPer			' 18
        CashDisc 			' 19
        PrevCashDisc 		' 20
        RoadPermit 			' 21
        VehicleNo			' 22 
        Bank_AC				' 23
        BankName			' 24
        BranchName 			' 25  
        Insurance_flag		' 26
        InsuranceText    	' 27
        Remark   			' 28
        BankDtl_Btn   		' 29
        Reverse_Btn   		' 30
        IsSaveFlag          ' 31
        TaxDisc             ' 32
        PrevTaxDisc         ' 33
        PrintYesNo          ' 34
        IssueDate           ' 35
        DispatchDate        ' 36
        ProductValue        ' 37
        PaymentMode         ' 38
        PrevShipper         ' 39
        InvOutstandingValue ' 40
        LastColumn          ' 41

    End Enum

    ' FgrInvoice columns by the names the grid-control and text-file code use (EnumOrdProc's positions).
    Private Enum Col
        DocId = 0
        InvoiceNo = 1
        LrNo = 10
        LrDate = 11
        Shipper = 12
        Transport = 13
        Freight = 16
        CashDiscountPer = 18
        CashDiscount = 19
        RoadPermitNo = 21
        Vehicle_No = 22
        CSTDiscount = 32
        ChkTag = 34
    End Enum

    ' GrdProductDetails columns by the names the shipper code uses (EnumProductDetails' positions).
    Private Enum PCol
        DocID = 1
        ProdID = 2
        SageID = 7
        Shippers = 13
    End Enum

    Private Enum EnumProductDetails

        FirstCol = 0
        Doc_id
        ProdId
        ProdCode
        ProdName
        UOM
        Team
        BatchNo
        MfgDate
        ExpDate
        BilledWty
        FreeQty
        Rate
        ShipperNo
        LastColumn

    End Enum

    Private Enum EnumTaxDetails

        FirstCol = 0
        Ele_Name
        Perc
        Value
        Effect
        LastColumn

    End Enum

    Private Enum EnumAdjustmentDetails

        FirstCol = 0
        AdjBy
        DocNo
        DocDate
        Amount
        LastColumn

    End Enum

    ''' <summary>
    ''' Binds the agent and commission type combos to the "Agent" and "CommissionType" tables of the
    ''' given set. SelectedIndex -1 leaves both blank, so until an agent is picked its SelectedValue
    ''' is Nothing, and CStr then gives an empty id to GetOrderList.
    ''' </summary>
    Public Sub Fillcombo(ByVal dsdata As DataSet)
        cmbPartyName.DataSource = dsdata.Tables("Agent")
        cmbPartyName.DisplayMember = "ACC_NAME"
        cmbPartyName.ValueMember = "ACC_ID"
        cmbPartyName.SelectedIndex = -1

        cmbCommissionType.DataSource = dsdata.Tables("CommissionType")
        cmbCommissionType.DisplayMember = "CommissionType_Name"
        cmbCommissionType.ValueMember = "CommissionType_ID"
        cmbCommissionType.SelectedIndex = -1
    End Sub


    ''' <summary>
    ''' Sends the invoices ticked in FgrInvoice and the selected agent to the link service, then
    ''' binds the returned order lines and invoice lines to the two grids.
    ''' </summary>
    Private Sub CmdCommissionView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCommissionView.Click
        Try

            Dim i As Integer
            Dim clsComm As BusServices.WsCommissionLink.WsCommissionLink
            Dim strid As String
            Dim strProdid As String
            clsComm = New BusServices.WsCommissionLink.WsCommissionLink
            strid = ""
            strProdid = ""
            ' Row 0 is the fixed header row, so the scan starts at 1.
            For i = 1 To FgrInvoice.Rows - 1
                If FgrInvoice.TextMatrix(i, EnumOrdProc.PrintYesNo) = "Y" Then
                    ' Each ticked invoice appends a leading comma and its doc id in single quotes.
                    strid = strid & ",'" & FgrInvoice.TextMatrix(i, EnumOrdProc.InvStn_DocId) & "'"
                    strProdid = strProdid & "," & FgrInvoice.TextMatrix(i, EnumOrdProc.InvStn_DocId) & ""
                End If
            Next
            ' Mid from position 2 drops the first comma, then the list is wrapped in brackets.
            ' Ticked ids 101 and 102 give ",'101','102'", then "'101','102'", then
            ' "('101','102')". With nothing ticked the result is "()".
            strid = Mid(strid, 2, Len(strid))
            strProdid = Mid(strProdid, 2, Len(strProdid))
            strid = "(" & strid & ")"


            ' The service returns the agent's order lines and the invoice lines for the bracketed
            ' id list, as tables "Order" and "Invoice".
            dstdata = clsComm.GetOrderList(CStr(cmbPartyName.SelectedValue), strid)
            ' Save is enabled only when order lines come back. If none do, the order grid keeps
            ' its previous binding.
            If dstdata.Tables("Order").Rows.Count > 0 Then
                dgrdOrderList.DataSource = dstdata.Tables("Order")
                SetOrderList()
                CmdCommissionSave.Enabled = True
            End If

            If dstdata.Tables("Invoice").Rows.Count > 0 Then
                dgrdInvoice.DataSource = dstdata.Tables("Invoice")
                SetInvoiceList()
            End If


        Catch ex As Exception
            ' Any failure ends here as a message box, including a column missing from the returned
            ' tables while the grids are laid out.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Lays out the order grid. Column names must match the service's "Order" table.
    ''' </summary>
    Private Sub SetOrderList()
        With dgrdOrderList

            .RowHeadersWidth = 20

            .Columns("ORDERBDS_ID").Visible = False
            .Columns("ORDERBDSDETAILS_ID").Visible = False
            .Columns("ORDER_NO").HeaderText = "Order No"
            .Columns("ORDER_NO").Width = 60
            .Columns("ORDER_NO").ReadOnly = True

            .Columns("ORDER_DATE").HeaderText = "Order Date"
            .Columns("ORDER_DATE").Width = 70
            .Columns("ORDER_DATE").DefaultCellStyle.Format = "dd/MM/yyyy"


            .Columns("PROD_ID").Visible = False
            .Columns("PROD_CODE").HeaderText = "Product Code"
            .Columns("PROD_CODE").Width = 60
            .Columns("PROD_NAME").HeaderText = "Product Name"
            .Columns("PROD_NAME").Width = 150
            .Columns("PROD_NAME").ReadOnly = True


            .Columns("QTY").HeaderText = "Order Qty"
            .Columns("QTY").Width = 70
            .Columns("QTY").ReadOnly = True
            .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Read-only because the value is written only by dgrdOrderList_CellEndEdit, from the
            ' invoice quantities.
            .Columns("Allocated_Qty").HeaderText = "Allocate Qty"
            .Columns("Allocated_Qty").Width = 70
            .Columns("Allocated_Qty").ReadOnly = True
            .Columns("Allocated_Qty").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Allocated_Qty").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' CHK stays editable. Ending its edit runs the allocation in
            ' dgrdOrderList_CellEndEdit, and the save keeps only the rows where CHK is true.
            .Columns("CHK").HeaderText = "Select Product"
            .Columns("CHK").Width = 50

            .Columns("CommissionType").HeaderText = "Commission Type"
            .Columns("CommissionType").Width = 50
            .Columns("CommissionType").ReadOnly = True


        End With
        ' Rows can't be added or deleted here, so the grid shows exactly the rows the service
        ' returned.
        dgrdOrderList.AllowUserToAddRows = False
        dgrdOrderList.AllowUserToDeleteRows = False
    End Sub

    ''' <summary>
    ''' Lays out the invoice grid as fully read-only. DOC_ID and Prod_id are hidden, but PROD_ID is
    ''' still read by the allocation and validation code.
    ''' </summary>
    Private Sub SetInvoiceList()
        With dgrdInvoice

            .RowHeadersWidth = 20

            .Columns("DOC_ID").Visible = False
            .Columns("Prod_id").Visible = False
            .Columns("User_Doc_no").HeaderText = "Invoice No"
            .Columns("User_Doc_no").Width = 70
            .Columns("User_Doc_no").ReadOnly = True


            .Columns("Doc_Date").HeaderText = "Invoice Date"
            .Columns("Doc_Date").Width = 70
            .Columns("Doc_Date").ReadOnly = True

            .Columns("Prod_Code").HeaderText = "Product Code"
            .Columns("Prod_Code").Width = 70
            .Columns("Prod_Code").ReadOnly = True

            .Columns("Prod_name").HeaderText = "Product Name"
            .Columns("Prod_name").Width = 150
            .Columns("Prod_name").ReadOnly = True

            .Columns("QTY").HeaderText = "Invoice Qty"
            .Columns("QTY").ReadOnly = True
            .Columns("QTY").Width = 60

            .Columns("QTY").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("QTY").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        dgrdInvoice.AllowUserToAddRows = False
        dgrdInvoice.AllowUserToDeleteRows = False
    End Sub

    ''' <summary>
    ''' Builds a set of two tables, the ticked order lines and all invoice lines, and asks the
    ''' service to link them once the user confirms.
    ''' </summary>
    Private Sub CmdCommissionSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCommissionSave.Click
        Try

            Dim ds As New DataSet
            Dim dtinvnew As New DataTable
            Dim dtNew As New DataTable
            Dim dtMainData As DataTable
            Dim strvalue As String
            Dim clsComm As BusServices.WsCommissionLink.WsCommissionLink
            ' Copies are used because a DataTable can belong to only one DataSet, and the
            ' originals already belong to dstdata. Filtering the copy also leaves the grid's own
            ' view untouched.
            dtinvnew = CType(dgrdOrderList.DataSource, DataTable).Copy
            clsComm = New BusServices.WsCommissionLink.WsCommissionLink

            dtinvnew.DefaultView.RowFilter = "CHK = TRUE"
            ' ToTable materialises only the rows that pass the CHK filter.
            dtNew = dtinvnew.DefaultView.ToTable().Copy
            dtMainData = CType(dgrdInvoice.DataSource, DataTable).Copy

            dtinvnew.AcceptChanges()
            ds.Tables.Add(dtNew)
            ds.Tables.Add(dtMainData)

            Select Case MsgBox("Do you wish to Link product..?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message")
                Case vbYes
                    'Day62-If one or more party not not assign in order bdss then alerts msg display.
                    If Not ValidateDetails() Then
                        Exit Sub
                    End If
                    ' The reply is a message string. The form is cleared only when it contains
                    ' "Link Successfully."; otherwise the grids stay as they are.
                    strvalue = clsComm.cmdOk_Click(ds, CStr(cmbPartyName.SelectedValue), dtLinkDate.Value, StrInvNo, strUserInvNo, dtInvDate)
                    MsgBox(strvalue, MsgBoxStyle.Information, "Message")

                    If strvalue.Contains("Link Successfully.") Then
                        Clearform()
                    End If
                Case vbNo
                    Exit Sub
            End Select

            ' Returns to the invoice tab: tpInvoice is added back, then the product and commission
            ' pages are removed.
            tabOrderProcess.TabPages.Add(tpInvoice)
            tabOrderProcess.SelectedTab = tpInvoice
            tabOrderProcess.TabPages.Remove(tpProduct)
            tabOrderProcess.TabPages.Remove(TabCommission)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    'Day62-If one or more party not not assign in order bdss then alerts msg display.
    Private Function ValidateDetails() As Boolean
        ' Checks every invoice line against all order lines, ticked or not, by PROD_ID. Each
        ' unmatched line shows its own message, so a product on three invoice lines with no order
        ' gives three messages. An empty invoice table returns True.
        Dim blReturn As Boolean = True
        For Index As Integer = 0 To dstdata.Tables("Invoice").Rows.Count - 1
            Dim blexists As Boolean = False
            For Index1 As Integer = 0 To dstdata.Tables("Order").Rows.Count - 1
                If dstdata.Tables("Invoice").Rows(Index)("PROD_ID") = dstdata.Tables("Order").Rows(Index1)("PROD_ID") Then
                    blexists = True
                End If
            Next
            If Not blexists Then
                MsgBox("Invoice Product are not Exists in Order BDSS Entry.", MsgBoxStyle.Information, "Message")
                blReturn = False
            End If
        Next
        Return blReturn
    End Function

    ''' <summary>
    ''' Blanks the combos and unbinds both grids. dstdata keeps the last result until the next view.
    ''' </summary>
    Private Sub Clearform()
        cmbCommissionType.Text = ""
        cmbPartyName.Text = ""
        dgrdOrderList.DataSource = Nothing
        dgrdInvoice.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Runs when a cell edit ends in the order grid. It sets the current row's Allocated_Qty from
    ''' the invoiced total for its product, capped by what was ordered.
    ''' </summary>
    Private Sub dgrdOrderList_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOrderList.CellEndEdit
        Try
            Dim dtChkProdGrid As DataTable
            Dim dblInvProdQty As Double
            Dim objComm As BusServices.WsCommissionLink.WsCommissionLink
            Dim dblAllProduct As Double
            Dim dblProductQty As Double
            Dim dblAllocatedQuy As Double
            Dim dblChkAllocatedQty As Double
            Dim dvInvoice As DataView

            objComm = New BusServices.WsCommissionLink.WsCommissionLink
            dtChkProdGrid = New DataTable

            ' When CHK does not equal "TRUE", the row's allocation is reset to 0 instead.
            If dgrdOrderList.CurrentRow.Cells("CHK").Value = "TRUE" Then
                For i As Integer = 0 To dgrdInvoice.RowCount - 1
                    dgrdOrderList.DataSource.AcceptChanges()
                    ' dtChkProdGrid is the grid's bound table itself, not a copy, so sums over it
                    ' include the value just written to the current row.
                    dtChkProdGrid = CType(dgrdOrderList.DataSource, DataTable)

                    'Day62-In invoice and order have same product then allocated qty second time value does not change.
                    For Each dgrow As DataGridViewRow In dgrdInvoice.Rows
                        If dgrdOrderList.CurrentRow.Cells("PROD_ID").Value = dgrow.Cells("PROD_ID").Value Then
                            ' A view of its own: filtering the grid's default view would change the rows walked here.
                            dvInvoice = New DataView(dstdata.Tables("Invoice"), "PROD_ID='" & dgrdOrderList.CurrentRow.Cells("PROD_ID").Value & "'", "", DataViewRowState.CurrentRows)
                            If dvInvoice.Count > 0 Then
                                ' Allocated_Qty starts as the sum of QTY over every invoice line
                                ' for the product.
                                dblInvProdQty = dstdata.Tables("Invoice").Compute("Sum(QTY)", "[PROD_ID]='" & dgrdOrderList.CurrentRow.Cells("PROD_ID").Value & "'")
                                dgrdOrderList.CurrentRow.Cells("Allocated_Qty").Value = dblInvProdQty
                            End If
                        End If
                    Next

                    For Each dgrow As DataGridViewRow In dgrdInvoice.Rows
                        If dgrdOrderList.CurrentRow.Cells("PROD_ID").Value = dgrow.Cells("PROD_ID").Value Then
                            dblInvProdQty = dstdata.Tables("Invoice").Compute("Sum(QTY)", "[PROD_ID]='" & dgrdOrderList.CurrentRow.Cells("PROD_ID").Value & "'")
                            ' Allocated quantities are summed over all order rows for the product,
                            ' so other rows' allocations count against the invoiced total. The
                            ' ordered quantity is the current row's own.
                            dblAllocatedQuy = dtChkProdGrid.Compute("Sum(Allocated_qty)", "[PROD_ID]='" & dgrdOrderList.CurrentRow.Cells("PROD_ID").Value & "'")
                            dblChkAllocatedQty = CDbl(dgrdOrderList.CurrentRow.Cells("QTY").Value)
                            ' Worked case: invoice lines of 4 and 6 give 10. A single order row
                            ' with qty 8 is first allocated 10, which is not over 10, and its
                            ' ordered 8 is below 10, so it becomes 8. If a second order row for
                            ' the product is then ticked, it first gets 10. The allocated sum of
                            ' 18 then exceeds 10, so that row is set to 0 and unticked.
                            If dblAllocatedQuy > dblInvProdQty Then
                                dgrdOrderList.CurrentRow.Cells("Allocated_qty").Value = 0
                                dgrdOrderList.CurrentRow.Cells("chk").Value = False
                            ElseIf dblChkAllocatedQty < dblInvProdQty Then
                                dgrdOrderList.CurrentRow.Cells("Allocated_qty").Value = dblChkAllocatedQty
                            End If
                        End If
                    Next

                    dgrdOrderList.DataSource.AcceptChanges()
                    ' Clears both filters so the invoice grid again shows every line.
                    dstdata.Tables("order").DefaultView.RowFilter = ""
                    dstdata.Tables("Invoice").DefaultView.RowFilter = ""
                Next
            Else
                dgrdOrderList.CurrentRow.Cells("Allocated_QTY").Value = 0
            End If

            ' Commits pending row edits in the bound order table.
            dgrdOrderList.DataSource.AcceptChanges()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns to the invoice tab and clears the commission page.
    ''' </summary>
    Private Sub cmdCommissionClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCommissionClose.Click
        tabOrderProcess.TabPages.Add(tpInvoice)
        tabOrderProcess.SelectedTab = tpInvoice
        tabOrderProcess.TabPages.Remove(tpProduct)
        tabOrderProcess.TabPages.Remove(TabCommission)

        Clearform()
    End Sub

    Private Sub CmdCommissionClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCommissionClear.Click
        Clearform()
    End Sub

    ''' <summary>
    ''' Copies the text into the VehicleNo column of FgrInvoice's current row on every change.
    ''' </summary>
    Private Sub txtVehicleNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVehicleNo.TextChanged
        FgrInvoice.TextMatrix(FgrInvoice.Row, EnumOrdProc.VehicleNo) = TxtVehicleNo.Text
    End Sub

End Class

Public Class FrmCommissionLink
    ''' <summary>
    ''' Public field. In this class it is read only by cmdView_Click, which passes it unchanged to
    ''' GetOrderList along with the selected agent's ACC_ID.
    ''' </summary>
    Public strDOCID As String
    ''' <summary>
    ''' Holds the dataset from the latest View. CellEndEdit sums allocated quantities from its Order
    ''' table, and that table is also the order grid's data source.
    ''' </summary>
    Dim dstdata As New DataSet

    Private Sub FrmCommissionLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim wstroder As New BusServices.WsCommissionLink.WsCommissionLink()
            Dim dstloadom As New DataSet
            ' The service returns one dataset, and Fillcombo expects it to contain tables named
            ' "Agent" and "CommissionType".
            dstloadom = wstroder.FrmCommissionLink_Load()
            Fillcombo(dstloadom)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The parameter has the same name as the form field and hides it, so calling this never
    ''' changes the dataset that CellEndEdit reads.
    ''' </summary>
    Public Sub Fillcombo(ByVal dstdata As DataSet)
        cmbPartyName.DataSource = dstdata.Tables("Agent")
        cmbPartyName.DisplayMember = "ACC_NAME"
        cmbPartyName.ValueMember = "ACC_ID"
        ' Setting the index to -1 leaves both boxes blank after binding, so nothing is selected
        ' until the user picks an agent and a type.
        cmbPartyName.SelectedIndex = -1

        cmbCommissionType.DataSource = dstdata.Tables("CommissionType")
        cmbCommissionType.DisplayMember = "Description"
        cmbCommissionType.ValueMember = "CommissionType"
        cmbCommissionType.SelectedIndex = -1
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            Dim wstcommisionlink As New BusServices.WsCommissionLink.WsCommissionLink()
            ' Each View replaces the whole dataset. If no agent is chosen, SelectedValue is
            ' Nothing and that is what the service receives.
            dstdata = wstcommisionlink.GetOrderList(cmbPartyName.SelectedValue, strDOCID)
            ' The order grid is unbound when its table is empty; the invoice grid is rebound
            ' only when its table has rows, so an empty result leaves its previous binding.
            If dstdata.Tables("Order").Rows.Count > 0 Then
                dgrdOrderList.DataSource = dstdata.Tables("Order")
                With dgrdOrderList
                    ' Hidden id columns stay in the bound table, so the copy made in cmdOk_Click
                    ' still carries them.
                    .Columns("DOC_ID").Visible = False
                    .Columns("ORDERBDS_ID").Visible = False
                    .Columns("ORDERBDSDETAILS_ID").Visible = False
                    .Columns("ORDER_NO").HeaderText = "Order No"
                    .Columns("ORDER_NO").Width = 100
                    .Columns("ORDER_NO").ReadOnly = True
                    .Columns("ORDER_DATE").HeaderText = "Order Date"
                    .Columns("ORDER_DATE").Width = 100
                    .Columns("ORDER_DATE").ReadOnly = True
                    .Columns("PROD_ID").Visible = False
                    .Columns("PROD_CODE").HeaderText = "Product Code"
                    .Columns("PROD_CODE").Width = 200
                    .Columns("PROD_NAME").HeaderText = "Product Name"
                    .Columns("PROD_NAME").Width = 200
                    .Columns("PROD_NAME").ReadOnly = True
                    .Columns("QTY").HeaderText = "Order Qty"
                    .Columns("QTY").Width = 100
                    .Columns("QTY").ReadOnly = True
                    ' ALLOCATE_QTY and CHK are left editable, and finishing an edit in them raises
                    ' dgrdOrderList_CellEndEdit.
                    .Columns("ALLOCATE_QTY").HeaderText = "Allocate Qty"
                    .Columns("ALLOCATE_QTY").Width = 100
                    .Columns("CHK").HeaderText = "Select Product"
                End With
            Else
                dgrdOrderList.DataSource = Nothing
            End If
            If dstdata.Tables("Invoice").Rows.Count > 0 Then
                dgrdInvoice.DataSource = dstdata.Tables("Invoice")
                With dgrdInvoice
                    .Columns("Prod_id").Visible = False
                    .Columns("Prod_Code").HeaderText = "Product Code"
                    .Columns("Prod_name").HeaderText = "Product Name"
                    .Columns("Prod_name").ReadOnly = True
                    .Columns("QTY").HeaderText = "Invoice Qty"
                    .Columns("QTY").ReadOnly = True
                End With
            End If
            ' These are set after binding, so they apply even when View found no rows.
            dgrdOrderList.AllowUserToAddRows = False
            dgrdOrderList.AllowUserToDeleteRows = False
            dgrdInvoice.AllowUserToAddRows = False
            dgrdInvoice.AllowUserToDeleteRows = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            Dim dsObj As New DataSet
            Dim dtblorderlist As New DataTable
            Dim dtblSelectedOrderList As New DataTable
            ' The copy lets the filter below work without changing the grid's own view. If View
            ' never bound a table, DataSource is Nothing, and the failing Copy call is reported by
            ' the Catch.
            dtblorderlist = CType(dgrdOrderList.DataSource, DataTable).Copy
            Dim wstOrder As New BusServices.WsCommissionLink.WsCommissionLink()
            dtblorderlist.DefaultView.RowFilter = "CHK = TRUE"


            ' ToTable keeps only the rows that pass the CHK filter, which are the ticked order
            ' lines.
            dtblSelectedOrderList = dtblorderlist.DefaultView.ToTable.Copy

            Dim msg As String

            dsObj.Tables.Add(dtblSelectedOrderList)

            Select Case MsgBox("Do you wish to Link product..?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Message")
                ' Choosing No leaves the form open with its ticks and quantities unchanged.
                Case MsgBoxResult.No
                    Exit Sub

                Case MsgBoxResult.Yes
                    MsgBox(msg, MsgBoxStyle.Information, "Message")
                    If msg.Contains("Link Successfully.") Then
                        Clearform()
                    End If
            End Select

            ' This is reached only after Yes, because No exits first.
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Clears the combo text and unbinds the order grid, but leaves the invoice grid and dstdata as
    ''' they were.
    ''' </summary>
    Private Sub Clearform()
        cmbCommissionType.Text = ""
        cmbPartyName.Text = ""
        dgrdOrderList.DataSource = Nothing

    End Sub

    ''' <summary>
    ''' Runs after any cell edit in the order grid. A ticked line gets an allocation equal to the
    ''' smaller of its order quantity and the invoice balance for its product.
    ''' </summary>
    Private Sub dgrdOrderList_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOrderList.CellEndEdit
        Try
            Dim invqty, invSum, alloQty As Double
            Dim dgrdRow As DataGridViewRow
            ' The tick cell's value is compared as the text "TRUE". Any other value clears the
            ' allocation instead.
            If dgrdOrderList.CurrentRow.Cells("CHK").Value = "TRUE" Then
                For Each dgrdRow In dgrdInvoice.Rows
                    If dgrdOrderList.CurrentRow.Cells("Prod_ID").Value = dgrdRow.Cells("PROD_ID").Value Then
                        For i As Integer = 0 To (dstdata.Tables("Order").Rows.Count - 1)
                            If dstdata.Tables("Order").Rows(i).Item("PROD_ID") = dgrdRow.Cells("PROD_ID").Value Then
                                ' The sum covers every Order row for the product, including the
                                ' current line's existing allocation; a blank value counts as 0
                                ' through Val.
                                invSum += Val(dstdata.Tables("Order").Rows(i).Item("Allocate_QTY"))

                            End If
                        Next i
                        ' Example: invoice QTY 50 and allocations totalling 20 give a balance of
                        ' 30.
                        invqty = Val(dgrdRow.Cells("QTY").Value) - invSum

                    End If
                    Dim balQty As Double
                    ' Example: with a balance of 30, an order quantity of 40 is capped to 30,
                    ' while an order quantity of 25 keeps 25.
                    If invqty > dgrdOrderList.CurrentRow.Cells("Qty").Value Then
                        balQty = dgrdOrderList.CurrentRow.Cells("Qty").Value
                    Else
                        balQty = invqty
                    End If
                    ' This runs on every pass of the invoice loop, so the value left is the one
                    ' computed for the last invoice row.
                    dgrdOrderList.CurrentRow.Cells("Allocate_qty").Value = balQty
                Next


            Else
                dgrdOrderList.CurrentRow.Cells("Allocate_QTY").Value = ""

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

End Class

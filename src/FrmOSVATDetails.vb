''' <summary>
''' Fetches the open invoices for strAccId from the payment web service, filters them to VAT-due or
''' outstanding rows depending on IS_VAT, and binds them to the grid for ticking. Each finished cell
''' edit can recompute the ticked totals into the two read-only boxes. OK copies every grid row into
''' dsReimbursement, sets blnOSReimchk when any row is ticked and stores the totals, so the caller
''' must set strAccId and IS_VAT before showing the form and read the public fields after it closes.
''' </summary>
Public Class FrmOSVATDetails
    ''' <summary>
    ''' Holds the invoice table returned by the service.
    ''' </summary>
    Dim dstDetails As New DataSet
    Public strAccId As String
    Public IS_VAT, IS_OS As Boolean
    Public dsReimbursement As New DataSet
    Public TotalOSAmt As Double
    Public TotalVatAmt As Double
    Public blnOSReimchk As Boolean

    Private Sub FrmOSVATDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ObjPayment As New BusServices.WsPayment.WsPayment

            GetDetails()
            dstDetails = ObjPayment.GetOSVatDetails(strAccId)
            ' In VAT mode, a row with VAT_AMT 0 is hidden even if it has an outstanding amount;
            ' otherwise only rows with OS_AMT above zero flagged IS_OS show.
            If IS_VAT = True Then
                dstDetails.Tables("OSVAT").DefaultView.RowFilter = "VAT_AMT>0 AND IS_VAT ='TRUE'"
            Else
                dstDetails.Tables("OSVAT").DefaultView.RowFilter = "OS_AMT >0  AND IS_OS ='TRUE'"
            End If
            ' Binding the filtered DefaultView rather than the table makes the row filter apply.
            ' SetGrid must run after this because the grid columns come from the bound data.
            dgrdOSVATDetails.DataSource = dstDetails.Tables("OSVAT").DefaultView
            SetGrid()
            ' With no blank new row, the loops over Rows elsewhere visit only invoice rows.
            dgrdOSVATDetails.AllowUserToAddRows = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Runs whether or not loading failed.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds an empty OSVAT table to dstDetails with a Chk flag, invoice fields, both amounts, the
    ''' IS_VAT and IS_OS flags and PAY_ID.
    ''' </summary>
    Private Sub GetDetails()
        ' Creates a DataTable containing all the details.
        Dim dtDetails As New DataTable
        With dtDetails.Columns
            .Add("Chk", Type.GetType("System.Boolean"))
            .Add("Invoice_Id", Type.GetType("System.String"))
            .Add("user_doc_no", Type.GetType("System.String"))
            .Add("doc_date", Type.GetType("System.String"))
            .Add("OS_Amt", Type.GetType("System.Double"))
            .Add("Vat_Amt", Type.GetType("System.Double"))
            .Add("IS_VAT", Type.GetType("System.Boolean"))
            .Add("IS_OS", Type.GetType("System.Boolean"))
            .Add("PAY_ID", Type.GetType("System.String"))
        End With
        dtDetails.TableName = "OSVAT"
        dstDetails.Tables.Add(dtDetails)

    End Sub


    Private Sub SetGrid()
        With Me.dgrdOSVATDetails
            .Columns("Chk").HeaderText = "Select Invoice"
            .Columns("Chk").Width = 50
            .Columns("Invoice_Id").Visible = False
            .Columns("user_doc_no").HeaderText = "Invoice No."
            .Columns("user_doc_no").ReadOnly = True
            .Columns("user_doc_no").Width = 70
            .Columns("doc_date").HeaderText = "Invoice Date"
            .Columns("doc_date").ReadOnly = True
            .Columns("doc_date").Width = 70
            .Columns("OS_Amt").HeaderText = "Outstanding Amt"
            .Columns("OS_Amt").ReadOnly = True
            .Columns("OS_Amt").Width = 70
            .Columns("OS_Amt").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Vat_Amt").Visible = False

            .Columns("IS_VAT").Visible = False
            .Columns("IS_OS").Visible = False
            .Columns("PAY_ID").Visible = False
        End With
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Try
            For Each dgvrow As DataGridViewRow In dgrdOSVATDetails.Rows
                ' Once any ticked row is seen, the flag stays True; nothing here resets it.
                If dgvrow.Cells("CHK").Value = True Then
                    blnOSReimchk = True
                End If
            Next
            ConvertGridToDataset(Me.dgrdOSVATDetails)
            ' Val reads an empty box as 0, so OK with nothing summed yet gives zero totals.
            TotalOSAmt = Val(Me.txtOSAmt.Text)
            TotalVatAmt = Val(Me.txtVATAmt.Text)
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    Private Function ConvertGridToDataset(ByVal dgv As DataGridView) As DataSet
        Try

            Dim dtExistingData As New DataTable
            Dim dtAddTransactions As New DataTable
            ' Dropping an earlier OSVATDetails table lets a repeated OK rebuild it from scratch.
            If Me.dsReimbursement.Tables.Contains("OSVATDetails") Then
                Me.dsReimbursement.Tables.Remove("OSVATDetails")
            End If
            Me.dsReimbursement.Tables.Add("OSVATDetails")
            ' All columns are copied, hidden ones included. The new columns get no type, so the
            ' table uses the DataColumn default type rather than the grid's types.
            For Each dgvColumn As DataGridViewColumn In dgv.Columns
                Dim dcNew As New DataColumn(dgvColumn.Name)
                Me.dsReimbursement.Tables("OSVATDetails").Columns.Add(dcNew)
            Next

            Dim columnCount As Integer = dgv.Columns.Count - 1
            For iRow As Integer = 0 To dgv.Rows.Count - 1
                Dim newRow As DataRow = Me.dsReimbursement.Tables("OSVATDetails").Rows.Add()
                For Each dgvColumn As DataGridViewColumn In dgv.Columns
                    ' Table column positions match grid column indexes because both were added in
                    ' the same order.
                    newRow(dgvColumn.Index) = dgv.Rows(iRow).Cells(dgvColumn.Index).Value
                Next
            Next
            Return Me.dsReimbursement

        Catch ex As Exception
            ' Adds the form type and the failing method name to the message. CmdOk's handler shows
            ' it, and the form stays open because Close is skipped.
            Throw New ApplicationException(ex.Message & Chr(13) & Chr(10) & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub GetAmount()
        Dim OSAmount, VatAmount As Double
        For Each dgvrow As DataGridViewRow In dgrdOSVATDetails.Rows
            ' The hidden VAT_AMT column is summed too. For example, ticked rows of 120.5 and 30.25
            ' show 150.75.
            If dgvrow.Cells("CHK").Value = True Then
                OSAmount = Val(OSAmount) + Val(dgvrow.Cells("OS_AMT").Value)
                VatAmount = Val(VatAmount) + Val(dgvrow.Cells("VAT_AMT").Value)
            End If
        Next dgvrow
        Me.txtOSAmt.Text = Math.Round(Val(OSAmount), 2)
        Me.txtVATAmt.Text = Math.Round(Val(VatAmount), 2)
    End Sub

    Private Sub dgrdOSVATDetails_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdOSVATDetails.CellEndEdit
        Try
            ' Totals are recomputed from all ticked rows whenever a tick is set or cleared, so an
            ' unticked row's amounts leave the boxes.
            If e.ColumnIndex = dgrdOSVATDetails.Columns("Chk").Index Then
                GetAmount()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Cancel leaves dsReimbursement, the totals and blnOSReimchk untouched.
            dgrdOSVATDetails = Nothing
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

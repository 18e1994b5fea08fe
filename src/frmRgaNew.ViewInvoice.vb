#Region "Imports"
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data
Imports Microsoft.Reporting.WinForms
#End Region


Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

#Region " Form Events "
    Private Sub CmdViewInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdViewInvoice.Click
        Try

            ' The checks run in screen order and stop at the first gap, moving focus to that
            ' control before any service call.
            If cmbCustName.SelectedItem Is Nothing = True Then
                MsgBox("Select Customer", MsgBoxStyle.Information, "Message")
                cmbCustName.Focus()
                Exit Sub
            End If

            If Trim(txtInvoiceNo.Text) = "" Then
                MsgBox("Select Invoice Number", MsgBoxStyle.Information, "Message")
                txtInvoiceNo.Focus()
                Exit Sub
            End If

            If cmbReason.SelectedItem Is Nothing = True Then
                MsgBox("Select Reason", MsgBoxStyle.Information, "Message")
                cmbReason.Focus()
                Exit Sub
            End If

            ' The wait cursor is put back on every exit path below, including the Catch.
            Me.Cursor = Cursors.AppStarting

            Dim dsInputXml As New DataSet
            Dim dtInputInvoice As New DataTable
            Dim drInputInvoice As DataRow
            Dim objWS As New BusServices.WsRGA.WsRGA
            Dim dsResult As New DataSet
            ' The service gets a one-row table whose column names are what it reads, so they must
            ' not be renamed on this side alone.
            dtInputInvoice.Columns.Add("COM_ID")
            dtInputInvoice.Columns.Add("ACC_ID")
            dtInputInvoice.Columns.Add("LOC_ID")
            dtInputInvoice.Columns.Add("LOB_ID")
            dtInputInvoice.Columns.Add("INV_NO")
            dtInputInvoice.Columns.Add("INV_DATE", Type.GetType("System.DateTime"))

            drInputInvoice = dtInputInvoice.NewRow()
            drInputInvoice("ACC_ID") = cmbCustName.SelectedValue
            drInputInvoice("LOC_ID") = gStrLocCode
            drInputInvoice("INV_NO") = Trim(txtInvoiceNo.Text)
            drInputInvoice("INV_DATE") = dtpInvoiceDate.Value
            drInputInvoice("LOB_ID") = gStrLOBCode
            drInputInvoice("COM_ID") = gStrCompCode
            dtInputInvoice.Rows.Add(drInputInvoice)
            dsInputXml.Tables.Add(dtInputInvoice)
            dsResult = objWS.CmdViewInvoice_Click(dsInputXml)
            ' A non-empty text in the first row of the "Msg" table means the service refused the
            ' lookup; the grid is then left as it was.
            If dsResult.Tables("Msg").Rows.Count > 0 Then
                If dsResult.Tables("Msg").Rows(0).Item("Msg") <> "" Then
                    MsgBox(dsResult.Tables("Msg").Rows(0).Item("Msg"), MsgBoxStyle.Information, "Message")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            ' Old lines are cleared so a second view does not mix two invoices; rows are added by
            ' index, so row i here always matches result row i.
            dgrdDetails.Rows.Clear()
            For i As Integer = 0 To dsResult.Tables(0).Rows.Count - 1
                dgrdDetails.Rows.Add()
                ' LOB_NAME is reset for each line and is written to the grid straight after the
                ' GetProductDivision call that receives it.
                Dim LOB_NAME As String = ""
                dgrdDetails.Rows(i).Cells("PROD_NAME").Value = dsResult.Tables(0).Rows(i).Item("PROD_NAME")
                dgrdDetails.Rows(i).Cells("PROD_CODE").Value = dsResult.Tables(0).Rows(i).Item("PROD_CODE")
                dgrdDetails.Rows(i).Cells("PROD_ID").Value = dsResult.Tables(0).Rows(i).Item("PROD_ID")
                dgrdDetails.Rows(i).Cells("NearExpMonths").Value = dsResult.Tables(0).Rows(i).Item("PROD_NEAR_EXP_MONTH")
                dgrdDetails.Rows(i).Cells("UCP").Value = dsResult.Tables(0).Rows(i).Item("UCP")
                dgrdDetails.Rows(i).Cells("BATCH_ITEM").Value = dsResult.Tables(0).Rows(i).Item("BATCH_ITEM")
                dgrdDetails.Rows(i).Cells("BATCH_ID").Value = dsResult.Tables(0).Rows(i).Item("BATCH_ID")
                dgrdDetails.Rows(i).Cells("MFG_DATE").Value = Format(dsResult.Tables(0).Rows(i).Item("MFG_DATE"), "dd/MM/yyyy")
                dgrdDetails.Rows(i).Cells("EXP_DATE").Value = Format(dsResult.Tables(0).Rows(i).Item("EXP_DATE"), "dd/MM/yyyy")
                dgrdDetails.Rows(i).Cells("INV_ID").Value = dsResult.Tables(0).Rows(i).Item("DOC_ID")
                dgrdDetails.Rows(i).Cells("INV_DATE").Value = Format(dsResult.Tables(0).Rows(i).Item("DOC_DATE"), "dd/MM/yyyy")
                dgrdDetails.Rows(i).Cells("INV_NO").Value = dsResult.Tables(0).Rows(i).Item("USER_DOC_NO")
                dgrdDetails.Rows(i).Cells("SEQ_ID").Value = dsResult.Tables(0).Rows(i).Item("SEQ_ID")
                dgrdDetails.Rows(i).Cells("LOB_ID").Value = dsResult.Tables(0).Rows(i).Item("LOB_ID")
                dgrdDetails.Rows(i).Cells("PROD_LOB_ID").Value = objWS.GetProductDivision(gStrCompCode, gStrLocCode, dsResult.Tables(0).Rows(i).Item("PROD_ID"), LOB_NAME)
                dgrdDetails.Rows(i).Cells("LOB_NAME").Value = LOB_NAME
                dgrdDetails.Rows(i).Cells("INV_QTY").Value = dsResult.Tables(0).Rows(i).Item("OUT_QTY")
                dgrdDetails.Rows(i).Cells("INV_FQTY").Value = dsResult.Tables(0).Rows(i).Item("FREE_QTY")
                ' Return quantities start at the full invoiced quantities, so the user only lowers
                ' them. If strMODE is "ADD" or "EDIT" during loading, this assignment runs the
                ' cell-change handler; the next line then overwrites its free quantity with the
                ' invoice's, and VALUE is recomputed below.
                dgrdDetails.Rows(i).Cells("RET_QTY").Value = dsResult.Tables(0).Rows(i).Item("OUT_QTY")
                dgrdDetails.Rows(i).Cells("RET_FQTY").Value = dsResult.Tables(0).Rows(i).Item("FREE_QTY")
                dgrdDetails.Rows(i).Cells("MRP").Value = dsResult.Tables(0).Rows(i).Item("MRP")
                dgrdDetails.Rows(i).Cells("RATE").Value = dsResult.Tables(0).Rows(i).Item("RATE")
                ' PRICE starts equal to RATE and is the figure used for sale-price returns.
                dgrdDetails.Rows(i).Cells("PRICE").Value = dsResult.Tables(0).Rows(i).Item("RATE")
                dgrdDetails.Rows(i).Cells("STAX").Value = dsResult.Tables(0).Rows(i).Item("TAX_RATE")
                dgrdDetails.Rows(i).Cells("CASH_DISC").Value = dsResult.Tables(0).Rows(i).Item("DISC_PER")
                dgrdDetails.Rows(i).Cells("SP_DISC").Value = dsResult.Tables(0).Rows(i).Item("SP_DISC")
                dgrdDetails.Rows(i).Cells("OCT_RATE").Value = dsResult.Tables(0).Rows(i).Item("OCT_RATE")
                Dim dbRGA_Qty_Value As Double
                ' For example, RET_QTY 10, RET_FQTY 2, MRP 50 and PRICE 40 give 8 × 50 = 400 on
                ' MRP or 8 × 40 = 320 on sale price. Val turns blank or non-numeric cells into 0.
                If UCase(gblnIsRGAOnMRP) = "TRUE" Then
                    dbRGA_Qty_Value = (Val(dgrdDetails.Rows(i).Cells("RET_QTY").Value) - Val(dgrdDetails.Rows(i).Cells("RET_FQTY").Value)) * Val(dgrdDetails.Rows(i).Cells("MRP").Value)
                Else
                    dbRGA_Qty_Value = (Val(dgrdDetails.Rows(i).Cells("RET_QTY").Value) - Val(dgrdDetails.Rows(i).Cells("RET_FQTY").Value)) * Val(dgrdDetails.Rows(i).Cells("PRICE").Value)
                End If
                dgrdDetails.Rows(i).Cells("VALUE").Value = dbRGA_Qty_Value
                ' The filter is cleared before and after use, so other code reading dtReason's
                ' default view sees all reasons. If no reason matches, DefaultView(0) throws, the
                ' Catch reports it, and loading stops part way.
                dtReason.DefaultView.RowFilter = ""
                dtReason.DefaultView.RowFilter = "REASON_ID='" & cmbReason.SelectedValue & "'"
                dgrdDetails.Rows(i).Cells("REASON").Value = dtReason.DefaultView(0).Item("REASON_NAME")
                dgrdDetails.Rows(i).Cells("REASON_ID").Value = dtReason.DefaultView(0).Item("REASON_ID")
                dgrdDetails.Rows(i).Cells("UPDATESTOCK").Value = dtReason.DefaultView(0).Item("UPDATE_STOCK")
                dgrdDetails.Rows(i).Cells("REASON_ID_COMBO").Value = dtReason.DefaultView(0).Item("REASON_ID")
                dgrdDetails.Rows(i).Cells("C_REF_NO").Value = ""
                dgrdDetails.Rows(i).Cells("C_NO").Value = ""
                dtReason.DefaultView.RowFilter = ""

                ' These columns switch only inside the loop, so an invoice with no lines leaves
                ' their visibility unchanged.
                dgrdDetails.Columns("Reason").Visible = False
                dgrdDetails.Columns("REASON_ID_COMBO").Visible = True

            Next

            ' The whole grid is made editable first; SetdgrdDetailsCols then locks the fixed
            ' invoice columns again, so it must run after this line.
            dgrdDetails.ReadOnly = False

            SetdgrdDetailsCols()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try

    End Sub
    ''' <summary>
    ''' Two passes are made: whole columns carrying invoice data are made read-only, then each row's
    ''' own cells are opened up. Rows whose INV_NO is "Inv" get quantity, price, tax and
    ''' free-quantity cells opened, and all other rows only RET_QTY.
    ''' </summary>
    Private Sub SetdgrdDetailsCols()
        Try
            For i As Integer = 0 To dgrdDetails.Columns.Count - 1
                With dgrdDetails.Columns(i)
                    If .Name = "INV_ID" Or .Name = "INV_NO" Or .Name = "INV_DATE" Or .Name = "INV_NO" Or .Name = "BATCH_ID" Or .Name = "MRP" Or .Name = "RATE" Or .Name = "PRICE" Or .Name = "STAX" Or .Name = "INV_QTY" Or .Name = "INV_FQTY" Or .Name = "LOB_ID" Or _
                    .Name = "RET_FQTY" Or .Name = "BATCH_ID" Or .Name = "PROD_CODE" Or .Name = "PROD_NAME" Or .Name = "VALUE" Or .Name = "REASON" Then
                        .ReadOnly = True
                    End If
                End With
            Next i

            For i As Integer = 0 To dgrdDetails.Rows.Count - 1
                ' This compares against the invoice number the loader copied from USER_DOC_NO, so
                ' only lines whose number is exactly "Inv" take this branch.
                If dgrdDetails.Rows(i).Cells("INV_NO").Value = "Inv" Then
                    dgrdDetails.Rows(i).Cells("INV_QTY").ReadOnly = False
                    dgrdDetails.Rows(i).Cells("INV_FQTY").ReadOnly = False
                    dgrdDetails.Rows(i).Cells("MRP").ReadOnly = False
                    dgrdDetails.Rows(i).Cells("PRICE").ReadOnly = False
                    dgrdDetails.Rows(i).Cells("STAX").ReadOnly = False
                    dgrdDetails.Rows(i).Cells("RET_FQTY").ReadOnly = False
                Else
                    dgrdDetails.Rows(i).Cells("RET_QTY").ReadOnly = False
                End If
            Next i
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try

    End Sub
    ''' <summary>
    ''' Nothing happens unless strMODE is "ADD" or "EDIT", so edits in any other mode leave free
    ''' quantity, value and reason as they were.
    ''' </summary>
    Private Sub dgrdDetails_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdDetails.CellValueChanged
        Try
            If strMODE = "ADD" Or strMODE = "EDIT" Then
                With dgrdDetails
                    If e.ColumnIndex = .Columns("RET_QTY").Index Then
                        ' The free quantity is worked out again before VALUE, because VALUE
                        ' subtracts it. The result follows the same MRP or sale-price rule as the
                        ' loader.
                        .Rows(e.RowIndex).Cells("RET_FQTY").Value = CalculateFree(dgrdDetails, e.RowIndex)
                        Dim dbRGA_Qty_Value As Double

                        If UCase(gblnIsRGAOnMRP) = "TRUE" Then
                            dbRGA_Qty_Value = (Val(.Rows(e.RowIndex).Cells("RET_QTY").Value) - Val(.Rows(e.RowIndex).Cells("RET_FQTY").Value)) * Val(.Rows(e.RowIndex).Cells("MRP").Value)
                        Else
                            dbRGA_Qty_Value = (Val(.Rows(e.RowIndex).Cells("RET_QTY").Value) - Val(.Rows(e.RowIndex).Cells("RET_FQTY").Value)) * Val(.Rows(e.RowIndex).Cells("PRICE").Value)
                        End If
                        .Rows(e.RowIndex).Cells("VALUE").Value = dbRGA_Qty_Value

                    ElseIf e.ColumnIndex = .Columns("REASON_ID_COMBO").Index Then
                        ' Choosing a reason from the combo cell copies its name and id into the
                        ' hidden REASON and REASON_ID cells, looked up in dtReason in the same way
                        ' as the loader.
                        dtReason.DefaultView.RowFilter = ""
                        dtReason.DefaultView.RowFilter = "REASON_ID='" & dgrdDetails.Rows(e.RowIndex).Cells("REASON_ID_COMBO").Value & "'"
                        dgrdDetails.Rows(e.RowIndex).Cells("REASON").Value = dtReason.DefaultView(0).Item("REASON_NAME")
                        dgrdDetails.Rows(e.RowIndex).Cells("REASON_ID").Value = dtReason.DefaultView(0).Item("REASON_ID")
                        dtReason.DefaultView.RowFilter = ""
                    End If
                End With
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try
    End Sub
    ''' <summary>
    ''' Past returns are listed for dtpFromDate through dtpToDate by passing a date clause to
    ''' ListData, which appends it to its own query.
    ''' </summary>
    Private Sub cmdViewRGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewRGA.Click
        Dim strSQLQuery As String

        Try
            ' Dates are written month first, with no time part, as the text literal in the BETWEEN
            ' clause.
            strSQLQuery = " AND SndDocument.DOC_DATE BETWEEN '" & dtpFromDate.Value.ToString("MM/dd/yyyy") & "' AND '" & dtpToDate.Value.ToString("MM/dd/yyyy") & "' "
            ListData(strSQLQuery)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
        End Try
    End Sub
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

End Class

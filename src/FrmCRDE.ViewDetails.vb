Option Strict Off
Option Explicit On

Imports BL = BusLogic
Imports DAL = DataAccessLayer
Imports BEMstScheme = BusEntity.MstScheme
Imports BusEntity.ClsGRN
Imports PRJ = Utilities
Imports System.Data.SqlClient
Partial Public Class FrmCRDE
    Inherits System.Windows.Forms.Form
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' The DataSet starts empty but is replaced by whichever DisplayDetails call the
        ' reason-type branches pick; only its first table is read afterwards.
        Dim dsCDDetails As New DataSet
        Dim oCDTran As New BusServices.bsCDMiscelleanous
        Dim oUtil As New Utilities.Utilities
        ' The same new, empty dsCheckReverse is passed as the twelfth argument of every
        ' DisplayDetails call; nothing in this method reads it afterwards.
        Dim dsCheckReverse As New DataSet

        Try
            ' Nothing is loaded unless ValidateGridData passes. If it fails, control falls through
            ' to the cursor reset and the editor boxes are still hidden.
            If ValidateGridData() Then
                Me.Cursor = Cursors.WaitCursor
                ' Every DisplayDetails call shares one argument layout. The three codes come
                ' first, then "ININ" and "IN", the document date and the reason type. Next come
                ' the from and to dates, with 01/01/1899 sent when a picker is unchecked. After
                ' that are product (cmbRga col3), "%", dsCheckReverse, customer (cmbCustomer col3)
                ' and invoice (cmbInvoice col2). A filter with no selection is sent as "%".
                If gstrCDReasonType = "C000005" Then 'scheme discount display logic changes
                    ' With no customer chosen, the customer and invoice filters are both "%". The
                    ' product filter depends on gblnSchemeDiscCustomerwise: when it is set, every
                    ' product is matched.
                    If cmbCustomer.SelectedItem Is Nothing Then
                        If gblnSchemeDiscCustomerwise Then
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), "%", "%", dsCheckReverse, "%", "%")
                        Else
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, "%", "%")
                        End If
                    ElseIf cmbInvoice.SelectedItem Is Nothing Then
                        If gblnSchemeDiscCustomerwise Then
                            If cmbRga.SelectedItem Is Nothing Then
                                dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), "%", "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), "%")
                            Else
                                dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), IIf(cmbRga.SelectedItem Is Nothing, "%", Me.cmbRga.SelectedItem.col3), "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), "%")
                            End If
                        Else
                            ' With the flag off, the product filter always comes from the selected
                            ' cmbRga item, whatever the customer choice.
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), "%")
                        End If

                    ElseIf gblnSchemeDiscCustomerwise Then
                        If cmbRga.SelectedItem Is Nothing Then
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), "%", "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), IIf(Me.cmbInvoice.SelectedItem Is Nothing, "%", Me.cmbInvoice.SelectedItem.col2))
                        Else
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), IIf(cmbRga.SelectedItem Is Nothing, "%", Me.cmbRga.SelectedItem.col3), "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), IIf(Me.cmbInvoice.SelectedItem Is Nothing, "%", Me.cmbInvoice.SelectedItem.col2))
                        End If

                    Else
                        dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), IIf(Me.cmbInvoice.SelectedItem Is Nothing, "%", Me.cmbInvoice.SelectedItem.col2))
                    End If
                ElseIf gstrCDReasonType = "C000017" Then
                    If cmbRga.SelectedItem Is Nothing Then
                        If cmbInvoice.SelectedItem Is Nothing Then
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), "%", "%", dsCheckReverse, If(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), "%")
                        Else
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), "%", "%", dsCheckReverse, If(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), IIf(Me.cmbInvoice.SelectedItem Is Nothing, "%", Me.cmbInvoice.SelectedItem.col2))
                        End If
                    Else
                        If cmbInvoice.SelectedItem Is Nothing Then
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, If(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), "%")
                        Else
                            dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, If(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), IIf(Me.cmbInvoice.SelectedItem Is Nothing, "%", Me.cmbInvoice.SelectedItem.col2))
                        End If
                    End If
                    ' Runs only for C000017, after the data call. It ties txtAllocatedQty,
                    ' txtSpPrice and txtNewPTD to grid columns 13, 21 and 20; all three boxes are
                    ' hidden again at the end of the method.
                    VerticallyAlignControlOnGrid(Me.flxCNDN, 13, Me.txtAllocatedQty)
                    VerticallyAlignControlOnGrid(Me.flxCNDN, 21, Me.txtSpPrice)
                    VerticallyAlignControlOnGrid(Me.flxCNDN, 20, Me.txtNewPTD)
                ElseIf gstrCDReasonType <> "D000004" Then
                    If cmbCustomer.SelectedItem Is Nothing Then
                        dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, "%", "%")
                    ElseIf cmbInvoice.SelectedItem Is Nothing Then
                        dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), "%")
                    Else
                        dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, IIf(dtpFromDate.Checked = True, Me.dtpFromDate.Value, "01/01/1899"), IIf(Me.dtpRgaRefDate.Checked = True, Me.dtpRgaRefDate.Value, "01/01/1899"), Me.cmbRga.SelectedItem.col3, "%", dsCheckReverse, IIf(cmbCustomer.SelectedItem Is Nothing, "%", Me.cmbCustomer.SelectedItem.col3), IIf(Me.cmbInvoice.SelectedItem Is Nothing, "%", Me.cmbInvoice.SelectedItem.col2))
                    End If
                Else
                    ' D000004 never filters by product. It sends both dates unconditionally, and
                    ' the second date is read from dtpRgadate rather than from dtpRgaRefDate.
                    If cmbCustomer.SelectedItem Is Nothing Then
                        dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, dtpFromDate.Value, dtpRgadate.Value, "%", "%", dsCheckReverse, "%", "%")
                    ElseIf cmbInvoice.SelectedItem Is Nothing Then
                        dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, dtpFromDate.Value, dtpRgadate.Value, "%", "%", dsCheckReverse, Me.cmbCustomer.SelectedItem.col3, "%")
                    Else
                        dsCDDetails = oCDTran.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", dtpDocDate.Value, gstrCDReasonType, dtpFromDate.Value, dtpRgadate.Value, "%", "%", dsCheckReverse, Me.cmbCustomer.SelectedItem.col3, IIf(Me.cmbInvoice.SelectedItem Is Nothing, "%", Me.cmbInvoice.SelectedItem.col2))
                    End If
                End If
                ' Only the first table of the result is checked. A result with no tables raises an
                ' error, which the Catch below reports.
                If dsCDDetails.Tables(0).Rows.Count > 0 Then
                    ' FillFgr receives the whole DataSet when at least one row came back.
                    FillFgr(dsCDDetails)
                Else
                    ' The cursor is restored before the message box so that the wait cursor is not
                    ' shown while the dialog waits for the user.
                    Me.Cursor = Cursors.Arrow
                    Select Case gstrCDReasonType
                        ' For these product-based types the message names the product from cmbRga
                        ' col1. It adds the from and to dates only for pickers that are checked,
                        ' so an unchecked range prints just the product.
                        Case "C000002", "C000003", "D000002"
                            MessageBox.Show("Invoice details not available for Product : " & vbCrLf & Me.cmbRga.SelectedItem.col1 + vbCrLf & IIf(Not Me.dtpFromDate.Checked, "", "From Date : " & dtpFromDate.Value.ToShortDateString) & IIf(Not Me.dtpRgaRefDate.Checked, "", " To Date : " & dtpRgaRefDate.Value.ToShortDateString), "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "C000005"
                            ' The scheme-discount message is fixed text and names no filter
                            ' values.
                            MessageBox.Show(" Invoice Details not available for the specified Customer.  ", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "D000003"
                            MessageBox.Show("Invoice details not available for Product : " & vbCrLf & Me.cmbRga.SelectedItem.col1 + vbCrLf & IIf(Not Me.dtpFromDate.Checked, "", "From Date : " & dtpFromDate.Value.ToShortDateString) & IIf(Not Me.dtpRgaRefDate.Checked, "", " To Date : " & dtpRgaRefDate.Value.ToShortDateString), "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "D000004"
                            ' The D000004 text adds " for" and the non-blank customer and invoice
                            ' texts only when cmbCustomer has text; otherwise it ends with ".".
                            ' Example: customer "A1" with an empty invoice gives "Invoice details
                            ' not available for", then "Customer : A1" and the date lines.
                            MsgBox("Invoice details not available" & IIf(Me.cmbCustomer.Text <> "", " for" & IIf(Trim(Me.cmbCustomer.Text) <> "", vbCrLf & "Customer : " & Trim(Me.cmbCustomer.Text), "") & IIf(Trim(Me.cmbInvoice.Text) <> "", vbCrLf & "Invoice : " & Trim(Me.cmbInvoice.Text), "") & IIf(IsDate(Trim(Me.dtpFromDate.Value.ToShortDateString)), vbCrLf & "FromDate : " & Trim(Me.dtpFromDate.Value.ToShortDateString), "") & IIf(IsDate(Trim(Me.dtpRgaRefDate.Value.ToShortDateString)), vbCrLf & "ToDate : " & Trim(Me.dtpRgadate.Value.ToShortDateString), ""), "."), MsgBoxStyle.Information, "Message")
                    End Select

                    ' Setting Rows to 1 removes every row but the first; setting it to 2 then
                    ' leaves one empty row below it. Together they clear the old data after an
                    ' empty search.
                    Me.flxCNDN.Rows = 1
                    Me.flxCNDN.Rows = 2

                End If
            End If
            ' This runs on both the loaded and the empty path, and also when validation fails. The
            ' three in-grid editor boxes are therefore never left visible after a View.
            Me.Cursor = Cursors.Arrow
            txtAllocatedQty.Visible = False
            txtSpPrice.Visible = False
            txtNewPTD.Visible = False
        Catch ex As Exception
            ' On any failure, including an empty combo whose item is read for col3 or col1, the
            ' error text goes both to txtInformation and to a critical message box.
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Runs after both the Try and the Catch paths, so the method always ends with the default
        ' cursor, whatever arrow setting came before.
        Me.Cursor = Cursors.Default
    End Sub
End Class

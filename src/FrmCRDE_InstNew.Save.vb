Imports System.Data.SqlClient
Partial Public Class FrmCRDE_InstNew
    Inherits System.Windows.Forms.Form
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Ignores the click unless saving is allowed and the button is still enabled, so a second
        ' click during a save is dropped.
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        Dim strMsg As String
        Dim bs1 As BusServices.bsCDMiscelleanousNew
        ' The button is disabled before any prompt; each exit below that saves nothing turns it
        ' back on.
        CmdSave.Enabled = False
        If Not Main.isSystemDateFormatDDMMYYYY(False) Then CmdSave.Enabled = True : Exit Sub
        Try
            bs1 = New BusServices.bsCDMiscelleanousNew
            ' Answering No saves nothing. Yes runs the remark check and then the per-row rate
            ' check, and either failure ends the save.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.No
                    CmdSave.Enabled = True : Exit Sub
                Case MsgBoxResult.Yes
                    If Not ValidateData() Then
                        Me.Cursor = Cursors.Arrow
                        CmdSave.Enabled = True : Exit Sub
                    End If
                    If Not ValidateDatatable() Then
                        CmdSave.Enabled = True : Exit Sub
                    End If
            End Select
            ' The tax table goes in first and the element table second. ToTable builds a
            ' standalone table holding the rows the grid's view shows, in view order.
            dstform.Tables.Add(mdtTaxDataProductWise)
            dstform.Tables.Add(CType(dgElement.DataSource, DataView).ToTable.Copy)
            ' Both calls take the same arguments except the document type pair, CNRQ/CA for a
            ' request and CRNT/CN for a note. The reference number is sent trimmed or empty. The
            ' reference date is sent as a short date string when its box is ticked, else Nothing.
            ' The selected customer item's col3 value is sent as well.
            If gblnCNDNRequest Then
                strMsg = bs1.InsertCNDNRequest(gblnCN, gStrCompCode, _
                                             gStrLOBCode, gStrLocCode, "CNRQ", "CA", "C", gStrLOBYear, _
                                             gStrLoginDate, txtRemark.Text.Trim, gstrUserId, gstrCDReasonType, "", "", "", _
                                             IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), IIf(DtpRefDate.Checked = True, DtpRefDate.Value.ToShortDateString, Nothing), "", "CN", gstrCurrency, gstrExchangeRate, cmbCustCode.SelectedItem.col3, dstform)
            Else
                strMsg = bs1.InsertCNDN(gblnCN, gStrCompCode, _
                                             gStrLOBCode, gStrLocCode, "CRNT", "CN", "C", gStrLOBYear, _
                       gStrLoginDate, txtRemark.Text.Trim, gstrUserId, gstrCDReasonType, "", "", "", _
                                              IIf(txtRefNo.Text = "", "", txtRefNo.Text.Trim), IIf(DtpRefDate.Checked = True, DtpRefDate.Value.ToShortDateString, Nothing), "", "CN", gstrCurrency, gstrExchangeRate, cmbCustCode.SelectedItem.col3, dstform)
            End If
            ' Success is judged only by the returned message containing "Successfully". On failure
            ' the returned text goes to txtInformation, and the form is cleared in both cases.
            If strMsg.Contains("Successfully") Then
                MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                ClearForm()
            Else
                MsgBox("Fail to Save Records!!! Please check whether data is already saved", MsgBoxStyle.Information, "Message")
                txtInformation.Text = strMsg
                ClearForm()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            CmdSave.Enabled = True
        End Try
    End Sub

    Private Function ValidateDatatable() As Boolean
        Try
            ValidateDatatable = False
            Dim i As Integer = 0
            Dim bs As New BusServices.bsCDMiscelleanousNew

            ' Compares the special price in txtSPPrice with each row's RATE, numbering rows from
            ' one in the message. A special price equal to or above the rate fails: 50 against 50
            ' or 40 fails, and 30 against 50 passes. Val reads blank or non-numeric text as 0, so
            ' an empty special price passes against any positive rate.
            For intRow As Integer = 0 To dgrdView.Rows.Count - 1
                If Val(Me.txtSPPrice.Text) = Val(dgrdView.Rows(intRow).Cells("RATE").Value) Then
                    MsgBox("Special Rate Should be less than Rate In Row No " & intRow + 1 & ".", MsgBoxStyle.Information, "Message")
                    Exit Function
                ElseIf Val(Me.txtSPPrice.Text) > Val(dgrdView.Rows(intRow).Cells("RATE").Value) Then
                    MsgBox("Special Rate cannot be greater than Rate In Row No " & intRow + 1 & ".", MsgBoxStyle.Information, "Message")
                    Exit Function

                End If
            Next
            ' Reached only when no row failed; an exception shows its message and leaves the
            ' result False.
            ValidateDatatable = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function


    Public Function ValidateData() As Boolean

        ValidateData = False

        Dim ObjMis As New BusServices.bsMiscelleanous
        Dim bsObject As New BusServices.bsCDMiscelleanous
        Try
            ' A remark is required only when the gstrRemarksMandatoryForCNDN parameter in
            ' IbisParameters.xml reads TRUE in any letter case; any other value skips the check.
            If UCase(ObjMis.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrRemarksMandatoryForCNDN", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" Then
                If txtRemark.Text.Trim = "" Then
                    MsgBox("Enter Remark ", MsgBoxStyle.Information, "Message")
                    txtRemark.Focus() : Exit Function
                End If
            End If
            ValidateData = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Function

    Public Function ValidateRefDate() As Boolean
        Dim bsObject As New BusServices.bsCDMiscelleanous
        Dim bsMisc As New Utilities.Utilities
        Dim strErrMsg As String
        Try
            ' The result is True only while adding with the date box ticked and validateDate
            ' returning an empty message. Every other path returns the default False.
            If mblnAddFlag Then
                If DtpRefDate.Checked Then
                    strErrMsg = bsObject.validateDate(DtpRefDate, gStrCompCode, gStrLOBYear, gStrLoginDate)
                    If (strErrMsg <> "") Then
                        MessageBox.Show(strErrMsg, "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Function
                    End If
                    ValidateRefDate = True
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            ' The error is shown in txtInformation, then rethrown with the form type and failing
            ' method name appended.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        bsObject = Nothing : bsMisc = Nothing
    End Function
    Private Sub dtpRefDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DtpRefDate.Validating
        ' Checks only a ticked date; e.Cancel is never set, so focus moves on whatever the check
        ' returns.
        If DtpRefDate.Checked Then ValidateRefDate()
    End Sub
    ''' <summary>
    ''' Blank text always fails and refocuses the control. With isZeroOK set, a value of 0, such as
    ''' "0.00", also fails unless the reason type is C000003. The text is compared with 0 by numeric
    ''' conversion, so text that cannot be read as a number throws and comes back as an
    ''' ApplicationException.
    ''' </summary>
    Public Function ValidateControlData(ByVal adjControl As System.Windows.Forms.Control, ByVal isZeroOK As Boolean, Optional ByVal strMess As String = "") As Boolean
        ValidateControlData = False
        Try
            If gblnSchemeDiscCustomerwise = True Then
                If gstrCDReasonType = "C000005" Then
                    If adjControl.Name = "cmbRga" Then ValidateControlData = True : Exit Function
                End If
            End If
            If adjControl.Text.Trim = "" Then
                MsgBox(" Invalid " & strMess & ". ", MsgBoxStyle.Information, "Message")
                adjControl.Focus() : Exit Function
            End If
            If isZeroOK Then
                If Trim(adjControl.Text) <> "" Then
                    If Trim(adjControl.Text) = 0 And gstrCDReasonType <> "C000003" Then  'Changes done to save freeqty message
                        MsgBox(" Invalid " & strMess & ". ", MsgBoxStyle.Information, "Message")
                        adjControl.Focus() : Exit Function
                    End If
                End If
            End If
            ValidateControlData = True
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    Private Sub cmdGetBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetBatch.Click
        Dim oWsBatchType As New BusServices.WsBatch.WsBatch
        Dim dsTemp As New DataSet

        Try
            ' A customer must be chosen before batches can load.
            If cmbCustCode.SelectedItem Is Nothing Then
                MsgBox("Please select customer")
                Exit Sub
            End If

            If CmbProdName.SelectedItem IsNot Nothing Then
                ' Batches load for the selected product's value, and the list starts with nothing
                ' selected so a batch must be picked.
                dsTemp = oWsBatchType.GetBatches(gStrLocCode, gStrLOBCode, CmbProdName.SelectedValue)
                If dsTemp.Tables(0).Rows.Count > 0 Then
                    CmbBatch.DataSource = dsTemp.Tables("Batch")
                    CmbBatch.ValueMember = "BATCH_ID"
                    CmbBatch.DisplayMember = "BATCH_ID"
                    CmbBatch.SelectedIndex = -1
                End If
            End If
            ' The product combos are locked once batches are requested, keeping the batch list
            ' tied to that product; this also happens when no product was chosen.
            CmbProdCode.Enabled = False
            CmbProdName.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try
        oWsBatchType = Nothing
        dsTemp = Nothing
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub cmdGetInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetInvoice.Click
        Dim ds As DataSet
        Dim dsTemp As DataSet
        Dim bobjcdm As New BusServices.WSCDMiscelleanousNew.WSCDMiscelleanousNew
        Dim wssobjcdm As New BusServices.bsCDMiscelleanousNew
        Dim dsTPR As DataSet
        Try
            ' Invoices load only when both a product and a batch are shown.
            If CmbProdName.Text <> "" And CmbBatch.Text <> "" Then
                ' dstInvHdr is passed in and replaced by the returned dataset. Both date arguments
                ' are gConstMinDate, and "%" is passed last.
                dstInvHdr = (wssobjcdm.DisplayDetails(gStrLocCode, gStrCompCode, gStrLOBCode, "ININ", "IN", gStrLoginDate, gstrCDReasonType, gConstMinDate, gConstMinDate, CmbProdName.SelectedValue, CmbBatch.SelectedValue, dstInvHdr, cmbCustCode.SelectedItem.COL3, "%"))

                If dstInvHdr.Tables(0).Rows.Count > 0 Then
                    CmbInvoice.DataSource = New DataView(dstInvHdr.Tables("Invoice"))
                    CmbInvoice.ValueMember = "DOCID"
                    CmbInvoice.DisplayMember = "DOCNO"
                    CmbInvoice.SelectedIndex = -1
                End If
                ' The balance quantity is cleared here and is refilled only by choosing an
                ' invoice.
                txtBalanceQty.Text = ""

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Message")
        End Try

        bobjcdm = Nothing
        wssobjcdm = Nothing

        ds = Nothing
        dsTemp = Nothing
        dsTPR = Nothing
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmbRefNo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRefNo.SelectionChangeCommitted
        Try
            Dim bsObj As New BusServices.WSCDMiscelleanous.WSCDMiscelleanous
            Dim dblSpPrice As Double
            ' The special price is fetched only when both a doctor and a reference number are
            ' chosen. It uses the customer, doctor, product code and reference values, and the
            ' result lands in txtSPPrice for ValidateDatatable to check against each row's rate.
            If CmbDoctors.Text <> "" And cmbRefNo.Text <> "" Then
                dblSpPrice = bsObj.getSpPrice(CmbCustName.SelectedValue, CmbDoctors.SelectedValue, CmbProdCode.SelectedValue, cmbRefNo.SelectedValue)
                txtSPPrice.Text = dblSpPrice

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmbInvoice_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbInvoice.SelectionChangeCommitted
        Me.Cursor = Cursors.AppStarting
        If CmbInvoice.SelectedItem IsNot Nothing Then
            CmbInvoice.Text = CmbInvoice.GetItemText(CmbInvoice.SelectedItem)
            ' Filters the Invoice table to the chosen DOCID. The first matching row's QTY fills
            ' both the invoiced and balance boxes, so the balance starts at the full invoiced
            ' quantity, and FreeQty fills dblFQty and txtInvFQty.
            dstInvHdr.Tables("Invoice").DefaultView.RowFilter = "DocID ='" & CmbInvoice.SelectedValue & "'"
            If dstInvHdr.Tables("Invoice").DefaultView.RowFilter.Count > 0 Then
                txtInvQty.Text = dstInvHdr.Tables("Invoice").DefaultView.Item(0)("QTY")
                txtBalanceQty.Text = dstInvHdr.Tables("Invoice").DefaultView.Item(0)("QTY")
                dblFQty = dstInvHdr.Tables("Invoice").DefaultView.Item(0)("FreeQty")
                txtInvFQty.Text = dstInvHdr.Tables("Invoice").DefaultView.Item(0)("FreeQty")
            End If
        Else

        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub txtBalanceQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBalanceQty.KeyPress
        ' AllowNumbersOnly decides which key presses reach the balance quantity.
        AllowNumbersOnly(e)
    End Sub
End Class

Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after an invoice is chosen and fills the current grid row from the selected product,
    ''' batch, invoice, carton and reason, then reads the matching product XML files. The "Inv"
    ''' choice and a real invoice take different paths, so each sets which entry boxes are unlocked
    ''' and where focus goes next.
    ''' </summary>
    Private Sub CmbInvoice_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbInvoice.Validated
        Try

            ' Every guard down to the invoice must pass: a product with a non-empty col1, a
            ' non-blank batch and a selected invoice with a non-empty col1. If any fails, the
            ' handler returns without changing the row or the boxes.
            If CmbProduct.SelectedItem IsNot Nothing Then
                If CmbProduct.SelectedItem.col1 <> "" Then
                    If Trim(txtBatchNumber.Text) <> "" Then
                        If CmbInvoice.SelectedItem IsNot Nothing Then

                            If CmbInvoice.SelectedItem.col1 <> "" Then
                                ' ValidateInvoice returning False ends the handler here, so none
                                ' of the row fields below are written for a rejected invoice.
                                If ValidateInvoice() = False Then Exit Sub
                                ' Only a row that already has column 1 filled is updated; a blank
                                ' grid row is left alone.
                                If fgDet.TextMatrix(fgDet.Row, 1) <> "" Then
                                    fgDet.TextMatrix(fgDet.Row, 7) = CmbInvoice.Text
                                    fgDet.TextMatrix(fgDet.Row, 30) = CmbInvoice.SelectedItem.col3
                                    fgDet.TextMatrix(fgDet.Row, 26) = txtCartonRefNo.Text
                                    fgDet.TextMatrix(fgDet.Row, 27) = txtCartonNo.Text

                                    ' Column 8 is blank for the "Inv" choice and takes col4 for
                                    ' any other invoice; GetInvoiceGSTDetails later receives this
                                    ' column as its last argument.
                                    If CmbInvoice.Text <> "Inv" Then
                                        fgDet.TextMatrix(fgDet.Row, 8) = CmbInvoice.SelectedItem.col4
                                    Else
                                        fgDet.TextMatrix(fgDet.Row, 8) = ""
                                    End If

                                    ' Column 31 is stamped with the login date each time the
                                    ' invoice is validated, overwriting any earlier value.
                                    fgDet.TextMatrix(fgDet.Row, 31) = gStrLoginDate

                                    ' Writes the same three reason columns as CmbReason_GotFocus,
                                    ' so the row gets the reason even if the reason box never took
                                    ' focus after the invoice was chosen.
                                    If CmbReason.SelectedItem IsNot Nothing Then
                                        If CmbReason.SelectedItem.col1 <> "" Then
                                            fgDet.TextMatrix(fgDet.Row, 28) = CmbReason.SelectedItem.col1
                                            fgDet.TextMatrix(fgDet.Row, 29) = CmbReason.SelectedItem.col2
                                            fgDet.TextMatrix(fgDet.Row, 36) = CmbReason.SelectedItem.COL3
                                        End If
                                    End If

                                    If CmbInvoice.Text = "Inv" Then
                                        Dim strFileNameBatch, strFileNameInvoice As String
                                        ' The file name is "P" plus product col2 plus the trimmed
                                        ' batch, with spaces, slashes and colons turned into dashes; for
                                        ' col2 "AB" and batch "B 12/3" this gives
                                        ' "PABB-12-3RGA.xml". The name without ".xml" is built
                                        ' alongside it.
                                        strFileNameBatch = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA.xml"
                                        strFileNameInvoice = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA"
                                        strFileNameBatch = Replace(strFileNameBatch, " ", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, " ", "-")
                                        strFileNameBatch = Replace(strFileNameBatch, "/", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, "/", "-")
                                        strFileNameBatch = Replace(strFileNameBatch, ":", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, ":", "-")
                                        ' For "Inv" the batch file is read with a row filter of
                                        ' "DOC_NO<>0" rather than a Doc_id match, plus the MAIN_ID
                                        ' filter on invoice col3.
                                        ReadInvoiceRGA_XMLFile(gstrFilePath_IbisParameter & "ProductData\" & strFileNameBatch, "DOC_NO<>0", "MAIN_ID='" & CmbInvoice.SelectedItem.col3 & "'")
                                        strFileNameBatch = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV.xml"
                                        strFileNameInvoice = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV"
                                        strFileNameBatch = Replace(strFileNameBatch, " ", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, " ", "-")
                                        strFileNameBatch = Replace(strFileNameBatch, "/", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, "/", "-")
                                        strFileNameBatch = Replace(strFileNameBatch, ":", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, ":", "-")
                                        ' The key passed to the tax read is "LP" plus the login
                                        ' location code plus product col3 when location-wise
                                        ' pricing is on, and "LPALL" plus col3 otherwise. With
                                        ' location "L1" and col3 "X9" these are "LPL1X9" and
                                        ' "LPALLX9".
                                        If UCase(gblnLocationWisePricing) = "TRUE" Then
                                            ReadInvoiceRGAInvTax_XMLFile(gstrFilePath_IbisParameter & "ProductData\" & strFileNameBatch, "LP" & gStrLocCode & CmbProduct.SelectedItem.col3, strFileNameInvoice)
                                        Else
                                            ReadInvoiceRGAInvTax_XMLFile(gstrFilePath_IbisParameter & "ProductData\" & strFileNameBatch, "LPALL" & CmbProduct.SelectedItem.col3, strFileNameInvoice)
                                        End If
                                        If gstrAllowSchemeOnRGALegacyInv = "TRUE" Then
                                            ' Any failure in this lookup, such as no customer
                                            ' being selected, goes to the Catch below, which shows
                                            ' the message and leaves the row half-filled.
                                            Dim dstScheme = New DataSet
                                            Dim objPUService = New BusServices.WsRetGoodAdv.WsRetGoodAdv
                                            dstScheme = objPUService.GetProductScheme(gStrLocCode, CmbCustCode.SelectedItem.col2, fgDet.TextMatrix(fgDet.Row, 1), gStrLoginDate)
                                            ' Column 24 is zeroed before the scheme rows are
                                            ' checked, so an empty SchemeDetails table leaves it
                                            ' at 0 and leaves column 39 and the invoice quantity
                                            ' boxes unchanged.
                                            fgDet.TextMatrix(fgDet.Row, 24) = 0
                                            If dstScheme.Tables("SchemeDetails").Rows.Count > 0 Then
                                                fgDet.TextMatrix(fgDet.Row, 39) = dstScheme.Tables("SchemeDetails").Rows(0).Item("Scheme_Per")
                                                ' With a scheme row found, the invoice and free
                                                ' quantities come from the service and both boxes
                                                ' are locked at first; the lines after
                                                ' GetInvoiceGSTDetails then set their final state.
                                                TxtInvQty.Text = dstScheme.Tables("SchemeDetails").Rows(0).Item("INVQTY")
                                                TxtInvFree.Text = dstScheme.Tables("SchemeDetails").Rows(0).Item("INVFQTY")
                                                TxtInvFree.Enabled = False
                                                TxtInvQty.Enabled = False
                                            End If
                                        End If
                                        ' Called after the row columns above are set, because it
                                        ' reads the product, column 5 and column 8 straight from
                                        ' the grid.
                                        GetInvoiceGSTDetails(CmbInvoice.SelectedItem.col3, CmbInvoice.Text, fgDet.TextMatrix(fgDet.Row, 1), fgDet.TextMatrix(fgDet.Row, 5), fgDet.TextMatrix(fgDet.Row, 8))
                                        ' Edit states are assigned in sequence, so the last
                                        ' assignment wins. Here invoice quantity is reopened, free
                                        ' boxes depend on the scheme flag and reason type, and the
                                        ' average-rate and reason-type-header flags can lock them
                                        ' or the MRP box again.
                                        TxtInvQty.Enabled = True
                                        ' Free quantities are locked when the scheme flag is on
                                        ' and the reason type reads exactly "Non-Saleable"; any
                                        ' other text unlocks them.
                                        If gstrAllowSchemeOnRGALegacyInv = "TRUE" And cmbReasonType.Text = "Non-Saleable" Then
                                            TxtRetFree.Enabled = False
                                            TxtInvFree.Enabled = False
                                        Else
                                            TxtRetFree.Enabled = True
                                            TxtInvFree.Enabled = True
                                        End If

                                        TxtMrp.Enabled = True
                                        TxtPrice.Enabled = True
                                        TxtTax.Enabled = True
                                        txtCashdisc.Enabled = True
                                        txtSpDisc.Enabled = True
                                        TxtInvQty.Focus()
                                        If UCase(gstrAVGRateforLegacyRGA) = "TRUE" Then
                                            TxtInvFree.Enabled = False
                                            TxtRetFree.Enabled = False
                                            TxtInvQty.Focus()
                                        End If
                                        If UCase(gstrViewReasonTypeComboOnRGAHeader) = "TRUE" Then
                                            TxtInvQty.Focus()
                                            TxtMrp.Enabled = False

                                        End If
                                        ' The discount-rate box opens only when the
                                        ' discount-percent flag is on and the reason type is
                                        ' exactly "Saleable".
                                        If UCase(gstrDiscPerInRGA) = "TRUE" And cmbReasonType.Text = "Saleable" Then
                                            txtDiscRate.Enabled = True
                                        Else
                                            txtDiscRate.Enabled = False
                                        End If
                                    Else
                                        ' For a real invoice the same "RGA.xml" batch file is
                                        ' read, but rows are filtered by Doc_id equal to the
                                        ' invoice col3 instead of "DOC_NO<>0".
                                        Dim strFileNameBatch, strFileNameInvoice As String
                                        strFileNameBatch = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA.xml"
                                        strFileNameInvoice = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGA"
                                        strFileNameBatch = Replace(strFileNameBatch, " ", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, " ", "-")
                                        strFileNameBatch = Replace(strFileNameBatch, "/", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, "/", "-")
                                        strFileNameBatch = Replace(strFileNameBatch, ":", "-")
                                        strFileNameInvoice = Replace(strFileNameInvoice, ":", "-")
                                        ReadInvoiceRGA_XMLFile(gstrFilePath_IbisParameter & "ProductData\" & strFileNameBatch, "Doc_id='" & CmbInvoice.SelectedItem.col3 & "'", "MAIN_ID='" & CmbInvoice.SelectedItem.col3 & "'")
                                        ' Batch rate and GST details are re-read only when this
                                        ' flag is on; otherwise the values come from the batch
                                        ' file read just above.
                                        If UCase(GSTBatchRateforOldInvoiceReturn) = "TRUE" Then
                                            strFileNameBatch = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV.xml"
                                            strFileNameInvoice = "P" & CmbProduct.SelectedItem.col2 & Trim(txtBatchNumber.Text) & "RGAINV"
                                            strFileNameBatch = Replace(strFileNameBatch, " ", "-")
                                            strFileNameInvoice = Replace(strFileNameInvoice, " ", "-")
                                            strFileNameBatch = Replace(strFileNameBatch, "/", "-")
                                            strFileNameInvoice = Replace(strFileNameInvoice, "/", "-")
                                            strFileNameBatch = Replace(strFileNameBatch, ":", "-")
                                            strFileNameInvoice = Replace(strFileNameInvoice, ":", "-")
                                            If UCase(gblnLocationWisePricing) = "TRUE" Then
                                                ReadInvoiceRGABatchRate_XMLFile(gstrFilePath_IbisParameter & "ProductData\" & strFileNameBatch, "LP" & gStrLocCode & CmbProduct.SelectedItem.col3, strFileNameInvoice, dstTempInv)
                                            Else
                                                ReadInvoiceRGABatchRate_XMLFile(gstrFilePath_IbisParameter & "ProductData\" & strFileNameBatch, "LPALL" & CmbProduct.SelectedItem.col3, strFileNameInvoice, dstTempInv)
                                            End If
                                            GetInvoiceGSTDetails(CmbInvoice.SelectedItem.col3, CmbInvoice.Text, fgDet.TextMatrix(fgDet.Row, 1), fgDet.TextMatrix(fgDet.Row, 5), fgDet.TextMatrix(fgDet.Row, 8))
                                        End If
                                        ' With a real invoice the quantities, free quantities, MRP
                                        ' and discounts stay locked, and only price and tax can
                                        ' open, each under its own flag. Focus then goes to the
                                        ' return quantity.
                                        TxtInvFree.Enabled = False
                                        TxtInvQty.Enabled = False
                                        TxtRetFree.Enabled = False
                                        TxtMrp.Enabled = False

                                        If UCase(RateEditableForRGAWithInvRef) = "TRUE" Then
                                            TxtPrice.Enabled = True
                                        Else
                                            TxtPrice.Enabled = False
                                        End If
                                        If UCase(gstrAllowToEditTaxInRGA) = "TRUE" Then
                                            TxtTax.Enabled = True
                                        Else
                                            TxtTax.Enabled = False
                                        End If
                                        txtCashdisc.Enabled = False
                                        txtSpDisc.Enabled = False
                                        txtDiscRate.Enabled = False
                                        TxtRetQty.Focus()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception from the lookups or reads is shown in the information box and a
            ' message box, and whatever row columns were already written stay as they are.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FrmRGA_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    ''' <summary>
    ''' In ADD mode the LR date's check box is forced on, so a date is always carried when adding.
    ''' In every other mode it is cleared.
    ''' </summary>
    Private Sub DtpLRDate_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpLRDate.Validated
        If _StrMode = "ADD" Then
            If Not DtpLRDate.Checked Then
                DtpLRDate.Checked = True
            End If
        Else
            DtpLRDate.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' A changed batch invalidates everything taken from the earlier invoice. The batch is stored
    ''' upper-cased and trimmed, so it matches the form used in the XML file names built in
    ''' CmbInvoice_Validated.
    ''' </summary>
    Private Sub txtBatchNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatchNumber.Validated
        txtBatchNumber.Text = UCase(Trim(txtBatchNumber.Text))
        ' Invoice and return values are blanked, but only the invoice quantities, MRP, price and
        ' value boxes are locked. The return quantity, return free and tax boxes are emptied and
        ' keep their enabled state.
        TxtInvFree.Text = ""
        TxtInvQty.Text = ""

        TxtMrp.Text = ""
        TxtPrice.Text = ""
        TxtRetQty.Text = ""
        TxtRetFree.Text = ""
        TxtTax.Text = ""
        TxtInvFree.Enabled = False
        TxtInvQty.Enabled = False
        TxtMrp.Enabled = False
        TxtPrice.Enabled = False
        TxtValue.Enabled = False
        ' The integer 0 is converted to the text "0", so the value box shows zero rather than
        ' blank.
        TxtValue.Text = 0

        ' Emptying the invoice list forces a fresh invoice pick, which reruns CmbInvoice_Validated
        ' for the new product and batch.
        CmbInvoice.Items.Clear()
    End Sub

    Private Sub TxtTax_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTax.Validated

    End Sub
    ''' <summary>
    ''' Entering the reason box writes whatever reason is already selected into columns 28, 29 and
    ''' 36 of the current row. COL1 and col1 name the same member, since Visual Basic ignores case.
    ''' </summary>
    Private Sub CmbReason_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbReason.GotFocus
        If CmbReason.SelectedItem IsNot Nothing Then
            If CmbReason.SelectedItem.col1 <> "" Then
                fgDet.TextMatrix(fgDet.Row, 28) = CmbReason.SelectedItem.COL1
                fgDet.TextMatrix(fgDet.Row, 29) = CmbReason.SelectedItem.COL2
                fgDet.TextMatrix(fgDet.Row, 36) = CmbReason.SelectedItem.COL3
            End If
        End If
    End Sub
    ''' <summary>
    ''' The optional third parameter is False when the button raises the event, so the confirmation
    ''' prompt is shown. A True value skips the prompt but still checks approval and prior
    ''' conversion before ConvertToCrNote runs.
    ''' </summary>
    Private Sub cmdCreditNote_Click(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal blnRGACreditNoteDirect As Boolean = False) Handles cmdCreditNote.Click
        Dim objUtility As New Utilities.Utilities
        Dim objBs As New BusServices.bsRGA
        Try
            Me.Cursor = Cursors.AppStarting
            ' Conversion needs lblApproval.Tag to equal "Y"; any other value, including an empty
            ' tag, stops here with a message.
            If lblApproval.Tag <> "Y" Then
                MsgBox(" HO. Approval is required to raise the Credit Note agianst this RGA.", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If
            If blnRGACreditNoteDirect = True Then
                ' The conversion check uses the RGA number's Tag, while the message and prompt
                ' show its Text.
                If objBs.IsRGAConverted(txtRgaNo.Tag) = True Then
                    MsgBox("This RGA is already converted to Credit Note / RGA FRC", MsgBoxStyle.Critical, "Message")
                    Exit Sub
                End If
                ConvertToCrNote(sender, e, blnRGACreditNoteDirect)
            Else
                ' Cancel only restores the cursor and keeps the form as it is. No clears the form
                ' and grid and runs the cancel handler. Yes repeats the already-converted check
                ' and then converts.
                Select Case MsgBox("Convert this RGA No. - " & txtRgaNo.Text & "  to Credit Note. ?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Message")
                    Case MsgBoxResult.Cancel
                        Me.Cursor = Cursors.Default
                    Case MsgBoxResult.No
                        ClearForm()
                        ClearGrdControl()
                        CmdCancel_Click(sender, e)
                    Case MsgBoxResult.Yes
                        If objBs.IsRGAConverted(txtRgaNo.Tag) = True Then
                            MsgBox("This RGA is already converted to Credit Note / RGA FRC", MsgBoxStyle.Critical, "Message")
                            Exit Sub
                        End If
                        ConvertToCrNote(sender, e, blnRGACreditNoteDirect)
                End Select
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' On any error the message is shown and CmdCancel_Click runs with the same sender and
            ' arguments, so the screen is reset after a failed conversion.
            txtInformation.Text = "ERROR : " & ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            CmdCancel_Click(sender, e)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        objBs = Nothing
        objUtility = Nothing
    End Sub
End Class

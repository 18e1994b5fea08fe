Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region "DECLARATIONS"

#End Region

    ''' <summary>
    ''' Rebuilds fgDet from the first table of DsRGAData, one grid row per data row, and sets the
    ''' status label, credit-note button and saleable type from the same data.
    ''' </summary>
    Private Sub Fill_RGADetailInformation(ByVal DsRGAData As DataSet)
        Dim bsRGA As BusServices.bsRGA
        Dim dblInvQty As Double
        Dim decMiscCalculation As Decimal
        Try
            bsRGA = New BusServices.bsRGA
            With fgDet
                ' Keeps only the header row, so grid row n always maps to data row n - 1 and rows
                ' from an earlier load are dropped.
                .Rows = 1
                For IntRows = 1 To DsRGAData.Tables(0).Rows.Count
                    blnIsInEnterCell = False
                    .Rows = .Rows + 1
                    .Row = .Rows - 1
                    .TextMatrix(IntRows, 1) = DsRGAData.Tables(0).Rows(IntRows - 1)("Prod_id")
                    .TextMatrix(IntRows, 2) = DsRGAData.Tables(0).Rows(IntRows - 1)("Prod_Code")
                    .TextMatrix(IntRows, 3) = DsRGAData.Tables(0).Rows(IntRows - 1)("Prod_name")
                    .TextMatrix(IntRows, 34) = DsRGAData.Tables(0).Rows(IntRows - 1)("Batch_Item")
                    .TextMatrix(IntRows, 11) = DsRGAData.Tables(0).Rows(IntRows - 1)("TeamID")
                    .TextMatrix(IntRows, 5) = DsRGAData.Tables(0).Rows(IntRows - 1)("Batch_Id")

                    .TextMatrix(IntRows, 14) = IIf(IsDBNull(DsRGAData.Tables(0).Rows(IntRows - 1)("Exp_date")), "", DsRGAData.Tables(0).Rows(IntRows - 1)("Exp_date"))
                    .TextMatrix(IntRows, 8) = DsRGAData.Tables(0).Rows(IntRows - 1)("old_date")
                    .TextMatrix(IntRows, 31) = DsRGAData.Tables(0).Rows(IntRows - 1)("doc_date")
                    .TextMatrix(IntRows, 7) = DsRGAData.Tables(0).Rows(IntRows - 1)("old_inv_no")
                    ' Lines whose old invoice number is "INV" (trimmed, any case) get no main_id,
                    ' so column 30 stays empty for them.
                    If UCase(Trim(DsRGAData.Tables(0).Rows(IntRows - 1)("old_inv_no"))) <> "INV" Then
                        .TextMatrix(IntRows, 30) = DsRGAData.Tables(0).Rows(IntRows - 1)("main_id")
                    Else
                        .TextMatrix(IntRows, 30) = ""
                    End If

                    ' For "INV" lines the invoice quantity and free quantity columns are forced to
                    ' 0 instead of being read from inv_qty and FQTY.
                    If UCase(Trim(DsRGAData.Tables(0).Rows(IntRows - 1)("old_inv_no"))) = "INV" Then
                        .TextMatrix(IntRows, 15) = Val(0)
                        .TextMatrix(IntRows, 16) = Val(0)
                    Else
                        .TextMatrix(IntRows, 15) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("inv_qty"))
                        .TextMatrix(IntRows, 16) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("FQTY"))
                    End If

                    .TextMatrix(IntRows, 19) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("MRP"))
                    .TextMatrix(IntRows, 20) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("Price"))

                    .TextMatrix(IntRows, 28) = DsRGAData.Tables(0).Rows(IntRows - 1)("Reason_name")
                    .TextMatrix(IntRows, 29) = DsRGAData.Tables(0).Rows(IntRows - 1)("Reason_id")
                    If adoReasonsRs.Tables(0).Rows.Count > 0 Then
                        ' Picks the reason with this id from source 'R'; if there is no match,
                        ' column 36 keeps whatever it held, which is empty for a newly added row.
                        adoReasonsRs.Tables(0).DefaultView.RowFilter = "source_id='R' AND REASON_ID ='" & Trim(DsRGAData.Tables(0).Rows(IntRows - 1)("Reason_id")) & "'"
                        If adoReasonsRs.Tables(0).DefaultView.Count > 0 Then
                            .TextMatrix(IntRows, 36) = adoReasonsRs.Tables(0).DefaultView(0)("update_stock")
                        End If
                    End If

                    .TextMatrix(IntRows, 18) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("FQty"))
                    .TextMatrix(IntRows, 17) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("Qty"))

                    .TextMatrix(IntRows, 9) = DsRGAData.Tables(0).Rows(IntRows - 1)("seq_id")

                    .TextMatrix(IntRows, 21) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("STAX_RATE"))
                    .TextMatrix(IntRows, 10) = DsRGAData.Tables(0).Rows(IntRows - 1)("UOM")
                    .TextMatrix(IntRows, 25) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("PROD_VALUE"))
                    .TextMatrix(IntRows, 33) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("OCT_RATE"))
                    .TextMatrix(IntRows, 24) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("Disc_Rate"))
                    .TextMatrix(IntRows, 32) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("Disc_price"))

                    If IsDBNull(DsRGAData.Tables(0).Rows(IntRows - 1)("DISC_PER")) Then
                        .TextMatrix(IntRows, 22) = "0"
                    Else
                        .TextMatrix(IntRows, 22) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("DISC_PER"))
                    End If

                    If IsDBNull(DsRGAData.Tables(0).Rows(IntRows - 1)("SP_DISC")) Then
                        .TextMatrix(IntRows, 23) = "0"
                    Else
                        .TextMatrix(IntRows, 23) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("SP_DISC"))
                    End If

                    If IsDBNull(DsRGAData.Tables(0).Rows(IntRows - 1)("CARTON_REF_NO")) Then
                        .TextMatrix(IntRows, 26) = "0"
                    Else
                        .TextMatrix(IntRows, 26) = DsRGAData.Tables(0).Rows(IntRows - 1)("CARTON_REF_NO")
                    End If

                    If IsDBNull(DsRGAData.Tables(0).Rows(IntRows - 1)("NO_OF_CARTONS")) Then
                        .TextMatrix(IntRows, 27) = "0"
                    Else
                        .TextMatrix(IntRows, 27) = DsRGAData.Tables(0).Rows(IntRows - 1)("NO_OF_CARTONS")
                    End If

                    .TextMatrix(IntRows, 40) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("CGST"))
                    .TextMatrix(IntRows, 41) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("SGST"))
                    .TextMatrix(IntRows, 42) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("IGST"))
                    .TextMatrix(IntRows, 43) = Val(DsRGAData.Tables(0).Rows(IntRows - 1)("Misc_Charge"))
                    decMiscCalculation = 0
                    ' Replaces the STAX_RATE written above with the GST rate. For example, CGST 9
                    ' and SGST 9 give 18, and IGST 18 alone gives 18. If all three are zero,
                    ' STAX_RATE stays.
                    If CDbl(.TextMatrix(IntRows, 40)) > 0 Or CDbl(.TextMatrix(IntRows, 41)) > 0 Then
                        decMiscCalculation = CDec(Val(.TextMatrix(IntRows, 40)) + Val(.TextMatrix(IntRows, 41)))
                        .TextMatrix(IntRows, 21) = decMiscCalculation
                    ElseIf CDbl(.TextMatrix(IntRows, 42)) > 0 Then
                        decMiscCalculation = CDec(Val(.TextMatrix(IntRows, 42)))
                        .TextMatrix(IntRows, 21) = decMiscCalculation
                    End If

                    If UCase(GSTMiscChargeForNonSaleableReturn) = "TRUE" Then
                        ' Column 21 is zero here only if no GST branch fired and STAX_RATE was
                        ' zero. For example, with all rates 0 and Misc_Charge 5, the rate becomes
                        ' 5.
                        If CDbl(.TextMatrix(IntRows, 43)) > 0 And CDbl(.TextMatrix(IntRows, 40)) = 0 And CDbl(.TextMatrix(IntRows, 42)) = 0 And CDbl(.TextMatrix(IntRows, 21)) = 0 Then
                            decMiscCalculation = CDec(Val(.TextMatrix(IntRows, 43)))
                            .TextMatrix(IntRows, 21) = decMiscCalculation
                        End If
                    End If

                    ' Overwritten for every row, so after the loop the tag and the status text
                    ' reflect the last data row.
                    lblApproval.Tag = DsRGAData.Tables(0).Rows(IntRows - 1)("APPROVAL_STATUS")


                    If blnRGARequest Then
                        If lblApproval.Tag = "N" Then
                            LblStatus.Text = "Sent For HO Approval!!!"
                        ElseIf lblApproval.Tag = "R" Then
                            LblStatus.Text = "Rejected From HO!!!"
                        Else
                            ' The RGA number joins characters 3–4 of the location code, characters
                            ' 3–4 of the LOB code and 7 characters from position 21 of column 13
                            ' of the selected flxList row.
                            LblStatus.Text = "Received Approval from HO And Converted to RGA No. " & Mid(gStrLocCode, 3, 2) & Mid(gStrLOBCode, 3, 2) & Mid(flxList.TextMatrix(flxList.Row, 13), 21, 7) & ""
                        End If
                        LblStatus.Visible = True
                        cmdCreditNote.Visible = False

                    Else

                        ' A null ADJ_STATUS leaves the credit-note button and approval label
                        ' untouched for this row.
                        If Not IsDBNull(DsRGAData.Tables(0).Rows(IntRows - 1)("ADJ_STATUS")) Then

                            ' "Y" shows the button but disabled and hides the approval label; any
                            ' other value shows the label and enables the button only when
                            ' conversion is permitted.
                            If DsRGAData.Tables(0).Rows(IntRows - 1)("ADJ_STATUS") = "Y" Then
                                cmdCreditNote.Visible = True
                                cmdCreditNote.Enabled = False
                                lblApproval.Visible = False
                            Else
                                cmdCreditNote.Visible = True
                                If mblnCanConvertToCreditNote = True Then
                                    cmdCreditNote.Enabled = True
                                End If
                                lblApproval.Visible = True
                            End If

                        End If
                    End If
                Next
                ' Only the first data row decides the saleable type, so the table needs at least
                ' one row; an empty table makes this read fail and land in the handler below.
                If DsRGAData.Tables(0).Rows(0)("Update_Stock") = "Y" Then
                    cmbReasonType.Text = "Saleable"
                Else
                    cmbReasonType.Text = "Non-Saleable"
                End If



            End With
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message()
            ' Shows the message on the form, then rethrows it as an ApplicationException with the
            ' form's type name and the failing method's name appended, so the caller must handle
            ' it.
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen product into the current fgDet row. When the product differs from the one
    ''' already in that row, it first clears and disables the price and quantity boxes.
    ''' </summary>
    Private Sub CmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProduct.SelectedIndexChanged
        Dim StrProduct As String
        Try
            ' Read before the grid is overwritten below, so the comparison is with the row's
            ' previous product id.
            StrProduct = fgDet.TextMatrix(fgDet.Row, 1)
            With CmbProduct
                If .SelectedItem Is Nothing Then

                Else
                    ' Item column col3 holds the product id that is compared with grid column 1
                    ' and later written there; col2, col1 and col4 fill the code, name and batch
                    ' flag.
                    If (StrProduct <> .SelectedItem.col3) Then
                        TxtInvFree.Text = ""
                        TxtInvQty.Text = ""
                        TxtMrp.Text = ""
                        TxtPrice.Text = ""
                        TxtInvFree.Enabled = False
                        TxtInvQty.Enabled = False
                        TxtMrp.Enabled = False
                        TxtPrice.Enabled = False
                        TxtValue.Enabled = False
                        TxtValue.Text = 0
                    End If
                    If (.SelectedItem.col1 <> "") Then
                        CmbInvoice.Items.Clear() : CmbInvoice.Text = ""
                        fgDet.TextMatrix(fgDet.Row, 1) = CStr(.SelectedItem.col3)
                        fgDet.TextMatrix(fgDet.Row, 2) = CStr(.SelectedItem.col2)
                        fgDet.TextMatrix(fgDet.Row, 3) = CStr(.SelectedItem.col1)
                        fgDet.TextMatrix(fgDet.Row, 34) = CStr(.SelectedItem.col4)
                        ' Assumes SourceDataTable rows are in the same order as the combo items,
                        ' because the near-expiry month is read by SelectedIndex.
                        fgDet.TextMatrix(fgDet.Row, 35) = CmbProduct.SourceDataTable.Rows(.SelectedIndex).Item("PROD_NEAR_EXP_MONTH")
                        ' A batch flag of "N" marks a product without batches, so the batch number
                        ' is fixed to "NA" and cannot be edited.
                        If (.SelectedItem.col4 = "N") Then
                            txtBatchNumber.Text = "NA"
                            txtBatchNumber.Enabled = False
                        Else
                            txtBatchNumber.Enabled = True
                        End If
                    End If
                    ' Any selection, even one with an empty name, clears the invoice list so that
                    ' invoices are looked up again for the new product.
                    CmbInvoice.Text = "" : CmbInvoice.Items.Clear()
                End If
                ' Both conditions are evaluated because And does not short-circuit; each is safe
                ' to test when nothing is selected.
                If Not .SelectedItem Is Nothing And UCase(gblnIsBatchComboVisible) = "TRUE" Then
                    cmbBatchNo.Items.Clear()
                    cmbBatchNo.Text = ""
                End If
            End With
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message()
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Sub


    ''' <summary>
    ''' Writes the same product fields into the grid as the selection handler, but leaves the price
    ''' boxes alone and reports errors in a message box instead of rethrowing them.
    ''' </summary>
    Private Sub CmbProduct_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProduct.Validated
        Try
            With CmbProduct
                If Not .SelectedItem Is Nothing Then
                    If (.SelectedItem.col1 <> "") Then
                        CmbInvoice.Items.Clear() : CmbInvoice.Text = ""
                        fgDet.TextMatrix(fgDet.Row, 1) = CStr(.SelectedItem.col3)
                        fgDet.TextMatrix(fgDet.Row, 2) = CStr(.SelectedItem.col2)
                        fgDet.TextMatrix(fgDet.Row, 3) = CStr(.SelectedItem.col1)
                        fgDet.TextMatrix(fgDet.Row, 34) = CStr(.SelectedItem.col4)
                        fgDet.TextMatrix(fgDet.Row, 35) = CmbProduct.SourceDataTable.Rows(.SelectedIndex).Item("PROD_NEAR_EXP_MONTH")
                        If (.SelectedItem.col4 = "N") Then
                            txtBatchNumber.Text = "NA"
                            txtBatchNumber.Enabled = False
                        Else
                            txtBatchNumber.Enabled = True
                        End If
                    End If
                End If
                ' Runs even when no product is selected, so leaving the combo always empties the
                ' invoice list.
                CmbInvoice.Text = "" : CmbInvoice.Items.Clear()
            End With
        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmbInvoice_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbInvoice.MouseHover
    End Sub

End Class

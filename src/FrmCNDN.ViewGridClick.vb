Imports BusServices.WSCDMiscelleanous
Imports Utilities
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class FrmCNDN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the clicked note into the detail controls and then switches to the details tab. The
    ''' grid's DataSet is filtered to the DOC_ID in the clicked row's first column, and only the
    ''' first matching row is used; if nothing matches, no control changes. Any exception is shown
    ''' in a message box, and the rest of the load is skipped.
    ''' </summary>
    Private Sub dgView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgView.Click
        Dim objDv As DataView
        Dim objInvoiceds As New DataSet
        objInvoiceds = dgView.DataSource
        Dim objInvoicededs As New DataSet
        Dim objDCDetailsDs As New DataSet
        Dim objSearch As New WSCDMiscelleanous
        If Not objInvoiceds Is Nothing Then
            ' The filter is set on the table's DefaultView, which the grid's own DataSet shares,
            ' so it is still in force after this handler returns.
            objInvoiceds.Tables(0).DefaultView.RowFilter = "DOC_ID = '" & dgView(dgView.CurrentRowIndex, 0) & "'"
            Try
                objDv = objInvoiceds.Tables(0).DefaultView
                If objDv.Count > 0 Then
                    txtDocNo.Text = objDv.Item(0).Item("USER_DOC_NO")
                    txtDocNo.Tag = objDv.Item(0).Item("Doc_id")
                    dtpDocDate.Value = objDv.Item(0).Item("doc_date")
                    dtpDocDate.Checked = True
                    ' A null ref_No shows as blank, and a null ref_date leaves the date picker
                    ' unchecked instead of giving it a value.
                    txtRefNo.Text = IIf(IsDBNull(objDv.Item(0).Item("ref_No")), "", objDv.Item(0).Item("ref_no"))
                    If IsDBNull(objDv.Item(0).Item("ref_date")) Then
                        dtpRefDate.Checked = False
                    Else
                        dtpRefDate.Value = IIf(IsDBNull(objDv.Item(0).Item("ref_date")), gStrLoginDate, objDv.Item(0).Item("ref_date"))
                        dtpRefDate.Checked = True
                    End If

                    cmbCustomer.Text = objDv.Item(0).Item("acc_name")
                    CmbCustCode.Text = objDv.Item(0).Item("acc_code")
                    ' Notes with reason ID D000007 are not linked to a document, so the invoice
                    ' box is cleared and no lookup is made.
                    If objDv.Item(0).Item("Misc_Reason_ID") = "D000007" Then
                        cmbInvoice.Text = ""
                    Else
                        ' Change for job work
                        If gblnJobWorkInvoice = True Then
                            ' Job work looks up challans by col3 of the item now selected in
                            ' cmbCustomer; otherwise invoices are fetched by the note's acc_Id.
                            objInvoicededs = objSearch.GetDeliveryChallanDst(gStrLocCode, gStrLOBCode, gStrCompCode, gStrLOBYear, cmbCustomer.SelectedItem.col3)
                        Else
                            objInvoicededs = GetInvoiceDst(objDv.Item(0).Item("acc_Id"))
                        End If
                        If objInvoicededs.Tables(0).Rows.Count > 0 Then
                            ' The note's MAIN_ID is matched against the documents' DOC_ID to show
                            ' the linked document number; with no match the box stays empty.
                            objInvoicededs.Tables(0).DefaultView.RowFilter = "DOC_ID = '" & objDv.Item(0).Item("MAIN_ID") & "'"
                            If objInvoicededs.Tables(0).DefaultView.Count > 0 Then
                                cmbInvoice.Text = objInvoicededs.Tables(0).DefaultView.Item(0).Item("DOC_NO")
                            Else
                                cmbInvoice.Text = ""
                            End If
                        Else
                            cmbInvoice.Text = ""
                        End If
                    End If

                    cmbMiscReason.Text = objDv.Item(0).Item("Misc_Reason_Name")
                    ' Amounts are shown with two decimals through the ".00" format, so 1250.5
                    ' becomes "1250.50".
                    txtBaseAmount.Text = Format(objDv.Item(0).Item("Base_Amount"), ".00")
                    ' The GST rate shown is CGST plus SGST when CGST is positive, so 9 + 9 gives
                    ' "18.00"; otherwise it is the IGST rate alone.
                    If Val(objDv.Item(0).Item("CGST")) > 0 Then
                        txtGSTPer.Text = Format(Val(objDv.Item(0).Item("CGST")) + Val(objDv.Item(0).Item("SGST")), ".00")
                    Else
                        txtGSTPer.Text = Format(objDv.Item(0).Item("IGST"), ".00")
                    End If

                    txtCGST.Text = Format(objDv.Item(0).Item("CGST_AMT"), ".00")
                    txtSGST.Text = Format(objDv.Item(0).Item("SGST_AMT"), ".00")
                    txtIGST.Text = Format(objDv.Item(0).Item("IGST_AMT"), ".00")
                    txtAmount.Text = Format(objDv.Item(0).Item("DOC_VALUE"), ".00")
                    txtRemark.Text = IIf(IsDBNull(objDv.Item(0).Item("Remarks")), "", objDv.Item(0).Item("Remarks"))

                    txtHSNCode.Text = objDv.Item(0).Item("HSN_CODE")


                    If gblnCNDNRequest = True Then
                        txtInformation.ForeColor = Color.Red
                        ' Y means approved and R means rejected; any other value is shown as still
                        ' waiting for HO approval.
                        If objDv.Item(0).Item("APPROVAL_STATUS") = "Y" Then
                            txtInformation.Text = "Received Approval from HO"
                        ElseIf objDv.Item(0).Item("APPROVAL_STATUS") = "R" Then
                            txtInformation.Text = "Rejected!!!"
                        Else
                            txtInformation.Text = "Sent For HO Approval!!!"
                        End If
                    End If

                    If gblnJobWorkInvoice = True Then
                        ' The item grid is cleared first so that a note without items does not
                        ' keep the previous note's rows. Items are fetched by the Doc_id stored in
                        ' txtDocNo.Tag.
                        dgrdDCProductList.DataSource = Nothing
                        objDCDetailsDs = objSearch.GetDCDetails(txtDocNo.Tag)

                        If objDCDetailsDs.Tables("DCDetails").Rows.Count > 0 Then
                            dgrdDCProductList.DataSource = objDCDetailsDs.Tables("DCDetails")
                            ' After binding, setgrid is called and the grid is made read only, so
                            ' the challan items can only be viewed.
                            setgrid()
                            dgrdDCProductList.ReadOnly = True
                        End If
                    End If

                    tbCNDN.SelectedTab = tbDetails

                End If
                objInvoicededs = Nothing

                objInvoiceds = Nothing

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' After a customer is chosen, refills cmbInvoice with that customer's documents, keyed by col3
    ''' of the selected item; if no item is selected, nothing happens. Errors are written to
    ''' txtInformation and shown in a message box, and the cursor goes back to the arrow on both
    ''' paths.
    ''' </summary>
    Private Sub cmbCustomer_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomer.Validated
        Dim obJWDs As New DataSet
        Dim objUtilities As New Utilities.Utilities
        Dim ArrHide() As String
        Dim objWs As New WSCDMiscelleanous
        Try
            If Not cmbCustomer.SelectedItem Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                'Change for job work
                If gblnJobWorkInvoice = True Then
                    ' For job work a "WDC" row with an empty DOC_ID is appended to the challan
                    ' list. Because of this row the list is never empty, so the label stays black.
                    obJWDs = objWs.GetDeliveryChallanDst(gStrLocCode, gStrLOBCode, gStrCompCode, gStrLOBYear, cmbCustomer.SelectedItem.col3)
                    Dim objDRow As DataRow
                    objDRow = obJWDs.Tables("Invoice").NewRow
                    objDRow("DOC_NO") = "WDC"
                    objDRow("DOC_ID") = ""
                    obJWDs.Tables("Invoice").Rows.Add(objDRow)
                Else
                    obJWDs = GetInvoiceDst(cmbCustomer.SelectedItem.col3)
                End If

                If Not obJWDs Is Nothing Then
                    If obJWDs.Tables("Invoice").Rows.Count > 0 Then
                        ' Documents are sorted by DOC_ID, then DOC_DATE, and the sorted copy from
                        ' ToTable fills the combo. The three named columns are passed to
                        ' Fill_IBISCombo as ArrHide.
                        obJWDs.Tables("Invoice").DefaultView.Sort = "DOC_ID,DOC_DATE"
                        ArrHide = {"DOC_NO", "DOC_ID", "DOC_DATE"}
                        objUtilities.Fill_IBISCombo(cmbInvoice, obJWDs.Tables("Invoice").DefaultView.ToTable, ArrHide)
                        lblInvocie.ForeColor = Color.Black
                    Else
                        ' When the customer has no documents, the combo is emptied and the invoice
                        ' label turns red to flag it.
                        cmbInvoice.Text = ""
                        cmbInvoice.Items.Clear()
                        lblInvocie.ForeColor = Color.Red
                    End If
                End If
            End If
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
        obJWDs = Nothing
        objUtilities = Nothing
    End Sub

    ''' <summary>
    ''' Checks that an amount was typed; when txtAmount is empty it prompts the user, and the result
    ''' stays False.
    ''' </summary>
    Public Function ValidateEntry() As Boolean
        ValidateEntry = False
        If txtAmount.Text = "" Then
            MsgBox("Enter Amount", vbOKCancel, "Message")
            Exit Function
        End If

    End Function
End Class

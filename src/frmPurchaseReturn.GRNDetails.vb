Partial Public Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form

#Region "Combo Events"

    ''' <summary>
    ''' Writes the chosen document's col1 and col2 into columns 11 and 12. The detailed figures are
    ''' loaded later, in CmbGRN_Validated.
    ''' </summary>
    Private Sub CmbGRN_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGRN.SelectedIndexChanged

        If CmbGRN.SelectedItem IsNot Nothing Then
            FgDet.TextMatrix(FgDet.Row, 11) = CmbGRN.SelectedItem.col1
            FgDet.TextMatrix(FgDet.Row, 12) = CmbGRN.SelectedItem.col2
            ' For a "GRN" document, column 13 is blanked and the free-quantity boxes are opened
            ' again. FillGRNDetails locks those boxes for every other document type.
            If CmbGRN.Text = "GRN" Then
                FgDet.TextMatrix(FgDet.Row, 13) = ""
                TxtGRNFree.Enabled = True
                TxtRetFree.Enabled = True
            Else
                FgDet.TextMatrix(FgDet.Row, 13) = CmbGRN.SelectedItem.col3
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs once focus leaves the document combo. It dereferences the selected product and batch,
    ''' so both must already be chosen. Any exception is swallowed and leaves the row as it was.
    ''' </summary>
    Private Sub CmbGRN_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbGRN.Validated

        Dim bsObjP As New BusServices.bsPurchaseReturn

        Dim dsGRNDetails As New DataSet

        Try

            If Not ValidateControlData() Then Exit Sub

            If CmbGRN.SelectedItem IsNot Nothing Then
                ' An entry whose col1 is empty carries no document, so no figures are loaded.
                If CmbGRN.SelectedItem.col1 = "" Then Exit Sub
            Else
                Exit Sub
            End If

            ' Looks up the receipt by the document's col2, the product's col3 and the batch's
            ' col1.
            dsGRNDetails = bsObjP.OpenGRNData(gStrCompCode, gStrLocCode, CmbGRN.SelectedItem.col2, cmbProduct.SelectedItem.col3, cmbBatch.SelectedItem.col1)

            If dsGRNDetails IsNot Nothing Then
                ' Rows in the first table mean the figures come from the receipt. An empty first
                ' table falls back to the batch rates and treats the document as legacy.
                If dsGRNDetails.Tables(0).Rows.Count > 0 Then
                    FillGRNDetails(dsGRNDetails)
                Else
                    FillLegacyGRNDetails()
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Fill Grid With New GRN Data"
    ''' <summary>
    ''' Fills the current grid row and the entry boxes from the first row of the "GRNDetails" table.
    ''' It reduces the received quantities by whatever "PurRetDetails" lists as already returned.
    ''' </summary>
    Private Sub FillGRNDetails(ByVal dsGRNDetails As DataSet)

        Dim icurrow As Integer
        Try

            icurrow = FgDet.Row
            If dsGRNDetails.Tables("GRNDetails").Rows.Count > 0 Then
                With dsGRNDetails.Tables("GRNDetails").Rows(0)
                    FgDet.TextMatrix(icurrow, 32) = .Item("LOB_ID")

                    Dim intTotGRNQty As Integer
                    Dim intTotGRNFreeQty As Integer
                    Dim intRetCount As Integer

                    ' Sums earlier returns. Example: two rows with Qty 10 and 5 and FQty 0 and 2
                    ' give 15 and 2. With REF_QTY 100, column 15 then gets 100 - 15 = 85.
                    If dsGRNDetails.Tables("PurRetDetails").Rows.Count <> 0 Then
                        For intRetCount = 0 To dsGRNDetails.Tables("PurRetDetails").Rows.Count - 1
                            intTotGRNQty = intTotGRNQty + dsGRNDetails.Tables("PurRetDetails").Rows(intRetCount).Item("Qty")
                            intTotGRNFreeQty = intTotGRNFreeQty + dsGRNDetails.Tables("PurRetDetails").Rows(intRetCount).Item("FQty")
                        Next
                    Else
                        intTotGRNQty = 0
                        intTotGRNFreeQty = 0
                    End If

                    'Display Qty as a Ref.Qty and just reduce grn quantity by the quantity already returned.
                    FgDet.TextMatrix(icurrow, 15) = Format(.Item("REF_QTY") - intTotGRNQty, "#00")

                    ' Continuing the example, this box shows 100 - 15 = 85. When its text changes,
                    ' TxtGRNQty_TextChanged copies 85 into column 15, the same value written just
                    ' above.
                    TxtGRNQty.Text = Format(.Item("REF_QTY") - intTotGRNQty, "#00")
                    TxtGRNFree.Text = Format(.Item("FREE_QTY") - intTotGRNFreeQty, "#00")
                    ' For documents other than "GRN", the free quantity is shown but cannot be
                    ' edited.
                    If CmbGRN.Text <> "GRN" Then TxtGRNFree.Enabled = False

                    ' The return quantities always start at zero for a newly loaded document.
                    TxtRetQty.Text = 0
                    TxtRetFree.Text = 0
                    If CmbGRN.Text <> "GRN" Then TxtRetFree.Enabled = False

                    TxtMrp.Text = .Item("MRP")
                    TxtPrice.Text = .Item("Rate")

                    FgDet.TextMatrix(icurrow, 16) = 0
                    FgDet.TextMatrix(icurrow, 17) = 0

                    FgDet.TextMatrix(icurrow, 31) = .Item("UCP")
                    FgDet.TextMatrix(icurrow, 18) = .Item("mrp")
                    ' Columns 19 to 21 are written only when the MRP is nonzero. Otherwise they
                    ' keep what ClearRow or an earlier load left there.
                    If Val(FgDet.TextMatrix(icurrow, 18)) <> 0 Then
                        FgDet.TextMatrix(icurrow, 19) = .Item("nrp")
                        FgDet.TextMatrix(icurrow, 20) = .Item("UED")
                        FgDet.TextMatrix(icurrow, 21) = .Item("Rate")
                    End If

                    ' The receipt's tax rate is only the starting value.
                    ' cmbReason_SelectedIndexChanged may still replace it with 0 or gstTax.
                    TxtTax.Text = .Item("TAX_RATE")

                    txtTOT.Text = "0"
                    txtSurcharge.Text = "0"
                    TxtValue.Text = "0"

                    'Tax is Fixed Here. Later Calculated After Reason Selection Depending On Expriy Date

                    FgDet.TextMatrix(icurrow, 22) = .Item("TAX_RATE")

                    FgDet.TextMatrix(icurrow, 26) = "0"
                    FgDet.TextMatrix(icurrow, 28) = ""
                    FgDet.TextMatrix(icurrow, 30) = ""
                    FgDet.TextMatrix(icurrow, 29) = ""

                    'COMM Service are taxable and Freight charges are Not Taxabe.
                    FgDet.TextMatrix(icurrow, 27) = "0"
                    FgDet.TextMatrix(icurrow, 23) = "0"
                    FgDet.TextMatrix(icurrow, 24) = "0"
                    FgDet.TextMatrix(icurrow, 25) = "0"

                    ' Passes the document's col2 and type text, together with row columns 3, 7 and
                    ' 13, so the GST details are looked up for this product, batch and document.
                    GetInvoiceGSTDetails(CmbGRN.SelectedItem.col2, CmbGRN.Text, FgDet.TextMatrix(icurrow, 3), FgDet.TextMatrix(icurrow, 7), FgDet.TextMatrix(icurrow, 13))

                End With
            End If

            ' Locks quantity, MRP, price, tax, value and the two charge boxes, then reopens the
            ' charges and the tax. The receipt fixes the figures, but charges and tax stay
            ' editable.
            ControlsReadOnly(True)

            txtTOT.ReadOnly = False
            txtSurcharge.ReadOnly = False
            TxtTax.ReadOnly = False

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Used when the receipt has no stored detail rows. Quantities start at zero, the price comes
    ''' from the batch rate chosen by gStrPurchaseReturnRate, tax is zero, and every figure box is
    ''' left editable.
    ''' </summary>
    Private Sub FillLegacyGRNDetails()

        Dim icurrow As Integer
        Dim dBatchRate As Double

        Dim bsObjBatch As New BusServices.bsBatch

        Dim dsBatchDetails As New DataSet

        Try

            icurrow = FgDet.Row

            ' Reads the batch's rates for the current location, line of business, company, product
            ' and batch. Only the first returned row is used.
            dsBatchDetails = bsObjBatch.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, gStrCompCode, cmbProduct.SelectedItem.col3, cmbBatch.SelectedItem.col1, "%", gStrLocState, False, False)

            If dsBatchDetails.Tables(0).Rows.Count > 0 Then

                With dsBatchDetails.Tables(0).Rows(0)

                    'Displaying Qty In MATRIX and Allow To Enter Return Qty
                    FgDet.TextMatrix(icurrow, 15) = 0 'GRNQty
                    FgDet.TextMatrix(icurrow, 16) = 0 'Free Qty
                    FgDet.TextMatrix(icurrow, 17) = 0

                    If dsBatchDetails.Tables(0).Rows.Count > 0 Then

                        FgDet.TextMatrix(icurrow, 32) = .Item("LOB_ID")
                        FgDet.TextMatrix(icurrow, 31) = .Item("UCP")
                        FgDet.TextMatrix(icurrow, 18) = .Item("mrp")

                        TxtMrp.Text = .Item("MRP")

                        FgDet.TextMatrix(icurrow, 19) = .Item("nrp")
                        FgDet.TextMatrix(icurrow, 20) = .Item("UED")

                        ' Copies the configured rate column into column 21. For example, "rate3"
                        ' matches RATE3 because the setting is upper-cased first.
                        Select Case UCase(gStrPurchaseReturnRate)
                            Case "RATE1"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate1")
                            Case "RATE2"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate2")
                            Case "RATE3"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate3")
                            Case "RATE4"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate4")
                            Case "RATE5"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate5")
                            Case "RATE6"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate6")
                            Case "RATE7"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate7")
                            Case "RATE8"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate8")
                            Case "RATE9"
                                FgDet.TextMatrix(icurrow, 21) = .Item("Rate9")
                            Case "TRF"
                                FgDet.TextMatrix(icurrow, 21) = .Item("TRF")
                            Case "NRP"
                                FgDet.TextMatrix(icurrow, 21) = .Item("NRP")
                        End Select

                        ' Takes gdblGRNRatePer off the rate. For a scheduled product it is treated
                        ' as included in the rate: 112 at 12 gives 112 - 112*12/112 = 100. For
                        ' other products it is a plain percentage: 112 - 13.44 = 98.56.
                        If Val(gdblGRNRatePer) > 0 Then
                            dBatchRate = Val(FgDet.TextMatrix(icurrow, 21))
                            If cmbProduct.SourceDataTable.Rows(cmbProduct.SelectedIndex)("SCHEDULED") = "Y" Then
                                dBatchRate = Math.Round(dBatchRate - (((dBatchRate * (gdblGRNRatePer)) / (100 + gdblGRNRatePer))), 2, MidpointRounding.AwayFromZero)
                            Else
                                dBatchRate = Math.Round(dBatchRate - (((dBatchRate * (gdblGRNRatePer)) / (100))), 2, MidpointRounding.AwayFromZero)
                            End If
                        Else
                            ' With no percentage set, the rate is taken unchanged from column 21.
                            dBatchRate = FgDet.TextMatrix(icurrow, 21)
                        End If

                        ' The box and column 21 both get the rate rounded to two places, so they
                        ' always agree.
                        TxtPrice.Text = Math.Round(dBatchRate, 2)
                        FgDet.TextMatrix(icurrow, 21) = Math.Round(dBatchRate, 2)

                    End If

                    ' Legacy lines start with no tax. Only the reason handler, with its flag on
                    ' and a non-expired reason, can set a rate.
                    FgDet.TextMatrix(icurrow, 22) = "0"
                    TxtTax.Text = "0"


                    FgDet.TextMatrix(icurrow, 26) = "0"
                    TxtValue.Text = "0"
                    FgDet.TextMatrix(icurrow, 28) = ""
                    FgDet.TextMatrix(icurrow, 30) = ""
                    FgDet.TextMatrix(icurrow, 29) = ""

                    'COMM Service are taxable and Freight charges are Not Taxabe.
                    FgDet.TextMatrix(icurrow, 27) = 0
                    FgDet.TextMatrix(icurrow, 23) = "0"
                    txtSurcharge.Text = "0.00"
                    FgDet.TextMatrix(icurrow, 24) = "0"
                    txtTOT.Text = "0"
                    FgDet.TextMatrix(icurrow, 25) = "0"

                    TxtValue.Text = "0"

                    GetInvoiceGSTDetails(CmbGRN.SelectedItem.col2, CmbGRN.Text, FgDet.TextMatrix(icurrow, 3), FgDet.TextMatrix(icurrow, 7), FgDet.TextMatrix(icurrow, 13))

                End With

            End If

            ' Unlike receipt-backed lines, every figure box stays editable, because the batch
            ' gives no received quantities.
            ControlsReadOnly(False)

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Combo Events"
    ''' <summary>
    ''' Only a change to a different batch clears the row. Reselecting the batch already in column 7
    ''' keeps the entered figures.
    ''' </summary>
    Private Sub cmbBatch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBatch.SelectedIndexChanged

        Try

            If cmbBatch.SelectedItem IsNot Nothing AndAlso FgDet.TextMatrix(FgDet.Row, 7) <> cmbBatch.SelectedItem.col1 Then
                ClearRow(cmbBatch)
            End If

            If cmbBatch.SelectedItem IsNot Nothing Then
                ' The batch's col1 goes to column 7, col3 to column 10 and col2 to column 9.
                FgDet.TextMatrix(FgDet.Row, 7) = cmbBatch.SelectedItem.col1
                FgDet.TextMatrix(FgDet.Row, 7 + 3) = cmbBatch.SelectedItem.col3
                FgDet.TextMatrix(FgDet.Row, 7 + 2) = cmbBatch.SelectedItem.col2
            Else
                ' With no batch selected, the three batch columns are blanked so no stale batch
                ' stays on the row.
                FgDet.TextMatrix(FgDet.Row, 7) = ""
                FgDet.TextMatrix(FgDet.Row, 7 + 3) = ""
                FgDet.TextMatrix(FgDet.Row, 7 + 2) = ""
            End If

        Catch ex As Exception
            ' Unlike the other handlers, a failure here is reported in the information box and in
            ' a message box.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the chosen reason into columns 28 to 30 and applies two rules first.
    ''' </summary>
    Private Sub cmbReason_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReason.SelectedIndexChanged

        If cmbReason.SelectedItem IsNot Nothing Then

            ' A reason whose COL3 is "Y" is rejected for an "Inv" document. The selection and
            ' reason columns are cleared, and the tax is left untouched.
            If CmbGRN.Text = "Inv" And cmbReason.SelectedItem.COL3 = "Y" Then
                MsgBox("Can't take Legacy Purchase Return for Saleable Reason Type!!!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                cmbReason.SelectedItem = Nothing
                cmbReason.Text = ""
                FgDet.TextMatrix(FgDet.Row, 29) = ""
                FgDet.TextMatrix(FgDet.Row, 28) = ""
                FgDet.TextMatrix(FgDet.Row, 30) = ""
                cmbReason.Text = ""
                Exit Sub
            End If

            'Tax for EXP Purchase Returns i.e. R000001(Expired).
            If UCase(gstrNoTaxForExpiredPurchaseReturn) = "TRUE" Then
                ' Code R000001 forces zero tax in the box and in column 22. Any other reason
                ' restores gstTax. With the flag off, the tax is never touched here.
                If cmbReason.SelectedItem.COL2 = "R000001" Then
                    MsgBox("Tax will not be calculated against Expired Returns.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                    TxtTax.Text = 0
                    FgDet.TextMatrix(FgDet.Row, 22) = 0
                Else
                    TxtTax.Text = gstTax
                    FgDet.TextMatrix(FgDet.Row, 22) = gstTax
                End If
            End If

            ' Column 29 gets col1, column 28 gets col2, and column 30 gets col3, the same flag
            ' checked above.
            FgDet.TextMatrix(FgDet.Row, 29) = cmbReason.SelectedItem.col1
            FgDet.TextMatrix(FgDet.Row, 28) = cmbReason.SelectedItem.col2
            FgDet.TextMatrix(FgDet.Row, 30) = cmbReason.SelectedItem.col3

        End If

    End Sub
#End Region

#Region "Other Functions"
    ''' <summary>
    ''' Clears the current row from the column after the control's Tag up to column 36. For example,
    ''' a Tag of 7 clears columns 8 to 36. It then resets the boxes that depend on that combo. Tag
    ''' and Name are resolved late-bound.
    ''' </summary>
    Private Sub ClearRow(ByVal Cntl As Object)

        Dim lngCol As Integer
        Dim icurrow As Integer

        'Clear all grid elements corresponding to the name of combo box selected
        icurrow = FgDet.Row
        For lngCol = Cntl.tag + 1 To 36
            FgDet.TextMatrix(icurrow, lngCol) = ""
        Next

        Select Case Cntl.name

            ' Changing the product also resets the batch text and both free-quantity boxes, and
            ' re-enables the free boxes.
            Case "cmbProduct"

                'Display Blank Text For Dependednt Combo.
                cmbBatch.Text = ""
                CmbGRN.Items.Clear()
                CmbGRN.Text = ""
                cmbReason.SelectedIndex = -1
                cmbReason.Text = ""


                'whenever product is changed, clear all quantities of the old product
                TxtGRNQty.Text = "0"
                TxtGRNFree.Text = "0"
                TxtRetQty.Text = "0"
                TxtRetFree.Text = "0"

                TxtPrice.Text = "0"
                TxtMrp.Text = "0"

                'COMM Service are taxable and Freight charges are Not Taxabe.
                txtSurcharge.Text = "0"
                txtTOT.Text = "0"
                TxtTax.Text = "0"
                TxtValue.Text = "0"

                TxtGRNFree.Enabled = True
                TxtRetFree.Enabled = True

            ' Changing the batch leaves the product untouched, but resets both free-quantity boxes
            ' and re-enables them.
            Case "cmbBatch"

                CmbGRN.Items.Clear()
                CmbGRN.Text = ""
                cmbReason.SelectedIndex = -1
                cmbReason.Text = ""

                TxtGRNQty.Text = "0"
                TxtRetQty.Text = "0"
                TxtGRNFree.Text = "0"
                TxtRetFree.Text = "0"
                TxtGRNFree.Enabled = True
                TxtRetFree.Enabled = True

                TxtPrice.Text = "0"
                TxtMrp.Text = "0"

                txtSurcharge.Text = "0"
                txtTOT.Text = "0"
                TxtTax.Text = "0"
                TxtValue.Text = "0"

        End Select

    End Sub

    Private Sub TxtGRNQty_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGRNQty.KeyPress

        ' Digits are filtered first. The setting then chooses two-decimal input up to 99999999, or
        ' whole numbers only.
        AllowNumbersOnly(e)
        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtGRNQty.Text, 99999999, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If

    End Sub

    Private Sub TxtGRNQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGRNQty.TextChanged

        ' Uses Val, so text that does not start with a number writes 0 to column 15.
        FgDet.TextMatrix(FgDet.Row, 15) = Val(TxtGRNQty.Text)

    End Sub

    ''' <summary>
    ''' True locks the seven figure boxes and False unlocks them. The return and free-quantity boxes
    ''' are not affected.
    ''' </summary>
    Private Sub ControlsReadOnly(ByVal blnValue As Boolean)

        TxtGRNQty.ReadOnly = blnValue
        TxtMrp.ReadOnly = blnValue
        TxtPrice.ReadOnly = blnValue
        txtTOT.ReadOnly = blnValue
        txtSurcharge.ReadOnly = blnValue
        TxtTax.ReadOnly = blnValue
        TxtValue.ReadOnly = blnValue

    End Sub

#End Region

End Class

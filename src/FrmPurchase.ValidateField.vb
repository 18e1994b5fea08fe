Option Explicit On

Imports BusServices

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every save check in a fixed order and stops at the first failure, showing a message and
    ''' often moving focus to the offending control. The result stays False on every early exit
    ''' because it is cleared at the start and set True only after the last check. Two mismatches
    ''' are warnings instead: the STN value conflict and the quantity variation each ask Yes/No, and
    ''' answering Yes lets validation continue. Exceptions from date conversion or from
    ''' business-service calls are rethrown by the Catch block rather than returned as False.
    ''' </summary>
    Public Function ValidateField() As Boolean
        Try
            ValidateField = False
            Dim row As DataRow
            Dim lstrMsg As String
            Dim lobjUtilities As Utilities.Utilities
            Dim lstrInXmlPath, lstrParamFilePath As String
            Dim strAdd As String
            Dim lstrParamValue As String
            Dim lblnBatchFormat As Boolean
            Dim lrowCount As Integer
            Dim lblnFOCExists As Boolean
            Dim lstrBatchAmount, lstrAmount As String
            Dim dblGrnValue As Double
            Dim mblnFlag As Boolean
            Dim lintCount As Integer
            Dim lobjPurchaseGrn As bsPurchaseGrn
            Dim lds_ProdDetl As DataSet

            lobjUtilities = New Utilities.Utilities()
            lobjPurchaseGrn = New bsPurchaseGrn()

            Dim lobjMiscelleanous As bsMiscelleanous
            Dim lobjBatchData As DataSet

            lobjMiscelleanous = New bsMiscelleanous()
            lobjBatchData = New DataSet

            Dim lblnGRNDateValidation As Boolean

            lblnGRNDateValidation = True

            Dim lobjIntDeptGRN As bsIntDeptGRN
            lobjIntDeptGRN = New bsIntDeptGRN()
            Dim dsConstSettGRNMapped As New DataSet
            Dim lobjOrderEntry As bsOrderEntry
            lobjOrderEntry = New bsOrderEntry()

            ' The GRN date may equal the login date but not precede it.
            If CDate(dtpGrnDate.Value) < gStrLoginDate Then
                MsgBox("GRN Date Cannot be less than Login Date.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")

                Exit Function
            End If

            If Trim(txtRefNo.Text) = "" Then
                MsgBox("Enter STN Number.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtRefNo.Focus()
                Exit Function
            End If

            If dtpRefDte.Checked = False Then
                MsgBox("Enter Stn Date", MsgBoxStyle.OkOnly, "Message")
                dtpRefDte.Focus()
                Exit Function
            End If

            ' The parameter read here is reused later. When it is "TRUE", it turns on the
            ' STN-before-GRN, gate pass and lorry receipt date limits and the per-batch column 38
            ' check, and any other value skips them all.
            lstrParamFilePath = gstrFilePath_IbisParameter & "IbisParameters.xml"

            lstrParamValue = lobjMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnGRNDateValidaiton", lstrParamFilePath, "")

            If UCase(lstrParamValue) = "TRUE" Then
                If CDate(dtpRefDte.Value) > CDate(dtpGrnDate.Value) Then
                    MsgBox("STN Date should be less than GRN Date.", MsgBoxStyle.Information, "Message")
                    dtpRefDte.Focus()
                    Exit Function
                End If
            End If


            ' The empty-text test comes first so a blank combo gets "Select Supplier". The
            ' SelectedItem test then catches typed text that does not match a list entry.
            If cmbSource.Text = "" Then
                MsgBox("Select Supplier.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                cmbSource.Focus()
                Exit Function
            End If

            If cmbSource.SelectedItem Is Nothing Then
                MsgBox("Invalid Supplier.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                cmbSource.Focus()
                Exit Function
            End If

            If Trim(txtGpNo.Text) = "" Then
                MsgBox("Enter Excise Gate Pass Number.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtGpNo.Focus()
                Exit Function
            End If


            ' A gate pass date is mandatory: an unchecked picker exits in the Else branch, so
            ' later code can rely on it. With the parameter on, the gate pass date must not be
            ' later than the login date.
            If dtpGpDte.Checked = True Then

                If UCase(lstrParamValue) = "TRUE" Then
                    If CDate(dtpGpDte.Value) > CDate(gStrLoginDate) Then
                        MsgBox("Excise Gate Pass Date should be less than GRN Date.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                End If
            Else
                MsgBox("Enter Excise Gate Pass Date", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                dtpGpDte.Focus()
                Exit Function
            End If

            If txtLrNo.Text = "" Then
                MsgBox("Enter Lorry Receipt Number.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtLrNo.Focus()
                Exit Function
            End If

            ' After this point all four dates are present. The checks below enforce STN date <=
            ' gate pass date <= lorry receipt date, and lorry receipt date >= STN date. With the
            ' parameter on, lorry receipt date must also be <= GRN date.
            If Not dtpLrDte.Checked Then
                MsgBox("Enter Lorry Receipt Date.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                dtpLrDte.Focus()
                Exit Function
            End If

            If dtpGpDte.Checked = True Then
                If CDate(dtpGpDte.Value) < CDate(dtpRefDte.Value) Then
                    MsgBox("Excise Gatepass Date cannot be less than STN Date.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                    Exit Function
                End If

                If CDate(dtpGpDte.Value) > CDate(dtpLrDte.Value) Then
                    MsgBox("Lorry Receipt Date should be greater than Excise Gatepass Date.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            If UCase(lstrParamValue) = "TRUE" Then
                If CDate(dtpLrDte.Value) > CDate(dtpGrnDate.Value) Then
                    MsgBox("Lorry Receipt Date cannot be greater than GRN Date.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            If CDate(dtpLrDte.Value) < CDate(dtpRefDte.Value) Then
                MsgBox("Lorry Receipt Date cannot be less than STN Date.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                Exit Function
            End If


            If Trim(txtTransporter.Text) = "" Then
                MsgBox("Enter Transporter.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtTransporter.Focus()
                Exit Function
            End If


            ' Val reads only the leading number, so "abc" gives 0 and is rejected as invalid,
            ' while "12abc" gives 12 and passes.
            If Trim(txtShippers.Text) = "" Then
                MsgBox("Enter number of shippers.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtShippers.Focus()
                Exit Function
            ElseIf Val(txtShippers.Text) <= 0 Then
                MsgBox("Invalid number of shippers.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtShippers.Focus()
                Exit Function
            End If

            ' Zero, negative and non-numeric STN values all fail the Val > 0 test and get the same
            ' prompt as a blank value.
            If Trim(txtStnValue.Text) = "" Then
                MsgBox("Enter STN Value.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtStnValue.Focus()
                Exit Function
            ElseIf Not Val(txtStnValue.Text) > 0 Then
                MsgBox("Enter STN Value.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                txtStnValue.Focus()
                Exit Function
            End If

            'Check for Duplicacy of Reference no.
            If gstrTransferMode <> "T" Then
                If lobjPurchaseGrn.IsUniqueStnNo(gStrLocCode, gStrCompCode, txtRefNo.Text, gstrTransferMode, cmbSource.SelectedItem.col2, dtpRefDte.Value, lstrMsg) Then
                    MsgBox(lstrMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            Else
                If lobjPurchaseGrn.IsUniqueStnNo(gStrLocCode, gStrCompCode, txtRefNo.Text, gstrTransferMode, cmbSource.ValueMember, dtpRefDte.Value, lstrMsg) Then
                    MsgBox(lstrMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If
            'end of function for  Duplicacy of Reference no.


            lds_ProdDetl = New DataSet
            Dim dtRemove As DataTable

            ' Collects one row per validated grid line with its batch, product, LOB and normalised
            ' dates, built up as the loop below succeeds.
            dtRemove = New DataTable
            dtRemove.Columns.Add("Batch_ID")
            dtRemove.Columns.Add("Prod_Id")
            dtRemove.Columns.Add("Prod_Name")
            dtRemove.Columns.Add("Lob_Id")
            dtRemove.Columns.Add("Mfg_date")
            dtRemove.Columns.Add("Exp_date")
            lds_ProdDetl.Tables.Add(dtRemove)


            ' Grid row 0 is skipped. A row is validated only when column 8, the product shown in
            ' the messages, is filled, so blank trailing rows are ignored.
            For lrowCount = 1 To grdGrn.Rows - 1

                'Checking for validations related to batch information
                If Not grdGrn.get_TextMatrix(lrowCount, 8) = "" Then
                    lstrBatchAmount = grdGrn.get_TextMatrix(lrowCount, 12)
                    strAdd = grdGrn.get_TextMatrix(lrowCount, 12) 'Expiry Date 
                    lstrInXmlPath = grdGrn.get_TextMatrix(lrowCount, 11)  'Manufactring Date

                    ' The expiry text is left alone when it is 7 or 10 characters long. Any other
                    ' length gets "28/0" prefixed, so "5/2025" (6 characters) becomes
                    ' "28/05/2025". The result is used for all later expiry comparisons and is
                    ' stored as Exp_date.
                    If Not Len(strAdd) = 7 Then
                        If Not Len(strAdd) = 10 Then
                            strAdd = "28/0" & strAdd
                        End If
                    End If

                    If Not lblnFOCExists Then
                        If Trim(grdGrn.get_TextMatrix(lrowCount, 14) = "") Then
                            grdGrn.set_TextMatrix(lrowCount, 14, 0)
                        End If

                        If Trim(grdGrn.get_TextMatrix(lrowCount, 13) = "") Then
                            MsgBox("Dc Quantity is invalid for : Product =  " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)), MsgBoxStyle.Information)
                            Exit Function
                        End If
                    Else
                        If Val(Trim((grdGrn.get_TextMatrix(lrowCount, 13)))) = 0 Or Val(Trim((grdGrn.get_TextMatrix(lrowCount, 14)))) = 0 Then
                            If Not lintCount = 2 Then
                                lintCount = 1
                            End If
                        Else
                            lintCount = 2
                        End If
                    End If

                    ' Rows flagged "N" in column 32 skip the batch completeness, expiry,
                    ' manufacturing-date, batch-format and column 38 checks. The quantity, tax and
                    ' date-format checks after this block still apply.
                    If Trim(grdGrn.get_TextMatrix(lrowCount, 32)) = "N" Then
                        If gstrTransferMode = "I" Then
                            'Do Nothing
                        Else

                        End If

                    Else
                        ' Batch (10), manufacturing date (11) and expiry (12) must all be present
                        ' before any date in the row is converted.
                        If grdGrn.get_TextMatrix(lrowCount, 10) = "" Or grdGrn.get_TextMatrix(lrowCount, 11) = "" Or grdGrn.get_TextMatrix(lrowCount, 12) = "" Then
                            MsgBox("Incomplete Row in Product Details : Product =  " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)), MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If

                        ' The expiry checks run only when the manufacturing date parses. Because
                        ' the condition also requires mode "F", the "T" and "N" exclusions change
                        ' nothing. Expiry strictly before the login date blocks the save unless
                        ' expired batches are allowed.
                        If IsDate(Trim(grdGrn.get_TextMatrix(lrowCount, 11))) Then
                            If CDate(strAdd) < gStrLoginDate And UCase(gstrTransferMode) <> "T" And UCase(gstrTransferMode) <> "N" And UCase(gstrAllowExpiredBatchesInFGRN) <> "TRUE" _
                                And UCase(gstrTransferMode) = "F" Then
                                MsgBox("This GRN contains expired stocks for " & vbNewLine & "Product : " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)) & vbNewLine & "Batch : " & Trim(grdGrn.get_TextMatrix(lrowCount, 10)), MsgBoxStyle.Information)
                                Exit Function

                                'Correcting Exp. Lock situation-------
                            Else
                                Dim lstrExpLock As String : lstrExpLock = grdGrn.get_TextMatrix(lrowCount, 42)
                                ' The Else branch runs only when the first check passed. Here,
                                ' expiry exactly on the login date blocks a mode "F" row only when
                                ' column 42 is "Y" and expired batches are not allowed.
                                If CDate(strAdd) = gStrLoginDate And UCase(gstrTransferMode) <> "T" And UCase(gstrTransferMode) <> "N" And grdGrn.get_TextMatrix(lrowCount, 42) = "Y" And UCase(gstrAllowExpiredBatchesInFGRN) <> "TRUE" _
                                                                        And UCase(gstrTransferMode) = "F" Then
                                    MsgBox("This GRN contains expired stocks for " & vbNewLine & "Product : " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)) & vbNewLine & "Batch : " & Trim(grdGrn.get_TextMatrix(lrowCount, 10)), MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                                'Ends here ------------------------
                                If gStrLoginDate < CDate(lstrInXmlPath) And UCase(gstrTransferMode) <> "T" And UCase(gstrTransferMode) <> "N" And grdGrn.get_TextMatrix(lrowCount, 42) = "Y" Then
                                    MsgBox("Manufactured Date is greater for " & vbNewLine & "Product : " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)) & vbNewLine & "Batch : " & Trim(grdGrn.get_TextMatrix(lrowCount, 10)), MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            End If
                        End If

                        ' Only stock transfers in mode "T" are checked against the batch format
                        ' for the row's product and LOB (column 40). The normalised expiry and the
                        ' manufacturing date are passed along, and a False result stops the save
                        ' with the batch named.
                        If gstrTransferMode = "T" Then
                            If Not lobjPurchaseGrn.Check_Batch(gStrCompCode, grdGrn.get_TextMatrix(lrowCount, 40), gStrLocCode, grdGrn.get_TextMatrix(lrowCount, 6), gStrLoginDate, lobjBatchData, "%", grdGrn.get_TextMatrix(lrowCount, 10), "%", "%", False, strAdd, lstrInXmlPath, lblnBatchFormat, lstrMsg) Then
                                MsgBox("Batch Format Not Available for Product: " & grdGrn.get_TextMatrix(lrowCount, 8) & " : " & grdGrn.get_TextMatrix(lrowCount, 10))
                                Exit Function
                            End If
                        End If

                        ' A single batch row with an empty column 38 is enough to clear the flag.
                        ' The message is deferred until after the loop, so every row still gets
                        ' its other checks first.
                        If UCase(lstrParamValue) = "TRUE" Then

                            If grdGrn.get_TextMatrix(lrowCount, 38) = "" Then
                                lblnGRNDateValidation = False
                            End If

                        End If

                    End If


                    ' Free quantity (16) may equal, but not exceed, the STN quantity in column 14.
                    If Val(grdGrn.get_TextMatrix(lrowCount, 16)) > Val(grdGrn.get_TextMatrix(lrowCount, 14)) Then
                        MsgBox("Free Quantity should be Less than STN Quantity in Row :" & lrowCount, MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If


                    lstrAmount = (Val(Trim(grdGrn.get_TextMatrix(lrowCount, 13))) - Val(Trim(grdGrn.get_TextMatrix(lrowCount, 16)))) * Val(Trim(grdGrn.get_TextMatrix(lrowCount, 22)))

                    ' With the SAP import flag "TRUE", the value is taken from the GRN value box
                    ' on every row instead of being summed. Otherwise each row adds (column 13 -
                    ' free column 16) * column 22. For example, 10 received, 2 free at rate 5.5
                    ' adds 8 * 5.5 = 44.
                    If UCase(gblnPurchasegrnforSapImport) = "TRUE" Then
                        dblGrnValue = txtGrnValue.Text
                    Else
                        dblGrnValue = dblGrnValue + (Val(Trim(grdGrn.get_TextMatrix(lrowCount, 13))) - Val(Trim(grdGrn.get_TextMatrix(lrowCount, 16)))) * Val(Trim(grdGrn.get_TextMatrix(lrowCount, 22)))
                    End If

                    ' Any row whose column 14 and column 13 quantities differ raises the variation
                    ' prompt after the loop, once, however many rows differ.
                    If Not Val(Trim(grdGrn.get_TextMatrix(lrowCount, 14))) = Val(Trim(grdGrn.get_TextMatrix(lrowCount, 13))) Then
                        mblnFlag = True
                    End If

                    ' In mode "T" each product needs transaction rights at this location for the
                    ' row's LOB. Without them the save is refused.
                    If gstrTransferMode = "T" Then
                        If Not lobjIntDeptGRN.CheckTransationRights(grdGrn.get_TextMatrix(lrowCount, 6), gStrCompCode, gStrLocCode, grdGrn.get_TextMatrix(lrowCount, 40)) Then
                            MsgBox("Transaction rights are not assigned for the Product =  " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)) & vbCrLf & " Please contact H.O.", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If

                    ' When GRN across team is "FALSE", every row's LOB (column 40) must match the
                    ' login LOB, and taxes are looked up under the login LOB. Otherwise the lookup
                    ' uses the row's own LOB.
                    If UCase(gstrGRNAcrossTeam) = "FALSE" Then
                        If Not gStrLOBCode = grdGrn.get_TextMatrix(lrowCount, 40) Then
                            MsgBox(" Please Check Login Division for Product =  " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)) & " in Row : " & lrowCount, MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                        dsConstSettGRNMapped = lobjPurchaseGrn.GetGRNProducts(gStrLocCode, gStrLOBCode, gStrCompCode, Trim(grdGrn.get_TextMatrix(lrowCount, 6)))
                    Else
                        dsConstSettGRNMapped = lobjPurchaseGrn.GetGRNProducts(gStrLocCode, grdGrn.get_TextMatrix(lrowCount, 40), gStrCompCode, Trim(grdGrn.get_TextMatrix(lrowCount, 6)))
                    End If

                    ' Keeps only rows for this product that have a non-null LTAX_RATE. An empty
                    ' view means no tax is set up and blocks the save.
                    dsConstSettGRNMapped.Tables(0).DefaultView.RowFilter = "PROD_ID = " & "'" & Trim(grdGrn.get_TextMatrix(lrowCount, 6)) & "'" & " " & " AND LTAX_RATE IS Not NULL"

                    If dsConstSettGRNMapped.Tables(0).DefaultView.Count = 0 Then
                        MsgBox(" Taxes are not defined for Product =  " & Trim(grdGrn.get_TextMatrix(lrowCount, 8)) & " in Row : " & lrowCount, MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                    ' These format checks run for every product row, including "N" rows whose
                    ' dates were not required. A blank date is allowed, but text that does not
                    ' parse is rejected.
                    If Not grdGrn.get_TextMatrix(lrowCount, 11) = "" Then
                        If Not IsDate(grdGrn.get_TextMatrix(lrowCount, 11)) Then
                            MsgBox(" Invalid Manufacturing Date in Row : " & lrowCount, MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If


                    If Not grdGrn.get_TextMatrix(lrowCount, 12) = "" Then
                        If Not IsDate(grdGrn.get_TextMatrix(lrowCount, 12)) Then
                            MsgBox(" Invalid Expiry Date in Row : " & lrowCount, MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If

                    ' Expiry earlier than manufacture is refused. Equal dates pass.
                    If Not grdGrn.get_TextMatrix(lrowCount, 12) = "" And Not grdGrn.get_TextMatrix(lrowCount, 11) = "" Then
                        If IsDate(grdGrn.get_TextMatrix(lrowCount, 12)) And IsDate(grdGrn.get_TextMatrix(lrowCount, 11)) Then
                            If CDate(grdGrn.get_TextMatrix(lrowCount, 12)) < CDate(grdGrn.get_TextMatrix(lrowCount, 11)) Then
                                MsgBox("Mfg. date is greater the Exp. date in Row : " & lrowCount, MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        End If

                    End If

                    '--------- PO validate ---------
                    If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" And Not grdGrn.get_TextMatrix(lrowCount, 4) = "FREE" Then
                        If Val(grdGrn.get_TextMatrix(lrowCount, 14)) > Val(grdGrn.get_TextMatrix(lrowCount, 5)) Then
                            MsgBox("Received Qty is more than Purchase Order Quantity in Row : " & lrowCount, MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    ElseIf UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" And grdGrn.get_TextMatrix(lrowCount, 4) = "FREE" And Val(grdGrn.get_TextMatrix(lrowCount, 16)) = 0 Then
                        MsgBox("Please Enter Free Quantity in Row : " & lrowCount, MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                    ' Only rows that passed every check above reach this point. The expiry stored
                    ' is the normalised text, not the raw grid value.
                    row = lds_ProdDetl.Tables(0).NewRow
                    row.Item("Batch_ID") = grdGrn.get_TextMatrix(lrowCount, 10)
                    row.Item("Prod_Id") = grdGrn.get_TextMatrix(lrowCount, 6)
                    row.Item("Prod_Name") = grdGrn.get_TextMatrix(lrowCount, 7)
                    row.Item("Lob_Id") = grdGrn.get_TextMatrix(lrowCount, 40)
                    row.Item("Mfg_date") = lstrInXmlPath
                    row.Item("Exp_date") = strAdd
                    lds_ProdDetl.Tables(0).Rows.Add(row)
                End If

            Next lrowCount
            If lblnFOCExists = True And (lintCount = 1 Or lintCount = 0) Then

                MsgBox("Received Quantity not entered for any Products. ", MsgBoxStyle.Information)
                Exit Function
            End If

            If Not lblnGRNDateValidation = True Then
                MsgBox("Manufacturer's Name for one or more batches is not entered.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If

            ' Value reconciliation runs only in modes "P", "F" and "N". In those modes the GRN
            ' value box is overwritten with the computed total.
            If gstrTransferMode = "P" Or gstrTransferMode = "F" Or gstrTransferMode = "N" Then
                If gblnLocalsap = True Then
                    ' Both values are rounded to whole numbers before comparing, and a gap of more
                    ' than 1 fails. For example, a box value of 1000.40 rounds to 1000 and a
                    ' computed 1001.6 rounds to 1002, a gap of 2, so the value is rejected.
                    ' Math.Round uses banker's rounding, so 1000.5 becomes 1000.
                    If Math.Abs(CDbl(Format(Math.Round(Val(txtGrnValue.Text)), ".00")) - CDbl(Format(Math.Round(Val(dblGrnValue)), ".00"))) > 1.0 Then
                        MsgBox("Invalid GRN Value.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                End If

                ' The rounded total is written back with two decimals, for example 1043.7 becomes
                ' "1044.00". The zero-value check further down therefore sees the computed figure
                ' in these modes.
                dblGrnValue = Math.Round(dblGrnValue)
                txtGrnValue.Text = dblGrnValue
                txtGrnValue.Text = Format(Val(txtGrnValue.Text), ".00")

                ' The STN value must exactly equal the rounded GRN value plus taxable charges. On
                ' a mismatch, answering No stops the save, and outside local SAP it also resets
                ' the STN value to 0 so it must be re-entered. Answering Yes carries on.
                If Not (Val(txtStnValue.Text) = (dblGrnValue + Val(Trim(txtTaxablecharges.Text)))) Then
                    If MsgBox("STN Value Conflicts." & vbCrLf & "(As GRN is not editable, Quantity check is recommended.) " & vbCrLf & " Save - Continue ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                        If Not gblnLocalsap Then
                            txtStnValue.Text = 0
                        End If

                        txtStnValue.Focus()
                        Exit Function
                    End If

                End If
            End If

            ' Shown once if any row's quantities differed. Answering No returns False.
            If mblnFlag = True Then
                If MsgBox("Variation between STN Quantity and Recieved Quantity." & vbCrLf & "Continue - ?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then
                    Exit Function
                End If
            End If


            ' Reads the box, not the running total, so in modes other than "P", "F" and "N" it
            ' tests whatever value the box already held.
            If Val(txtGrnValue.Text) = 0 Then
                MsgBox("GRN Value cannot be 0.00." & vbCrLf & "Due to Rates not available for some Products.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Message")
                Exit Function
            End If

            ' Non-saleable purchases in mode "N" need a reason chosen before saving.
            If gstrTransferMode = "N" Then
                If Trim(cmbReason.Text) = "" Then
                    MsgBox("Enter Reason Name for Non-Saleable Purchase", MsgBoxStyle.Information, "Message")
                    txtGpNo.Focus()
                    Exit Function
                End If

            End If

            lobjMiscelleanous = Nothing
            'end of batch info validation

            lobjUtilities = Nothing
            lobjOrderEntry = Nothing
            dsConstSettGRNMapped = Nothing
            ' Reached only when every check passed or every prompt was answered Yes.
            ValidateField = True

            lobjPurchaseGrn = Nothing

            lobjBatchData = Nothing

            lds_ProdDetl = Nothing
            dtRemove = Nothing

        Catch ex As Exception
            ' Restores the normal cursor and shows the error text on the form. The error is then
            ' rethrown with this form's type name and the failing method's name added, so callers
            ' see it as an ApplicationException.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Dim msg As String = ex.Message
            txtInformation.Text = ex.Message

            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & CType(ex.TargetSite, System.Reflection.MethodBase).Name)
        End Try

    End Function


End Class

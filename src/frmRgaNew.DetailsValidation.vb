Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Validates every row of dgrdDetails before a return request is saved and returns True only
    ''' when all rows pass. Checks run in a fixed order: per-row quantities and reasons, then a
    ''' cross-row reason or saleable-consistency rule, then a per-row service lookup for pending
    ''' requests, then a final per-row pass over carton, expiry, reason, legacy and tax rules. The
    ''' first failure shows a message, selects the offending row and leaves through Exit Try, so
    ''' later checks never run. Some rules do not fail the row but write zero into its STAX or PRICE
    ''' cells, so the grid can change even when the result is True. BusServices.WsRGA.WsRGA answers
    ''' the lookups for pending requests, near-expiry allocation and repeated damage returns.
    ''' </summary>
    Private Function ValidateDetails() As Boolean
        ' Starts as False and is set True only by the last statement of the Try block, so any Exit
        ' Try makes the function return False.
        Dim blnFlag As Boolean
        Try
            Dim wActivity As BusServices.WsRGA.WsRGA
            Dim sBatch As String
            Dim dblNearExpiryMonths As Double
            Dim ProductID As String
            Dim iCntGrid As Integer
            Dim iCntGrid1 As Integer
            Dim iCntGrid2 As Integer
            Dim currentRGAID As String
            ' One service instance serves every lookup in the method: CheckRequestExists,
            ' IsNearExpiryAllocation and IsRGAExists.
            wActivity = New BusServices.WsRGA.WsRGA
            If gblnIsBatchComboVisible = "TRUE" Then
                sBatch = cmbBatch.SelectedText
            Else
                sBatch = txtBatch.Text
            End If
            With dgrdDetails
                ' A grid with exactly one row counts as having no products entered and fails at
                ' once.
                If dgrdDetails.RowCount = 1 Then
                    MsgBox("Enter Product Details", MsgBoxStyle.Information, "Message")
                    Exit Try
                End If
                For iCntGrid = 0 To .Rows.Count - 1
                    ' Rows with a blank PROD_ID are skipped by every check in this loop.
                    If .Rows(iCntGrid).Cells("PROD_ID").Value <> "" Then
                        ' OrElse short-circuits, so a DBNull quantity is never compared with zero;
                        ' a null or zero return quantity both fail.
                        If IsDBNull(.Rows(iCntGrid).Cells("Ret_Qty").Value) OrElse .Rows(iCntGrid).Cells("Ret_Qty").Value = 0 Then
                            MsgBox("Return Qty Not Entered in Row : " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                            .Rows(iCntGrid).Selected = True
                            .Select()
                            Exit Try
                        End If

                        If IsDBNull(.Rows(iCntGrid).Cells("Reason").Value) OrElse .Rows(iCntGrid).Cells("Reason").Value = "" Then
                            MsgBox("Select Reason in Row : " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                            .Rows(iCntGrid).Selected = True
                            .Select()
                            Exit Try
                        End If
                        ' Val reads the leading number of each cell, so a blank cell counts as 0.
                        ' For example, a return quantity of 12 against an invoice quantity of 10
                        ' fails here.
                        If Val(.Rows(iCntGrid).Cells("Ret_Qty").Value) > Val(.Rows(iCntGrid).Cells("INV_QTY").Value) Then
                            MsgBox("Return Qty Can't be more than Invoice Qty in Row : " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                            .Rows(iCntGrid).Selected = True
                            .Select()
                            Exit Try
                        End If
                        ' The return free quantity may not exceed the invoice free quantity.
                        ' Unlike the other checks, this one selects the row before it shows the
                        ' message.
                        If Val(.Rows(iCntGrid).Cells("Ret_FQty").Value) > Val(.Rows(iCntGrid).Cells("INV_FQTY").Value) Then
                            .Rows(iCntGrid).Selected = True
                            .Select()
                            MsgBox("Return Free Qty Can't be more than Invoice Free Qty in Row: " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                            Exit Try
                        End If
                        ' The DBNull guard means a row with no free quantity entered skips this
                        ' rule. With Ret_Qty 5 and Ret_FQty 6 the row fails.
                        If Not IsDBNull(.Rows(iCntGrid).Cells("Ret_FQty").Value) Then
                            If Val(.Rows(iCntGrid).Cells("Ret_FQty").Value) > Val(.Rows(iCntGrid).Cells("Ret_Qty").Value) Then
                                MsgBox("Return Free Qty Can't be more than Return Qty in Row : " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                                .Rows(iCntGrid).Selected = True
                                .Select()
                                Exit Try
                            End If
                        End If
                    End If
                Next
            End With

            ' In single-reason mode every product row is compared with each later product row, so
            ' all rows must share one REASON_ID. With reasons A, A, B the pair of row 1 and row 3
            ' fails, and row 3 is highlighted.
            If Not gblnIsMultiReasonRGA Then
                'Loop to check Single reason in a RGA
                With dgrdDetails
                    For iCntGrid1 = 0 To .Rows.Count - 1
                        If .Rows(iCntGrid1).Cells("PROD_ID").Value <> "" Then
                            With dgrdDetails
                                For iCntGrid2 = iCntGrid1 + 1 To .Rows.Count - 1

                                    If .Rows(iCntGrid2).Cells("PROD_ID").Value <> "" Then
                                        If .Rows(iCntGrid2).Cells("REASON_ID").Value <> .Rows(iCntGrid1).Cells("REASON_ID").Value Then
                                            MsgBox(" Multiple Reasons Not Allowed in a single RGA.", MsgBoxStyle.Information, "Message")
                                            dgrdDetails.Rows(iCntGrid2).Selected = True
                                            dgrdDetails.Select()
                                            Exit Try
                                        End If
                                    End If
                                Next
                            End With
                        End If
                    Next
                End With
            Else
                ' In multi-reason mode the rows may differ in reason, but every product row must
                ' agree on whether its UpdateStock cell is blank. If row 1 holds "Y" and row 2 is
                ' blank, row 2 is highlighted as mixing saleable and non-saleable goods.
                With dgrdDetails
                    For iCntGrid1 = 0 To .Rows.Count - 1
                        If .Rows(iCntGrid1).Cells("PROD_ID").Value <> "" Then
                            With dgrdDetails
                                For iCntGrid2 = iCntGrid1 + 1 To .Rows.Count - 1

                                    If .Rows(iCntGrid1).Cells("PROD_ID").Value <> "" And .Rows(iCntGrid2).Cells("PROD_ID").Value <> "" Then
                                        If Trim(Trim(.Rows(iCntGrid2).Cells("UpdateStock").Value) <> "") <> Trim(Trim(.Rows(iCntGrid1).Cells("UpdateStock").Value) <> "") Then
                                            MsgBox(" Saleable And Non Saleable Goods Can't be Returned in Single RGA.", MsgBoxStyle.Information, "Message")
                                            dgrdDetails.Rows(iCntGrid2).Selected = True
                                            dgrdDetails.Select()
                                            Exit Try
                                        End If
                                    End If
                                Next
                            End With
                        End If
                    Next
                End With
            End If

            ' The pending-request lookup runs only when the multiple-requests setting is "FALSE"
            ' (in any letter case) and the form is in request mode.
            If UCase(gstrMultipleRGARequests) = "FALSE" AndAlso mblnRgaRequest = True Then
                Dim blnChkRgaCriData As Boolean
                ' In ADD mode an empty ID goes to the service. Otherwise the request number stored
                ' in txtRgaNo.Tag is passed along with invoice, product and batch.
                If strMODE = "ADD" Then
                    currentRGAID = ""
                Else
                    currentRGAID = txtRgaNo.Tag
                End If
                With dgrdDetails
                    For iCntGrid = 0 To .Rows.Count - 1
                        ' Rows whose INV_NO is "Inv" are legacy returns with no invoice, so they
                        ' are not looked up. Each remaining product row costs one service call.
                        If .Rows(iCntGrid).Cells("PROD_ID").Value <> "" And .Rows(iCntGrid).Cells("INV_NO").Value <> "Inv" Then
                            blnChkRgaCriData = wActivity.CheckRequestExists(.Rows(iCntGrid).Cells("INV_ID").Value, .Rows(iCntGrid).Cells("PROD_ID").Value, .Rows(iCntGrid).Cells("BATCH_ID").Value, currentRGAID)
                            If blnChkRgaCriData Then
                                MsgBox("Already RGA Request For Invoice No : " & .Rows(iCntGrid).Cells("INV_NO").Value & " Product : " & .Rows(iCntGrid).Cells("PROD_NAME").Value & " and Batch : " & .Rows(iCntGrid).Cells("BATCH_ID").Value & " is pending for Approval. " & vbCrLf & "Please get that Request cleared from HO!!!", MsgBoxStyle.Information, "Message")
                                blnFlag = False
                                Exit Try
                            End If
                        End If
                    Next
                End With
            Else
            End If

            ' This last pass visits every row, including rows with a blank PROD_ID, because the
            ' carton check below tests PROD_ID itself.
            For iCntGrid = 0 To dgrdDetails.Rows.Count - 1
                ' From here on, sBatch holds the row's BATCH_ITEM flag ("Y" means
                ' batch-controlled), which replaces the value read from the batch combo or text
                ' box.
                sBatch = dgrdDetails.Rows(iCntGrid).Cells("BATCH_ITEM").Value
                ' Val turns a blank NearExpMonths into 0, and 0 switches off the near-expiry month
                ' windows below.
                dblNearExpiryMonths = Val(dgrdDetails.Rows(iCntGrid).Cells("NearExpMonths").Value)
                ProductID = dgrdDetails.Rows(iCntGrid).Cells("PROD_ID").Value
                ' Carton details are required only when both carton settings are "TRUE". Then the
                ' reference number and the carton count must each be non-blank.
                If UCase(gstrCartonDetailsMandatory) = "TRUE" And UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                    If dgrdDetails.Rows(iCntGrid).Cells("PROD_ID").Value <> "" Then
                        If dgrdDetails.Rows(iCntGrid).Cells("C_REF_NO").Value = "" Then
                            MsgBox("Enter Carton Reference Number in Row " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                            dgrdDetails.Rows(iCntGrid).Selected = True
                            Me.dgrdDetails.Select()
                            Exit Try
                        End If
                        If dgrdDetails.Rows(iCntGrid).Cells("C_NO").Value = "" Then
                            MsgBox("Enter Number of Cartons in Row " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                            dgrdDetails.Rows(iCntGrid).Selected = True
                            dgrdDetails.Select()
                            Exit Try
                        End If
                    End If
                End If

                ' Every expiry, reason, legacy and tax rule below applies to the row only when
                ' this test on PROD_ID passes.
                If dgrdDetails.Rows(iCntGrid).Cells("PROD_ID").Value <> "" Then

                    ' A batch-controlled row whose expiry is before the LR date must use reason
                    ' R000001, which the message calls Expiry. For example, an expiry one day
                    ' before the LR date with any other reason fails.
                    If Trim(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) <> "" And sBatch = "Y" Then
                        If dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value <> "R000001" Then
                            If CDate(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) < DtpLRDate.Value Then
                                MsgBox("Batch is Expired. Please Select Reason as Expiry")
                                dgrdDetails.Rows(iCntGrid).Selected = True
                                Me.dgrdDetails.Select()
                                Exit Try
                            End If
                        End If
                    End If

                    ' For the expiry reason, the batch must already have expired by the RGA date.
                    ' An expiry date later than DtpRGADate fails.
                    If Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000001" Then
                        If Trim(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) <> "" And sBatch = "Y" Then
                            If CDate(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) > DtpRGADate.Value Then
                                MsgBox("Check Expiry date for " & dgrdDetails.Rows(iCntGrid).Cells("PROD_NAME").Value & " Batch No: " & dgrdDetails.Rows(iCntGrid).Cells("BATCH_ID").Value, MsgBoxStyle.Information, "Message")
                                dgrdDetails.Rows(iCntGrid).Selected = True
                                Me.dgrdDetails.Select()
                                Exit Try
                            End If
                            ' When the configured day limit is positive, an expiry too far before
                            ' the LR date shows a warning and zeroes STAX and PRICE but does not
                            ' fail. With a limit of 90 and an expiry 120 days before the LR date,
                            ' 120 > 90, so both cells become 0 and validation goes on.
                            If gintRGAExpDateDiff > 0 Then
                                If DateDiff("d", CDate(Trim(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value)), DtpLRDate.Value) > gintRGAExpDateDiff Then
                                    MsgBox(" Difference between LR Date and Product Expiry Date should be Less than or Equal to " & gintRGAExpDateDiff & " days.", MsgBoxStyle.Information, "Message")
                                    dgrdDetails.Rows(iCntGrid).Cells("STAX").Value = 0
                                    dgrdDetails.Rows(iCntGrid).Cells("PRICE").Value = 0
                                End If
                            End If
                        End If
                    End If
                    Dim dtmNewExpDate As Date
                    If Trim(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) <> "" Then dtmNewExpDate = DateAdd("m", 1, dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value)
                    dtmNewExpDate = DateAdd("d", -1, dtmNewExpDate)
                    ' R000002 is the near-expiry reason, and this branch covers it only for
                    ' batch-controlled rows.
                    If dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value = "R000002" And dgrdDetails.Rows(iCntGrid).Cells("Batch_Item").Value = "Y" Then
                        If dgrdDetails.Rows(iCntGrid).Cells("INV_NO").Value <> "Inv" Then
                            ' The service is asked about the row's invoice together with the
                            ' row's own product. A True answer means the invoice carried a
                            ' near-expiry allocation, so the row fails.
                            If wActivity.IsNearExpiryAllocation(dgrdDetails.Rows(iCntGrid).Cells("INV_ID").Value, ProductID) Then
                                MsgBox("Product with Near Expiry Allocation in the Invoice:  " & dgrdDetails.Rows(iCntGrid).Cells("INV_NO").Value & "  hence cannot be taken back as Near Expiry.", MsgBoxStyle.Information, "Message")
                                dgrdDetails.Rows(iCntGrid).Selected = True
                                Me.dgrdDetails.Select()
                                Exit Try
                            End If
                        End If
                        ' With a positive NearExpMonths, the expiry must be after the LR date and
                        ' no more than NearExpMonths calendar months away. DateDiff("m") counts
                        ' month boundaries crossed: with 3 months, an LR date in January and an
                        ' expiry in May give 4 and fail, while an expiry in April gives 3 and
                        ' passes.
                        If dblNearExpiryMonths > 0 Then
                            If CDate(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) > DtpLRDate.Value Then
                                If DateDiff("m", DtpLRDate.Value, dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) > Val(dblNearExpiryMonths) Then
                                    MsgBox("Can't Return Product: " & dgrdDetails.Rows(iCntGrid).Cells("PROD_NAME").Value & vbCrLf & "Batch : " & dgrdDetails.Rows(iCntGrid).Cells("BATCH_ID").Value & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                    dgrdDetails.Rows(iCntGrid).Selected = True
                                    Me.dgrdDetails.Select()
                                    Exit Try
                                End If
                            Else
                                ' An expiry on or before the LR date is already expired, so it
                                ' cannot be returned as near expiry either.
                                MsgBox("Can't Return Product: " & dgrdDetails.Rows(iCntGrid).Cells("PROD_NAME").Value & vbCrLf & "Batch : " & dgrdDetails.Rows(iCntGrid).Cells("BATCH_ID").Value & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                dgrdDetails.Rows(iCntGrid).Selected = True
                                Me.dgrdDetails.Select()
                                Exit Try
                            End If
                        End If
                    Else
                        ' For reason R000008 on batch rows, the window is gdblMonthExpiry months
                        ' from the RGA date. Only an expiry further ahead than that fails; an
                        ' expiry on or before the RGA date is not rejected here.
                        If dgrdDetails.Rows(iCntGrid).Cells("REASON_ID").Value = "R000008" And dgrdDetails.Rows(iCntGrid).Cells("Batch_Item").Value = "Y" Then

                            If Val(gdblMonthExpiry) > 0 Then
                                If CDate(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) > DtpRGADate.Value Then
                                    If DateDiff("m", DtpRGADate.Value, dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) > Val(gdblMonthExpiry) Then
                                        MsgBox("Can't Return Product: " & dgrdDetails.Rows(iCntGrid).Cells("PROD_NAME").Value & vbCrLf & "Batch : " & dgrdDetails.Rows(iCntGrid).Cells("BATCH_ID").Value & " As " & dgrdDetails.Rows(iCntGrid).Cells("Reason").Value, MsgBoxStyle.Information, "Message")
                                        dgrdDetails.Rows(iCntGrid).Selected = True
                                        Me.dgrdDetails.Focus()
                                        Exit Try
                                    End If
                                End If
                            End If
                        Else
                            ' For other reasons on batch rows that update stock ("Y"), a batch
                            ' expiring fewer than NearExpMonths months after the LR date cannot
                            ' come back as saleable. With 3 months, 2 months left fails and
                            ' exactly 3 passes, because the test is strict.
                            If dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value <> "R000002" And dgrdDetails.Rows(iCntGrid).Cells("Batch_Item").Value = "Y" Then
                                If dblNearExpiryMonths > 0 And dgrdDetails.Rows(iCntGrid).Cells("UpdateStock").Value = "Y" Then

                                    If CDate(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) > DtpLRDate.Value Then
                                        If DateDiff("m", DtpLRDate.Value, dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value) < Val(dblNearExpiryMonths) Then
                                            MsgBox("Can't Return Product: " & dgrdDetails.Rows(iCntGrid).Cells("PROD_NAME").Value & vbCrLf & "Batch : " & dgrdDetails.Rows(iCntGrid).Cells("BATCH_ID").Value & " As Saleable Since it is Near Expiry", MsgBoxStyle.Information, "Message")
                                            dgrdDetails.Rows(iCntGrid).Selected = True
                                            Me.dgrdDetails.Select()
                                            Exit Try
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The expiry and near-expiry checks above only ran when BATCH_ITEM is "Y".
                    ' This rule rejects those two reasons outright on rows that are not
                    ' batch-controlled.
                    If (Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000001") Or (Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000002") Then
                        If sBatch <> "Y" Then
                            MsgBox("As this RGA contains Non-Batch controlled product hence " & vbCrLf & "Can't take as: Near Expiry Or Expired.", MsgBoxStyle.Information, "Message")
                            dgrdDetails.Rows(iCntGrid).Selected = True
                            Me.dgrdDetails.Select()
                            Exit Try
                        End If
                    End If

                    ' When the multiple-damage setting is "TRUE", a non-legacy row with reason
                    ' R000005, named In-Transit Damages in the message, fails if IsRGAExists
                    ' reports an earlier return for the same invoice, reason, product and batch.
                    If UCase(gstrRGAMultipleDamage) = "TRUE" Then
                        If Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000005" And dgrdDetails.Rows(iCntGrid).Cells("INV_NO").Value <> "Inv" Then
                            If wActivity.IsRGAExists(dgrdDetails.Rows(iCntGrid).Cells("INV_ID").Value, dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value, dgrdDetails.Rows(iCntGrid).Cells("PROD_ID").Value, dgrdDetails.Rows(iCntGrid).Cells("BATCH_ID").Value) Then
                                MsgBox("Invoice : " & Trim(dgrdDetails.Rows(iCntGrid).Cells("INV_NO").Value) & " has been already referenced in earlier RGAs of reason In-Transit Damages. Multiple references for the same reason against the same invoice are not allowed.", MsgBoxStyle.Information, "Message")
                                dgrdDetails.Rows(iCntGrid).Selected = True
                                Me.dgrdDetails.Select()
                                Exit Try
                            End If
                        End If
                    End If
                    ' When legacy saleable returns are disallowed, a row whose INV_NO is "Inv" may
                    ' not use reason R000003, which the message treats as saleable.
                    If UCase(gstrAllowLegacySaleableReturn) = "FALSE" Then
                        If Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000003" And Trim(dgrdDetails.Rows(iCntGrid).Cells("INV_NO").Value) = "Inv" Then
                            MsgBox("Legacy Return can't be taken as Saleable In Row No " & iCntGrid + 1, MsgBoxStyle.Information, "Message")
                            dgrdDetails.Rows(iCntGrid).Selected = True
                            Me.dgrdDetails.Select()
                            Exit Try
                        End If
                    End If
                    ' With tax-for-all-returns on and a positive day limit, any non-legacy row
                    ' whose invoice is older than the limit at the LR date gets a warning and STAX
                    ' set to 0, unless chkCST is checked. For example, a limit of 180 and an
                    ' invoice 200 days old zero the tax; the row still passes.
                    If UCase(gstrTaxForAllRGA) = "TRUE" Then
                        If Val(gintRGAInvoiceDateDifference) > 0 Then
                            If Trim(dgrdDetails.Rows(iCntGrid).Cells("INV_NO").Value) <> "Inv" Then
                                If DateDiff("d", CDate(Trim(dgrdDetails.Rows(iCntGrid).Cells("INV_DATE").Value)), DtpLRDate.Value) > gintRGAInvoiceDateDifference Then
                                    MsgBox("Sales Tax will not be calculated against this Return " & vbCrLf & "as difference between Invoice Date and Return Date is more than " & gintRGAInvoiceDateDifference & " days.", MsgBoxStyle.Information, "Messagae")
                                    If Not (chkCST.Checked) Then dgrdDetails.Rows(iCntGrid).Cells("STAX").Value = 0
                                End If
                            End If
                        End If
                    Else

                        ' Otherwise the tax rules apply only to non-legacy, batch-controlled rows,
                        ' and they differ by reason. Reasons other than R000003, R000001 and
                        ' R000002 keep their tax.
                        If Val(gintRGAInvoiceDateDifference) > 0 Then
                            If Trim(dgrdDetails.Rows(iCntGrid).Cells("INV_NO").Value) <> "Inv" And sBatch = "Y" Then
                                ' Saleable returns follow the same invoice-age rule: a warning,
                                ' then STAX zeroed unless chkCST is checked.
                                If Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000003" Then
                                    If DateDiff("d", CDate(Trim(dgrdDetails.Rows(iCntGrid).Cells("INV_DATE").Value)), DtpLRDate.Value) > gintRGAInvoiceDateDifference Then
                                        MsgBox("Sales Tax will not be calculated against this Return " & vbCrLf & "as difference between Invoice Date and Return Date is more than " & gintRGAInvoiceDateDifference & " days.", MsgBoxStyle.Information, "Messagae")
                                        If Not (chkCST.Checked) Then dgrdDetails.Rows(iCntGrid).Cells("STAX").Value = 0
                                    End If
                                Else
                                    If Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000001" Then

                                        ' For expiry returns the expiry-to-LR-date gap is measured
                                        ' against gintRGAExpDateDiff only when that limit is above
                                        ' 0 (0 means no limit). Past it, STAX and PRICE are zeroed
                                        ' without a message and regardless of chkCST.
                                        If gintRGAExpDateDiff > 0 AndAlso DateDiff("d", CDate(Trim(dgrdDetails.Rows(iCntGrid).Cells("EXP_DATE").Value)), DtpLRDate.Value) > gintRGAExpDateDiff Then
                                            dgrdDetails.Rows(iCntGrid).Cells("STAX").Value = 0
                                            dgrdDetails.Rows(iCntGrid).Cells("PRICE").Value = 0
                                        End If
                                    Else
                                        ' Near-expiry returns use the invoice-age rule, like
                                        ' saleable ones.
                                        If Trim(dgrdDetails.Rows(iCntGrid).Cells("Reason_ID").Value) = "R000002" Then
                                            If DateDiff("d", CDate(Trim(dgrdDetails.Rows(iCntGrid).Cells("INV_DATE").Value)), DtpLRDate.Value) > gintRGAInvoiceDateDifference Then
                                                MsgBox("Sales Tax will not be calculated against this Return " & vbCrLf & " as difference between Invoice Date and Return Date is more than " & gintRGAInvoiceDateDifference & " days.", MsgBoxStyle.Information, "Message")
                                                If Not (chkCST.Checked) Then dgrdDetails.Rows(iCntGrid).Cells("STAX").Value = 0
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Reached only when no check left through Exit Try, so this is the one path that
            ' returns True.
            blnFlag = True
        Catch ex As Exception
            ' Any runtime error, such as CDate failing on a date cell that is not valid, is
            ' rethrown as an ApplicationException. The message carries the form's type name and
            ' the name of the failing method, so callers must catch it rather than expect False.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & " : " & ex.TargetSite.Name)

        End Try
        ' False means a rule failed and a message was already shown; True can still come with STAX
        ' or PRICE cells zeroed above.
        Return blnFlag
    End Function


#End Region
End Class

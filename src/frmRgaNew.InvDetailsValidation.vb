Imports BusServices.WsRGA
Imports System.Data.SqlClient
Imports BusinessServices.Utilities
Imports Microsoft.ReportingServices
Imports BusServices.ReportService
Imports Microsoft.Reporting.WinForms
Imports BusServices.P_Delivery
Imports BusServices.WsFDRwPBack
Imports BusServices.WsDeliveryV1
Imports BusServices.FO
Imports Microsoft.Office.Interop
Partial Public Class frmRgaNew
    Inherits System.Windows.Forms.Form

#Region " Validation Functions "

  

#Region " Validate InvDetails "

 
    ''' <summary>
    ''' Returns True only if every ticked row in dgrdInvDetails passes all checks. It stops at the
    ''' first failure: it shows one message, selects the offending row, focuses the grid and returns
    ''' False. A few checks only warn and zero the row's STAX or PRICE cells without failing, so a
    ''' True result can still come with changed grid values the caller will read.
    ''' </summary>
    Private Function ValidateInvDetails() As Boolean
        Try
            Dim IinInvDetails As Integer
            Dim IinDgrdDetails As Integer
            Dim strBatchItem As String
            Dim strBatch As String
            Dim dblNoOfMonths As Double
            Dim strProdName As String
            ' Web service proxy used for two server lookups: near-expiry allocation and earlier
            ' damage RGAs. It is called only for rows whose INV_NO is a real invoice rather than
            ' "Inv".
            Dim RgaMang As New BusServices.WsRGA.WsRGA
            Dim IinC As Integer
            Dim IinCr As Integer
            Dim IinNew As Integer
            Dim dtmExpiryDate As Date

            ' dgrdInvDetails holds the invoice lines the user can tick; dgrdDetails, read in the
            ' duplicate check, holds lines already added to this return.
            With dgrdInvDetails
                ' Batch-control flag and near-expiry month threshold come from the DataTable bound
                ' to cmbProdName, at the selected index. Every ticked row is judged by this one
                ' product. With nothing selected, SelectedIndex is -1, Rows(-1) throws, and the
                ' Catch below rethrows that as an ApplicationException.
                strBatchItem = CType(CType(cmbProdName.DataSource, System.Data.DataTable).Rows(cmbProdName.SelectedIndex)("BATCH_ITEM"), String)
                dblNoOfMonths = CType(CType(cmbProdName.DataSource, System.Data.DataTable).Rows(cmbProdName.SelectedIndex)("PROD_NEAR_EXP_MONTH"), Double)
                strProdName = cmbProdName.Text
                ' The global flag is compared as the string "TRUE", not as a Boolean. strBatch
                ' only feeds the wording of later messages; the checks themselves use
                ' txtBatch.Text or the row cells.
                If gblnIsBatchComboVisible = "TRUE" Then
                    strBatch = cmbBatch.SelectedValue
                Else
                    strBatch = txtBatch.Text
                End If

                'THE CODE BELOW IS FOR CHECKING DUPLICATE  ENTRIES w.r.t Inv. 
                For IinInvDetails = 0 To .Rows.Count - 1

                    ' Only rows whose Select checkbox cell is True are validated; unticked rows
                    ' are ignored by every loop below.
                    If .Rows(IinInvDetails).Cells("Select").Value = True Then
                        For IinDgrdDetails = 0 To dgrdDetails.Rows.Count - 1
                            ' A ticked line is a duplicate when an already-entered line has the
                            ' same invoice id, the selected product and the batch typed in
                            ' txtBatch. A null INV_ID becomes "" but a null DOC_ID becomes "Inv",
                            ' so a ticked row with no DOC_ID matches only an entered line whose
                            ' INV_ID is literally "Inv".
                            If IIf(IsDBNull(dgrdDetails.Rows(IinDgrdDetails).Cells("INV_ID").Value), "", dgrdDetails.Rows(IinDgrdDetails).Cells("INV_ID").Value) = IIf(IsDBNull(.Rows(IinInvDetails).Cells("DOC_ID").Value), "Inv", .Rows(IinInvDetails).Cells("DOC_ID").Value) And dgrdDetails.Rows(IinDgrdDetails).Cells("PROD_ID").Value = cmbProdName.SelectedValue And dgrdDetails.Rows(IinDgrdDetails).Cells("BATCH_ID").Value = txtBatch.Text Then
                                MsgBox("Invoice No :" & .Rows(IinInvDetails).Cells("INV_NO").Value & " With Product " & cmbProdName.Text & " And Batch " & txtBatch.Text & " is Already Entered", MsgBoxStyle.Information, "Message")
                                .Focus()
                                ' Returning here means any later problem is reported only on the
                                ' next call, after the user fixes this one.
                                Return False
                            End If
                        Next
                    End If

                Next

                'AFTER THE DUPLICATE  CHECKING ROUTINE  END

                'THE CODE BELOW IS TO CHECK WHETHER THE 
                'RETURN QUANTITIES ARE ENTERED OR NOT


                For IinC = 0 To .Rows.Count - 1

                    If .Rows(IinC).Cells("Select").Value = True Then
                        ' OrElse short-circuits, so the comparison with 0 is never evaluated
                        ' against DBNull. A blank or zero return quantity blocks the row.
                        If IsDBNull(.Rows(IinC).Cells("RET_QTY").Value) OrElse .Rows(IinC).Cells("RET_QTY").Value = 0 Then
                            ' Row numbers in messages are one-based, hence IinC + 1.
                            MsgBox("Return Qty Not Entered in Row : " & IinC + 1, MsgBoxStyle.Information, "Message")
                            .Rows(IinC).Selected = True
                            .Focus()
                            Return False
                        End If

                        'SELECT REASON ID

                        If IsDBNull(.Rows(IinC).Cells("REASON_ID").Value) OrElse .Rows(IinC).Cells("REASON_ID").Value = "" Then
                            ' A ticked row with no reason is rejected here, so the reason-mixing
                            ' loops below always see a reason on ticked rows.
                            MsgBox("Select REASON_ID in Row : " & IinC + 1, MsgBoxStyle.Information, "Message")
                            .Rows(IinC).Selected = True
                            .Focus()
                            Return False
                        End If

                        'CODE BELOW IS TO CHECK WHETHER RET QTY IS MORE THAN INV QTY OR NOT
                        If IsDBNull(.Rows(IinC).Cells("INV_QTY").Value) Then
                            ' Null invoice quantities are written back into the grid as 0, not
                            ' just treated as 0. After this, any positive return quantity fails
                            ' the next test: INV_QTY null → 0 and RET_QTY 5 gives 5 > 0, blocked.
                            .Rows(IinC).Cells("INV_QTY").Value = 0
                        End If

                        If IsDBNull(.Rows(IinC).Cells("INV_FQTY").Value) Then
                            .Rows(IinC).Cells("INV_FQTY").Value = 0
                        End If

                        ' Val turns the cell text into a number and yields 0 for non-numeric text,
                        ' so such text never exceeds the invoice quantity.
                        If Val(.Rows(IinC).Cells("RET_QTY").Value) > Val(.Rows(IinC).Cells("INV_QTY").Value) Then
                            MsgBox("Return Qty Can't be more than Invoice Qty in Row : " & IinC + 1, MsgBoxStyle.Information, "Message")
                            .Rows(IinC).Selected = True
                            .Focus()
                            Return False
                        End If

                        ' Free goods are checked separately against the invoiced free quantity.
                        If Val(.Rows(IinC).Cells("RET_FQTY").Value) > Val(.Rows(IinC).Cells("INV_FQTY").Value) Then
                            MsgBox("Return Free Qty Can't be more than Invoice Free Qty in Row: " & IinC + 1, MsgBoxStyle.Information, "Message")
                            .Rows(IinC).Selected = True
                            .Focus()
                            Return False
                        End If

                        ''new check of free qty
                        If IsDBNull(.Rows(IinC).Cells("RET_FQTY").Value) = False Then
                            ' Free quantity returned may not exceed the paid quantity returned:
                            ' RET_QTY 10 with RET_FQTY 12 is blocked, while 10 with 10 passes.
                            If Val(.Rows(IinC).Cells("RET_FQTY").Value) > Val(.Rows(IinC).Cells("RET_QTY").Value) Then
                                MsgBox("Return Free Qty Can't be more than Return Qty in Row : " & IinC + 1, MsgBoxStyle.Information, "Message")
                                .Rows(IinC).Selected = True
                                .Focus()
                                Return False
                            End If
                        End If
                    End If

                Next

                'END
                'CODE  BELOW IS TO CHECK WHETHER MULTIPLE REASON ARE IN SINGLE RGA OR NOT

                If gblnIsMultiReasonRGA = False Then
                    ' With multi-reason RGAs switched off, each ticked row is compared with every
                    ' later ticked row. The first pair with different reasons fails, and the later
                    ' row of the pair is the one highlighted.
                    For IinC = 0 To .Rows.Count - 1

                        If .Rows(IinC).Cells("Select").Value = True Then
                            For IinCr = IinC + 1 To .Rows.Count - 1
                                If .Rows(IinCr).Cells("Select").Value = True Then
                                    If Trim(.Rows(IinCr).Cells("REASON_ID").Value) <> "" Then
                                        If .Rows(IinCr).Cells("REASON_ID").Value <> .Rows(IinC).Cells("REASON_ID").Value Then
                                            MsgBox(" Multiple Reasons Not Allowed in a single RGA.", MsgBoxStyle.Information, "Message")
                                            .Rows(IinCr).Selected = True
                                            .Focus()
                                            Return False
                                        End If
                                    End If
                                End If
                            Next
                        End If

                    Next
                Else
                    ' With multi-reason RGAs allowed, reasons may differ but every ticked row must
                    ' agree on whether UpdateStock is blank. This keeps stock-updating (saleable)
                    ' lines and non-saleable lines in separate RGAs.
                    For IinC = 0 To .Rows.Count - 1
                        If .Rows(IinC).Cells("Select").Value = True Then
                            For IinCr = IinC + 1 To .Rows.Count - 1
                                If .Rows(IinC).Cells("Select").Value = True And .Rows(IinCr).Cells("Select").Value = True Then
                                    ' Each side reduces to the text of a Boolean ("True" when
                                    ' UpdateStock is non-blank), so a row with "Y" next to a row
                                    ' with an empty cell gives "True" <> "False" and fails.
                                    If Trim(Trim(.Rows(IinCr).Cells("UpdateStock").Value) <> "") <> Trim(Trim(.Rows(IinC).Cells("UpdateStock").Value) <> "") Then
                                        MsgBox(" Saleable And Non Saleable Goods Can't be Returned in Single RGA.", MsgBoxStyle.Information, "Message")
                                        .Rows(IinCr).Selected = True
                                        .Focus()
                                        Return False
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If


                'END

                'CODE BELOW IS FOR VALIDATESELECTRGA

                For IinNew = 0 To .Rows.Count - 1

                    'Case1:Ist IF

                    If UCase(gstrCartonDetailsMandatory) = "TRUE" And UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                        ' Carton reference and carton count are required only when both carton
                        ' settings read "TRUE", compared case-insensitively.
                        If .Rows(IinNew).Cells("Select").Value = True Then
                            If .Rows(IinNew).Cells("C_REF_NO").Value = "" Then
                                MsgBox("Enter Carton Reference Number in Row " & IinNew + 1, MsgBoxStyle.Information, "Message")
                                .Rows(IinNew).Selected = True
                                .Focus()
                                Return False
                            End If

                            If .Rows(IinNew).Cells("C_NO").Value = "" Then
                                MsgBox("Enter Number of Cartons in Row " & IinNew + 1, MsgBoxStyle.Information, "Message")
                                .Rows(IinNew).Selected = True
                                .Focus()
                                Return False
                            End If
                        End If
                    End If

                    'End 1st If

                    'CODE BELOW IS CASE2

                    If .Rows(IinNew).Cells("Select").Value = True Then

                        ' For batch-controlled products, a batch whose expiry is already earlier
                        ' than the LR date may only be returned under R000001, the reason the
                        ' message calls Expiry. For example, expiry 10 days before the LR date
                        ' with any other reason is blocked.
                        If Trim(.Rows(IinNew).Cells("EXP_DATE").Value) <> "" And strBatchItem = "Y" Then
                            If .Rows(IinNew).Cells("REASON_ID").Value <> "R000001" Then
                                If CDate(.Rows(IinNew).Cells("EXP_DATE").Value) < DtpLRDate.Value Then
                                    MsgBox("Batch is Expired. Please Select Reason as Expiry")
                                    .Rows(IinNew).Selected = True
                                    .Focus()
                                    Return False
                                End If
                            End If
                        End If

                        ' Under the expiry reason, the batch must really have expired by the RGA
                        ' date; an expiry later than DtpRGADate is rejected.
                        If Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000001" Then
                            If Trim(.Rows(IinNew).Cells("EXP_DATE").Value) <> "" And strBatchItem = "Y" Then
                                If CDate(.Rows(IinNew).Cells("EXP_DATE").Value) > DtpRGADate.Value Then
                                    MsgBox("Check Expiry date for " & Trim(cmbProdName.Text) & " Batch No: " & strBatch, MsgBoxStyle.Information, "Message")
                                    .Rows(IinNew).Selected = True
                                    .Focus()
                                    Return False
                                End If

                                ' When an expiry-to-LR-date limit is set, exceeding it only warns
                                ' and zeroes STAX and PRICE; validation continues. For example,
                                ' limit 90 with expiry 120 days before the LR date gives 120 > 90,
                                ' so the row goes on at zero tax and price.
                                If gintRGAExpDateDiff > 0 Then
                                    If DateDiff("d", CDate(Trim(.Rows(IinNew).Cells("EXP_DATE").Value)), DtpLRDate.Value) > gintRGAExpDateDiff Then
                                        MsgBox(" Difference between LR Date and Product Expiry Date should be Less than or Equal to " & gintRGAExpDateDiff & " days.", MsgBoxStyle.Information, "Message")
                                        .Rows(IinNew).Cells("STAX").Value = 0
                                        .Rows(IinNew).Cells("PRICE").Value = 0
                                    End If
                                End If
                            End If
                        End If

                        If Trim(.Rows(IinNew).Cells("EXP_DATE").Value) <> "" Then
                            dtmExpiryDate = Microsoft.VisualBasic.DateAdd("m", 1, .Rows(IinNew).Cells("EXP_DATE").Value)
                        End If

                        dtmExpiryDate = Microsoft.VisualBasic.DateAdd("d", -1, dtmExpiryDate)
                        'Case1 of 2nd If:
                        If .Rows(IinNew).Cells("REASON_ID").Value = "R000002" And .Rows(IinNew).Cells("Batch_Item").Value = "Y" Then
                            ' INV_NO "Inv" marks a return without a real invoice (legacy), so
                            ' there is no document to check on the server.
                            If .Rows(IinNew).Cells("INV_NO").Value <> "Inv" Then
                                ' If the invoice already carried a near-expiry allocation for the
                                ' selected product, the goods cannot come back as near expiry.
                                If RgaMang.IsNearExpiryAllocation(.Rows(IinNew).Cells("DOC_ID").Value, cmbProdName.SelectedValue) = True Then
                                    MsgBox("Product with Near Expiry Allocation in the Invoice:  " & .Rows(IinNew).Cells("INV_NO").Value & "  hence cannot be taken back as Near Expiry.", MsgBoxStyle.Information, "Message")
                                    .Rows(IinNew).Selected = True
                                    .Focus()
                                    Return False
                                End If
                            End If

                            ' Near expiry requires an expiry after the LR date and no more than
                            ' dblNoOfMonths month boundaries away. DateDiff "m" counts calendar
                            ' month changes, not full months. With a threshold of 3, expiry 5
                            ' months ahead gives 5 > 3 and is blocked; 3 months ahead passes. An
                            ' expiry on or before the LR date is also blocked.
                            If dblNoOfMonths > 0 Then                                  'modified on 7 mar 2008
                                If CDate(.Rows(IinNew).Cells("EXP_DATE").Value) > DtpLRDate.Value Then
                                    If DateDiff("m", DtpLRDate.Value, .Rows(IinNew).Cells("EXP_DATE").Value) > Val(dblNoOfMonths) Then
                                        MsgBox("Can't Return Product: " & cmbProdName.Text & vbCrLf & "Batch : " & strBatch & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                        .Rows(IinNew).Selected = True
                                        .Focus()
                                        Return False
                                    End If
                                Else
                                    MsgBox("Can't Return Product: " & cmbProdName.Text & vbCrLf & "Batch : " & strBatch & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                    .Rows(IinNew).Selected = True
                                    .Focus()
                                    Return False
                                End If

                            End If

                            'Case2 of 2nd If:


                        ElseIf .Rows(IinNew).Cells("REASON_ID").Value = "R000008" And .Rows(IinNew).Cells("Batch_Item").Value = "Y" Then
                            ' R000008 (month expiry) uses the RGA date rather than the LR date. An
                            ' expiry more than gdblMonthExpiry months after it is blocked, while
                            ' an expiry on or before the RGA date is not checked here. A threshold
                            ' of 0 disables the rule.
                            If Val(gdblMonthExpiry) > 0 Then
                                If CDate(.Rows(IinNew).Cells("EXP_DATE").Value) > DtpRGADate.Value Then
                                    If DateDiff("m", DtpRGADate.Value, .Rows(IinNew).Cells("EXP_DATE").Value) > Val(gdblMonthExpiry) Then
                                        MsgBox("Can't Return Product: " & cmbProdName.Text & vbCrLf & "Batch : " & strBatch & " As Month Expiry", MsgBoxStyle.Information, "Message")
                                        .Rows(IinNew).Selected = True
                                        .Focus()
                                        Return False
                                    End If
                                End If
                            End If
                            'Case2 of 2nd If ends(here if condition ends)
                            'Else part of Case2
                        ElseIf .Rows(IinNew).Cells("REASON_ID").Value <> "R000002" And .Rows(IinNew).Cells("Batch_Item").Value = "Y" Then
                            ' Other reasons reach this branch only when the row is
                            ' batch-controlled and is neither R000002 nor R000008. If the row goes
                            ' back to stock (UpdateStock "Y") and expires within fewer than
                            ' dblNoOfMonths months of the LR date, it cannot be saleable. With
                            ' threshold 3, expiry 2 months ahead is blocked; exactly 3 passes.
                            If dblNoOfMonths > 0 And .Rows(IinNew).Cells("UpdateStock").Value = "Y" Then
                                If CDate(.Rows(IinNew).Cells("EXP_DATE").Value) > DtpLRDate.Value Then    'for checking whether this is expired or not
                                    If DateDiff("m", DtpLRDate.Value, .Rows(IinNew).Cells("EXP_DATE").Value) < Val(dblNoOfMonths) Then
                                        MsgBox("Can't Return Product: " & cmbProdName.Text & vbCrLf & "Batch : " & strBatch & " As Saleable Since it is Near Expiry", MsgBoxStyle.Information, "Message")
                                        .Rows(IinNew).Selected = True
                                        .Focus()
                                        Return False
                                    End If
                                End If
                            End If
                        End If
                        'If Block of Case2 ends here

                        If Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000001" Or Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000002" Then
                            ' Expiry and near-expiry reasons need a batch-controlled product,
                            ' judged by the selected product's BATCH_ITEM rather than the row
                            ' cell.
                            If strBatchItem <> "Y" Then
                                MsgBox("As this RGA contains Non-Batch controlled product hence " & vbCrLf & "Can't take as: Near Expiry Or Expired.", MsgBoxStyle.Information, "Message")
                                .Rows(IinNew).Selected = True
                                .Focus()
                                Return False
                            End If

                        End If


                        'Case3 of 2nd If
                        If UCase(gstrRGAMultipleDamage) = "TRUE" Then
                            ' When the multiple-damage setting is on, an invoice may be referenced
                            ' only once under R000005. The server is asked whether an earlier RGA
                            ' already holds the same document, reason, product and batch.
                            If Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000005" And .Rows(IinNew).Cells("INV_NO").Value <> "Inv" Then
                                If RgaMang.IsRGAExists(.Rows(IinNew).Cells("DOC_ID").Value, .Rows(IinNew).Cells("REASON_ID").Value, .Rows(IinNew).Cells("PROD_ID").Value, .Rows(IinNew).Cells("BATCH_ID").Value) = True Then
                                    MsgBox("Invoice : " & Trim(.Rows(IinNew).Cells("INV_NO").Value) & " has been already referenced in earlier RGAs of REASON_ID In-Transit Damages. Multiple references for the same REASON_ID against the same invoice are not allowed.", MsgBoxStyle.Information, "Message")
                                    .Rows(IinNew).Selected = True
                                    .Focus()
                                    Return False
                                End If
                            End If
                        End If

                        ' With legacy saleable returns disallowed, reason R000003 on a row without
                        ' a real invoice ("Inv") is rejected.
                        If UCase(gstrAllowLegacySaleableReturn) = "FALSE" Then
                            If Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000003" And Trim(.Rows(IinNew).Cells("INV_NO").Value) = "Inv" Then
                                MsgBox("Legacy Return can't be taken as Saleable In Row No " & IinNew + 1, MsgBoxStyle.Information, "Message")
                                .Rows(IinNew).Selected = True
                                .Focus()
                                Return False

                            End If
                        End If

                        ' When tax rules apply to all RGAs, any reason on a real invoice is
                        ' tested. If more days than the limit separate INV_DATE from the LR date,
                        ' the user is warned. For example, limit 180 with an invoice 200 days
                        ' before the LR date warns. The row is not rejected either way.
                        If UCase(gstrTaxForAllRGA) = "TRUE" Then
                            If Val(gintRGAInvoiceDateDifference) > 0 Then
                                If Not (Trim(.Rows(IinNew).Cells("INV_NO").Value) = "Inv") Then ' Checking whether Invoice No is not Inv
                                    If DateDiff("d", CDate(Trim(.Rows(IinNew).Cells("INV_DATE").Value)), DtpLRDate.Value) > gintRGAInvoiceDateDifference Then
                                        MsgBox("Sales Tax will not be calculated against this Return " & vbCrLf & "as difference between Invoice Date and Return Date is more than " & gintRGAInvoiceDateDifference & " days.", MsgBoxStyle.Information, "Messagae")
                                        If chkCST.Checked = False Then


                                            ' Sales tax is cleared only when chkCST is unticked;
                                            ' with it ticked the warning still shows but STAX
                                            ' keeps its value.
                                            .Rows(IinNew).Cells("STAX").Value = 0

                                        End If

                                    End If
                                End If

                            End If

                        Else
                            ' Otherwise the date rules apply only to batch-controlled products on
                            ' real invoices, and differ by reason: R000003 and R000002 use the
                            ' invoice-date limit, while R000001 uses the expiry-date limit.
                            If Val(gintRGAInvoiceDateDifference) > 0 Then
                                If Not (Trim(.Rows(IinNew).Cells("INV_NO").Value) = "Inv") And strBatchItem = "Y" Then ' Checking whether Invoice No is not Inv
                                    If Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000003" Then
                                        If DateDiff("d", CDate(Trim(.Rows(IinNew).Cells("INV_DATE").Value)), DtpLRDate.Value) > gintRGAInvoiceDateDifference Then
                                            MsgBox("Sales Tax will not be calculated against this Return " & vbCrLf & "as difference between Invoice Date and Return Date is more than " & gintRGAInvoiceDateDifference & " days.", MsgBoxStyle.Information, "Messagae")
                                            If chkCST.Checked = False Then


                                                .Rows(IinNew).Cells("STAX").Value = 0

                                            End If

                                        End If
                                    ElseIf Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000001" Then
                                        ' This expiry test runs only when gintRGAExpDateDiff >
                                        ' 0. An expiry more days than that limit before the
                                        ' LR date clears both STAX and PRICE,
                                        ' silently and whatever chkCST says.
                                        If gintRGAExpDateDiff > 0 AndAlso DateDiff("d", CDate(Trim(.Rows(IinNew).Cells("EXP_DATE").Value)), DtpLRDate.Value) > gintRGAExpDateDiff Then
                                            .Rows(IinNew).Cells("STAX").Value = 0
                                            .Rows(IinNew).Cells("PRICE").Value = 0
                                        End If
                                    ElseIf Trim(.Rows(IinNew).Cells("REASON_ID").Value) = "R000002" Then
                                        ' Same invoice-date rule as for R000003, applied to
                                        ' near-expiry returns.
                                        If DateDiff("d", CDate(Trim(.Rows(IinNew).Cells("INV_DATE").Value)), DtpLRDate.Value) > gintRGAInvoiceDateDifference Then
                                            MsgBox("Sales Tax will not be calculated against this Return " & vbCrLf & " as difference between Invoice Date and Return Date is more than " & gintRGAInvoiceDateDifference & " days.", MsgBoxStyle.Information, "Message")
                                            If chkCST.Checked = False Then


                                                .Rows(IinNew).Cells("STAX").Value = 0

                                            End If

                                        End If
                                    End If
                                End If
                            End If

                        End If

                    End If '(.Rows(IinNew).Cells("Select").Value = True) To check for tick mark as select from grid


                    'This If condition finally ends here. " If .Rows(IinNew).Cells("Select").Value = True Then "

                Next 'Final for loop End

            End With

            ' Reached only when no row failed. Any STAX or PRICE zeroing above stays in the grid
            ' for the caller to use.
            Return True

        Catch exp As Exception
            ' Any runtime error, such as a failed CDate on a blank or malformed date cell or a
            ' failed web service call, is rethrown as an ApplicationException. Its text adds the
            ' form's type name and the failing method's name to the original message.
            Throw New ApplicationException(exp.Message + ControlChars.CrLf + TypeName(Me) + " : " + exp.TargetSite.Name)
        End Try

    End Function

#End Region


#End Region
End Class

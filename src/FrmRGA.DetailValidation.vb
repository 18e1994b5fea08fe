Imports BusServices

Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form


    Private Function ValidateDetail() As Boolean
        ' The result starts as True and becomes False only when a check rejects a row or an
        ' exception is caught. Checks run in a fixed order and stop at the first failure, so the
        ' user sees one message at a time. The tax and GST steps further down can still change
        ' grid cells on rows that pass, so even a True result can leave the grid altered.
        ValidateDetail = True
        ' These business-service and data objects are shared by every check below. Several exit
        ' paths set them to Nothing before leaving, and the normal path does the same after End
        ' Try.
        Dim objbsRGA As New bsRGA
        Dim objDs As New DataSet
        Dim objBsMisc As New bsMiscelleanous
        Dim objUtil As New Utilities.Utilities
        Dim ExpiryDate As Date
        Dim SaleableExpiryDate As Date
        Dim blnIsSameMonthExpiry As Boolean
        Dim intProdRow As Integer
        Dim intRow As Integer
        Dim strReqNo As String = ""
        Dim intRGAPeriod As Integer
        Try
            Dim intRowCount As Integer = 0
            'Refer From
            If UCase(gstrAllowLegacySaleableReturn) = "FALSE" Then
                For intRow = 1 To fgDet.Rows - 1
                    If Trim(fgDet.TextMatrix(intRow, 36)) = "Y" And Trim(fgDet.TextMatrix(intRow, 7)) = "Inv" Then
                        MsgBox("Can't take Legacy Invoice Return for Saleable Reason Type!!!", MsgBoxStyle.Information, "Message")
                        ValidateDetail = False
                        fgDet.Row = intRow
                        Exit Function
                    End If
                Next
            End If

            ' Reason codes sit in column 29. Each row that has a reason is compared with every
            ' later row that has one, so a grid with N rows makes up to N·(N−1)/2 comparisons.
            ' Rows with no reason are ignored on both sides of the comparison.
            If gblnIsMultiReasonRGA = False Then
                'This code is used to check if the user adds multiple reasons in a single RGA. This is because further code to cal serial no. for CN/DN uses reason from 1st row.
                'Hence multiple reason in a single RGA should not be allowed.
                For intRow = 1 To fgDet.Rows - 1
                    If Not Trim(fgDet.TextMatrix(intRow, 29)) = "" Then
                        For intProdRow = intRow + 1 To fgDet.Rows - 1
                            If Not Trim(fgDet.TextMatrix(intProdRow, 29)) = "" Then
                                If Not Trim(fgDet.TextMatrix(intProdRow, 29)) = Trim(fgDet.TextMatrix(intRow, 29)) Then
                                    ' The later row of the first mismatched pair is selected. For
                                    ' reasons A, blank, B, row 3 is the one highlighted, because
                                    ' blank rows are skipped.
                                    MsgBox(" Multiple Reasons Not Allowed in a single RGA.", MsgBoxStyle.Information, "Message")
                                    ValidateDetail = False
                                    fgDet.Row = intProdRow
                                    Exit Function
                                End If
                            End If
                        Next
                    End If
                Next
            Else
                'This code is used to check if the user adds multiple saleable/damage products in a single RGA.
                For intRow = 1 To fgDet.Rows - 1
                    ' In multi-reason mode, different reasons may share one RGA. Only the column
                    ' 36 flag must match across all rows that carry a reason, so a "Y" row and an
                    ' "N" row cannot be mixed.
                    If Not Trim(fgDet.TextMatrix(intRow, 29)) = "" Then
                        For intProdRow = intRow + 1 To fgDet.Rows - 1
                            If Not Trim(fgDet.TextMatrix(intProdRow, 29)) = "" Then
                                If Not Trim(fgDet.TextMatrix(intProdRow, 36)) = Trim(fgDet.TextMatrix(intRow, 36)) Then
                                    MsgBox(" Saleable And Non Saleable Goods Can't be Returned in Single RGA.", MsgBoxStyle.Information, "Message")
                                    ValidateDetail = False
                                    fgDet.Row = intProdRow
                                    Exit Function
                                End If
                            End If
                        Next
                    End If

                Next
            End If

            ' The duplicate-request check runs only when multiple requests are not allowed, this
            ' screen is working on a request (blnRGARequest), and the grid has at least one data
            ' row.
            If UCase(gstrMultipleRGARequests) = "FALSE" Then
                If blnRGARequest = True Then
                    If fgDet.Rows > 1 Then
                        ' In ADD mode an empty request number is passed. Otherwise the number held
                        ' in txtRgaNo.Tag goes to CheckRequestExists together with the row's
                        ' columns 30, 1 and 5.
                        If _StrMode = "ADD" Then
                            strReqNo = ""
                        Else
                            strReqNo = txtRgaNo.Tag
                        End If

                        For intRow = 1 To fgDet.Rows - 1
                            If Not Trim(fgDet.TextMatrix(intRow, 29)) = "" Then
                                ' One service call is made for each row that has a reason. The
                                ' first row reported as pending stops validation, and unlike most
                                ' other checks this one does not move the grid selection.
                                If objbsRGA.CheckRequestExists(Trim(fgDet.TextMatrix(intRow, 30)), Trim(fgDet.TextMatrix(intRow, 1)), Trim(fgDet.TextMatrix(intRow, 5)), strReqNo) = True Then
                                    MsgBox("Already RGA Request For Invoice No : " & Trim(fgDet.TextMatrix(intRow, 7)) & " Product : " & Trim(fgDet.TextMatrix(intRow, 3)) & " and Batch : " & Trim(fgDet.TextMatrix(intRow, 5)) & " is pending for Approval. " & vbNewLine & "Please get that Request cleared from HO!!!")
                                    ValidateDetail = False
                                    Exit Function
                                End If
                            End If
                        Next
                    End If
                End If

            End If

            For IntRows = 1 To fgDet.Rows - 1
                If IntRows = 1 Then
                    ' Only the first data row is tested for an empty product (column 1) or a zero
                    ' column 17. If that row is blank, the whole RGA is treated as having no
                    ' products.
                    If fgDet.TextMatrix(IntRows, 1) = "" Or Val(fgDet.TextMatrix(IntRows, 17)) = 0 Then
                        MsgBox("Product Details Not Added ", MsgBoxStyle.Information, "Message")
                        ValidateDetail = False
                        objbsRGA = Nothing
                        objDs = Nothing
                        objBsMisc = Nothing
                        objUtil = Nothing
                        Exit Function
                    End If
                End If

                ' Carton details are demanded only when both settings are "TRUE", and only on rows
                ' that have a product. The reference number (column 26) is checked before the
                ' carton count (column 27), and focus goes to the matching entry box so the user
                ' can fill it in.
                If UCase(gstrCartonDetailsMandatory) = "TRUE" And UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                    If fgDet.TextMatrix(IntRows, 1) <> "" Then
                        If Trim(fgDet.TextMatrix(IntRows, 26)) = "" Then
                            MsgBox("Enter Carton Reference Number in Row " & IntRows, MsgBoxStyle.Information, "Message")
                            ValidateDetail = False
                            fgDet.Row = IntRows
                            txtProductCartonRefNo.Focus()
                            Exit Function
                        ElseIf Trim(fgDet.TextMatrix(IntRows, 27)) = "" Then
                            MsgBox("Enter Number of Cartons in Row " & IntRows, MsgBoxStyle.Information, "Message")
                            ValidateDetail = False
                            fgDet.Row = IntRows
                            txtProductCartonNo.Focus()
                            Exit Function
                        End If
                    End If
                End If

                ' The reason-specific checks below apply only to rows that have a product and a
                ' positive column 17. Other rows skip straight to the row count and the expiry and
                ' GST steps that follow.
                If fgDet.TextMatrix(IntRows, 1) <> "" And Val(fgDet.TextMatrix(IntRows, 17)) > 0 Then
                    ' Column 34 = "Y" marks a batch-controlled product, as the non-batch message
                    ' further down shows. The near-expiry checks need the batch expiry date, which
                    ' is in column 14.
                    If Trim(fgDet.TextMatrix(IntRows, 34)) = "Y" Then

                        If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000002" Then 'Near Expiry Damages
                            ' OpenInvoices is called with the invoice number (column 7) and the
                            ' product. Any row it returns is taken as a near-expiry allocation on
                            ' that invoice, and the return is refused.
                            objDs = objbsRGA.OpenInvoices(Trim(fgDet.TextMatrix(IntRows, 7)), Trim(fgDet.TextMatrix(IntRows, 1)))
                            If objDs.Tables(0).Rows.Count > 0 Then
                                MsgBox("Product with Near Expiry Allocation in the Invoice:  " & fgDet.TextMatrix(IntRows, 7) _
                                    & "  hence cannot be taken back." & vbCrLf & "Check the Invoice No.: " _
                                    & fgDet.TextMatrix(IntRows, 7), MsgBoxStyle.Information, "Message")
                                ValidateDetail = False
                                fgDet.Row = IntRows
                                objbsRGA = Nothing
                                objDs = Nothing
                                objBsMisc = Nothing
                                objUtil = Nothing
                                Exit Function
                            End If

                            ' Column 35 holds a month limit. A near-expiry return is accepted only
                            ' when the expiry is after the RGA date and no more than this many
                            ' month boundaries away. Example: RGA date 15 January, expiry 10
                            ' April, so DateDiff("m") gives 3. With a limit of 2 the row is
                            ' rejected; with a limit of 3 it passes.
                            Dim intMonths As Integer = Val(fgDet.TextMatrix(IntRows, 35))
                            If intMonths > 0 Then
                                If Not Trim(fgDet.TextMatrix(IntRows, 14)) = "" Then
                                    ExpiryDate = DateAdd("m", 1, fgDet.TextMatrix(IntRows, 14))
                                End If
                                ExpiryDate = DateAdd("d", -1, ExpiryDate)
                                ' An expiry on or before the RGA date is always refused under this
                                ' reason, because the batch has already expired rather than being
                                ' near expiry.
                                If fgDet.TextMatrix(IntRows, 14) > DtpRGADate.Value Then
                                    If DateDiff("m", DtpRGADate.Value, Trim(fgDet.TextMatrix(IntRows, 14))) > Val(intMonths) Then
                                        MsgBox("Can't Return Product: " & Trim(fgDet.TextMatrix(IntRows, 3)) & vbCrLf & "Batch : " & Trim(fgDet.TextMatrix(IntRows, 5)) & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                        ValidateDetail = False
                                        fgDet.Row = IntRows
                                        Exit Function
                                    End If
                                Else
                                    MsgBox("Can't Return Product: " & Trim(fgDet.TextMatrix(IntRows, 3)) & vbCrLf & "Batch : " & Trim(fgDet.TextMatrix(IntRows, 5)) & " As Near Expiry", MsgBoxStyle.Information, "Message")
                                    ValidateDetail = False
                                    fgDet.Row = IntRows
                                    Exit Function
                                End If
                            End If

                            ' A second window applies when gdblMonthExpiry is zero or more. A
                            ' batch that expires within that many month boundaries of the RGA date
                            ' counts as month expiry and cannot be returned as near expiry.
                            ' Example: with a value of 0, an expiry later in the same month gives
                            ' DateDiff 0, which is ≤ 0, so the row is rejected.
                            If Val(gdblMonthExpiry) >= 0 Then
                                If Not Trim(fgDet.TextMatrix(IntRows, 14)) = "" Then
                                    ExpiryDate = DateAdd("m", 1, fgDet.TextMatrix(IntRows, 14))
                                End If
                                ExpiryDate = DateAdd("d", -1, ExpiryDate)
                                If fgDet.TextMatrix(IntRows, 14) > DtpRGADate.Value Then
                                    If DateDiff("m", DtpRGADate.Value, Trim(fgDet.TextMatrix(IntRows, 14))) <= Val(gdblMonthExpiry) Then
                                        MsgBox("Can't Return Product: " & Trim(fgDet.TextMatrix(IntRows, 3)) & vbCrLf & "Batch : " & Trim(fgDet.TextMatrix(IntRows, 5)) & " As Near Expiry,since it is Month Expiry", MsgBoxStyle.Information, "Message")
                                        ValidateDetail = False
                                        fgDet.Row = IntRows
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Reasons R000001 and R000002 both depend on batch expiry dates. Any row with
                    ' either reason must therefore be batch-controlled (column 34 = "Y").
                    If Not Trim(fgDet.TextMatrix(IntRows, 29)) = "" And Val(fgDet.TextMatrix(IntRows, 17)) > 0 Then
                        If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000001" Or Trim(fgDet.TextMatrix(IntRows, 29)) = "R000002" Then
                            If Not Trim(fgDet.TextMatrix(IntRows, 34)) = "Y" Then
                                MsgBox("As this RGA contains Non-Batch controlled product hence " & vbCrLf & "Can't take as: Near Expiry Or Expired.", MsgBoxStyle.Information, "Message")
                                ValidateDetail = False
                                fgDet.Row = IntRows
                                objbsRGA = Nothing
                                objDs = Nothing
                                objBsMisc = Nothing
                                objUtil = Nothing
                                Exit Function
                            End If
                        End If
                    End If

                    ' When gstrRGAMultipleDamage is on, an R000005 row against a real invoice (not
                    ' "Inv") is refused if GetInTransitRga finds earlier RGAs for the same
                    ' invoice, reason, product and batch. Legacy rows are never checked here.
                    If UCase(gstrRGAMultipleDamage) = "TRUE" Then
                        If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000005" Then
                            If Not Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                                objDs = objbsRGA.GetInTransitRga(Trim(fgDet.TextMatrix(IntRows, 7)), Trim(fgDet.TextMatrix(IntRows, 29)), Trim(fgDet.TextMatrix(IntRows, 1)), Trim(fgDet.TextMatrix(IntRows, 5)))
                                If objDs.Tables(0).Rows.Count > 0 Then
                                    MsgBox("Invoice : " & Trim(fgDet.TextMatrix(IntRows, 7)) & " has been already referenced in earlier RGAs of reason In-Transit Damages. Multiple references for the same reason against the same invoice are not allowed.", MsgBoxStyle.Information, "Message")
                                    ValidateDetail = False
                                    objbsRGA = Nothing
                                    objDs = Nothing
                                    objBsMisc = Nothing
                                    objUtil = Nothing
                                    Exit Function
                                End If
                            End If
                        End If
                    End If

                    If Not Trim(fgDet.TextMatrix(IntRows, 29)) = "" Then
                        If Trim(fgDet.TextMatrix(IntRows, 34)) = "Y" Then
                            ' For reasons R000003 and R000004 the batch is returned as saleable. A
                            ' batch whose expiry date is earlier than the RGA date is refused
                            ' first.
                            If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000003" Or Trim(fgDet.TextMatrix(IntRows, 29)) = "R000004" Then     'Damage in Transit
                                If Not Trim(fgDet.TextMatrix(IntRows, 14)) = "" Then
                                    If DtpRGADate.Value > Trim(fgDet.TextMatrix(IntRows, 14)) Then
                                        MsgBox(" The Batch in the Row: " & IntRows & " is Expired hence can't be returned as Saleable.", MsgBoxStyle.Information, "Message")
                                        ValidateDetail = False
                                        fgDet.Row = IntRows
                                        objbsRGA = Nothing
                                        objDs = Nothing
                                        objBsMisc = Nothing
                                        objUtil = Nothing
                                        Exit Function
                                    End If
                                End If


                                ' Column 35 is used here as a minimum remaining life, in months,
                                ' for saleable returns. The expiry date is pushed to one day
                                ' before the same date next month. Example: expiry 1 March becomes
                                ' 31 March. With an RGA date of 10 January, DateDiff gives 2; if
                                ' the period is 3, then 2 < 3 and the row is rejected as near
                                ' expiry.
                                intRGAPeriod = Val(fgDet.TextMatrix(IntRows, 35))
                                If intRGAPeriod > 0 Then
                                    If Not Trim(fgDet.TextMatrix(IntRows, 14)) = "" Then
                                        SaleableExpiryDate = DateAdd("m", 1, fgDet.TextMatrix(IntRows, 14))
                                    End If
                                    SaleableExpiryDate = DateAdd("d", -1, SaleableExpiryDate)
                                    If DateDiff(DateInterval.Month, DtpRGADate.Value, SaleableExpiryDate) < intRGAPeriod Then
                                        MsgBox("Can't Return Product: " & Trim(fgDet.TextMatrix(IntRows, 3)) & vbCrLf & "BatchNo : " & Trim(fgDet.TextMatrix(IntRows, 5)) & " As Saleable since it is Near Expiry", MsgBoxStyle.Information, "Message")
                                        ValidateDetail = False
                                        fgDet.Row = IntRows
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If Not Trim(fgDet.TextMatrix(IntRows, 29)) = "" Then
                        If Trim(fgDet.TextMatrix(IntRows, 34)) = "Y" Then
                            ' Reasons R000005 to R000008 also refuse batches that are already
                            ' expired. The message takes the reason's own text from column 28, so
                            ' its wording follows whatever reason the row carries.
                            If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000005" Or Trim(fgDet.TextMatrix(IntRows, 29)) = "R000007" Or Trim(fgDet.TextMatrix(IntRows, 29)) = "R000006" Or Trim(fgDet.TextMatrix(IntRows, 29)) = "R000008" Then
                                If Not Trim(fgDet.TextMatrix(IntRows, 14)) = "" Then
                                    If DtpRGADate.Value > Trim(fgDet.TextMatrix(IntRows, 14)) Then
                                        MsgBox(" The Batch in the Row: " & IntRows & " is Expired hence can't be returned as " & Trim(fgDet.TextMatrix(IntRows, 28)), MsgBoxStyle.Information, "Message")
                                        ValidateDetail = False
                                        fgDet.Row = IntRows
                                        objbsRGA = Nothing
                                        objDs = Nothing
                                        objBsMisc = Nothing
                                        objUtil = Nothing
                                        Exit Function
                                    End If
                                End If

                            End If
                        End If
                    End If

                    If Not Trim(fgDet.TextMatrix(IntRows, 29)) = "" Then
                        If Trim(fgDet.TextMatrix(IntRows, 34)) = "Y" Then
                            ' For the expiry reason R000001, the batch must already be expired.
                            ' Normally it is measured against the RGA date. For a request being
                            ' edited, it is measured against gStrLoginDate instead.
                            If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000001" Then
                                If Not Trim(fgDet.TextMatrix(IntRows, 14)) = "" Then
                                    If blnRGARequest = True And _StrMode = "EDIT" Then
                                        If Trim(fgDet.TextMatrix(IntRows, 14)) > gStrLoginDate Then
                                            MsgBox("Check Expiry date for " & Trim(fgDet.TextMatrix(IntRows, 3)) & " Batch No: " & Trim(fgDet.TextMatrix(IntRows, 5)), MsgBoxStyle.Information, "Message")

                                            fgDet.Row = IntRows
                                            ValidateDetail = False
                                            objbsRGA = Nothing
                                            objDs = Nothing
                                            objBsMisc = Nothing
                                            objUtil = Nothing
                                            Exit Function
                                        End If
                                    Else

                                        If Trim(fgDet.TextMatrix(IntRows, 14)) > DtpRGADate.Value Then
                                            ' With gblnAllowExpiryReturnCurrenrtMonth on, a batch
                                            ' that expires later in the RGA's own calendar month
                                            ' is accepted. The month and year are compared as
                                            ' "MM/yyyy" text. Example: expiry 25 January with RGA
                                            ' date 10 January gives "01/yyyy" on both sides, so
                                            ' the row passes.
                                            blnIsSameMonthExpiry = False
                                            If gblnAllowExpiryReturnCurrenrtMonth = True Then
                                                If Format(CDate(Trim(fgDet.TextMatrix(IntRows, 14))), "MM/yyyy") = Format(DtpRGADate.Value, "MM/yyyy") Then
                                                    blnIsSameMonthExpiry = True
                                                End If
                                            End If
                                            If Not blnIsSameMonthExpiry = True Then
                                                MsgBox("Check Expiry date for " & Trim(fgDet.TextMatrix(IntRows, 3)) & " Batch No: " & Trim(fgDet.TextMatrix(IntRows, 5)), MsgBoxStyle.Information, "Message")

                                                fgDet.Row = IntRows
                                                ValidateDetail = False
                                                objbsRGA = Nothing
                                                objDs = Nothing
                                                objBsMisc = Nothing
                                                objUtil = Nothing
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' For R000008 the window is the reverse of the month-expiry check above. A
                    ' batch that expires more than gdblMonthExpiry month boundaries after the RGA
                    ' date is refused. Batches already past the RGA date are not tested here.
                    If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000008" And Trim(fgDet.TextMatrix(IntRows, 34)) = "Y" Then
                        If Val(gdblMonthExpiry) >= 0 Then
                            If fgDet.TextMatrix(IntRows, 14) > DtpRGADate.Value Then
                                If DateDiff("m", DtpRGADate.Value, CDate(Trim(fgDet.TextMatrix(IntRows, 14)))) > Val(gdblMonthExpiry) Then
                                    MsgBox("Can't Return Product: " & Trim(fgDet.TextMatrix(IntRows, 3)) & vbCrLf & "Batch : " & Trim(fgDet.TextMatrix(IntRows, 5)) & " As Month Expiry", MsgBoxStyle.Information, "Message")
                                    fgDet.Row = IntRows
                                    ValidateDetail = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If

                    ' When gstrTaxForAllRGA is on and a day limit is set, a row against a real
                    ' invoice is tested on the days from its invoice date (column 8) to the LR
                    ' date. Example: a limit of 90, an invoice on 1 January and an LR date of 15
                    ' April give 104 days, so the limit is exceeded.
                    If UCase(gstrTaxForAllRGA) = "TRUE" Then
                        If Val(gintSalableInvDateRgaLrDateDiffTaxLimit) > 0 Then
                            If Not Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                                If DateDiff("d", CDate(Trim(fgDet.TextMatrix(IntRows, 8))), DtpLRDate.Value) > gintSalableInvDateRgaLrDateDiffTaxLimit Then
                                    ' Once the limit is exceeded, column 37 is set to "N" when VAT
                                    ' is hidden for the company. Otherwise it is set to "Y", the
                                    ' user is told, and the sales tax value in column 21 is
                                    ' zeroed.
                                    If UCase(gstrHideVatForCompany) = "TRUE" Then
                                        fgDet.TextMatrix(IntRows, 37) = "N"
                                    Else
                                        fgDet.TextMatrix(IntRows, 37) = "Y"
                                        MsgBox("Sales Tax will not be calculated against this Return " & vbCrLf & "as difference between Invoice Date and Return Date is more than " & gintSalableInvDateRgaLrDateDiffTaxLimit & " days.", MsgBoxStyle.Information, "Messagae")
                                        fgDet.TextMatrix(IntRows, 21) = 0
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Without the all-RGA tax setting, a row against a real invoice is passed
                        ' to the routine for its reason code. Their return values are not read
                        ' here, so any effect on this row comes from inside those routines.
                        If Val(gintSalableInvDateRgaLrDateDiffTaxLimit) > 0 Then
                            If Not Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                                If Not Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                                    If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000003" Then     'Damage in Transit
                                        ValidateSalableReturn()
                                    ElseIf Trim(fgDet.TextMatrix(IntRows, 29)) = "R000001" Then     'Expired
                                        ValidateExpReturns()
                                    ElseIf Trim(fgDet.TextMatrix(IntRows, 29)) = "R000002" Then     'Near Expiry
                                        ValidateNearExpReturn()
                                    ElseIf Trim(fgDet.TextMatrix(IntRows, 29)) = "R000008" Then     'For Near-Near Expiry
                                        ValidateNearNearExpReturn()
                                    ElseIf Trim(fgDet.TextMatrix(IntRows, 29)) = "R000005" Or Trim(fgDet.TextMatrix(IntRows, 29)) = "R000006" Or Trim(fgDet.TextMatrix(IntRows, 29)) = "R000007" Then     'For Damages
                                        ValidateDamageReturn()
                                    End If
                                End If
                            End If
                            ' For legacy invoice rows, the expiry routine is also called for
                            ' R000001 when gstrCheckExpiryDateRgaLrDateDiffForLegacy is on.
                            If UCase(gstrCheckExpiryDateRgaLrDateDiffForLegacy) = "TRUE" And Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                                If Trim(fgDet.TextMatrix(IntRows, 29)) = "R000001" Then     'Expiry
                                    ValidateExpReturns()
                                End If
                            End If
                        End If
                    End If
                End If

                ' Only rows with a product and a positive column 17 count toward the final "no
                ' data" check.
                If Not Trim(fgDet.TextMatrix(IntRows, 1)) = "" And Val(fgDet.TextMatrix(IntRows, 17)) > 0 Then
                    intRowCount = intRowCount + 1
                End If

                'Checking Minimum Expiry Validation
                If Not Trim(fgDet.TextMatrix(IntRows, 14)) = "" Then
                    ' This runs on every row with an expiry date, whatever its reason or quantity.
                    ' A batch that expired before the LR date must carry reason R000001. Exit Try
                    ' leaves the loop with False, so the later rows are never checked.
                    If CDate(fgDet.TextMatrix(IntRows, 14)) < DtpLRDate.Value Then
                        If Not fgDet.TextMatrix(IntRows, 29) = "R000001" Then
                            MsgBox("Returns in row no " & IntRows & " has expired. Please select reason as Expiry")
                            ValidateDetail = False
                            Exit Try
                        End If
                    End If
                End If

                ' This applies only after GST (strIsPreGST = "N") and when the credit-date rule is
                ' on. For rows against real invoices, the WsRetGoodAdv service gives the last date
                ' on which tax credit can be taken for the invoice date, using the company, LOB
                ' and location codes.
                If UCase(gblnApplyGSTTaxCreditDate) = "TRUE" And strIsPreGST = "N" Then
                    Dim gstCreditDate As Date
                    If Not Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then 'Referred against Saleable Invoice
                        If Not Trim(fgDet.TextMatrix(IntRows, 8)) = "" Then 'Invoice Date
                            Dim objWsReturnGoodAdv As New WsRetGoodAdv.WsRetGoodAdv
                            Dim InvDate As Date = CDate(fgDet.TextMatrix(IntRows, 8))
                            gstCreditDate = CDate(objWsReturnGoodAdv.GetInvoiceTaxCreditReturnDate(gStrCompCode, gStrLOBCode, gStrLocCode, InvDate)) 'Collect the Credit as on Invoice Date
                            ' An RGA dated after that credit date has its GST columns 40 to 42
                            ' zeroed. Column 21 is also cleared when GSTforOldInvoiceReturn is on.
                            If DtpRGADate.Value > gstCreditDate Then
                                MsgBox("GST will not be calculated against this Return " & vbCrLf & "as GST Return Date is : " & gstCreditDate, MsgBoxStyle.Information, "Messagae")
                                fgDet.TextMatrix(IntRows, 40) = 0 'Central GST Tax Value
                                fgDet.TextMatrix(IntRows, 41) = 0 'State GST Tax Value
                                fgDet.TextMatrix(IntRows, 42) = 0
                                If UCase(GSTforOldInvoiceReturn) = "TRUE" Then
                                    fgDet.TextMatrix(IntRows, 21) = 0
                                End If
                            End If
                        End If
                    End If
                End If

                ' For saleable rows (column 36 = "Y") against real invoices, a set
                ' GSTCreditDateForSaleableReturn acts as a cutoff. Invoices dated before it get
                ' their GST columns zeroed, and column 21 as well when GSTforOldInvoiceReturn is
                ' on.
                If Not Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" And Trim(fgDet.TextMatrix(IntRows, 36)) = "Y" Then
                    If Not GSTCreditDateForSaleableReturn = "" Then
                        Dim Saleable_InvDate As Date = CDate(fgDet.TextMatrix(IntRows, 8))
                        Dim Saleable_GSTDate As Date = CDate(GSTCreditDateForSaleableReturn)
                        If Saleable_InvDate < Saleable_GSTDate Then
                            MsgBox("GST will not be calculated for Return against Invoice No : " & fgDet.TextMatrix(IntRows, 7) & vbCrLf & " as GST will not be calculated for Invoices before Date : " & Saleable_GSTDate, MsgBoxStyle.Information, "Messagae")
                            fgDet.TextMatrix(IntRows, 40) = 0 'Central GST Tax Value
                            fgDet.TextMatrix(IntRows, 41) = 0 'State GST Tax Value
                            fgDet.TextMatrix(IntRows, 42) = 0
                            If UCase(GSTforOldInvoiceReturn) = "TRUE" Then
                                fgDet.TextMatrix(IntRows, 21) = 0
                            End If
                        End If
                    End If
                End If

                ' Non-saleable rows against legacy invoices lose all tax values, including column
                ' 21, whenever GSTTaxForNonSaleableReturn is on. No date is compared for these
                ' rows.
                If Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" And Trim(fgDet.TextMatrix(IntRows, 36)) = "N" Then
                    If UCase(GSTTaxForNonSaleableReturn) = "TRUE" Then
                        MsgBox("GST will not be calculated for Return against Leagacy Invoices.", MsgBoxStyle.Information, "Messagae")
                        fgDet.TextMatrix(IntRows, 40) = 0 'Central GST Tax Value
                        fgDet.TextMatrix(IntRows, 41) = 0 'State GST Tax Value
                        fgDet.TextMatrix(IntRows, 42) = 0
                        fgDet.TextMatrix(IntRows, 21) = 0
                    End If
                End If

                ' Non-saleable rows against real invoices dated before
                ' GSTInvoiceDateForNonSaleableReturn have their tax columns cleared without any
                ' message. Both dates must convert with CDate; a conversion failure goes to the
                ' Catch.
                If Trim(fgDet.TextMatrix(IntRows, 36)) = "N" Then
                    If UCase(GSTMiscChargeForNonSaleableReturn) = "TRUE" Then
                        If Not Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                            Dim NBS_InvDate As Date = CDate(fgDet.TextMatrix(IntRows, 8))
                            Dim NBS_GSTDate As Date = CDate(GSTInvoiceDateForNonSaleableReturn)
                            If NBS_InvDate < NBS_GSTDate Then
                                fgDet.TextMatrix(IntRows, 40) = 0 'Central GST Tax Value
                                fgDet.TextMatrix(IntRows, 41) = 0 'State GST Tax Value
                                fgDet.TextMatrix(IntRows, 42) = 0
                                fgDet.TextMatrix(IntRows, 21) = 0
                            End If
                        End If
                    End If
                End If

            Next
            ' This check is reached only after every row has passed. It catches grids where no row
            ' has both a product and a positive column 17, even when the first row passed.
            If intRowCount = 0 Then
                ValidateDetail = False
                MsgBox("No Data Available in Product Details " & vbCrLf & " Please Fill the Product Details.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
        Catch ex As Exception
            ' The error is shown in txtInformation and then raised again as an
            ' ApplicationException. Its message includes the form type and the failing method
            ' name, so the caller receives the exception rather than a False result.
            ValidateDetail = False
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        ' After a normal finish or Exit Try, the shared objects are released here before the
        ' current result is returned.
        objbsRGA = Nothing
        objDs = Nothing
        objBsMisc = Nothing
        objUtil = Nothing
    End Function

    End Class

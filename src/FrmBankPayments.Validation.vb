Imports BusServices.bsBankReceipt
Imports BusServices.bsMiscelleanous
Imports System.Data
Imports System.Data.SqlClient
Imports Utilities.Utilities

Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form

#Region "Form Validation"

    ''' <summary>
    ''' This Function is used for validating the Entered Information
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    ''' 
    Private Function ValidateForm() As Boolean
        ' PmpStrDocDate gets no value in this method before it is passed to CheckDocDate, and the
        ' "No transaction can be done before" message prints this same variable after that call.
        Dim PmpStrDocDate As Date
        ' PmpChkFlg is the result and is set True only after every check has passed. Each Exit
        ' Function returns the function's default Boolean, False, so any failed check blocks the
        ' save.
        Dim PmpChkFlg As Boolean
        Dim blnChequeCleared As Boolean
        ' Remarks holds the sub-ledger of the previous qualifying grid row. It starts as Nothing,
        ' and VB treats Nothing = "" as True, so the first qualifying row always goes through the
        ' first branch of the customer count.
        Dim Remarks As String
        ' PsBit counts how many times the sub-ledger changes from one qualifying row to the next.
        ' For payments it enforces the single-customer rule.
        Dim PsBit As Integer
        ' Net voucher amount rebuilt from the grid: credit minus debit for receipts, debit minus
        ' credit for payments.
        Dim PmpdblDocAmountnew As Double
        Dim PmpdblDebitAmount As Double
        Dim PmpdblCreditAmount As Double
        Dim IntRowIndex As Integer            'used for for next loops
        Dim dblRowCount As Integer
        Dim Strsc1 As String
        Dim strBankNames As String
        Try
            blnChequeCleared = False
            PsBit = 0
            PmpChkFlg = False
            Dim lngPayToCount As Integer
            ' The business-service objects are created fresh on every call and are used only
            ' inside this method.
            Dim ClsBankReceipt As New BusServices.bsBankReceipt
            Dim ClsMiscelleanous As New BusServices.bsMiscelleanous
            Dim CLSUTIL As New Utilities.Utilities
            Dim Docnoset As Date

            ' Voucher-number and adjustment-date checks run only while adding or updating.
            ' gBlnSystemDocDate is a string flag, so only the exact text "False" enables the
            ' manual voucher-number checks.
            If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                If gBlnSystemDocDate = "False" Then
                    If Trim(txtDocumentNumber.Text) = "" Then
                        MsgBox("Voucher No. is Missing.", MsgBoxStyle.Information, "Message")
                        txtDocumentNumber.Focus()
                        Exit Function

                    ElseIf cmbAccount.SelectedItem IsNot Nothing AndAlso Not ClsBankReceipt.Validate_Get_Doc_ID(gStrCompCode, gStrLocCode, gStrLOBCode, "BKRT", cmbAccount.SelectedItem.col3, gStrLOBYear, txtDocumentNumber.Text) Then
                        ' Reached when Validate_Get_Doc_ID returns False for the typed number,
                        ' looked up with the selected book's col3 and the current company,
                        ' location, LOB and year.
                        MsgBox("Voucher No. is Already Present.", MsgBoxStyle.Information, "Message")
                        txtDocumentNumber.Focus()
                        Exit Function
                    End If
                End If

                If _StrMode = "UPDATE" Then
                    ' The stored document id in txtDocumentNumber.Tag, not the visible number, is
                    ' what identifies the voucher whose least adjustment date is fetched.
                    Docnoset = ClsBankReceipt.GetLeastAdjustmentDate(txtDocumentNumber.Tag)
                    If Trim(Docnoset) <> "" Then
                        ' The document date may not move past that adjustment date. For example,
                        ' with an adjustment dated 10 March, 12 March is rejected and 10 March is
                        ' accepted, because only a strictly later date fails.
                        If DtpDocumentDate.Value > Docnoset Then
                            MsgBox("Document Date Should be Less than Or Equal to. " & CLSUTIL.DateInUIFormat(Docnoset) & ".", MsgBoxStyle.Information, "Message")
                            If DtpDocumentDate.Visible = True And DtpDocumentDate.Enabled = True Then
                                DtpDocumentDate.Focus()
                            End If
                            Exit Function
                        End If
                    End If
                End If
            End If


            ' CheckDocDate applies a lower bound to transactions for the company, location, login
            ' date and LOB. It runs in every mode when the document date is not system-assigned.
            If gBlnSystemDocDate = "False" Then
                If Not ClsMiscelleanous.CheckDocDate(gStrCompCode, gStrLocCode, gStrLoginDate, PmpStrDocDate, gStrLOBCode) Then
                    MsgBox("No transaction can be done before " & PmpStrDocDate.ToString("dd/MM/yyyy"), MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            If _StrMode = "ADD" Then
                ' New vouchers must fall in the login year, as the message states.
                If Not ClsMiscelleanous.ValidateDocumentYear(gStrLoginDate, DtpDocumentDate.Value) Then
                    MsgBox("Invalid Document Year Entered ! Document Year should be equal to " & Year(gStrLoginDate), MsgBoxStyle.Information, "Message")
                    DtpDocumentDate.Focus()
                    Exit Function
                ElseIf cmbAccount.SelectedItem Is Nothing = True Then
                    MsgBox("Book Name is Missing.", MsgBoxStyle.Information, "Message")
                    cmbAccount.Focus()
                    Exit Function
                End If

                If Not ClsMiscelleanous.ValidateNewDocumentDate(gStrCompCode, gStrLocCode, "BP", cmbAccount.SelectedItem.col3) Then
                    ' When ValidateNewDocumentDate returns False, back-dating is not allowed.
                    ' DateDiff with "d" compares calendar days only, so a login date of 5 Jan and
                    ' a document date of 5 Jan at any time of day give 0 and pass.
                    If DateDiff("d", gStrLoginDate, DtpDocumentDate.Value) <> 0 Then
                        MsgBox("Invalid Document Date Entered ! Document Date should be equal to " & gStrLoginDate, MsgBoxStyle.Information, "Message")
                        DtpDocumentDate.Focus()
                        Exit Function
                    End If
                End If

                If Not ClsMiscelleanous.ValidateDocumentDate(gStrCompCode, gStrLocCode, "BP", cmbAccount.SelectedItem.col3, gStrLOBYear, DtpDocumentDate.Value, gStrLoginDate) Then
                    MsgBox("Transactions not allowed before document Date " & gStrLoginDate & ".", MsgBoxStyle.Information, "Message")
                    DtpDocumentDate.Focus()
                    Exit Function
                End If
            End If

            ' The cheque date must lie within [document date minus 6 months, document date]. With
            ' a document date of 15 Aug, 14 Feb fails here, 15 Feb passes, and 16 Aug fails at the
            ' next branch.
            If DtpChequeDate.Value < DateAdd("m", -6, DtpDocumentDate.Value) Then
                MsgBox("Cheque Date Should be Within 6 Months of Document Date.", MsgBoxStyle.Information, "Message")
                DtpChequeDate.Focus()
                Exit Function

            ElseIf DtpChequeDate.Value > DtpDocumentDate.Value Then
                MsgBox("Cheque Date should not greater than document date.", MsgBoxStyle.Information, "Message")
                DtpChequeDate.Focus()
                Exit Function

            ElseIf cmbAccount.SelectedItem Is Nothing = True Then
                MsgBox("Account is Missing.", MsgBoxStyle.Information, "Message")
                cmbAccount.Focus()
                Exit Function
            ElseIf cmbReceivedFrom.SelectedItem Is Nothing = True Then
                ' gstrBankRP "BR" selects receipt wording; any other value gets payment wording.
                If gstrBankRP = "BR" Then
                    MsgBox("Received From is Missing", MsgBoxStyle.Information, "Message")
                Else
                    MsgBox("Pay To is Missing.", MsgBoxStyle.Information, "Message")
                End If
                cmbReceivedFrom.Focus()
                Exit Function
            End If


            ' Counts grid rows, from row 1 onward, whose sub-ledger text equals COL2 of the chosen
            ' payee. Rows with an empty sub-ledger are skipped.
            lngPayToCount = 0
            For i As Integer = 1 To FlxBRBP.Rows - 1
                If (Not cmbReceivedFrom.SelectedItem Is Nothing) Or (Not cmbReceivedFrom.SelectedItem Is Nothing) Then
                    If FlxBRBP.TextMatrix(i, EnumGridColumns.AccountId) <> "" Then
                        If cmbReceivedFrom.SelectedItem.COL2 = FlxBRBP.TextMatrix(i, EnumGridColumns.AccountId) Then
                            lngPayToCount = lngPayToCount + 1
                        End If
                    End If
                End If
            Next

            ' At least one account line must be posted to the payee in the header.
            If lngPayToCount = 0 Then
                MsgBox("Select proper Customer in the Account details..", MsgBoxStyle.Information, "Message")
                FlxBRBP.Focus()
                Exit Function
            End If

            ' The same text box holds either a cheque or a D.D. number. gstrBC_PC_DD "D" only
            ' changes the wording.
            If Trim(txtChequeNo.Text) = "" Then
                If gstrBC_PC_DD = "D" Then
                    MsgBox("D.D Number is Missing.", MsgBoxStyle.Information, "Message")
                Else
                    MsgBox("Cheque Number is Missing.", MsgBoxStyle.Information, "Message")
                    If txtChequeNo.Visible = True And txtChequeNo.Enabled = True Then
                        txtChequeNo.Focus()
                    End If
                End If
                If txtChequeNo.Enabled = True And txtChequeNo.Visible = True Then txtChequeNo.Focus()
                Exit Function

            ElseIf Val(gstrChequeNoLength) = 0 Then
                If Len(Trim(txtChequeNo.Text)) > 10 Then
                    If gstrBC_PC_DD = "D" Then
                        MsgBox("D.D No should be of Max Length 10.", MsgBoxStyle.Information, "Message")
                    Else
                        MsgBox("Cheque No should be of Max Length 10.", MsgBoxStyle.Information, "Message")
                    End If
                    If txtChequeNo.Enabled = True And txtChequeNo.Visible = True Then txtChequeNo.Focus()

                    Exit Function
                End If
            ElseIf Len(Trim(txtChequeNo.Text)) <> Val(gstrChequeNoLength) Then
                If gstrBC_PC_DD = "D" Then
                    MsgBox("D.D No should be of Max Length " & gstrChequeNoLength & ".", MsgBoxStyle.Information, "Message")
                Else
                    MsgBox("Cheque No should be of Max Length " & gstrChequeNoLength & ".", MsgBoxStyle.Information, "Message")
                End If
                If txtChequeNo.Enabled = True And txtChequeNo.Visible = True Then txtChequeNo.Focus()

                Exit Function
            End If

            ' Commas are stripped first because Val stops at the first character it cannot read,
            ' so "1,250.00" would otherwise become 1.
            If Val(Replace(txtTotalAmount.Text, ",", "")) <> Val(Replace(txtDocumentAmount.Text, ",", "")) Then
                MsgBox("Total Amount Mismatch.", MsgBoxStyle.Information, "Message")
                If txtTotalAmount.Enabled = True And txtTotalAmount.Visible = True Then txtTotalAmount.Focus()
                Exit Function
            ElseIf Val(Trim(Replace(txtDocumentAmount.Text, ",", ""))) = 0 Then
                MsgBox("Net amount should not be zero.", MsgBoxStyle.Information, "Message")
                If CmbLob.Visible = True And CmbLob.Enabled = True Then CmbLob.Focus()
                Exit Function
            ElseIf Trim(txtDocumentAmount.Text) = "" Then
                MsgBox("Net amount is Missing.", MsgBoxStyle.Information, "Message")
                If CmbLob.Visible = True And CmbLob.Enabled = True Then CmbLob.Focus()
                Exit Function
            End If

            ' Per-row pass over the grid: LOB presence, book-account clash, single-customer rule,
            ' duplicate lines, non-zero amounts and running totals.
            For IntRowIndex = 1 To FlxBRBP.Rows - 1
                ' A row with both a sub-ledger and an account name and any non-zero amount must
                ' carry an LOB. The message reports the grid row index.
                If Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.AccountId)) <> "" And Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.accountname)) <> "" Then
                    If Val(Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Amount))) <> 0 Or Val(Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Deductions))) <> 0 Then
                        If Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.LOBID)) = "" Then
                            MsgBox("Lob Name is not selected in the " & IntRowIndex & " row", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If
                End If


                'Customer should not be same as Header Account
                If FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.LOBID) <> "" And FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.AccountId) <> "" Then

                    ' A line may not post to the same sub-ledger as the bank book, compared
                    ' through the book's col2.
                    If cmbAccount.SelectedItem.col2 = FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.AccountId) Then
                        MsgBox("Same Book Account should not be selected.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If

                    If gstrBankRP <> "BR" Then

                        ' Only changes between consecutive rows are counted. Rows A, A, B give
                        ' PsBit 1, 1, 2, so they are rejected when gstrMulticustomerinBKPY is
                        ' "FALSE", compared case-insensitively.
                        If Remarks = "" Then
                            PsBit = PsBit + 1
                        ElseIf Remarks <> FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.AccountId) Then
                            PsBit = PsBit + 1
                        End If

                        Remarks = FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.AccountId)

                        If UCase(gstrMulticustomerinBKPY) = "FALSE" Then

                            If PsBit > 1 Then
                                MsgBox("Only single customer or supplier should be selected.", MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        End If
                    End If

                    ' Compares this row with every later row. Two rows with the same LOB and
                    ' account name are rejected, and the message names the first row by its
                    ' serial-number column.
                    For dblRowCount = IntRowIndex + 1 To FlxBRBP.Rows - 1
                        If FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.LOBID) <> "" And FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.accountname) <> "" Then
                            If FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.LOBID) = FlxBRBP.TextMatrix(dblRowCount, EnumGridColumns.LOBID) And FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.accountname) = FlxBRBP.TextMatrix(dblRowCount, EnumGridColumns.accountname) Then
                                MsgBox(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.lobcode) & " selected more than once.", MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        End If
                    Next dblRowCount
                    ' Every row with an LOB and an account must have a debit or a credit amount.
                    If FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.LOBID) <> "" And FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.accountname) <> "" Then
                        If Val(Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Amount))) = 0 And Val(Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Deductions))) = 0 Then
                            MsgBox("Enter Debit Amt or Credit Amt for  " & FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Description) & ".", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If
                    ' Empty amount cells add 0. Otherwise Val of the cell text is added to the
                    ' running total.
                    PmpdblDebitAmount = IIf(Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Amount)) = "", 0, Val(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Amount))) + PmpdblDebitAmount
                    PmpdblCreditAmount = IIf(Trim(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Deductions)) = "", 0, Val(FlxBRBP.TextMatrix(IntRowIndex, EnumGridColumns.Deductions))) + PmpdblCreditAmount
                    ' The net is recomputed after each row, so after the loop it reflects all
                    ' qualifying rows. For example, a payment with debits of 1000 and credits of
                    ' 200 gives 800.
                    If gstrBankRP = "BR" Then
                        PmpdblDocAmountnew = FormatNumber(PmpdblCreditAmount - PmpdblDebitAmount, 2)
                    ElseIf gstrBankRP = "BP" Then
                        PmpdblDocAmountnew = FormatNumber(PmpdblDebitAmount - PmpdblCreditAmount, 2)
                    End If
                End If

            Next IntRowIndex
            ' The net must be positive in the voucher's direction: credits exceed debits for
            ' receipts, and debits exceed credits for payments.
            If PmpdblDocAmountnew = 0 Then
                MsgBox("Document amount should not be zero.", MsgBoxStyle.Information, "Message")
                Exit Function
            ElseIf PmpdblDocAmountnew < 0 Then
                If gstrBankRP = "BR" Then
                    MsgBox("Credit Amt must be greater than Debit Amt.", MsgBoxStyle.Information, "Message")
                    Exit Function
                ElseIf gstrBankRP = "BP" Then
                    MsgBox("Debit Amt must be greater than Credit Amt.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            If _StrMode = "ADD" Then
            ElseIf _StrMode = "UPDATE" Then
            ElseIf _StrMode = "DELETE" Then

                ' In DELETE mode a stored document id in txtDocumentNumber.Tag is required, or
                ' there is no saved voucher to act on.
                If Trim(txtDocumentNumber.Tag) = "" Then
                    MsgBox("No Data for Cheque Bounce", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                Strsc1 = "SndDocument.Doc_Id = '" & txtDocumentNumber.Tag & "' and "

            End If

            ' A document date later than the login date is rejected in every mode.
            If DateDiff("d", gStrLoginDate, DtpDocumentDate.Value) > 0 Then
                MsgBox("Login date should be greater than or equal to document date ", MsgBoxStyle.Information, "Message")
                If DtpDocReversalDate.Visible = True And DtpDocReversalDate.Enabled = True Then
                    DtpDocReversalDate.Focus()
                End If
                Exit Function
            ElseIf blnChequeCleared Then
                If ClsBankReceipt.ChequeCleared(txtDocumentNumber.Tag, gStrCompCode) Then
                    MsgBox("Cheque has already been Cleared.", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            End If

            lngPayToCount = 0
            For i As Integer = 1 To FlxBRBP.Rows - 1
                If (Not cmbReceivedFrom.SelectedItem Is Nothing) Or (Not cmbReceivedFrom.SelectedItem Is Nothing) Then
                    If FlxBRBP.TextMatrix(i, EnumGridColumns.AccountId) <> "" Then
                        If cmbReceivedFrom.SelectedItem.COL2 = FlxBRBP.TextMatrix(i, EnumGridColumns.AccountId) Then
                            lngPayToCount = lngPayToCount + 1
                        End If
                    End If
                End If
            Next
            'To check if row count is zero 
            If lngPayToCount = 0 Then
                MsgBox("Select proper Customer in the Account details..", MsgBoxStyle.Information, "Message")
                FlxBRBP.Focus()
                Exit Function
            End If

            ' Row 1 of the grid must be the payee. cmbReceivedFrom is known to be selected here
            ' because the header check above exits when it is empty.
            If FlxBRBP.TextMatrix(1, EnumGridColumns.AccountId) <> cmbReceivedFrom.SelectedItem.col2 Then
                MsgBox("First row selection will allways be Customer in the Account details..", MsgBoxStyle.Information, "Message")
                FlxBRBP.Focus()
                Exit Function
            End If

            ' Remarks are mandatory in every mode.
            If Trim(txtRemarks.Text) = "" Then
                MsgBox("Remarks is Misssing.", MsgBoxStyle.Information, "Message")
                txtRemarks.Focus()
                Exit Function
            End If

            'check for duplication of cheque no
            Dim ds As New DataSet
            If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                ' GetChequeNo is queried with the voucher type, the trimmed cheque number, the
                ' location and the company. Any returned row means the number is already on
                ' record.
                ds = ClsBankReceipt.GetChequeNo(gstrBankRP, Trim(txtChequeNo.Text), gStrLocCode, gStrCompCode)

                If ds.Tables(0).Rows.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        For IntRowNo = 0 To ds.Tables(0).Rows.Count - 1
                            strBankNames = strBankNames & _
                                    "(" & ds.Tables(0).Rows(IntRowNo)("COM_ID") & "|" & ds.Tables(0).Rows(IntRowNo)("bank") & " ), "
                        Next
                    End If

                    ' Only payments prompt on a reused cheque number. Yes lets validation continue
                    ' to success, and No returns False with focus on the cheque number. Receipts
                    ' pass without a prompt.
                    If gstrBankRP = "BP" Then
                        Select Case MsgBox("This Cheque No is Already Exist FOR Bank Payments", MsgBoxStyle.YesNo, "Message")
                            Case MsgBoxResult.Yes
                            Case MsgBoxResult.No
                                If txtChequeNo.Enabled = True Then txtChequeNo.Focus()
                                Exit Function
                        End Select
                    End If


                End If

            End If

            ' Reached only when no earlier check exited.
            PmpChkFlg = True
        Catch ex As Exception
            ' Any runtime error is shown in txtInformation and then rethrown as an
            ' ApplicationException carrying the form type and the failing method's name. Callers
            ' must handle it, because the Return below is not reached on that path.
            txtInformation.Text = ex.Message
            PmpChkFlg = False
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Return PmpChkFlg
    End Function

#End Region


End Class

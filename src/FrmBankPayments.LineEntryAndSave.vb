Imports BusServices
Partial Public Class FrmBankPayments
    Inherits System.Windows.Forms.Form

    '**********************************
    '*** Form Properties & Variables ***
    '**********************************
    '**********************************

    ''' <summary>
    ''' In ADD mode, copies the new payee into every row whose column 2 (business line) is filled,
    ''' so rows without a line stay blank. In every mode, the customer-code box follows the payee's
    ''' col4 or is cleared.
    ''' </summary>
    Private Sub cmbReceivedFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReceivedFrom.SelectedIndexChanged
        Dim intRow As Integer
        Try
            If cmbReceivedFrom.SelectedItem IsNot Nothing And _StrMode = "ADD" Then
                For intRow = 1 To FlxBRBP.Rows - 1
                    If Not FlxBRBP.TextMatrix(intRow, 2) = "" Then
                        FlxBRBP.TextMatrix(intRow, 6) = cmbReceivedFrom.SelectedItem.col2
                        FlxBRBP.TextMatrix(intRow, 5) = cmbReceivedFrom.SelectedItem.col1
                        FlxBRBP.TextMatrix(intRow, 4) = cmbReceivedFrom.SelectedItem.col4
                    End If
                Next
                cmbCustcode.Text = cmbReceivedFrom.SelectedItem.col4
            Else
                If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                    cmbCustcode.Text = cmbReceivedFrom.SelectedItem.col4
                Else
                    cmbCustcode.Text = ""
                    cmbCustcode.SelectedIndex = -1
                End If
            End If
            ' Drops adjustments made for the previous payee, so save cannot send them against the
            ' new one.
            FrmArap.dstARAP = Nothing
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = "ERROR : " & Excep.Message
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' After the payee box loses focus, reruns the grid's enter-cell handling when the payee has a
    ''' non-empty col1, then calls Fill_GL_Cust. The cursor is reset on both the normal and the
    ''' error path.
    ''' </summary>
    Private Sub cmbReceivedFrom_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReceivedFrom.Validated
        Cursor = Cursors.AppStarting
        Try
            If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                If cmbReceivedFrom.SelectedItem.col1 <> "" Then FlxBRBP_EnterCell(sender, e)
            End If
            Fill_GL_Cust()
            Cursor = Cursors.Default
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = "ERROR : " & Excep.Message
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the chosen line into the current row and tags it "ARAP". Only row 1 also receives the
    ''' payee's account columns; later rows keep whatever they had.
    ''' </summary>
    Private Sub CmbLob_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLob.SelectedIndexChanged
        Try
            If CmbLob.SelectedItem IsNot Nothing And cmbReceivedFrom.SelectedItem IsNot Nothing Then
                FlxBRBP.TextMatrix(FlxBRBP.Row, 2) = CmbLob.SelectedItem.COL2
                FlxBRBP.TextMatrix(FlxBRBP.Row, 1) = CmbLob.SelectedItem.COL1
                FlxBRBP.TextMatrix(FlxBRBP.Row, 13) = "ARAP"
                If FlxBRBP.Row = 1 Then
                    FlxBRBP.TextMatrix(FlxBRBP.Row, 6) = cmbReceivedFrom.SelectedItem.col2
                    FlxBRBP.TextMatrix(FlxBRBP.Row, 5) = cmbReceivedFrom.SelectedItem.col1
                    FlxBRBP.TextMatrix(FlxBRBP.Row, 4) = cmbReceivedFrom.SelectedItem.col4
                    cmbAccountName.Text = FlxBRBP.TextMatrix(FlxBRBP.Row, 5)
                End If
            End If
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the current row's account columns with the chosen account, then puts its col1
    ''' back as the box text.
    ''' </summary>
    Private Sub cmbAccountName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccountName.SelectedIndexChanged
        Try
            If cmbAccountName.SelectedItem IsNot Nothing Then
                FlxBRBP.TextMatrix(FlxBRBP.Row, 6) = cmbAccountName.SelectedItem.COL2
                FlxBRBP.TextMatrix(FlxBRBP.Row, 5) = cmbAccountName.SelectedItem.col1
                FlxBRBP.TextMatrix(FlxBRBP.Row, 4) = cmbAccountName.SelectedItem.COL4

                cmbAccountName.Text = FlxBRBP.TextMatrix(FlxBRBP.Row, 5)
            End If
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the adjustment dialog from the current grid row and shows it. In DELETE mode it does
    ''' nothing. It returns False with a message when the row is a GL account or when a line or
    ''' payee is missing.
    ''' </summary>
    Private Function OpenArapForm() As Boolean
        Cursor = Cursors.AppStarting
        Try
            If _StrMode <> "DELETE" Then
                ' Account IDs whose first character is "G" are treated as GL accounts and refused.
                If Mid(FlxBRBP.TextMatrix(FlxBRBP.Row, 6), 1, 1) = "G" Then
                    MsgBox("GL Accounts Cannot be Adjusted", MsgBoxStyle.Information, "Message")
                    Return False
                End If
                If _StrMode = "UPDATE" Then
                    If FlxBRBP.TextMatrix(FlxBRBP.Row, 13) = "ARAP" Then
                        FrmArap.ViewArap = True
                        FrmArap.ViewTransactID = FlxBRBP.TextMatrix(FlxBRBP.Row, 15)
                        FrmArap.ViewSeqID = FlxBRBP.TextMatrix(FlxBRBP.Row, 16)
                        ' Commas are stripped before Val, so "1,250.00" becomes 1250. Without
                        ' this, Val would stop at the comma and return 1.
                        FrmArap.mdblFinalARAPAmount = Val(Replace(FlxBRBP.TextMatrix(FlxBRBP.Row, 9), ",", ""))
                    ElseIf FlxBRBP.TextMatrix(FlxBRBP.Row, 13) = "Analysis" Then
                        FrmArap.ViewAnalysis = True
                        FrmArap.ViewTransactID = FlxBRBP.TextMatrix(FlxBRBP.Row, 15)
                    End If
                    FrmArap.StrMode = _StrMode
                    FrmArap.docno = Trim(txtDocumentNumber.Text)
                ElseIf _StrMode = "ADD" Then
                    FrmArap.ViewArap = False
                ElseIf _StrMode = "FIND" Then
                    If FlxBRBP.TextMatrix(FlxBRBP.Row, 13) = "ARAP" Then
                        FrmArap.ViewArap = True
                        FrmArap.ViewTransactID = FlxBRBP.TextMatrix(FlxBRBP.Row, 15)
                        FrmArap.ViewSeqID = FlxBRBP.TextMatrix(FlxBRBP.Row, 16)
                        FrmArap.docno = Trim(txtDocumentNumber.Text)
                        FrmArap.lblBankDetails.Visible = False
                    ElseIf FlxBRBP.TextMatrix(FlxBRBP.Row, 13) = "Analysis" Then
                        FrmArap.ViewAnalysis = True
                        FrmArap.ViewTransactID = FlxBRBP.TextMatrix(FlxBRBP.Row, 15)
                        FrmArap.docno = Trim(txtDocumentNumber.Text)
                        FrmArap.lblBankDetails.Visible = False
                    End If
                End If
                ' ViewArap is False in ADD mode and whenever no tagged row set it True, so these
                ' checks run only for new entries.
                If FrmArap.ViewArap = False Then
                    ' The checks run only when something was typed in the amount or deductions
                    ' box; a row with no values passes through.
                    If (Val(Trim(txtAmount.Text)) <> 0) Or (Val(Trim(txtDeductions.Text)) <> 0) Then
                        If Trim(CmbLob.Text) = "" Then
                            MsgBox("Select LOB Name ", MsgBoxStyle.Information, "Message")
                            Return False
                        End If
                        If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                            If Trim(cmbReceivedFrom.SelectedItem.col1) = "" Then
                                MsgBox("Select Account Name", MsgBoxStyle.Information, "Message")
                                Return False
                            End If
                        Else
                            MsgBox("Select Account Name", MsgBoxStyle.Information, "Message")
                            Return False
                        End If
                    End If
                End If

                If FlxBRBP.TextMatrix(FlxBRBP.Row, 13) = "ARAP" Then
                    FrmArap.CallArapTrasaction = "BP"
                End If
                FrmArap.AccLobID = FlxBRBP.TextMatrix(FlxBRBP.Row, 2)
                FrmArap.AccountId = FlxBRBP.TextMatrix(FlxBRBP.Row, 6)
                FrmArap.accountname = FlxBRBP.TextMatrix(FlxBRBP.Row, 5)
                ' The amount wins over deductions. A row with amount 500 and deductions 20 sends
                ' 500 as "Amount"; deductions are used only when the amount is 0 or blank.
                If Not Val(Trim(FlxBRBP.TextMatrix(FlxBRBP.Row, 8))) = 0 Then
                    FrmArap.AccAmount = Val(Replace(FlxBRBP.TextMatrix(FlxBRBP.Row, 8), ",", ""))
                    FrmArap.CallArapFromAmtOrDeduc = "Amount"
                ElseIf Not Val(Trim(FlxBRBP.TextMatrix(FlxBRBP.Row, 9))) = 0 Then
                    FrmArap.AccAmount = Val(Replace(FlxBRBP.TextMatrix(FlxBRBP.Row, 9), ",", ""))
                    FrmArap.CallArapFromAmtOrDeduc = "Deductions"
                End If
                ' With a zero amount the dialog is skipped, but the steps below still run.
                If FrmArap.AccAmount <> 0 Then FrmArap.ShowDialog()
                blnIsInEnterCell = False
                If _StrMode <> "FIND" Then
                    ' Outside FIND mode, when the current row is the last one, a row is added and
                    ' selected so the next entry has a blank line.
                    If FlxBRBP.Rows - 1 = FlxBRBP.Row Then
                        FlxBRBP.Rows = FlxBRBP.Rows + 1
                        FlxBRBP.Row = FlxBRBP.Rows - 1
                    End If
                End If
                Set_ControlVisible(False)
                GetTotalAmount()
                blnIsInEnterCell = True
                If _StrMode = "FIND" Then cmdArap.Visible = True
            End If
        Catch Excep As Exception
            ' Rethrown with this form's type name and the failing method's name added.
            ' cmdArap_Click shows the message, and the cursor is reset on the way out.
            Throw New ApplicationException(Excep.Message & vbCrLf & Me.GetType.Name & ":" & Excep.TargetSite.Name)
        Finally
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Function

    ''' <summary>
    ''' Totals the document from the grid. A row with nonzero deductions subtracts them; otherwise a
    ''' nonzero amount is added, so each row counts once. Example: row 1 amount "1,000.00" gives
    ''' +1000, row 2 deductions "50" gives −50, and the document amount shows "950.00".
    ''' </summary>
    Private Sub GetTotalAmount()
        Dim dblgrandTotal As Double = 0
        For IntRowNo = 1 To FlxBRBP.Rows - 1
            ' Val here only tests for nonzero. "1,000" gives 1, which is enough to choose the
            ' branch; the comma-stripped text is what is added.
            If Not Val(FlxBRBP.TextMatrix(IntRowNo, 9)) = 0 Then
                dblgrandTotal = dblgrandTotal - Val(Replace(FlxBRBP.TextMatrix(IntRowNo, 9), ",", ""))
            ElseIf Not Val(FlxBRBP.TextMatrix(IntRowNo, 8)) = 0 Then
                dblgrandTotal = dblgrandTotal + Val(Replace(FlxBRBP.TextMatrix(IntRowNo, 8), ",", ""))
            End If
        Next
        txtDocumentAmount.Text = Format(dblgrandTotal, "0.00")
    End Sub

    Private Sub cmdArap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArap.Click
        Try
            If OpenArapForm() = False Then Exit Sub

        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Enter moves to the next row, and adds a row first when already on the last one.
    ''' </summary>
    Private Sub txtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            If FlxBRBP.Row = FlxBRBP.Rows - 1 Then
                FlxBRBP.Rows = FlxBRBP.Rows + 1
                FlxBRBP.Row = FlxBRBP.Rows - 1
            Else
                FlxBRBP.Row = FlxBRBP.Row + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the typed amount into column 8. It then sets the document total to the plain sum of
    ''' column 8 only, with no deductions and no formatting, until GetTotalAmount runs again.
    ''' </summary>
    Private Sub txtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
        Dim intRowCnt As Integer
        FlxBRBP.TextMatrix(FlxBRBP.Row, 8) = Trim(txtAmount.Text)
        Dim dblGrandTotal As Double = 0
        txtDocumentAmount.Text = 0
        For intRowCnt = 1 To FlxBRBP.Rows - 1
            dblGrandTotal = dblGrandTotal + Val(FlxBRBP.TextMatrix(intRowCnt, 8))
        Next
        txtDocumentAmount.Text = dblGrandTotal
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Also refuses when the button is disabled, because this handler may be called directly
        ' rather than through a click.
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
        If isSystemDateFormatDDMMYYYY(False) = False Then Exit Sub
        Cursor = Cursors.AppStarting
        Try


            ' No discards the entry through CmdCancel_Click; Cancel leaves everything as it is.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.No
                    CmdCancel_Click(sender, e)

                Case MsgBoxResult.Yes

                    If Not ValidateForm() Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                    Dim strException As String = ""
                    Dim dstItem As New DataSet
                    ' Only new documents build the line data set; an update sends just the header
                    ' and log objects.
                    If _StrMode = "ADD" Then
                        GetGridDataSet(dstItem)
                        strException = AddGrdToDataSet(dstItem)
                        ' A non-empty message from AddGrdToDataSet stops the save.
                        If strException <> "" Then
                            MsgBox(strException, MsgBoxStyle.Critical, "Message")
                            Me.Cursor = Cursors.Default
                            Exit Sub

                        End If
                    End If


                    Dim objBR As New bsBankReceipt

                    Dim objBank As BusServices.WsBankReceipt.BankReceipt
                    Dim objLogBR As BusServices.WsBankReceipt.LogData
                    objBank = New BusServices.WsBankReceipt.BankReceipt()
                    objLogBR = New BusServices.WsBankReceipt.LogData()

                    ' The objects created just above are replaced by the ones these helpers build.
                    objBank = setBsProperties()
                    objLogBR = setLoginProperties()

                    Dim dstItemARAP As New DataSet
                    If Not FrmArap.dstARAP Is Nothing Then
                        ' The filter is cleared before the new one is applied. ToTable then copies
                        ' only rows with a debit, credit or discount adjustment into a new table
                        ' for the service.
                        FrmArap.dstARAP.Tables(0).DefaultView.RowFilter = ""
                        FrmArap.dstARAP.Tables(0).DefaultView.RowFilter = "AdjustDebitAmount<>0 or AdjustCreditAmount<>0 or Discount<>0"
                        dstItemARAP.Tables.Add(FrmArap.dstARAP.Tables(0).DefaultView.ToTable)
                    End If

                    If _StrMode = "ADD" Then
                        If gstrBankRP = "BP" Then 'bank payment
                            ' Passes the bank account's COL2 and COL3 and the typed exchange rate,
                            ' together with the lines, the adjustments and the global currency,
                            ' rate and user.
                            strException = objBR.BPInsert(cmbAccount.SelectedItem.COL2, Val(Me.txtExchangeRate.Text), cmbAccount.SelectedItem.COL3, objBank, objLogBR, dstItem, dstItemARAP, gstrCurrency, gstrExchangeRate, gstrUserId)
                        End If

                    ElseIf _StrMode = "UPDATE" Then
                        If gstrBankRP = "BP" Then 'bank payment
                            ' The document to change is identified by the number box's Tag, not by
                            ' its text.
                            strException = objBR.BPUpdate(txtDocumentNumber.Tag, objBank, objLogBR)
                        End If
                    End If

                    ' A result starting with "ERR" is shown as an error. Otherwise, in ADD mode,
                    ' the result is the new document number.
                    If Mid(strException, 1, 3) = "ERR" Then
                        MsgBox(strException, MsgBoxStyle.Critical, "Message")
                    Else
                        If _StrMode = "ADD" Then
                            txtDocumentNumber.Text = strException
                        End If
                        MsgBox("Bank Payment No " & Trim(txtDocumentNumber.Text) & " Saved .", MsgBoxStyle.Information, "Message")
                    End If
                    objBank = Nothing
                    objLogBR = Nothing

                    dstItem = Nothing
                    dstItemARAP = Nothing

                    ' The form is reset whatever the outcome, including after an "ERR" result, and
                    ' the three date pickers are unchecked.
                    CmdCancel_Click(sender, e)
                    DtpChequeDate.Checked = False
                    DtpDocReversalDate.Checked = False
                    DtpDocumentDate.Checked = False
            End Select

            Cursor = Cursors.Default
        Catch Excep As Exception
            txtInformation.Text = Excep.Message
            Cursor = Cursors.Default
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

End Class

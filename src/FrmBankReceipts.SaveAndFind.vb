Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

#Region " Local variables "
#End Region
    ''' <summary>
    ''' Runs the save in this order: permission and date-format checks, confirmation, validation,
    ''' building the grid and adjustment datasets, the service call, then resetting the form.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' Both the permission flag and the button's Enabled state must be true, so calling this on
        ' a disabled button does nothing.
        If Not mblnCanSave Or Not CmdSave.Enabled Then Exit Sub
        If Not isSystemDateFormatDDMMYYYY(False) Then
            Exit Sub
        End If
        Cursor = Cursors.AppStarting
        Try
            Dim strMsg As String
            Dim strResult As String
            ' Yes saves. No clears the form through CmdCancel_Click. Cancel leaves all entries as
            ' they are.
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Yes
                    ' If validation fails, the save is abandoned and the entries stay on screen
                    ' for correction.
                    If Not ValidateForm() Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                    strMsg = ""
                    Dim dst As DataSet = New DataSet
                    Dim dst2 As DataSet

                    ' Only new documents send grid lines. A non-empty message from AddGrdToDataSet
                    ' stops the save before any service call.
                    If _StrMode = "ADD" Then
                        GetGridDataSet(dst)
                        strMsg = AddGrdToDataSet(dst)
                        If strMsg <> "" Then
                            MsgBox(strMsg, MsgBoxStyle.Critical, "Message")
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If

                    Dim bsObj As New BusServices.bsBankReceipt
                    Dim wsBankObj As New BusServices.WsBankReceipt.BankReceipt
                    Dim logObj As New BusServices.WsBankReceipt.LogData
                    wsBankObj = setBsProperties()
                    logObj = setLoginProperties()

                    dst2 = New DataSet
                    ' The filter is cleared and then set, so ToTable copies only adjustment rows
                    ' where a debit, credit or discount is non-zero. A row with discount 5 and
                    ' both adjustments 0 is copied, but an all-zero row is not. When dstARAP is
                    ' Nothing, dst2 is sent with no tables.
                    If Not FrmArap.dstARAP Is Nothing Then
                        FrmArap.dstARAP.Tables(0).DefaultView.RowFilter = ""
                        FrmArap.dstARAP.Tables(0).DefaultView.RowFilter = "AdjustDebitAmount<>0 or AdjustCreditAmount<>0 or Discount<>0"
                        dst2.Tables.Add(FrmArap.dstARAP.Tables(0).DefaultView.ToTable)
                        dst2.Tables.Add(FrmArap.dstARAP.Tables("DBInterest").DefaultView.ToTable)
                    End If

                    If _StrMode = "ADD" Then
                        If gstrBankRP = "BR" Then
                            'insert bank receipts
                            strResult = bsObj.BRInsert(cmbAccount.SelectedItem.col2, Val(txtExchangeRate.Text), cmbAccount.SelectedItem.col3, wsBankObj, logObj, _
                                                       dst, dst2, gstrCurrency, gstrExchangeRate, gstrUserId)
                        ElseIf gstrBankRP = "BP" Then
                            'insert bank payments
                            strResult = bsObj.BPInsert(cmbAccount.SelectedItem.col2, Val(txtExchangeRate.Text), cmbAccount.SelectedItem.col3, wsBankObj, logObj, _
                                           dst, dst2, gstrCurrency, gstrExchangeRate, gstrUserId)
                        End If
                    ElseIf _StrMode = "UPDATE" Then
                        If gstrBankRP = "BR" Then
                            'update bank receipts
                            strResult = bsObj.BRUpdate(txtDocumentNumber.Tag, wsBankObj, logObj)
                        ElseIf gstrBankRP = "BP" Then
                            'update bank payments
                            strResult = bsObj.BPUpdate(txtDocumentNumber.Tag, wsBankObj, logObj)
                        End If
                    End If

                    ' A result starting with "ERR" is shown as an error. Any other result from an
                    ' add is the new document number, for example "1045", and is written to
                    ' txtDocumentNumber.
                    If Mid(strResult, 1, 3) = "ERR" Then
                        MsgBox(strResult, MsgBoxStyle.Critical, "Message")
                    Else
                        If _StrMode = "ADD" Then txtDocumentNumber.Text = strResult
                        MsgBox("Bank Receipt No " & Trim(txtDocumentNumber.Text) & " Saved .", MsgBoxStyle.Information, "Message")
                    End If
                    wsBankObj = Nothing
                    logObj = Nothing
                    dst = Nothing
                    dst2 = Nothing

                    ' The form is cleared after both success and error messages, and all four date
                    ' pickers are unchecked so they start empty.
                    CmdCancel_Click(sender, e)
                    DtpChequeDate.Checked = False
                    DtpDocReversalDate.Checked = False
                    DtpDocumentDate.Checked = False
                    DtpPayinSlipDate.Checked = False
                Case MsgBoxResult.No
                    CmdCancel_Click(sender, e)
                Case MsgBoxResult.Cancel
            End Select
            Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = ex.Message
            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            CmdCancel_Click(sender, e)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the temporary XML files tied to this document. File.Delete does not throw when the
    ''' file is already gone.
    ''' </summary>
    Private Sub Delete_XmlFile()
        Try
            Dim strAccountname As String
            For Me.IntRowNo = 1 To flxBRBP.Rows - 1
                strAccountname = flxBRBP.TextMatrix(IntRowNo, 6)
                ' "*" is not allowed in Windows file names, so it is swapped for "_". For account
                ' "A*B" with column 9 "250" and document 12, the files "A_B250.xml" and
                ' "A_B_12.xml" are deleted.
                If strAccountname.Contains("*") Then
                    strAccountname = strAccountname.Replace("*", "_")
                End If
                System.IO.File.Delete(gstrFilePath_IbisParameter & strAccountname & Val(flxBRBP.TextMatrix(IntRowNo, 9)) & ".xml")
                System.IO.File.Delete(gstrFilePath_IbisParameter & strAccountname & "_" & Val(txtDocumentNumber.Text) & ".xml")
            Next IntRowNo
            ' These names are built from the bank account's col2 and the line of business's col2
            ' plus "All" or "Adjusted".
            If Not CmbLob.SelectedItem Is Nothing And Not cmbAccountName.SelectedItem Is Nothing And Not cmbAccount.SelectedItem Is Nothing Then
                For i As Integer = 1 To CmbLob.Items.Count
                    System.IO.File.Delete(gstrFilePath_IbisParameter & "BankReciepts" & cmbAccount.SelectedItem.col2 & CmbLob.SelectedItem.col2 & "All.xml")
                    System.IO.File.Delete(gstrFilePath_IbisParameter & "BankReciepts" & cmbAccount.SelectedItem.col2 & CmbLob.SelectedItem.col2 & "Adjusted.xml")
                Next
            End If
        Catch ex As Exception
            ' Rethrows with the form's type name and the failing method name added to the message.
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Column 9 adds to the total and column 8 subtracts from it, but column 8 is used only when
    ''' column 9 is zero. The test calls Val on the raw text, which stops at a comma: "1,200.50"
    ''' tests as 1 but is added as 1200.5. Rows of "1,200.50" in column 9 and "200" in column 8 give
    ''' "1000.50". The ".00" format shows 0.5 as ".50".
    ''' </summary>
    Private Sub GetTotalAmount()
        Dim dblTot As Double = 0
        For Me.IntRowNo = 1 To flxBRBP.Rows - 1
            If Not Val(flxBRBP.TextMatrix(IntRowNo, 9)) = 0 Then
                dblTot = dblTot + Val(Replace(flxBRBP.TextMatrix(IntRowNo, 9), ",", ""))
            ElseIf Not Val(flxBRBP.TextMatrix(IntRowNo, 8)) = 0 Then
                dblTot = dblTot - Val(Replace(flxBRBP.TextMatrix(IntRowNo, 8), ",", ""))
            End If
        Next IntRowNo
        txtDocumentAmount.Text = Format(Math.Round(dblTot, 2), ".00")

    End Sub

    ''' <summary>
    ''' Enter moves focus from line of business to account name, then to deductions.
    ''' </summary>
    Private Sub CmbLob_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLob.KeyDown
        If e.KeyCode = Keys.Enter Then cmbAccountName.Focus()
    End Sub

    Private Sub cmbAccountName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAccountName.KeyDown
        If e.KeyCode = Keys.Enter Then txtDeductions.Focus()
    End Sub

    ''' <summary>
    ''' Enter on the last grid row appends a row, and on other rows moves down one. The edit
    ''' controls are then realigned over the new row and shown.
    ''' </summary>
    Private Sub txtDeductions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDeductions.KeyDown
        If e.KeyCode = Keys.Enter Then
            If flxBRBP.Row = flxBRBP.Rows - 1 Then
                flxBRBP.Rows = flxBRBP.Rows + 1
                flxBRBP.Row = flxBRBP.Rows - 1
            Else
                flxBRBP.Row = flxBRBP.Row + 1
            End If
            HorizontallyAlignAllControlsOnGrid()
            Set_ControlVisible(True)
        End If
    End Sub
    Private Sub txtDeductions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeductions.KeyPress
        AllowNumbersOnly(e)
        ' IndexOf finds where the typed character already occurs in the text, or -1. For example,
        ' "." in "12.5" gives 2.
        CheckDecimalPlaces(e, txtDeductions.Text.IndexOf(e.KeyChar))
    End Sub

    Private Sub txtChequeNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChequeNo.KeyPress
        If strChequeType = "RTGS" Then
            Exit Sub
        End If
        ' AllowNumbersOnly runs first. Uppercase R, T, G and S are then accepted again by setting
        ' Handled to False.
        AllowNumbersOnly(e)
        If e.KeyChar = Char.Parse("R") Or e.KeyChar = Char.Parse("T") Or e.KeyChar = Char.Parse("G") Or e.KeyChar = Char.Parse("S") Then
            e.Handled = False
        End If
    End Sub
    Private Sub txtInvno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInvno.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                With flxBRBP
                    ' Only on the last grid row, and only when columns 2, 4 and 9 are all filled,
                    ' Enter adds a new empty row before focus moves to the adjustment button.
                    If Not .Rows - 1 <> .Row Then
                        If Not .TextMatrix(.Row, 2) = "" And Not .TextMatrix(.Row, 4) = "" And Not .TextMatrix(.Row, 9) = "" Then .Rows = .Rows + 1
                    End If
                End With
                cmdArap.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtTotalAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalAmount.KeyPress
        AllowNumbersOnly(e)
        CheckDecimalPlaces(e, txtTotalAmount.Text.IndexOf(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Gated like Save. Sets FIND mode, loads the list grid and switches to the list tab.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If Not mblnCanFind Or Not CmdFind.Enabled Then Exit Sub
        Cursor = Cursors.AppStarting
        Try
            txtInformation.Text = "FIND"
            If gblnAttachorAdjust Then
                If gstrBankRP = "BR" Then
                    flxBRBP.ColWidth(12) = 0
                End If
            End If
            _StrMode = "FIND"
            FillflxBRBPList()
            sstabMain.SelectedTab = sstabList
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub txtInformation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInformation.TextChanged
        ' Any text starting with "ERR" is shown in red, and everything else in black.
        If Mid(txtInformation.Text, 1, 3) = "ERR" Then
            txtInformation.ForeColor = Color.Red
        Else
            txtInformation.ForeColor = Color.Black
        End If
    End Sub

    Private Sub txtDocumentNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDocumentNumber.KeyPress
        AllowNumbersOnly(e)
    End Sub

    ''' <summary>
    ''' Each condition is written to be appended to an existing WHERE clause. The result is empty
    ''' when nothing is chosen. Single quotes are doubled to keep values inside their literals, so
    ''' cheque " O'12 " becomes " And sndpayinslipdata.CHQ_NO='O''12'".
    ''' </summary>
    Private Function PrepareSQL() As String
        Try
            PrepareSQL = ""
            If Not IsNothing(cmbReceivedFrom.SelectedItem) Then
                PrepareSQL = "And SndTransact.ACC_ID='" & Replace(CStr(cmbReceivedFrom.SelectedItem.col2), "'", "''") & "'"
            End If
            If Not txtChequeNo.Text = "" Then
                PrepareSQL = PrepareSQL & " And sndpayinslipdata.CHQ_NO='" & Replace(LTrim(RTrim(txtChequeNo.Text)), "'", "''") & "'"
            End If
            If Not IsNothing(cmbAccount.SelectedItem) Then
                PrepareSQL = PrepareSQL & " And SndCashBank.Acc_Id ='" & Replace(CStr(cmbAccount.SelectedItem.col2), "'", "''") & "'"
            End If
            Return PrepareSQL
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function

End Class

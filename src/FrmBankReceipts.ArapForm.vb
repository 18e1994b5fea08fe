Imports BusServices.WsBankReceipt

Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

    'global declaration for grid

    'is called whrn Amount /deduction coloumn is entered
    Private Function OpenArapForm() As Boolean
        ' Grid row count captured before the loop, so rows removed or added later don't change the
        ' loop bounds.
        Dim lngRowCount As Long
        Dim intRow As Integer
        Dim dblCashDiscount As Double
        Dim intCount As Integer
        Dim intLastRow As Integer
        Dim intConfirmCount As Integer
        Dim aryMessageString() As String

        Try
            Me.Cursor = Cursors.AppStarting
            ' In DELETE mode nothing is validated or opened and the function ends without an
            ' explicit Return, so it yields the default False.
            If _StrMode <> "DELETE" Then

                ' Account ids whose first character is "G" are treated as GL accounts, which
                ' cannot carry receivable/payable adjustments.
                If Mid(Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 6), 1, 1) = "G" Then
                    MsgBox("GL Accounts Cannot be Adjusted", MsgBoxStyle.Information, "Message")
                    Return False
                End If

                ' In UPDATE and FIND modes, column 13 of the row decides whether the dialog shows
                ' existing ARAP entries (keyed by the transaction id in column 15 and the sequence
                ' id in column 16) or an analysis (transaction id only).
                If _StrMode = "UPDATE" Then
                    If Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 13) = "ARAP" Then
                        Me.FrmArap.ViewArap = True
                        Me.FrmArap.ViewTransactID = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 15)
                        Me.FrmArap.ViewSeqID = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 16)
                        ' Thousand separators are stripped before Val, so "1,250.00" becomes 1250;
                        ' Val would otherwise stop at the first comma.
                        Me.FrmArap.mdblFinalARAPAmount = Val(Replace((Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 9)), ",", ""))
                    ElseIf Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 13) = "Analysis" Then
                        Me.FrmArap.ViewAnalysis = True
                        Me.FrmArap.ViewTransactID = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 15)
                    End If
                    Me.FrmArap.StrMode = _StrMode
                    Me.FrmArap.docno = Trim(txtDocumentNumber.Text)
                ElseIf _StrMode = "ADD" Then
                    ' ADD mode always starts the dialog for new entries, which is what triggers
                    ' the LOB and account checks below.
                    Me.FrmArap.ViewArap = False
                ElseIf _StrMode = "FIND" Then
                    If Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 13) = "ARAP" Then
                        Me.FrmArap.ViewArap = True
                        Me.FrmArap.ViewTransactID = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 15)
                        Me.FrmArap.ViewSeqID = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 16)
                        Me.FrmArap.docno = Trim(txtDocumentNumber.Text)
                        Me.FrmArap.lblBankDetails.Visible = False

                    ElseIf Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 13) = "Analysis" Then
                        Me.FrmArap.ViewAnalysis = True
                        Me.FrmArap.ViewTransactID = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 15)
                        Me.FrmArap.docno = Trim(txtDocumentNumber.Text)
                        Me.FrmArap.lblBankDetails.Visible = False
                    End If

                End If

                ' New entries need an LOB and an account name once an amount or deduction is
                ' typed; either one missing shows a message and returns False before the dialog
                ' opens.
                If Me.FrmArap.ViewArap = False Then
                    If Val(Trim(txtAmount.Text)) <> 0 Or Val(Trim(txtDeductions.Text)) <> 0 Then

                        If Trim(CmbLob.Text) = "" Then
                            MsgBox("Select LOB Name ", MsgBoxStyle.Information, "Message")
                            Return False
                        Else
                            If cmbAccountName.SelectedItem IsNot Nothing Then
                                If Trim(cmbAccountName.SelectedItem.col1) = "" Then
                                    MsgBox("Select Account Name", MsgBoxStyle.Information, "Message")
                                    Return False
                                End If
                            Else
                                MsgBox("Select Account Name", MsgBoxStyle.Information, "Message")
                                Return False
                            End If

                        End If

                    End If
                End If

                ' Rows whose column 13 is not "ARAP" never open the dialog, and the function falls
                ' through without an explicit Return.
                If Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 13) = "ARAP" Then
                    If gstrBankRP = "BR" Then
                        Me.FrmArap.CallArapTrasaction = "BR"
                    ElseIf gstrBankRP = "BP" Then
                        Me.FrmArap.CallArapTrasaction = "BP"
                    End If

                    ' The grid row supplies the LOB id (column 2), the account id (column 6) and
                    ' the account name (column 5); the discount loop below matches rows against
                    ' the same LOB and account values.
                    Me.FrmArap.AccLobID = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 2)
                    Me.FrmArap.AccountId = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 6)
                    Me.FrmArap.accountname = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 5)
                    If gblnAttachorAdjust = True Then
                        If gstrBankRP = "BR" Then
                            Me.FrmArap.InvNo = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 12)
                        End If
                    End If

                    ' The amount column takes precedence over the deduction column. If both are
                    ' zero, AccAmount and CallArapFromAmtOrDeduc keep whatever they held before.
                    If Val(Trim(Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 8))) <> 0 Then
                        Me.FrmArap.AccAmount = Val(Replace(Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 8), ",", ""))
                        Me.FrmArap.CallArapFromAmtOrDeduc = "Amount"
                    ElseIf Val(Replace(Trim(Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 9)), ",", "")) <> 0 Then
                        Me.FrmArap.AccAmount = Val(Replace(Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 9), ",", ""))
                        Me.FrmArap.CallArapFromAmtOrDeduc = "Deductions"
                    End If
                    'Set OverDUeDays Value.............
                    Me.FrmArap.OverDueDays = Val(TXTOVERDUEDAYS.Text)
                    'Set ReferChequeReceiptDate....
                    Me.FrmArap.ReceiptCheqDate = DtpChequeDate.Value
                    ' The dialog, discount handling and total recalculation all run only for a
                    ' non-zero amount; a zero amount returns the default False without changes.
                    If FrmArap.AccAmount <> 0 Then
                        If gstrBankRP = "BP" Then
                            FrmArap.ShowDialog()
                        ElseIf gstrBankRP = "BR" Then
                            FrmArap.ShowDialog()
                        End If
                        'Calculate the cashDiscount......
                        'IF WE SELECTED ARAP RECORD THEN WE ARE NOT ASSIGN CASH DISCOUNT AGAINST THE TARNSACTION
                        If (gblnCashDiscountForARAP = True Or gblnCashDiscPerForARAP = True) And Me.FrmArap.CallArapTrasaction = "BR" And Me.FrmArap.ViewArap = False Then
                            dblCashDiscount = Me.FrmArap.mdblCashDiscount

                            lngRowCount = Me.flxBRBP.Rows
                            intConfirmCount = 0
                            ' Starts at 1 to skip the header row 0. Each row for the adjusted
                            ' account and LOB gets the dialog's final ARAP amount as its
                            ' deduction, and the same value goes to txtDeductions.
                            For intRow = 1 To lngRowCount - 1
                                If (Me.flxBRBP.TextMatrix(intRow, 6) = Me.FrmArap.AccountId) And (Me.flxBRBP.TextMatrix(intRow, 2) = Me.FrmArap.AccLobID) Then
                                    Me.flxBRBP.TextMatrix(intRow, 9) = Me.FrmArap.mdblFinalARAPAmount
                                    'Set the Deduction Value....
                                    Me.txtDeductions.Text = Me.FrmArap.mdblFinalARAPAmount
                                End If

                                ' With no positive discount, every existing discount line for this
                                ' LOB is blanked, and its index is remembered so the last one
                                ' found can be deleted after the loop.
                                If dblCashDiscount <= 0 Then
                                    If Me.flxBRBP.TextMatrix(intRow, 6) = gstrCashDiscountGL And Me.flxBRBP.TextMatrix(intRow, 2) = Me.FrmArap.AccLobID Then
                                        Me.flxBRBP.TextMatrix(intRow, 1) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 2) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 3) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 4) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 5) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 6) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 7) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 8) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 9) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 10) = 0
                                        Me.flxBRBP.TextMatrix(intRow, 11) = 0
                                        ' A blanked line keeps "ARAP" in column 13, the same
                                        ' marker used for a newly built discount line.
                                        Me.flxBRBP.TextMatrix(intRow, 13) = "ARAP"
                                        Me.flxBRBP.TextMatrix(intRow, 14) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 15) = ""
                                        Me.flxBRBP.TextMatrix(intRow, 16) = ""
                                        intLastRow = intRow
                                    End If
                                Else
                                    ' With a positive discount, each existing discount line for
                                    ' this LOB gets the rounded amount in column 8, and intCount
                                    ' records that a line already exists.
                                    If Me.flxBRBP.TextMatrix(intRow, 6) = gstrCashDiscountGL And Me.flxBRBP.TextMatrix(intRow, 2) = Me.FrmArap.AccLobID Then
                                        ' For example, a discount of 12.3456 rounds to 12.35 and
                                        ' formats as "12.35"; 0.5 formats as ".50" because the
                                        ' ".00" pattern has no leading digit.
                                        Me.flxBRBP.TextMatrix(intRow, 8) = Format(Math.Round(dblCashDiscount, 2), ".00")
                                        intCount = intCount + 1
                                    End If
                                End If



                            Next
                            ' Only the last blanked discount row is removed; any earlier blanked
                            ' rows stay in the grid as empty lines. The Rows > FixedRows check
                            ' keeps the header row from being removed.
                            If intLastRow <> 0 Then
                                Me.flxBRBP.Row = intLastRow
                                If Me.flxBRBP.Rows > Me.flxBRBP.FixedRows Then
                                    Me.flxBRBP.RemoveItem(intLastRow)
                                    intLastRow = 0
                                End If
                            End If
                            'If No CashDiscount then set Cash Discount GL..
                            Dim bsBankRecv As New BusServices.bsBankReceipt
                            Dim dsGL As New DataSet()
                            ' A discount line is added only when the discount is positive and the
                            ' loop found no discount line to update.
                            If intCount <= 0 Then
                                If dblCashDiscount > 0 Then
                                    blnIsInEnterCell = False
                                    ' The row count is kept at least 2 and then grown by one, so
                                    ' the new line lands at the end and the row above it supplies
                                    ' the column-1 value copied below.
                                    If Me.flxBRBP.Rows < 2 Then Me.flxBRBP.Rows = 2
                                    Me.flxBRBP.Rows = Me.flxBRBP.Rows + 1
                                    Me.flxBRBP.Row = Me.flxBRBP.Rows - 1
                                    ' The LOB list is filtered to the adjusted LOB id; column 2 is
                                    ' filled only when the LOB query returned rows.
                                    dsGL = bsBankRecv.GetLob(gStrCompCode, "%", "")
                                    dsGL.Tables(0).DefaultView.RowFilter = "LOB_ID = '" & Me.FrmArap.AccLobID & "'"

                                    DSGL_CUST = bsBankRecv.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, "", "3", "")

                                    If (gblnCashDiscountForARAP = True Or gblnCashDiscPerForARAP = True) And gstrCashDiscountGL <> "" Then
                                        ' The filter applies only when a cash discount GL is
                                        ' configured. Without one the view stays unfiltered, and
                                        ' its first account would fill the line.
                                        DSGL_CUST.Tables(0).DefaultView.RowFilter = "ACC_ID = '" & gstrCashDiscountGL & "'  AND LOC_ID='" & gStrLocCode & "' "

                                    End If


                                    If dsGL.Tables(0).Rows.Count > 0 Then
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 1) = Me.flxBRBP.TextMatrix(Me.flxBRBP.Row - 1, 1)
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 2) = Me.FrmArap.AccLobID
                                    End If

                                    ' If no account matches, the new line keeps only its column 1
                                    ' and 2 values.
                                    If DSGL_CUST.Tables(0).DefaultView.Count > 0 Then
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 3) = DSGL_CUST.Tables(0).DefaultView(0).Item("ACC_CODE")
                                        ' Columns 3 and 4 both receive ACC_CODE.
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 4) = DSGL_CUST.Tables(0).DefaultView(0).Item("ACC_CODE")

                                        If gblnCustomerCitywise = True Then
                                            flxBRBP.TextMatrix(flxBRBP.Row, 5) = Me.DSGL_CUST.Tables(0).DefaultView(0).Item("ACC_NAME_CITY")
                                        Else
                                            flxBRBP.TextMatrix(flxBRBP.Row, 5) = Me.DSGL_CUST.Tables(0).DefaultView(0).Item("ACC_NAME")
                                        End If
                                        ' Column 6 gets the discount GL id itself, so the match
                                        ' loop finds this line on the next call and updates or
                                        ' removes it there.
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 6) = gstrCashDiscountGL
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 7) = ""
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 8) = Format(Math.Round(dblCashDiscount, 2), ".00")
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 9) = ""
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 10) = 0
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 11) = 0
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 13) = "ARAP"
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 14) = ""
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 15) = ""
                                        Me.flxBRBP.TextMatrix(Me.flxBRBP.Row, 16) = ""
                                    End If
                                End If
                            End If
                        End If
                        blnIsInEnterCell = False

                        ' Outside FIND mode, when the cursor sits on the last row a blank row is
                        ' appended and selected so entry can continue.
                        If _StrMode <> "FIND" Then
                            If Me.flxBRBP.Rows - 1 = Me.flxBRBP.Row Then
                                Me.flxBRBP.Rows = Me.flxBRBP.Rows + 1
                                Me.flxBRBP.Row = Me.flxBRBP.Rows - 1
                            End If
                        End If
                        ' Totals are recalculated after the grid changes. blnIsInEnterCell is set
                        ' back to True only after that, then the function ends without an explicit
                        ' Return.
                        Set_ControlVisible(False)
                        GetTotalAmount()
                        blnIsInEnterCell = True
                        If _StrMode = "FIND" Then
                            Me.cmdArap.Visible = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Rethrows with the form type and failing method name after the message, for example
            ' "msg", a line break, then "FrmBankReceipts:OpenArapForm". The cursor is reset in
            ' Finally on this path too.
            ReDim aryMessageString(4)
            aryMessageString(0) = ex.Message
            aryMessageString(1) = vbCrLf
            aryMessageString(2) = TypeName(Me)
            aryMessageString(3) = ":"
            aryMessageString(4) = ex.TargetSite.Name
            Throw New System.ApplicationException(String.Concat(aryMessageString))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The cheque date picker is disabled before OpenArapForm reads its value as ReceiptCheqDate,
    ''' and it stays disabled even when OpenArapForm returns False. Errors rethrown by OpenArapForm
    ''' are shown as a critical message box.
    ''' </summary>
    Private Sub cmdArap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArap.Click
        Try
            DtpChequeDate.Enabled = False
            If OpenArapForm() = False Then
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the global session values (company, LOB, location, login date, LOB year, user id)
    ''' into a new LogData for calls to the business services.
    ''' </summary>
    Private Function setLoginProperties() As LogData
        Try
            Dim aObjLogData As New LogData
            aObjLogData.CompCode = gStrCompCode
            aObjLogData.LOB = gStrLOBCode
            aObjLogData.LocCode = gStrLocCode
            aObjLogData.LogDate = gStrLoginDate
            aObjLogData.LogYear = gStrLOBYear
            aObjLogData.UserId = gstrUserId
            Return aObjLogData
        Catch ex As Exception
            ' The error is shown in txtInformation as well as rethrown in the same "message,
            ' type:method" form used elsewhere in this class.
            txtInformation.Text = "ERROR : " & ex.Message

            Dim aryMessageString(4) As String
            aryMessageString(0) = ex.Message
            aryMessageString(1) = vbCrLf
            aryMessageString(2) = TypeName(Me)
            aryMessageString(3) = ":"
            aryMessageString(4) = ex.TargetSite.Name
            Throw New System.ApplicationException(String.Concat(aryMessageString))
        End Try
    End Function

    ''' <summary>
    ''' Builds the BankReceipt record from the header controls, fixed document-type codes and
    ''' parameters read per company, LOB and location. Both cmbAccount and cmbPayInSlip must have a
    ''' selected item, otherwise the access throws and is rewrapped below.
    ''' </summary>
    Private Function setBsProperties() As BankReceipt
        Try
            Dim aobjBankReceipt As New BankReceipt
            Dim objMiscelleanous As New BusServices.bsMiscelleanous ' For to Getting Parameters Values...

            With aobjBankReceipt
                .BC_PC_DD = gstrBC_PC_DD
                .BranchName = txtBranchName.Text
                .ACCID = cmbAccount.SelectedItem.col2
                .ChequeDate = DtpChequeDate.Value
                .ChequeNo = txtChequeNo.Text
                .ChequeNoTag = CType(txtChequeNo.Tag, String)
                .CallArapTrasaction = gstrCallArapTrasaction
                ' The document-type and sub-type codes are fixed strings set on every call; the
                ' services receive them through the record rather than defining them.
                .CONST_DOCTYPE_BANK_RECEIPT = "BKRT"
                .CONST_DOCTYPE_CHEQUES = "CQDD"
                .CONST_SUBDOCTYPE_DD = "DD"
                .CONST_SUBDOCTYPE_PROPERCHEQUES = "PC"
                .CONST_DOCTYPE_CHEQUE_REVERSAL = "CQRV"
                .CONST_GL_CHQRV = "GG00000012"
                .CONST_SUBDOCTYPE_DEBIT_NOTE = "DN"
                .CONST_DOCTYPE_DN_Miscellaneous = "DBNT"
                .CONST_DOCTYPE_BANK_PAYMENT = "BKPY"
                ' Commas are removed before Val, so "12,500.75" is stored as 12500.75.
                .DocumentAmount = Val(Replace(txtDocumentAmount.Text, ",", ""))
                .DocumentDate = DtpDocumentDate.Value
                .DocumentNumber = txtDocumentNumber.Text
                If strChequeType = "RTGS" Then
                    .IS_RTGS = "Y"
                Else
                    .IS_RTGS = "N"
                End If
                .DrawnOnBank = txtDrawnonBank.Text
                ' Each flag is read from IbisParameters.xml under the parameter folder on every
                ' call, then converted; a missing one (an empty value) gives False or 0.
                .gblnDirectClearance = UCase(objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnDirectClearance", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"  'THIS VARIABLE FOR TRUE CLEARANCE
                .gBlnSystemDocDate = UCase(objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gBlnSystemDocDate", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE" 'THIS VARIABLE FOR GET THE SYSTEM DATE
                .gblnPayinSlipSyatemGenerated = UCase(objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnPayinslipSyatemGenerated", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                .gblnReversalDBNote = UCase(objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnReversalDBNote", gstrFilePath_IbisParameter & "IbisParameters.xml", "")) = "TRUE"
                .gdblReversalValue = Val(objMiscelleanous.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gdblReversalValue", gstrFilePath_IbisParameter & "IbisParameters.xml", ""))

                .PayInSlip = Trim(cmbPayInSlip.SelectedItem.col2)
                ' ReceivedFrom takes the id (col2) and ReceivedFromName the display name (col1);
                ' both are blank when nothing is selected or the name is empty.
                If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                    If cmbReceivedFrom.SelectedItem.col1 <> "" Then
                        .ReceivedFrom = cmbReceivedFrom.SelectedItem.col2
                        .ReceivedFromName = cmbReceivedFrom.SelectedItem.col1
                    Else
                        .ReceivedFrom = ""
                        .ReceivedFromName = ""
                    End If
                Else
                    .ReceivedFrom = ""
                    .ReceivedFromName = ""
                End If

                .Remarks = Trim(txtRemarks.Text)
                ' The tax base comes from the selected bank account (col3) but is set only when a
                ' received-from party with a non-empty name is chosen; otherwise it is blank.
                If cmbReceivedFrom.SelectedItem IsNot Nothing Then
                    If cmbReceivedFrom.SelectedItem.col1 <> "" Then
                        .TaxBase = cmbAccount.SelectedItem.col3
                    Else
                        .TaxBase = ""
                    End If
                Else
                    .TaxBase = ""
                End If

                ' The pay-in slip number and date are copied only while the number box is visible;
                ' otherwise these properties keep the record's defaults.
                If txtPayinslipNo.Visible = True Then
                    .PayInSlipNo = txtPayinslipNo.Text
                    .PayInSlipDate = DtpPayinSlipDate.Value
                End If
            End With
            Return aobjBankReceipt
        Catch ex As Exception
            ' The error is reported in txtInformation before the same "message, type:method"
            ' exception is raised.
            txtInformation.Text = "ERROR : " & ex.Message
            Dim aryMessageString(4) As String
            aryMessageString(0) = ex.Message
            aryMessageString(1) = vbCrLf
            aryMessageString(2) = TypeName(Me)
            aryMessageString(3) = ":"
            aryMessageString(4) = ex.TargetSite.Name
            Throw New System.ApplicationException(String.Concat(aryMessageString))
        End Try
    End Function

    ''' <summary>
    ''' Adds a table named "Arap" to the given DataSet. DataTableCollection.Add throws when a table
    ''' with that name already exists, so each DataSet can go through here only once.
    ''' </summary>
    Private Function GetGridDataSet(ByVal gridDS As System.Data.DataSet) As DataSet
        Try
            Dim gridDT As DataTable = gridDS.Tables.Add("Arap")

            ' Columns lobcode through Arap follow the same order as grid columns 1 to 13 used in
            ' OpenArapForm, for example AccountId matching column 6 and Deductions matching column
            ' 9.
            gridDT.Columns.Add("lobcode", System.Type.GetType("System.String"))
            gridDT.Columns("lobcode").DefaultValue = ""

            gridDT.Columns.Add("LOBID", System.Type.GetType("System.String"))
            gridDT.Columns("LOBID").DefaultValue = ""


            gridDT.Columns.Add("AccountShortName", System.Type.GetType("System.String"))
            gridDT.Columns("AccountShortName").DefaultValue = ""

            gridDT.Columns.Add("AccountCode", System.Type.GetType("System.String"))
            gridDT.Columns("AccountCode").DefaultValue = ""

            gridDT.Columns.Add("accountname", System.Type.GetType("System.String"))
            gridDT.Columns("accountname").DefaultValue = ""

            gridDT.Columns.Add("AccountId", System.Type.GetType("System.String"))
            gridDT.Columns("AccountId").DefaultValue = ""

            gridDT.Columns.Add("Description", System.Type.GetType("System.String"))
            gridDT.Columns("Description").DefaultValue = ""

            ' Amount and Deductions are typed Double with default 0, while the foreign-currency
            ' columns are strings with default "".
            gridDT.Columns.Add("Amount", System.Type.GetType("System.Double"))
            gridDT.Columns("Amount").DefaultValue = 0

            gridDT.Columns.Add("Deductions", System.Type.GetType("System.Double"))
            gridDT.Columns("Deductions").DefaultValue = 0

            gridDT.Columns.Add("FCurrencyAmount", System.Type.GetType("System.String"))
            gridDT.Columns("FCurrencyAmount").DefaultValue = ""

            gridDT.Columns.Add("FCurrencyDeductions", System.Type.GetType("System.String"))
            gridDT.Columns("FCurrencyDeductions").DefaultValue = ""

            gridDT.Columns.Add("InvNo", System.Type.GetType("System.String"))
            gridDT.Columns("InvNo").DefaultValue = ""


            gridDT.Columns.Add("Arap", System.Type.GetType("System.String"))
            gridDT.Columns("Arap").DefaultValue = ""

            ' The transaction and sequence ids are kept as strings, as they are read as text from
            ' the grid.
            gridDT.Columns.Add("TranTransactID", System.Type.GetType("System.String"))
            gridDT.Columns("TranTransactID").DefaultValue = ""

            gridDT.Columns.Add("TranSeqID", System.Type.GetType("System.String"))
            gridDT.Columns("TranSeqID").DefaultValue = ""

        Catch ex As Exception
            ' The failure is written to txtInformation and rethrown with the form type and method
            ' name.
            txtInformation.Text = "ERROR : " & ex.Message

            Dim aryMessageString(4) As String
            aryMessageString(0) = ex.Message
            aryMessageString(1) = vbCrLf
            aryMessageString(2) = TypeName(Me)
            aryMessageString(3) = ":"
            aryMessageString(4) = ex.TargetSite.Name
            Throw New System.ApplicationException(String.Concat(aryMessageString))
        End Try
    End Function

End Class

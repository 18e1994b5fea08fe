#Region " Imports "

Imports System
Imports BusServices
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.Reporting.WinForms
Imports Microsoft.VisualBasic
#End Region

Partial Public Class FrmBankReceipts
    Inherits System.Windows.Forms.Form

#Region " Methods "

    'Update Grid
    Private Sub PopulateListView(ByVal DSTemp As DataSet)
        ' Rebuilds the blank-cheque list from the first table of DSTemp. Each row becomes one item
        ' whose sub-item positions are later read by index in cmdBCClose_Click: 1 Doc_id, 2 bank
        ' name, 3 branch, 5 pay-in slip id, 6 amount, 7 cheque date. Any error is rethrown as an
        ' ApplicationException carrying the message, the form's type name and the failing method's
        ' name.
        Try
            Dim x As Integer
            Dim ITME As ListViewItem
            Dim ColumnsWidth As Double
            Dim objUtilities As Utilities.Utilities
            Dim PrintFlag As Boolean
            Dim strchq_date As String


            lstBlankCheques.FullRowSelect = True
            lstBlankCheques.GridLines = True
            lstBlankCheques.HideSelection = False
            lstBlankCheques.HoverSelection = True
            lstBlankCheques.CheckBoxes = True
            lstBlankCheques.View = View.Details

            Dim ColumnClicked As Integer = 0
            Dim ColumnToSort As Integer = 0
            objUtilities = New Utilities.Utilities

            If ColumnToSort = 0 Then
                ColumnToSort = DSTemp.Tables(0).Columns.Count - 1
            End If

            ' Clearing first means each call fully replaces the list rather than appending to the
            ' cheques already shown.
            If lstBlankCheques.Items.Count > 0 Then
                lstBlankCheques.Items.Clear()
            End If
            For IntRowNo = 0 To DSTemp.Tables(0).Rows.Count - 1
                ITME = New ListViewItem(CStr(DSTemp.Tables(0).Rows(IntRowNo)("Chq_no")))
                ITME.SubItems.Add(DSTemp.Tables(0).Rows(IntRowNo)("Doc_id"))
                ITME.SubItems.Add(DSTemp.Tables(0).Rows(IntRowNo)("Bank_Name"))
                ITME.SubItems.Add(DSTemp.Tables(0).Rows(IntRowNo)("Bank_Branch"))
                ' Null account number, pay-in slip id and amount become empty strings, so every
                ' item always has the same number of sub-items and the later index reads stay in
                ' range.
                ITME.SubItems.Add(IIf(IsDBNull(DSTemp.Tables(0).Rows(IntRowNo)("Bank_AccNo")), "", DSTemp.Tables(0).Rows(IntRowNo)("Bank_AccNo")))
                ITME.SubItems.Add(IIf(IsDBNull(DSTemp.Tables(0).Rows(IntRowNo)("PayInslipId")), "", DSTemp.Tables(0).Rows(IntRowNo)("PayInslipId")))
                ITME.SubItems.Add(IIf(IsDBNull(DSTemp.Tables(0).Rows(IntRowNo)("CHQ_AMT")), "", DSTemp.Tables(0).Rows(IntRowNo)("CHQ_AMT")))

                ' A null cheque date shows as an empty cell; other dates are converted to the
                ' screen's display format.
                If IsDBNull(DSTemp.Tables(0).Rows(IntRowNo)("CHQ_DT")) Then
                    strchq_date = ""
                Else
                    strchq_date = objUtilities.DateInUIFormat(DSTemp.Tables(0).Rows(IntRowNo)("CHQ_DT"))
                End If

                ITME.SubItems.Add(strchq_date)
                lstBlankCheques.Items.Add(ITME)
            Next

            ' Re-ticks the cheque whose Doc_id matches the one stored in txtChequeNo.Tag, so a
            ' cheque already picked stays ticked when the list is rebuilt.
            For IntRowNo = 0 To lstBlankCheques.Items.Count - 1
                If lstBlankCheques.Items(IntRowNo).SubItems(1).Text = txtChequeNo.Tag Then
                    lstBlankCheques.Items(IntRowNo).Checked = True
                End If
            Next
            If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                CmdDelete.Enabled = True
            End If

        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message & vbNewLine & TypeName(Me) & ":" & Ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the chosen blank cheque to the receipt fields, then closes the cheque panel and
    ''' re-enables the main tabs. The panel is closed and the tabs re-enabled whether or not a
    ''' cheque was ticked.
    ''' </summary>
    Private Sub cmdBCClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBCClose.Click

        Dim PrintFlag As Boolean = True
        Dim intNoOfChqsSelected As Integer
        Dim FoundTick As Boolean
        Dim intLoop As Integer
        Dim intSelectedIndex As Integer
        Cursor = Cursors.AppStarting
        Try
            intNoOfChqsSelected = 0
            FoundTick = False
            ' The loop stops at the first ticked item, so only that cheque is used even if several
            ' are ticked, and the count is never more than 1.
            For intLoop = 0 To lstBlankCheques.Items.Count - 1
                If lstBlankCheques.Items(intLoop).Checked = True Then
                    FoundTick = True
                    intNoOfChqsSelected = intNoOfChqsSelected + 1
                    intSelectedIndex = intLoop
                    Exit For
                End If
            Next

            If FoundTick = True Then
                If intNoOfChqsSelected <> 0 Then
                    txtChequeNo.Text = lstBlankCheques.Items(intSelectedIndex).Text

                    cmbDrawnOnBank.Text = lstBlankCheques.Items(intSelectedIndex).SubItems(2).Text
                    txtDrawnonBank.Text = lstBlankCheques.Items(intSelectedIndex).SubItems(2).Text

                    cmbBranchName.Text = lstBlankCheques.Items(intSelectedIndex).SubItems(3).Text
                    txtBranchName.Text = lstBlankCheques.Items(intSelectedIndex).SubItems(3).Text
                    ' The Doc_id goes into txtChequeNo.Tag; PopulateListView uses it to re-tick
                    ' this cheque, and cmbReceivedFrom_Validated clears it when the party changes.
                    txtChequeNo.Tag = lstBlankCheques.Items(intSelectedIndex).SubItems(1).Text
                    ' Pay-in slip id 1 selects the first slip option and 2 the second; any other
                    ' value leaves the slip selection unchanged.
                    If Val(lstBlankCheques.Items(intSelectedIndex).SubItems(5).Text) = 1 Then
                        If cmbPayInSlip.Items.Count > 0 Then
                            cmbPayInSlip.SelectedIndex = 0
                        End If
                    ElseIf Val(lstBlankCheques.Items(intSelectedIndex).SubItems(5).Text) = 2 Then
                        cmbPayInSlip.SelectedIndex = 1
                    End If
                    ' In the "P" and "T" modes the cheque already carries an amount and a date, so
                    ' both are copied onto the form. In other modes the user is sent to the date
                    ' picker to enter the date.
                    If gstrBC_PC_DD = "P" Or gstrBC_PC_DD = "T" Then
                        txtTotalAmount.Text = Val(lstBlankCheques.Items(intSelectedIndex).SubItems(6).Text)
                        If lstBlankCheques.Items(intSelectedIndex).SubItems(7).Text <> "" Then
                            DtpChequeDate.Checked = True
                            DtpChequeDate.Value = CDate(lstBlankCheques.Items(intSelectedIndex).SubItems(7).Text)
                        End If
                    Else
                        If DtpChequeDate.Visible = True And DtpChequeDate.Enabled = True Then DtpChequeDate.Focus()
                    End If
                Else
                    MsgBox("No Cheques Selected.", MsgBoxStyle.Information, "Message")
                    ' Clears every cheque-related field and resets the cheque date to the login
                    ' date, so no part of an earlier cheque stays on the form.
                    txtChequeNo.Text = "" : cmbDrawnOnBank.Text = "" : Me.txtDrawnonBank.Text = "" : cmbBranchName.Text = "" : txtChequeNo.Tag = "" : cmbPayInSlip.Text = "" : txtTotalAmount.Text = "" : DtpChequeDate.Checked = False : DtpChequeDate.Value = gStrLoginDate
                End If
            Else
                MsgBox("No Cheques Selected.", MsgBoxStyle.Information, "Message")
                txtChequeNo.Text = "" : cmbDrawnOnBank.Text = "" : Me.txtDrawnonBank.Text = "" : cmbBranchName.Text = "" : txtChequeNo.Tag = "" : cmbPayInSlip.Text = "" : txtTotalAmount.Text = "" : DtpChequeDate.Checked = False : DtpChequeDate.Value = gStrLoginDate
            End If
            SSTABMain.Enabled = True
            GrpBlankCheques.Visible = False
            ' PrintFlag is always True here, so the Save button's state follows mblnCanSave alone.
            CmdSave.Enabled = PrintFlag And mblnCanSave
            Cursor = Cursors.Default

            If txtPayinslipNo.Visible Then
                txtPayinslipNo.Focus()
            Else
                txtTotalAmount.Focus()
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = "ERROR : " & Ex.Message
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Swaps between the drop-down and free-text entry for drawn-on bank and branch. The two pairs
    ''' always switch together, so both fields are in the same entry mode.
    ''' </summary>
    Private Sub cmdBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBank.Click
        If cmbDrawnOnBank.Visible = True Then
            Me.txtDrawnonBank.Visible = True
            Me.cmbDrawnOnBank.Visible = False
            Me.txtBranchName.Visible = True
            Me.cmbBranchName.Visible = False
        Else
            Me.txtDrawnonBank.Visible = False
            Me.cmbDrawnOnBank.Visible = True
            Me.txtBranchName.Visible = False
            Me.cmbBranchName.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the accounts for the selected party into cmbAccountName and shows the party's
    ''' overdue-interest days. Errors are rethrown to the caller, which shows them.
    ''' </summary>
    Private Sub Fill_GL_Cust()
        Try

            If Not cmbReceivedFrom.SelectedItem Is Nothing Then
                If cmbReceivedFrom.SelectedItem.col1 <> "" Then
                    Dim objbsBankReceipt As New BusServices.bsBankReceipt
                    Dim objUtilities As New Utilities.Utilities

                    Dim strColsGL() As String
                    Dim strColsCust() As String

                    ' When GL accounts are allowed in receipts, the filter returns the party's own
                    ' account plus all accounts of type G. Otherwise it returns only the party's
                    ' account, and only if its type is D. Apostrophes in the id are doubled so
                    ' that the id remains a single quoted string inside the SQL text.
                    If UCase(gstrGLAccountsInReceipts) = "TRUE" Then
                        DSGL_CUST = objbsBankReceipt.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, " and (SndAccounts.acc_id='" & Replace(cmbReceivedFrom.SelectedItem.col2 & "", "'", "''") & "' OR acc_type='G')", "3", "")
                    Else
                        DSGL_CUST = objbsBankReceipt.GetAccounts(gStrCompCode, gStrLocCode, gStrLOBCode, " and (SndAccounts.acc_id='" & Replace(cmbReceivedFrom.SelectedItem.col2 & "", "'", "''") & "' and acc_type='D')", "3", "")
                    End If

                    'fill  GL in Information Tabpage
                    If gblnCustomerCitywise = False Then
                        strColsGL = New String() {"Acc_name", "Acc_ID", "Tax_Base", ""}
                        objUtilities.Fill_IBISCombo(cmbAccountName, DSGL_CUST, strColsGL)
                    Else
                        strColsCust = New String() {"Acc_name_City", "Acc_ID", "Tax_Base", ""}
                        objUtilities.Fill_IBISCombo(cmbAccountName, DSGL_CUST, strColsCust)
                    End If

                    ' The code expects the HEADERINFO table to hold at least one row; the overdue
                    ' days are read from its first row.
                    TXTOVERDUEDAYS.Text = DSGL_CUST.Tables("HEADERINFO").Rows(0)("OVERDUE_INTEREST")

                    objUtilities = Nothing
                    objbsBankReceipt = Nothing
                End If
            End If
        Catch Ex As Exception
            Throw New ApplicationException(Ex.Message & vbNewLine & TypeName(Me) & ":" & Ex.TargetSite.Name)
        End Try
    End Sub

#End Region

#Region "Combo"

    Private Sub cmbReceivedFrom_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbReceivedFrom.KeyDown
        Try

            ' Setting SelectedIndex to -1 raises SelectedIndexChanged with no item selected, which
            ' also clears the customer code.
            If e.KeyCode = Keys.Delete Then
                Me.cmbReceivedFrom.Text = ""
                Me.cmbReceivedFrom.SelectedIndex = -1
            End If
        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

    ''' <summary>
    ''' Calls the Validated handler directly, so picking a party loads its details at once instead
    ''' of waiting for focus to leave the combo.
    ''' </summary>
    Private Sub cmbReceivedFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReceivedFrom.SelectedIndexChanged
        Try
            If Not (cmbReceivedFrom.SelectedItem Is Nothing) Then
                cmbCustCode.Text = cmbReceivedFrom.SelectedItem.col4
                cmbReceivedFrom_Validated(sender, e)
            Else
                Me.cmbCustCode.Text = ""
                Me.cmbCustCode.SelectedIndex = -1
            End If

        Catch Excep As Exception
            MsgBox(Excep.Message, MsgBoxStyle.Critical, "Message")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Resets the receipt for a newly chosen party: it empties the grid, reloads accounts and
    ''' banks, and clears cheque fields that belonged to the previous party. The grid and field
    ''' resets happen only in ADD or UPDATE mode. flxBRBP_EnterCell and the ARAP reset run whenever
    ''' a party with a non-empty first column is selected.
    ''' </summary>
    Private Sub cmbReceivedFrom_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbReceivedFrom.Validated
        Cursor = Cursors.AppStarting
        Try
            If Not (cmbReceivedFrom.SelectedItem Is Nothing) Then
                If cmbReceivedFrom.SelectedItem.col1 <> "" Then
                    Dim strCustomer As String = ""

                    strCustomer = cmbReceivedFrom.SelectedItem.col2
                    If _StrMode = "ADD" Or _StrMode = "UPDATE" Then
                        ' Setting Rows to 1 drops every data row, and then setting it to 2 leaves
                        ' one blank entry row under the header.
                        flxBRBP.Rows = 1
                        flxBRBP.Rows = 2
                        If gstrBankRP = "BR" Then

                            Fill_GL_Cust()
                        End If
                        ' If the account combo has a selection, its second column is overwritten
                        ' with the party's id and its text is set to the party name.
                        If Not (cmbAccountName.SelectedItem Is Nothing) Then
                            If cmbAccountName.SelectedItem.col1 <> "" Then
                                cmbAccountName.SelectedItem.COL2 = cmbReceivedFrom.SelectedItem.COL2
                                cmbAccountName.Text = cmbReceivedFrom.Text
                            End If
                        End If
                        txtReceivedFrom.Text = cmbReceivedFrom.Text
                        If gstrBC_PC_DD = "B" Then
                            txtChequeNo.Text = ""
                        End If
                        If gstrBC_PC_DD = "P" Or gstrBC_PC_DD = "T" Then
                            txtChequeNo.Text = ""
                            DtpChequeDate.Value = gStrLoginDate
                            txtTotalAmount.Text = ""
                        End If

                        'For Bank Reciepts：If Drawn on bank  & Branch combo box has no value then store current values and populate.

                        If gstrBankRP = "BR" Then
                            ' For bank receipts the bank and branch lists are emptied first, so
                            ' banks from the previous party never remain when the new party has no
                            ' default bank.
                            cmbDrawnOnBank.Items.Clear()
                            cmbBranchName.Items.Clear()
                        End If

                        ' Clearing the tag means no blank cheque is re-ticked the next time the
                        ' cheque list is built.
                        txtChequeNo.Tag = ""
                        Dim Ds As New DataSet
                        Dim Obj As New BusServices.bsBankReceipt
                        Dim objUtilities As New Utilities.Utilities
                        Dim stColsBank() As String = {"Bank_Name", "Bank_AccNo", "Bank_Branch", ""}
                        Dim stColsBranch() As String = {"Bank_Branch", "Bank_AccNo", "Bank_Name", ""}
                        ' Both combos are filled from the same default-bank rows, each with a
                        ' different leading column. Choosing by bank name or by branch therefore
                        ' shows the same account numbers.
                        Ds = Obj.GetDefaultBank(gStrCompCode, gStrLocCode, cmbReceivedFrom.SelectedItem.COL2)
                        If gstrBankRP = "BR" Then
                            If Ds.Tables(0).Rows.Count > 0 Then
                                objUtilities.Fill_IBISCombo(cmbDrawnOnBank, Ds, stColsBank)
                                objUtilities.Fill_IBISCombo(cmbBranchName, Ds, stColsBranch)
                            End If
                            ' Parties whose third column is "O" get the second pay-in slip option;
                            ' all other parties get the first.
                            If cmbReceivedFrom.SelectedItem.col3 = "O" Then
                                cmbPayInSlip.SelectedIndex = 1
                            Else
                                cmbPayInSlip.SelectedIndex = 0
                            End If
                        End If


                    End If
                    flxBRBP_EnterCell(sender, e)
                End If
            End If
            Cursor = Cursors.Default
            Me.FrmArap.dstARAP = Nothing
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Error")
            txtInformation.Text = "ERROR : " & Ex.Message
            Cursor = Cursors.Default
        End Try
    End Sub

#Region " BR/BP "

    Private Sub txtInvno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvno.TextChanged
        ' Column 12 of the current grid row holds the invoice number, kept in step with every
        ' keystroke.
        flxBRBP.TextMatrix(flxBRBP.Row, 12) = Trim(txtInvno.Text)
    End Sub

    Private Sub txtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress

        AllowNumbersOnly(e)
        ' The position passed is where the typed character first appears in the current text, or
        ' -1 if it does not appear yet.
        CheckDecimalPlaces(e, Me.txtAmount.Text.IndexOf(e.KeyChar))
    End Sub

    Private Sub txtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.TextChanged
        ' With GL accounts allowed, the document amount is the absolute difference between total
        ' deductions (column 9) and total amounts (column 8) over all data rows. The current row's
        ' amount is written to column 8 before the totals are summed. For bank receipts without
        ' GL accounts, the amount is not written to the grid here.
        If UCase(gstrGLAccountsInReceipts) = "TRUE" Then

            Dim TotalCR As Double = 0
            Dim TotalDT As Double = 0
            Dim DifferenceAmount As Double = 0
            flxBRBP.TextMatrix(flxBRBP.Row, 8) = Trim(txtAmount.Text)
            txtDocumentAmount.Text = 0

            For IntN As Integer = 1 To flxBRBP.Rows - 1
                TotalDT = TotalDT + (Val(flxBRBP.TextMatrix(IntN, 9)))
                TotalCR = TotalCR + (Val(flxBRBP.TextMatrix(IntN, 8)))
            Next
            txtDocumentAmount.Text = Format((Math.Abs(TotalDT - TotalCR)), ".00")
        Else
            If gstrBankRP = "BR" Then

            Else
                flxBRBP.TextMatrix(flxBRBP.Row, 8) = Trim(txtAmount.Text)
            End If

        End If
    End Sub

    Private Sub txtDeductions_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeductions.LostFocus
        ' A zero-width column 12 means the invoice column is hidden, so focus skips the invoice
        ' field and goes to the ARAP button.
        If flxBRBP.ColWidth(12) = 0 Then
            cmdArap.Focus()
        Else
            Me.txtInvno.Focus()
        End If

    End Sub

    Private Sub txtDeductions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeductions.TextChanged

        Dim TotalCR As Double = 0
        Dim TotalDT As Double = 0
        Dim DifferenceAmount As Double = 0
        ' The deduction is written to column 9 before the totals are summed, so the current row is
        ' included. Example: one row with amount 1000 and deduction 50 gives |50 - 1000| = 950,
        ' shown as "950.00".
        flxBRBP.TextMatrix(flxBRBP.Row, 9) = Trim(txtDeductions.Text)
        txtDocumentAmount.Text = 0

        For IntN As Integer = 1 To flxBRBP.Rows - 1
            TotalDT = TotalDT + (Val(flxBRBP.TextMatrix(IntN, 9)))
            TotalCR = TotalCR + (Val(flxBRBP.TextMatrix(IntN, 8)))
        Next
        txtDocumentAmount.Text = Format((Math.Abs(TotalDT - TotalCR)), ".00")

    End Sub

#End Region

End Class

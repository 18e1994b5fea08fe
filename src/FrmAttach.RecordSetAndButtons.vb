Imports Microsoft.VisualBasic
Imports BusServices

Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes the grid to one header row plus one row per table row, copies document fields into
    ''' fixed columns, then builds the summary boxes from running sums that are kept as text and
    ''' read back with CDbl.
    ''' </summary>
    Private Sub FillFromRecordSet()
        Dim i As Integer
        Try

            ' The boxes start at 0 because each total below adds onto its own current text;
            ' leftover text from an earlier fill would be added again.
            txtTotDebitBal.Text = 0
            txtTotCreditBal.Text = 0
            txtAdjustedAmt.Text = 0
            txtTotAdjustableAmt.Text = 0
            txtTotBalanceAmt.Text = 0
            ' For example, a table with 3 rows gives Rows = 4, and the loop fills rows 1 to 3.
            flxArap.Rows = madoArapInsertDataRs.Tables(0).Rows.Count + 1
            For i = 1 To flxArap.Rows - 1
                flxArap.TextMatrix(i, 23) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("ArapTransactID")
                flxArap.TextMatrix(i, 24) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("ArapSeqID")
                flxArap.TextMatrix(i, 3) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("TransactID")
                flxArap.TextMatrix(i, 27) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("SeqID")
                flxArap.TextMatrix(i, 4) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocID")
                flxArap.TextMatrix(i, 5) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("TranAccountID")
                flxArap.TextMatrix(i, 2) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("Lob")
                flxArap.TextMatrix(i, 6) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocLobID")
                flxArap.TextMatrix(i, 1) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocumentType")
                flxArap.TextMatrix(i, 8) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocumentDate")
                ' A null due date shows as a blank cell instead of a date.
                flxArap.TextMatrix(i, 9) = IIf(IsDBNull(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocDueDate")), "", madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocDueDate"))
                flxArap.TextMatrix(i, 7) = Trim(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocumentNo"))
                ' Zero amounts show as blank and others with two decimals, for example 1234.5
                ' shows as "1234.50". Blank adjust cells are skipped by the totals below, and Val
                ' reads them as 0 in CmdOK_Click.
                flxArap.TextMatrix(i, 12) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DebitAmount") = 0, "", Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DebitAmount"), "0.00"))
                flxArap.TextMatrix(i, 13) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("CreditAMount") = 0, "", Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("CreditAMount"), "0.00"))
                flxArap.TextMatrix(i, 10) = Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DebitCreditAmount"), "0.00")
                flxArap.TextMatrix(i, 11) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("Drcr2")
                flxArap.TextMatrix(i, 17) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("Drcr")
                flxArap.TextMatrix(i, 19) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("Drcr1")
                ' Unlike the other amount columns, a zero adjusted amount shows as 0 rather than
                ' blank.
                flxArap.TextMatrix(i, 14) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustedAmount") = 0, 0, Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustedAmount"), "0.00"))
                flxArap.TextMatrix(i, 16) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DebitBalanceAmount") = 0, "", Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DebitBalanceAmount"), "0.00"))
                flxArap.TextMatrix(i, 15) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("CreditBalanceAmount") = 0, "", Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("CreditBalanceAmount"), "0.00"))
                flxArap.TextMatrix(i, 18) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("BalanceAmount") = 0, "", Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("BalanceAmount"), "0.00"))
                flxArap.TextMatrix(i, 20) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustDebitAmount") = 0, "", Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustDebitAmount"), "0.00"))
                flxArap.TextMatrix(i, 21) = IIf(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustCreditAmount") = 0, "", Format(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustCreditAmount"), "0.00"))
                flxArap.TextMatrix(i, 22) = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("Yn")
                If CallArapTrasaction = "IN" Or CallArapTrasaction = "AT" Then
                    If InvDocId = madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DocID") Then
                        flxArap.RowHeight(i) = 0
                    End If
                End If
                ' The outstanding balance on each side is the amount less what is already
                ' adjusted; a Dr document of 500 with 200 adjusted adds 300 to txtTotDebitBal.
                If flxArap.TextMatrix(i, 17) = "Dr" Then
                    txtTotDebitBal.Text = Format(CDbl(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("DebitAmount")) - CDbl(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustedAmount")) + CDbl(txtTotDebitBal.Text), "0.00")
                End If
                If flxArap.TextMatrix(i, 17) = "Cr" Then
                    txtTotCreditBal.Text = Format(CDbl(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("CreditAMount")) - CDbl(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustedAmount")) + CDbl(txtTotCreditBal.Text), "0.00")
                End If
                ' Only flagged rows count toward the adjusted amount: debit-side adjust debits in
                ' Deductions mode, credit-side adjust credits in Amount mode.
                If madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("Yn") = "Y" And (flxArap.TextMatrix(i, 17) = "Dr") And CallArapFromAmtOrDeduc = "Deductions" Then
                    txtAdjustedAmt.Text = Format(CDbl(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustDebitAmount")) + CDbl(txtAdjustedAmt.Text), "0.00")
                ElseIf madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("Yn") = "Y" And (flxArap.TextMatrix(i, 17) = "Cr") And CallArapFromAmtOrDeduc = "Amount" Then
                    txtAdjustedAmt.Text = Format(CDbl(madoArapInsertDataRs.Tables(0).Rows(i - 1).Item("AdjustCreditAmount")) + CDbl(txtAdjustedAmt.Text), "0.00")
                End If
                If flxArap.TextMatrix(i, 22) = "Y" And flxArap.TextMatrix(i, 20) <> "" Then
                    DblTotalDebits = Format(CDbl(flxArap.TextMatrix(i, 20)) + DblTotalDebits, "0.00")
                End If
                If flxArap.TextMatrix(i, 22) = "Y" And flxArap.TextMatrix(i, 21) <> "" Then
                    DblTotalCredits = Format(CDbl(flxArap.TextMatrix(i, 21)) + DblTotalCredits, "0.00")
                End If
            Next i
            ' LblAmt joins the side being matched, and that side's total becomes the adjustable
            ' amount. For example, in Amount mode with LblAmt 1000 and flagged debits of 250, the
            ' adjustable amount is 1250; an adjusted amount of 400 then leaves a balance of 850.
            If CallArapFromAmtOrDeduc = "Deductions" Then
                ' The ".00" pattern drops the leading zero below 1, so 0.5 shows as ".50"; CDbl
                ' still reads it back.
                txtTotalAdjustDebits.Text = Format(DblTotalDebits, ".00")
                txtTotalAdjustCredits.Text = Format(DblTotalCredits + CDbl(LblAmt.Text), "0.00")
                txtTotAdjustableAmt.Text = Format(CDbl(txtTotalAdjustCredits.Text), "0.00")
            ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                txtTotalAdjustDebits.Text = Format(DblTotalDebits + CDbl(LblAmt.Text), "0.00")
                txtTotalAdjustCredits.Text = Format(DblTotalCredits, "0.00")
                txtTotAdjustableAmt.Text = Format(CDbl(txtTotalAdjustDebits.Text), "0.00")
            End If
            txtTotBalanceAmt.Text = Format(CDbl(txtTotAdjustableAmt.Text) - CDbl(txtAdjustedAmt.Text), "0.00")
        Catch oExp As Exception
            ' Rethrows with the form's type name and the failing method's name appended. The
            ' caller gets an ApplicationException, without the original exception type or stack
            ' trace.
            Throw New ApplicationException(oExp.Message & vbCrLf & TypeName(Me) & ":" & oExp.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts only when some grid row is flagged "Y". Answering No keeps the form open; Yes zeroes
    ''' the adjust amounts and clears Yn on the filtered table rows.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Dim IDCount As Integer
            Dim mblnCheckAdjusted As Boolean
            For IDCount = 1 To flxArap.Rows - 1
                If flxArap.TextMatrix(IDCount, 22) = "Y" Then
                    mblnCheckAdjusted = True
                End If
            Next
            If mblnCheckAdjusted = True Then
                If MsgBox("Adjustments will be lost.", MsgBoxStyle.YesNo, "Message") = MsgBoxResult.No Then Exit Sub
                ' The filter is cleared first and then rebuilt, so the view holds only this
                ' account, line of business and mode.
                madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = ""
                madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = "DocLobID = '" & AccLobID & _
                "' AND TranAccountID = '" & AccountID & "' AND CallArapTrasaction ='" & CallArapTrasaction & "' AND CallArapFromAmtOrDeduc ='" & CallArapFromAmtOrDeduc & "'"
                For IDCount = 0 To madoArapInsertDataRs.Tables(0).DefaultView.Count - 1
                    madoArapInsertDataRs.Tables(0).DefaultView(IDCount).BeginEdit()
                    madoArapInsertDataRs.Tables(0).DefaultView(IDCount).Item("AdjustDebitAmount") = 0
                    madoArapInsertDataRs.Tables(0).DefaultView(IDCount).Item("AdjustCreditAmount") = 0
                    madoArapInsertDataRs.Tables(0).DefaultView(IDCount).Item("Yn") = ""
                    madoArapInsertDataRs.Tables(0).DefaultView(IDCount).EndEdit()
                    ' AcceptChanges commits the edit as the row's current value and returns the
                    ' row state to Unchanged, so the cleared values are not seen as pending
                    ' changes later.
                    madoArapInsertDataRs.Tables(0).DefaultView(IDCount).Row.AcceptChanges()
                Next
                Me.Close()
            End If
            ' With no flagged rows the form closes without prompting and without touching the
            ' dataset.
            If mblnCheckAdjusted = False Then
                Me.Close()
            End If
        Catch oEXP As Exception
            ' Errors are shown and not rethrown, so the form stays open.
            MsgBox(oEXP.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Closes without resetting any adjustments in the dataset, unlike CmdCancel_Click.
    ''' </summary>
    Private Sub CmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only when Validation returns True. It resets the summary boxes, writes grid adjustments
    ''' into the filtered table rows (or builds the data through UpdateArapDataIntoRs when none
    ''' match), then calls the service for the current mode and closes.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim objParam As New WsAttach.WsParam
        Dim intCt As Integer
        Dim matchcredit As Double
        Dim matchdebit As Double
        Try
            If Validation() Then
                txtTotDebitBal.Text = 0
                txtTotCreditBal.Text = 0
                txtAdjustedAmt.Text = 0
                txtTotAdjustableAmt.Text = 0
                txtTotBalanceAmt.Text = 0
                madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = ""
                madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = "DocLobID = '" & AccLobID & _
            "' AND TranAccountID = '" & AccountID & "' AND CallArapTrasaction ='" & CallArapTrasaction & "' AND CallArapFromAmtOrDeduc ='" & CallArapFromAmtOrDeduc & "'"
                If madoArapInsertDataRs.Tables(0).DefaultView.Count <> 0 Then
                    ' Each filtered view row takes its adjust amounts and flag from the grid row
                    ' below the header that holds it (view row 0 from grid row 1); a blank or
                    ' zero cell is stored as 0.
                    For intCt = 0 To madoArapInsertDataRs.Tables(0).DefaultView.Count - 1
                        madoArapInsertDataRs.Tables(0).DefaultView(intCt).BeginEdit()
                        madoArapInsertDataRs.Tables(0).DefaultView(intCt).Item("AdjustDebitAmount") = IIf(Val(Trim(flxArap.TextMatrix(intCt + 1, 20))) = 0, 0, Val(flxArap.TextMatrix(intCt + 1, 20)))
                        madoArapInsertDataRs.Tables(0).DefaultView(intCt).Item("AdjustCreditAmount") = IIf(Val(Trim(flxArap.TextMatrix(intCt + 1, 21))) = 0, 0, Val(flxArap.TextMatrix(intCt + 1, 21)))
                        madoArapInsertDataRs.Tables(0).DefaultView(intCt).Item("Yn") = flxArap.TextMatrix(intCt + 1, 22)
                        madoArapInsertDataRs.Tables(0).DefaultView(intCt).EndEdit()
                        madoArapInsertDataRs.Tables(0).DefaultView(intCt).Row.AcceptChanges()
                    Next intCt
                Else
                    ' Used only when the filter matches no rows; the returned dataset replaces the
                    ' form's dataset for the service calls below.
                    madoArapInsertDataRs = UpdateArapDataIntoRs()
                End If
                ' Clearing the filter lets later views of the table show every row again.
                madoArapInsertDataRs.Tables(0).DefaultView.RowFilter = ""
                ' In IN mode the net amount is LblAmt plus the adjust debits minus the adjust
                ' credits over all data rows. For example, LblAmt 1000 with debits 200 and credits
                ' 1200 nets to 0, which leads to InsertUnadjustedMatch and then ReleaseCheque. A
                ' net of 300 calls AdjustInvoice with 300, and a negative net calls no service.
                If CallArapTrasaction = "IN" Then
                    For intCt = 1 To flxArap.Rows - 1
                        If Val(Trim(flxArap.TextMatrix(intCt, 20))) <> 0 Then
                            matchdebit = Val(flxArap.TextMatrix(intCt, 20)) + matchdebit
                        End If
                        If Val(Trim(flxArap.TextMatrix(intCt, 21))) <> 0 Then
                            matchcredit = Val(flxArap.TextMatrix(intCt, 21)) + matchcredit
                        End If
                    Next
                    If strBCDD <> "D" Then
                        If strBCDD <> "" Then
                            If LblAmt.Text + matchdebit - matchcredit > 0 Or strBCDD = "D" Then
                                objbsAttach.AdjustInvoice(InvDocId, LblAmt.Text + matchdebit - matchcredit, madoArapInsertDataRs, objParam)
                            ElseIf LblAmt.Text + matchdebit - matchcredit = 0 Then
                                objbsAttach.InsertUnadjustedMatch(AccLobID, AccountID, "Amount", "IN", InvDocId, InvDocDate, LblAmt.Text, madoArapInsertDataRs, gStrLoginDate, objParam)
                                ' A non-blank error message stops before ReleaseCheque and leaves
                                ' the form open, so the cheque is released only after a clean
                                ' insert.
                                If Trim(objParam.ErrorMessage) <> "" Then
                                    MsgBox(objParam.ErrorMessage, MsgBoxStyle.Critical, "MESSAGE")
                                    Exit Sub
                                End If
                                objbsAttach.ReleaseCheque(InvDocId, AccountID, strBCDD, gStrLocCode, objParam)
                            End If
                        Else

                            ' With an empty strBCDD the whole LblAmt goes to
                            ' InsertUnadjustedMatch, whatever the grid adjustments are.
                            objbsAttach.InsertUnadjustedMatch(AccLobID, AccountID, "Amount", "IN", InvDocId, InvDocDate, LblAmt.Text, madoArapInsertDataRs, gStrLoginDate, objParam)
                        End If
                    Else
                        objbsAttach.AdjustInvoice(InvDocId, 0, madoArapInsertDataRs, objParam)
                    End If
                ElseIf CallArapTrasaction = "AT" Or CallArapTrasaction = "DB" Then
                    ' AT and DB modes pass a fixed date and an empty string to Insert. Other modes
                    ' call no service but still close the form below.
                    objbsAttach.Insert(AccLobID, AccountID, CallArapFromAmtOrDeduc, CallArapTrasaction, InvDocId, CDate("01/01/1899"), "", madoArapInsertDataRs, objParam)
                End If
                Me.Close()
            End If
        Catch oEXP As Exception
            MsgBox(oEXP.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
End Class

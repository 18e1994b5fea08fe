Imports BusServices
Imports Microsoft.Office.Interop
Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the grid with one row per DataTable row, below the header row. It keeps running
    ''' debit and credit balances, then sums the adjustment columns and subtracts the discounts from
    ''' lblAmt. Last, it fills the total boxes from those results. Row 0 is never read as data.
    ''' </summary>
    Private Sub FillGridFromDatatable(ByVal dtTable As DataTable)
        Try
            Dim dblTotalAdjustCredits As Double
            Dim dblTotalAdjustDebits As Double
            ' Both balance boxes are running sums that are read back through CDbl on every row, so
            ' they must start at a number before the loop.
            txtTotDebitBal.Text = 0
            txtTotCreditBal.Text = 0

            ' Keeps only row 0, so old data rows from an earlier fill do not stay and get totalled
            ' again.
            flxArap.Rows = 1
            For IntRows = 0 To dtTable.Rows.Count - 1
                flxArap.Rows = flxArap.Rows + 1
                flxArap.Row = flxArap.Rows - 1
                ' Only the two Arap IDs and DocDueDate are checked for DBNull. The other columns
                ' are copied straight from the table.
                flxArap.TextMatrix(flxArap.Row, 23) = IIf(IsDBNull(dtTable.Rows(IntRows).Item("ArapTransactID")), "", dtTable.Rows(IntRows).Item("ArapTransactID"))
                flxArap.TextMatrix(flxArap.Row, 24) = IIf(IsDBNull(dtTable.Rows(IntRows).Item("ArapSeqID")), "", dtTable.Rows(IntRows).Item("ArapSeqID"))
                flxArap.TextMatrix(flxArap.Row, 3) = dtTable.Rows(IntRows).Item("TransactID")
                flxArap.TextMatrix(flxArap.Row, 27) = dtTable.Rows(IntRows).Item("SeqID")
                flxArap.TextMatrix(flxArap.Row, 4) = dtTable.Rows(IntRows).Item("DocID")
                flxArap.TextMatrix(flxArap.Row, 5) = dtTable.Rows(IntRows).Item("TranAccountID")
                flxArap.TextMatrix(flxArap.Row, 2) = dtTable.Rows(IntRows).Item("Lob")
                flxArap.TextMatrix(flxArap.Row, 6) = dtTable.Rows(IntRows).Item("DocLobID")
                flxArap.TextMatrix(flxArap.Row, 1) = dtTable.Rows(IntRows).Item("DocumentType")
                flxArap.TextMatrix(flxArap.Row, 8) = dtTable.Rows(IntRows).Item("DocumentDate")
                flxArap.TextMatrix(flxArap.Row, 9) = IIf(IsDBNull(dtTable.Rows(IntRows).Item("DocDueDate")), "", dtTable.Rows(IntRows).Item("DocDueDate"))
                ' An empty due date skips the date test, so CDate never sees a blank string.
                If flxArap.TextMatrix(flxArap.Row, 9) <> "" Then
                    ' Only rows whose due date is later than ModGlobal.gStrLoginDate are passed to
                    ' PaintFgRows, for this single row with 3 and 34.
                    If CDate(flxArap.TextMatrix(flxArap.Row, 9)) > ModGlobal.gStrLoginDate Then
                        PaintFgRows(flxArap, flxArap.Row, flxArap.Row, 3, 34)
                    End If
                End If
                flxArap.TextMatrix(flxArap.Row, 7) = dtTable.Rows(IntRows).Item("DocumentNo")
                ' A zero amount shows as blank, not "0.00". Later, Trim of column 12 or 13 is
                ' tested for "" to see which side the row has.
                flxArap.TextMatrix(flxArap.Row, 12) = IIf(dtTable.Rows(IntRows).Item("DebitAmount") = 0, "", Format(dtTable.Rows(IntRows).Item("DebitAmount"), "0.00"))
                flxArap.TextMatrix(flxArap.Row, 13) = IIf(dtTable.Rows(IntRows).Item("CreditAmount") = 0, "", Format(dtTable.Rows(IntRows).Item("CreditAmount"), "0.00"))

                ' The debit block runs only when DebitAmount is non-zero and differs from
                ' ArapCreditAmt. For example, debit 500 with ArapCreditAmt 500 leaves the row with
                ' no Dr marker and no balance, and adds nothing to txtTotDebitBal.
                If Val(dtTable.Rows(IntRows).Item("DebitAmount")) <> 0 Then
                    If Val(dtTable.Rows(IntRows).Item("DebitAmount")) <> Val(dtTable.Rows(IntRows).Item("ArapCreditAmt")) Then
                        flxArap.TextMatrix(flxArap.Row, 17) = "Dr"
                        flxArap.TextMatrix(flxArap.Row, 19) = "Dr"
                        ' With both values present, column 20 holds the adjusted debit minus the
                        ' discount: 1000 and 50 give "950.00".
                        If Val(dtTable.Rows(IntRows).Item("AdjustDebitAmount")) <> 0 And Val(dtTable.Rows(IntRows).Item("Discount")) <> 0 Then
                            ' Commas are stripped because the totals loop reads this column with
                            ' Val, and Val stops at the first comma.
                            flxArap.TextMatrix(flxArap.Row, 20) = Replace(IIf(dtTable.Rows(IntRows).Item("AdjustDebitAmount") = 0, "", Format(Val(dtTable.Rows(IntRows).Item("AdjustDebitAmount")) - Val(dtTable.Rows(IntRows).Item("Discount")), "0.00")), ",", "")
                        Else
                            flxArap.TextMatrix(flxArap.Row, 20) = Replace(IIf(dtTable.Rows(IntRows).Item("AdjustDebitAmount") = 0, "", Format(dtTable.Rows(IntRows).Item("AdjustDebitAmount"), "0.00")), ",", "")
                        End If
                        flxArap.TextMatrix(flxArap.Row, 21) = Replace(IIf(dtTable.Rows(IntRows).Item("AdjustCreditAmount") = 0, "", Format(dtTable.Rows(IntRows).Item("AdjustCreditAmount"), "0.00")), ",", "")
                        flxArap.TextMatrix(flxArap.Row, 28) = Replace(IIf(dtTable.Rows(IntRows).Item("Discount") = 0, "", Format(dtTable.Rows(IntRows).Item("Discount"), "0.00")), ",", "")
                        flxArap.TextMatrix(flxArap.Row, 29) = Replace(IIf(dtTable.Rows(IntRows).Item("DiscPer") = 0, "", Format(dtTable.Rows(IntRows).Item("DiscPer"), "0.00")), ",", "")
                        flxArap.TextMatrix(flxArap.Row, 22) = dtTable.Rows(IntRows).Item("yn")
                        ' When ArapCreditAmt is non-zero, it becomes column 14. Otherwise
                        ' adjustedamount is used, unformatted. Either way, the debit balance total
                        ' grows by column 12 minus column 14: debit 1000 and ArapCreditAmt 300 add
                        ' 700.00.
                        If Trim(flxArap.TextMatrix(flxArap.Row, 12)) <> "" And dtTable.Rows(IntRows).Item("ArapCreditAmt") <> 0 Then
                            flxArap.TextMatrix(flxArap.Row, 14) = Format(dtTable.Rows(IntRows).Item("ArapCreditAmt"), "0.00")
                            flxArap.TextMatrix(flxArap.Row, 16) = Trim(flxArap.TextMatrix(flxArap.Row, 12))
                            flxArap.TextMatrix(flxArap.Row, 18) = Format(dtTable.Rows(IntRows).Item("BalanceAmount"), "0.00")
                            txtTotDebitBal.Text = Format(CDbl(flxArap.TextMatrix(flxArap.Row, 12)) - CDbl(flxArap.TextMatrix(flxArap.Row, 14)) + CDbl(txtTotDebitBal.Text), "0.00")
                        Else
                            flxArap.TextMatrix(flxArap.Row, 14) = Val(dtTable.Rows(IntRows).Item("adjustedamount"))
                            flxArap.TextMatrix(flxArap.Row, 16) = flxArap.TextMatrix(flxArap.Row, 12)
                            flxArap.TextMatrix(flxArap.Row, 18) = Format(dtTable.Rows(IntRows).Item("BalanceAmount"), "0.00")
                            txtTotDebitBal.Text = Format(CDbl(flxArap.TextMatrix(flxArap.Row, 12)) - CDbl(flxArap.TextMatrix(flxArap.Row, 14)) + CDbl(txtTotDebitBal.Text), "0.00")
                        End If
                        ' Columns 10 and 11 repeat the row's amount and side, so either block
                        ' leaves the same pair of columns filled.
                        flxArap.TextMatrix(flxArap.Row, 10) = flxArap.TextMatrix(flxArap.Row, 12)
                        flxArap.TextMatrix(flxArap.Row, 11) = "Dr"
                    End If
                End If
                ' This mirrors the debit block for credits and is skipped when CreditAmount equals
                ' ArapDebitAmt. Column 29 is not set here.
                If Val(dtTable.Rows(IntRows).Item("CreditAmount")) <> 0 Then
                    If Val(dtTable.Rows(IntRows).Item("CreditAmount")) <> Val(dtTable.Rows(IntRows).Item("ArapDebitAmt")) Then
                        flxArap.TextMatrix(flxArap.Row, 17) = "Cr"
                        flxArap.TextMatrix(flxArap.Row, 19) = "Cr"
                        If Val(dtTable.Rows(IntRows).Item("AdjustDebitAmount")) <> 0 And Val(dtTable.Rows(IntRows).Item("Discount")) <> 0 Then
                            flxArap.TextMatrix(flxArap.Row, 20) = Replace(IIf(dtTable.Rows(IntRows).Item("AdjustDebitAmount") = 0, "", Format(Val(dtTable.Rows(IntRows).Item("AdjustDebitAmount")) - Val(dtTable.Rows(IntRows).Item("Discount")), "0.00")), ",", "")
                        Else
                            flxArap.TextMatrix(flxArap.Row, 20) = Replace(IIf(dtTable.Rows(IntRows).Item("AdjustDebitAmount") = 0, "", Format(dtTable.Rows(IntRows).Item("AdjustDebitAmount"), "0.00")), ",", "")
                        End If
                        flxArap.TextMatrix(flxArap.Row, 21) = Replace(IIf(dtTable.Rows(IntRows).Item("AdjustCreditAmount") = 0, "", Format(dtTable.Rows(IntRows).Item("AdjustCreditAmount"), "0.00")), ",", "")
                        flxArap.TextMatrix(flxArap.Row, 28) = Replace(IIf(dtTable.Rows(IntRows).Item("Discount") = 0, "", Format(dtTable.Rows(IntRows).Item("Discount"), "0.00")), ",", "")
                        flxArap.TextMatrix(flxArap.Row, 22) = dtTable.Rows(IntRows).Item("yn")
                        ' Both branches set column 15 and the credit total from CreditAmount minus
                        ' AdjustedAmount: credit 800 with 200 adjusted gives 600 and adds 600.00.
                        ' The branches differ only in what they put in column 14.
                        If Trim(flxArap.TextMatrix(flxArap.Row, 13)) <> "" And dtTable.Rows(IntRows).Item("ArapDebitAmt") <> 0 Then
                            flxArap.TextMatrix(flxArap.Row, 14) = Replace(Format(dtTable.Rows(IntRows).Item("ArapDebitAmt"), "0.00"), ",", "")
                            flxArap.TextMatrix(flxArap.Row, 15) = CDbl(Trim(flxArap.TextMatrix(flxArap.Row, 13))) - CDbl(Val(dtTable.Rows(IntRows).Item("AdjustedAmount")))
                            flxArap.TextMatrix(flxArap.Row, 18) = Format(dtTable.Rows(IntRows).Item("BalanceAmount"), "0.00")
                            txtTotCreditBal.Text = Replace(Format(CDbl(flxArap.TextMatrix(flxArap.Row, 13)) - CDbl(Val(dtTable.Rows(IntRows).Item("AdjustedAmount"))) + CDbl(txtTotCreditBal.Text), "0.00"), ",", "")
                        Else
                            flxArap.TextMatrix(flxArap.Row, 14) = 0
                            flxArap.TextMatrix(flxArap.Row, 15) = CDbl(Trim(flxArap.TextMatrix(flxArap.Row, 13))) - CDbl(Val(dtTable.Rows(IntRows).Item("AdjustedAmount")))
                            flxArap.TextMatrix(flxArap.Row, 18) = Format(dtTable.Rows(IntRows).Item("BalanceAmount"), "0.00")
                            txtTotCreditBal.Text = Replace(Format(CDbl(flxArap.TextMatrix(flxArap.Row, 13)) - CDbl(Val(dtTable.Rows(IntRows).Item("AdjustedAmount"))) + CDbl(txtTotCreditBal.Text), "0.00"), ",", "")
                        End If
                        ' This overwrites both branches, so column 14 always ends as
                        ' AdjustedAmount on credit rows.
                        flxArap.TextMatrix(flxArap.Row, 14) = Val(dtTable.Rows(IntRows).Item("AdjustedAmount"))
                        flxArap.TextMatrix(flxArap.Row, 10) = flxArap.TextMatrix(flxArap.Row, 13)
                        flxArap.TextMatrix(flxArap.Row, 11) = "Cr"
                    End If
                End If
                ' A row hidden here keeps its values, so it is still counted by the totals loops
                ' below.
                If CallArapTrasaction = "IN" Then
                    If InvDocId = dtTable.Rows(IntRows).Item("Doc_ID") Then
                        flxArap.RowHeight(flxArap.Row) = 0
                    End If
                End If

            Next
            dblTotalAdjustCredits = 0
            dblTotalAdjustDebits = 0
            ' This sums columns 20 and 21 over every data row, hidden ones included. Blank or zero
            ' cells are skipped.
            For IntRows = 1 To flxArap.Rows - 1
                If (Val(Trim(flxArap.TextMatrix(IntRows, 21))) <> 0) Then

                    dblTotalAdjustCredits = Val(Replace(flxArap.TextMatrix(IntRows, 21), ",", "")) + dblTotalAdjustCredits
                End If
                If (Val(Trim(flxArap.TextMatrix(IntRows, 20))) <> 0) Then
                    dblTotalAdjustDebits = Val(Replace(flxArap.TextMatrix(IntRows, 20), ",", "")) + dblTotalAdjustDebits
                End If
            Next
            ' Each row's discount is taken from whatever lblAmt already shows. For example,
            ' 5000.00 with discounts 50 and 25 becomes 4925.00. lblAmt must hold the undiscounted
            ' amount before this call.
            For IntRows = 1 To flxArap.Rows - 1
                lblAmt.Text = Format(Val(lblAmt.Text) - Val(flxArap.TextMatrix(IntRows, 28)), "0.00")
            Next
            ' For example, in "Amount" mode with credits 300, debits 200 and lblAmt 4925, the
            ' adjust-debits box and the adjustable box show 5125 and the adjusted box shows 300.
            If CallArapFromAmtOrDeduc = "Deductions" Then
                txtTotalAdjustCredits.Text = dblTotalAdjustCredits + CDbl(Replace(lblAmt.Text, ",", ""))
                txtTotalAdjustDebits.Text = dblTotalAdjustDebits
                txtAdjustedAmt.Text = dblTotalAdjustDebits
                txtTotAdjustableAmt.Text = CDbl(txtTotalAdjustCredits.Text)
            ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                txtTotalAdjustCredits.Text = dblTotalAdjustCredits
                txtTotalAdjustDebits.Text = dblTotalAdjustDebits + CDbl(Replace(lblAmt.Text, ",", ""))
                txtAdjustedAmt.Text = dblTotalAdjustCredits
                txtTotAdjustableAmt.Text = CDbl(txtTotalAdjustDebits.Text)
            End If

            ' Only a "BR" transaction with the setting on goes to AutoAdjust_Values. Every other
            ' case replaces the adjustable amount set above with lblAmt.
            If UCase(gstrAutoAdustmentsofReceipts) = "TRUE" And CallArapTrasaction = "BR" Then
                AutoAdjust_Values()
            Else
                txtTotAdjustableAmt.Text = FormatNumber(lblAmt.Text, 2)
                ' FormatNumber can add thousands separators, so commas are removed before CDbl.
                ' The balance is adjustable minus adjusted: 4925 minus 300 gives 4625.
                txtTotBalanceAmt.Text = CDbl(Replace(txtTotAdjustableAmt.Text, ",", "")) - CDbl(Replace(txtAdjustedAmt.Text, ",", ""))
            End If
        Catch ex As Exception
            ' Only the message text is carried over, followed by the form's type name and the
            ' failing method's name. The original exception is not attached as an inner exception.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

End Class

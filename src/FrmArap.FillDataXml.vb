Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills flxArap from the first table of the dataset. Each source row can give one debit grid
    ''' row and one credit grid row, and the running balances and adjustment totals are updated
    ''' along the way. It returns "" on success, including an empty table, and "No Data Available"
    ''' only when the dataset has no tables.
    ''' </summary>
    Private Function FillData_Xml(ByVal madoArapRs As System.Data.DataSet) As String

        Try
            Dim strErrMessage As String = ""

            Dim intTempVar1 As Integer, intTempVar2 As Integer
            Dim DbltotalAdjustCredits As Double, DbltotalAdjustDebits As Double

            ' Cuts the grid back to its header row, so rows from an earlier call are dropped
            ' before new ones are added.
            flxArap.Rows = 1
            If madoArapRs.Tables.Count > 0 Then
                For IntRows = 0 To madoArapRs.Tables(0).Rows.Count - 1
                    If Val(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount")) <> 0 Then

                        ' A debit fully matched by ArapCreditAmt is left out. For example, debit
                        ' 500 with ArapCreditAmt 500 is skipped, while 500 against 200 is listed.
                        If Val(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount")) <> Val(madoArapRs.Tables(0).Rows(IntRows).Item("ArapCreditAmt")) Then
                            ' Appending a row and then making it current lets every
                            ' TextMatrix(flxArap.Row, ...) write and the PaintFgRows call below
                            ' target the new row.
                            flxArap.Rows = flxArap.Rows + 1
                            flxArap.Row = flxArap.Rows - 1

                            ' Only the two ARAP id columns map DBNull to ""; the other fields are
                            ' copied as they come.
                            flxArap.TextMatrix(flxArap.Row, 23) = IIf(IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("ArapTransactID")), "", madoArapRs.Tables(0).Rows(IntRows).Item("ArapTransactID"))
                            flxArap.TextMatrix(flxArap.Row, 24) = IIf(IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("ArapSeqID")), "", madoArapRs.Tables(0).Rows(IntRows).Item("ArapSeqID"))
                            flxArap.TextMatrix(flxArap.Row, 3) = madoArapRs.Tables(0).Rows(IntRows).Item("TransactID")
                            flxArap.TextMatrix(flxArap.Row, 27) = madoArapRs.Tables(0).Rows(IntRows).Item("SeqID")
                            flxArap.TextMatrix(flxArap.Row, 4) = madoArapRs.Tables(0).Rows(IntRows).Item("DocID")

                            flxArap.TextMatrix(flxArap.Row, 5) = madoArapRs.Tables(0).Rows(IntRows).Item("TranAccountID")
                            flxArap.TextMatrix(flxArap.Row, 2) = madoArapRs.Tables(0).Rows(IntRows).Item("Lob")
                            flxArap.TextMatrix(flxArap.Row, 6) = madoArapRs.Tables(0).Rows(IntRows).Item("DocLobID")
                            flxArap.TextMatrix(flxArap.Row, 1) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentType")
                            flxArap.TextMatrix(flxArap.Row, 8) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentDate")

                            flxArap.TextMatrix(flxArap.Row, 9) = IIf(IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("DocDueDate")), "", madoArapRs.Tables(0).Rows(IntRows).Item("DocDueDate"))

                            If flxArap.TextMatrix(flxArap.Row, 9) <> "" Then
                                ' The comparison runs only when a due date is present, because
                                ' CDate of the "" written for a null due date would throw.
                                If CDate(flxArap.TextMatrix(flxArap.Row, 9)) > gStrLoginDate Then
                                    PaintFgRows(flxArap, flxArap.Row, flxArap.Row, 3, 34)
                                End If
                            End If

                            If flxArap.TextMatrix(flxArap.Row, 1) = "Journal" Or flxArap.TextMatrix(flxArap.Row, 1) = "Bank Receipt" Or flxArap.TextMatrix(flxArap.Row, 1) = "Bank Payment" Or madoArapRs.Tables(0).Rows(IntRows).Item("doc_sub_type") = "OB" Then 'change done for removing last string ' & _ ", " in document number in Arap Transaction screen (bug no024025)
                                flxArap.TextMatrix(flxArap.Row, 7) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentNo")
                            Else
                                flxArap.TextMatrix(flxArap.Row, 7) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentNo")
                            End If

                            ' A zero amount is shown as a blank cell rather than "0.00". The later
                            ' blank checks and Val calls rely on this.
                            flxArap.TextMatrix(flxArap.Row, 12) = IIf(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount") = 0, "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount"), "0.00"))
                            flxArap.TextMatrix(flxArap.Row, 13) = IIf(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount") = 0, "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount"), "0.00"))

                            flxArap.TextMatrix(flxArap.Row, 17) = "Dr"
                            flxArap.TextMatrix(flxArap.Row, 19) = "Dr"
                            ' Commas are stripped from the adjust and discount columns. The second
                            ' loop later reads these columns with Val, which stops at the first
                            ' comma.
                            flxArap.TextMatrix(flxArap.Row, 20) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustDebitAmount") = 0, _
                                                                     "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustDebitAmount"), "0.00")), ",", "")
                            flxArap.TextMatrix(flxArap.Row, 21) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustCreditAmount") = 0, _
                                                                    "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustCreditAmount"), "0.00")), ",", "")
                            flxArap.TextMatrix(flxArap.Row, 28) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("Discount") = 0, _
                                                                    "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("Discount"), "0.00")), ",", "")

                            flxArap.TextMatrix(flxArap.Row, 22) = madoArapRs.Tables(0).Rows(IntRows).Item("yn")

                            ' The outer checks already exclude zero debits, so column 12 is never
                            ' blank here. This branch is chosen only by a nonzero ArapCreditAmt.
                            ' Column 14 then holds that matched part and column 16 the debit.
                            If Trim(flxArap.TextMatrix(flxArap.Row, 12)) <> "" And madoArapRs.Tables(0).Rows(IntRows).Item("ArapCreditAmt") <> 0 Then
                                flxArap.TextMatrix(flxArap.Row, 14) = Format(madoArapRs.Tables(0).Rows(IntRows).Item("ArapCreditAmt"), "0.00")
                                flxArap.TextMatrix(flxArap.Row, 16) = Trim(flxArap.TextMatrix(flxArap.Row, 12))
                                flxArap.TextMatrix(flxArap.Row, 18) = Format(madoArapRs.Tables(0).Rows(IntRows).Item("BalanceAmount"), "0.00")
                                ' Adds the unmatched part of the debit to the running total. For
                                ' example, debit 1000 with ArapCreditAmt 400 adds 600.
                                ' txtTotDebitBal must already hold numeric text, because CDbl("")
                                ' throws.
                                txtTotDebitBal.Text = Format(CDbl(flxArap.TextMatrix(flxArap.Row, 12)) - CDbl(flxArap.TextMatrix(flxArap.Row, 14)) + CDbl(txtTotDebitBal.Text), "0.00")


                            Else
                                ' Reached when ArapCreditAmt is zero. Column 14 then comes from
                                ' the adjustedamount field instead.
                                flxArap.TextMatrix(flxArap.Row, 14) = Val(madoArapRs.Tables(0).Rows(IntRows).Item("adjustedamount"))
                                flxArap.TextMatrix(flxArap.Row, 16) = flxArap.TextMatrix(flxArap.Row, 12)
                                flxArap.TextMatrix(flxArap.Row, 18) = Format(madoArapRs.Tables(0).Rows(IntRows).Item("BalanceAmount"), "0.00")

                                ' Adds the debit minus the adjusted amount, so debit 750 with
                                ' adjustedamount 0 adds the full 750.
                                txtTotDebitBal.Text = Format(CDbl(flxArap.TextMatrix(flxArap.Row, 12)) - CDbl(flxArap.TextMatrix(flxArap.Row, 14)) + CDbl(txtTotDebitBal.Text), "0.00")

                            End If

                            ' Columns 10 and 11 give the row's own amount and side. Debit rows
                            ' copy column 12 and credit rows copy column 13.
                            flxArap.TextMatrix(flxArap.Row, 10) = flxArap.TextMatrix(flxArap.Row, 12)
                            flxArap.TextMatrix(flxArap.Row, 11) = "Dr"
                            ' The row is hidden rather than skipped. It still adds to
                            ' txtTotDebitBal above and to the adjustment totals in the second
                            ' loop.
                            If CallArapTrasaction = "IN" Then
                                If InvDocId = madoArapRs.Tables(0).Rows(IntRows).Item("Doc_ID") Then
                                    flxArap.RowHeight(flxArap.Row) = 0
                                End If

                            End If
                        End If
                    End If

                    ' Checked on its own rather than as an alternative to the debit test, so a
                    ' source row with both a debit and a credit gives two grid rows.
                    If Val(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount")) <> 0 Then
                        ' Credits fully matched by ArapDebitAmt are left out, in the same way as
                        ' debits.
                        If Val(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount")) <> Val(madoArapRs.Tables(0).Rows(IntRows).Item("ArapDebitAmt")) Then
                            flxArap.Rows = flxArap.Rows + 1
                            flxArap.Row = flxArap.Rows - 1

                            flxArap.TextMatrix(flxArap.Row, 23) = IIf(IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("ArapTransactID")), "", madoArapRs.Tables(0).Rows(IntRows).Item("ArapTransactID"))
                            flxArap.TextMatrix(flxArap.Row, 24) = IIf(IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("ArapSeqID")), "", madoArapRs.Tables(0).Rows(IntRows).Item("ArapSeqID"))
                            flxArap.TextMatrix(flxArap.Row, 3) = madoArapRs.Tables(0).Rows(IntRows).Item("TransactID")
                            flxArap.TextMatrix(flxArap.Row, 27) = madoArapRs.Tables(0).Rows(IntRows).Item("SeqID")
                            flxArap.TextMatrix(flxArap.Row, 4) = madoArapRs.Tables(0).Rows(IntRows).Item("DocID")

                            flxArap.TextMatrix(flxArap.Row, 5) = madoArapRs.Tables(0).Rows(IntRows).Item("TranAccountID")
                            flxArap.TextMatrix(flxArap.Row, 2) = madoArapRs.Tables(0).Rows(IntRows).Item("Lob")
                            flxArap.TextMatrix(flxArap.Row, 6) = madoArapRs.Tables(0).Rows(IntRows).Item("DocLobID")
                            flxArap.TextMatrix(flxArap.Row, 1) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentType")
                            flxArap.TextMatrix(flxArap.Row, 8) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentDate")

                            flxArap.TextMatrix(flxArap.Row, 9) = IIf(IsDBNull(madoArapRs.Tables(0).Rows(IntRows).Item("DocDueDate")), "", madoArapRs.Tables(0).Rows(IntRows).Item("DocDueDate"))
                            If flxArap.TextMatrix(flxArap.Row, 9) <> "" Then
                                If CDate(flxArap.TextMatrix(flxArap.Row, 9)) > gStrLoginDate Then
                                    PaintFgRows(flxArap, flxArap.Row, flxArap.Row, 3, 34)
                                End If
                            End If

                            ' Both branches write DocumentNo unchanged, so the document type does
                            ' not affect column 7.
                            If flxArap.TextMatrix(flxArap.Row, 1) = "Journal" Or flxArap.TextMatrix(flxArap.Row, 1) = "Bank Receipt" Or flxArap.TextMatrix(flxArap.Row, 1) = "Bank Payment" Or madoArapRs.Tables(0).Rows(IntRows).Item("doc_sub_type") = "OB" Then 'change done for removing last string ' & _ ", " in document number in Arap Transaction screen (bug no024025)
                                flxArap.TextMatrix(flxArap.Row, 7) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentNo")
                            Else
                                flxArap.TextMatrix(flxArap.Row, 7) = madoArapRs.Tables(0).Rows(IntRows).Item("DocumentNo")
                            End If

                            flxArap.TextMatrix(flxArap.Row, 12) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount") = 0, _
                                                                   "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("DebitAmount"), "0.00")), ",", "")

                            flxArap.TextMatrix(flxArap.Row, 13) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount") = 0, _
                                                                    "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("CreditAmount"), "0.00")), ",", "")

                            flxArap.TextMatrix(flxArap.Row, 17) = "Cr"
                            flxArap.TextMatrix(flxArap.Row, 19) = "Cr"
                            flxArap.TextMatrix(flxArap.Row, 20) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustDebitAmount") = 0, _
                                                                     "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustDebitAmount"), "0.00")), ",", "")
                            flxArap.TextMatrix(flxArap.Row, 21) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustCreditAmount") = 0, _
                                                                     "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustCreditAmount"), "0.00")), ",", "")
                            flxArap.TextMatrix(flxArap.Row, 28) = Replace(IIf(madoArapRs.Tables(0).Rows(IntRows).Item("Discount") = 0, _
                                                                     "", Format(madoArapRs.Tables(0).Rows(IntRows).Item("Discount"), "0.00")), ",", "")

                            flxArap.TextMatrix(flxArap.Row, 22) = madoArapRs.Tables(0).Rows(IntRows).Item("yn")

                            ' The credit side uses column 15 for the original amount, not 16.
                            ' Column 18 gets the credit amount itself, where debit rows use
                            ' BalanceAmount.
                            If Trim(flxArap.TextMatrix(flxArap.Row, 13)) <> "" And madoArapRs.Tables(0).Rows(IntRows).Item("ArapDebitAmt") <> 0 Then
                                flxArap.TextMatrix(flxArap.Row, 14) = Replace(Format(madoArapRs.Tables(0).Rows(IntRows).Item("ArapDebitAmt"), "0.00"), ",", "")
                                flxArap.TextMatrix(flxArap.Row, 15) = Trim(flxArap.TextMatrix(flxArap.Row, 13))
                                flxArap.TextMatrix(flxArap.Row, 18) = flxArap.TextMatrix(flxArap.Row, 13)
                                ' Adds the unmatched part of the credit. For example, credit 800
                                ' with ArapDebitAmt 300 adds 500 to txtTotCreditBal, which must
                                ' already hold numeric text.
                                txtTotCreditBal.Text = Replace(Format(CDbl(flxArap.TextMatrix(flxArap.Row, 13)) - CDbl(flxArap.TextMatrix(flxArap.Row, 14)) + CDbl(txtTotCreditBal.Text), "0.00"), ",", "")
                            Else
                                ' With no matched debit, column 14 is zero, so the whole credit
                                ' goes into the credit balance.
                                flxArap.TextMatrix(flxArap.Row, 14) = 0
                                flxArap.TextMatrix(flxArap.Row, 15) = flxArap.TextMatrix(flxArap.Row, 13)
                                flxArap.TextMatrix(flxArap.Row, 18) = flxArap.TextMatrix(flxArap.Row, 13)

                                txtTotCreditBal.Text = Replace(Format(CDbl(flxArap.TextMatrix(flxArap.Row, 13)) - CDbl(flxArap.TextMatrix(flxArap.Row, 14)) + CDbl(txtTotCreditBal.Text), "0.00"), ",", "")

                            End If


                            ' Runs after the credit balance has been added up, so it replaces the
                            ' value that was subtracted there. For example, with ArapDebitAmt 300
                            ' and AdjustedAmount 250, the total used 300 but the cell now shows
                            ' 250.
                            flxArap.TextMatrix(flxArap.Row, 14) = Val(madoArapRs.Tables(0).Rows(IntRows).Item("AdjustedAmount"))
                            flxArap.TextMatrix(flxArap.Row, 10) = flxArap.TextMatrix(flxArap.Row, 13)
                            flxArap.TextMatrix(flxArap.Row, 11) = "Cr"
                        End If
                    End If
                Next
                ' A second pass over the finished grid adds up the adjust columns: 21 for credits
                ' and 20 for debits. Hidden rows are included.
                DbltotalAdjustCredits = 0 : DbltotalAdjustDebits = 0
                For IntRows = 1 To flxArap.Rows - 1
                    ' Blank cells give Val 0 and are skipped.
                    If Val(Trim(flxArap.TextMatrix(IntRows, 21))) <> 0 Then
                        ' Commas are removed before Val, because Val("1,250.00") would return 1
                        ' rather than 1250.
                        DbltotalAdjustCredits = Val(Replace(flxArap.TextMatrix(IntRows, 21), ",", "")) + DbltotalAdjustCredits
                    End If
                    If Val(Trim(flxArap.TextMatrix(IntRows, 20))) <> 0 Then
                        DbltotalAdjustDebits = Val(Replace(flxArap.TextMatrix(IntRows, 20), ",", "")) + DbltotalAdjustDebits
                    End If
                Next IntRows
                If CallArapFromAmtOrDeduc = "Deductions" Then
                    ' The label amount joins the credits. For example, adjust credits 300 and
                    ' lblAmt "1,000.00" give 1300, which also becomes the adjustable amount, while
                    ' the debits count as adjusted.
                    txtTotalAdjustCredits.Text = CStr(DbltotalAdjustCredits + (Replace(lblAmt.Text, ",", "")))
                    txtTotalAdjustDebits.Text = DbltotalAdjustDebits
                    txtAdjustedAmt.Text = DbltotalAdjustDebits
                    txtTotAdjustableAmt.Text = CDbl(txtTotalAdjustCredits.Text)
                ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                    ' In the "Amount" case the label amount joins the debits and the credits count
                    ' as adjusted. The debits total also becomes the adjustable amount.
                    txtTotalAdjustCredits.Text = DbltotalAdjustCredits
                    txtTotalAdjustDebits.Text = DbltotalAdjustDebits + (Replace(lblAmt.Text, ",", ""))
                    txtAdjustedAmt.Text = DbltotalAdjustCredits
                    txtTotAdjustableAmt.Text = CDbl(txtTotalAdjustDebits.Text)
                End If
                ' The balance is adjustable minus adjusted, for example 1300 - 450 = 850. It is
                ' taken before the next line overwrites txtTotAdjustableAmt with the label amount.
                txtTotBalanceAmt.Text = CDbl(Replace(txtTotAdjustableAmt.Text, ",", "")) - CDbl(Replace(txtAdjustedAmt.Text, ",", ""))
                txtTotAdjustableAmt.Text = Format(lblAmt.Text, "0.00")

                ' The two integer locals are passed with their default of zero.
                Call FrmLoadGrid(flxArap, intTempVar1, intTempVar2)

            Else
                ' Reached only when the dataset holds no tables.
                strErrMessage = "No Data Available"
            End If

            Return strErrMessage
        Catch ex As Exception
            ' Any failure, such as CDbl or CDate on text that is not numeric or not a date, is
            ' rethrown with the message, the form's type name and the failing method's name. The
            ' original exception is not attached as the inner exception.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try

    End Function

End Class

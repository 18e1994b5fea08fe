Imports BusServices.bsARAP
Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if every check passes. Each failed check shows a message and exits early,
    ''' leaving blnValidate False. Some branches also blank the adjustment columns 20, 21 and 22 of
    ''' the grid as a side effect.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim lngRowCount As Integer
        Dim blnValidate As Boolean
        Dim strInvDocId As String
        Dim intRowNo As Integer
        Dim lngCount As Integer
        Dim dblDebitAccAmount As Double
        Dim dblTotalCreditAccAmount As Double
        Dim dblOutstandingAmount As Double
        Dim dblTotalDebitAccAmount As Double
        Dim o_bsARAP As New BusServices.bsARAP
        Try
            dblDebitAccAmount = 0
            blnValidate = False
            strInvDocId = ""
            lngCount = 0
            ' Row 0 is the header, so data rows start at 1. The loop totals adjusted debits
            ' (column 20) and credits (column 21), and remembers the last Invoice row flagged "Y"
            ' in column 22.
            For lngRowCount = 1 To flxArap.Rows - 1
                If Val(Trim(flxArap.get_TextMatrix(lngRowCount, 20))) <> 0 Then
                    dblTotalDebitAccAmount = Val(flxArap.get_TextMatrix(lngRowCount, 20)) + dblTotalDebitAccAmount
                End If
                If Val(Trim(flxArap.get_TextMatrix(lngRowCount, 21))) <> 0 Then
                    dblTotalCreditAccAmount = Val(flxArap.get_TextMatrix(lngRowCount, 21)) + dblTotalCreditAccAmount
                End If
                If Trim(flxArap.get_TextMatrix(lngRowCount, 1)) = "Invoice" And _
                   Trim(flxArap.get_TextMatrix(lngRowCount, 22)) = "Y" Then
                    ' lngCount counts flagged invoices. strInvDocId and intRowNo keep the last one
                    ' found, which the single-invoice check uses.
                    lngCount = lngCount + 1
                    strInvDocId = Trim(flxArap.get_TextMatrix(lngRowCount, 4))
                    intRowNo = lngRowCount
                End If

            Next
            ' Any row whose column 30 value is below zero stops validation before any balance rule
            ' is checked.
            For lngRowCount = 1 To flxArap.Rows - 1
                If Val(Trim(flxArap.get_TextMatrix(lngRowCount, 30))) < 0 Then
                    MsgBox("Closing Balance in Row No " & lngRowCount & " is Negative", MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
            Next
            If gblnSingleInvoice Then
                If lngCount > 1 Then
                    MsgBox("Only One Invoice can be Selected at a time.", MsgBoxStyle.Information, "Message")
                    Exit Function
                Else
                    ' If the selected invoice is attached to a cheque/DD, its adjusted debit
                    ' (column 20) must equal its balance in column 16. For example, a balance of
                    ' 500 with 300 adjusted is rejected.
                    If o_bsARAP.InvoiceAttached(strInvDocId, gStrCompCode) Then
                        If Val(flxArap.get_TextMatrix(intRowNo, 16)) <> Val(flxArap.get_TextMatrix(intRowNo, 20)) Then
                            MsgBox("As the Invoice is attached to Cheque/DD." & vbCrLf & _
                                   "It Should be Completely Adjusted.", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If
                End If
            End If
            If CallArapFromAmtOrDeduc = "Deductions" Then
                If dblTotalCreditAccAmount <> 0 Then
                    ' Credits must not leave the amount uncovered. With lblAmt 1000, credits 200
                    ' and debits 1000, the result is 1000 + 200 - 1000 = 200, which is above 0, so
                    ' the row set is rejected. With debits 1200 the result is 0 and the check
                    ' passes.
                    If CDbl(lblAmt.Text) + dblTotalCreditAccAmount - dblTotalDebitAccAmount > 0 Then
                        MsgBox("Adjusted credit amount should be equal to debit amount.", MsgBoxStyle.Information, "Message")
                        Exit Function
                    End If
                End If
                ' When debits do not exceed lblAmt, the credit-side adjustments and flags on "Cr"
                ' rows are blanked. For example, with 1000 and 1000 the difference is 0, so they
                ' are cleared. With debits of 1200 they are kept.
                If CDbl(lblAmt.Text) - dblTotalDebitAccAmount >= 0 Then
                    For lngRowCount = 1 To flxArap.Rows - 1
                        If flxArap.get_TextMatrix(lngRowCount, 17) = "Cr" Then
                            flxArap.set_TextMatrix(lngRowCount, 21, "")
                            flxArap.set_TextMatrix(lngRowCount, 22, "")
                        End If
                    Next
                End If
            ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                ' The "Amount" mode mirrors the "Deductions" rule with debit and credit swapped.
                ' The "IN" mode adds the cheque/DD handling below.
                If CallArapTrasaction <> "IN" Then
                    If dblTotalDebitAccAmount <> 0 Then
                        If CDbl(lblAmt.Text) + dblTotalDebitAccAmount - dblTotalCreditAccAmount > 0 Then
                            MsgBox("Adjusted debit amount should be equal to credit amount.", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If
                    If CDbl(lblAmt.Text) - dblTotalCreditAccAmount >= 0 Then
                        For lngRowCount = 1 To flxArap.Rows - 1
                            If flxArap.get_TextMatrix(lngRowCount, 17) = "Dr" Then
                                flxArap.set_TextMatrix(lngRowCount, 20, "")
                                flxArap.set_TextMatrix(lngRowCount, 22, "")
                            End If
                        Next
                    End If
                Else
                    If dblTotalDebitAccAmount <> 0 Then
                        ' Without a cheque or DD marker, an "IN" call follows the same
                        ' debit/credit rule as the other "Amount" calls.
                        If (strBCDD <> "B") And (strBCDD <> "D") Then
                            If CDbl(lblAmt.Text) + dblTotalDebitAccAmount - dblTotalCreditAccAmount > 0 Then
                                MsgBox("Adjusted debit amount should be equal to credit amount.", MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                            If CDbl(lblAmt.Text) - dblTotalCreditAccAmount >= 0 Then
                                For lngRowCount = 1 To flxArap.Rows - 1
                                    If flxArap.get_TextMatrix(lngRowCount, 17) = "Dr" Then
                                        flxArap.set_TextMatrix(lngRowCount, 20, "")
                                        flxArap.set_TextMatrix(lngRowCount, 22, "")
                                    End If
                                Next
                            End If
                        Else
                            If strBCDD = "B" Then

                            ElseIf strBCDD = "D" Then
                                ' For a DD, the outstanding value from GetDDValue counts on the
                                ' credit side. With lblAmt 1000, debits 500, credits 700 and
                                ' outstanding 800, the result is 1000 + 500 - 1500 = 0, so the
                                ' check passes.
                                dblOutstandingAmount = o_bsARAP.GetDDValue(InvDocId, gStrCompCode)
                                If CDbl(lblAmt.Text) + dblTotalDebitAccAmount - (dblTotalCreditAccAmount + dblOutstandingAmount) > 0 Then
                                    MsgBox("Adjusted debit amount should be equal to credit amount.", MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Column checks above use the grid, while this check uses the summary text boxes.
            If Val(txtTotBalanceAmt.Text) < 0 Then
                MsgBox("Balance should not be negative.", MsgBoxStyle.Information, "Message")
                Exit Function
            End If
            ' No adjustment at all is reported for normal calls, and every row's adjustment
            ' columns are cleared. In "View" and "IN" modes the cheque/DD rules decide instead.
            If Val(txtAdjustedAmt.Text) = 0 Then
                If CallArapTrasaction <> "View" And CallArapTrasaction <> "IN" Then
                    MsgBox("No Adjustments has been done.", MsgBoxStyle.Information, "Message")
                    For lngRowCount = 1 To flxArap.Rows - 1
                        flxArap.set_TextMatrix(lngRowCount, 20, "")
                        flxArap.set_TextMatrix(lngRowCount, 21, "")
                        flxArap.set_TextMatrix(lngRowCount, 22, "")
                    Next
                Else
                    If strBCDD <> "" Then
                        If CallArapTrasaction = "IN" Then
                            If strBCDD = "B" Then
                                ' Answering No to the cheque prompt returns False.
                                If MsgBox("Total Adjustment will be Done with Cheque ?.", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Message") = vbNo Then Exit Function
                            ElseIf strBCDD = "D" Then
                                ' dblDebitAccAmount is still 0 here. Its value after AttachedDDAmt
                                ' is compared with lblAmt, and a smaller value blocks the save.
                                o_bsARAP.AttachedDDAmt(Trim(InvDocId), dblDebitAccAmount)
                                If Val(dblDebitAccAmount) < Val(lblAmt.Text) Then
                                    MsgBox("Since Outstanding was Used while making Invoice.Cant Proceed.", MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                                If MsgBox("Total Adjustment will be Done with DD ?.", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Message") = vbNo Then Exit Function
                            End If
                        End If
                    Else
                        ' When IsMandtoryCD returns False, an unadjusted entry is only reported
                        ' and cleared. When it returns True, the entry is refused outright.
                        If Not o_bsARAP.IsMandtoryCD(Trim(AccountId), AccLobID, gStrLocCode, gStrCompCode) Then
                            MsgBox("No Adjustments has been done.", MsgBoxStyle.Information, "Message")
                            For lngRowCount = 1 To flxArap.Rows - 1
                                flxArap.set_TextMatrix(lngRowCount, 20, "")
                                flxArap.set_TextMatrix(lngRowCount, 21, "")
                                flxArap.set_TextMatrix(lngRowCount, 22, "")
                            Next
                        Else
                            MsgBox("Since Outstanding was Used while making Invoice.Cant Proceed.", MsgBoxStyle.Information, "Message")
                            Exit Function
                        End If
                    End If
                End If
            Else
                ' The remaining checks apply only in "IN" mode and only when some amount has been
                ' adjusted.
                If CallArapTrasaction = "IN" Then
                    If strBCDD <> "" Then
                        If strBCDD = "D" Then
                            o_bsARAP.AttachedDDAmt(Trim(InvDocId), dblDebitAccAmount)
                            ' The attached DD amount counts as credit. With lblAmt 1000, debits 0,
                            ' credits 400 and DD 600, the result is 1000 + 0 - 400 - 600 = 0, so
                            ' the check passes. A DD of 500 leaves 100 and is rejected.
                            If Val(lblAmt.Text) + dblTotalDebitAccAmount - dblTotalCreditAccAmount - Val(dblDebitAccAmount) > 0 Then
                                MsgBox("Since Outstanding was Used while making Invoice.Complete Adjustment is Must.", MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        End If
                    Else
                        ' When IsMandtoryCD returns False, a nonzero adjustment passes with no
                        ' further check.
                        If Not o_bsARAP.IsMandtoryCD(Trim(AccountId), AccLobID, gStrLocCode, gStrCompCode) Then

                        Else
                            ' When IsMandtoryCD returns True, the adjustments must fully cover
                            ' lblAmt, using the same arithmetic as the debit/credit rule above.
                            If CDbl(lblAmt.Text) + dblTotalDebitAccAmount - dblTotalCreditAccAmount > 0 Then
                                MsgBox("Since Outstanding was Used while making Invoice.Complete Adjustment is Must.", MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If
            ' This line is reached only when no branch exited early.
            blnValidate = True
        Catch ex As Exception
            ' Any runtime error, such as CDbl on a non-numeric lblAmt, is rethrown as an
            ' ApplicationException. Its message is the original text plus the form type and
            ' failing method name.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Return (blnValidate)
    End Function
    ''' <summary>
    ''' Appends one new DataRow per grid data row to madoArapInsertDataRs.Tables(0). It never
    ''' removes existing rows, so calling it twice adds each grid row twice.
    ''' </summary>
    Private Function UpdateArapDataIntoRs()
        Dim lngRows As Long
        Dim madoArapRow As DataRow
        Try
            With flxArap
                ' The header row 0 is skipped, and every data row is copied whether or not it was
                ' adjusted.
                For lngRows = 1 To .Rows - 1
                    madoArapRow = madoArapInsertDataRs.Tables(0).NewRow
                    ' Blank ID cells are stored as empty strings. Otherwise the untrimmed cell
                    ' text is kept.
                    madoArapRow("ArapTransactID") = IIf(Trim(.get_TextMatrix(lngRows, 23)) = "", "", .get_TextMatrix(lngRows, 23))
                    madoArapRow("ArapSeqID") = IIf(Trim(.get_TextMatrix(lngRows, 24)) = "", "", .get_TextMatrix(lngRows, 24))
                    madoArapRow("TransactID") = .get_TextMatrix(lngRows, 3)
                    madoArapRow("SeqID") = .get_TextMatrix(lngRows, 27)
                    madoArapRow("DocID") = .get_TextMatrix(lngRows, 4)
                    madoArapRow("TranAccountID") = .get_TextMatrix(lngRows, 5)
                    madoArapRow("CallArapTrasaction") = CallArapTrasaction
                    madoArapRow("CallArapFromAmtOrDeduc") = CallArapFromAmtOrDeduc
                    madoArapRow("Lob") = .get_TextMatrix(lngRows, 2)
                    'New LOBID added 
                    madoArapRow("DocLobID") = .get_TextMatrix(lngRows, 6)
                    madoArapRow("DocumentType") = .get_TextMatrix(lngRows, 1)
                    madoArapRow("DocumentNo") = .get_TextMatrix(lngRows, 7)
                    madoArapRow("DocumentDate") = .get_TextMatrix(lngRows, 8)
                    madoArapRow("DocDueDate") = IIf(Trim(.get_TextMatrix(lngRows, 9)) = "", "", .get_TextMatrix(lngRows, 9))
                    ' Val turns blank or non-numeric cells into 0, so empty amount cells are saved
                    ' as zero rather than as text.
                    madoArapRow("DebitAmount") = IIf(Val(Trim(.get_TextMatrix(lngRows, 12))) = 0, 0, Val(.get_TextMatrix(lngRows, 12)))
                    madoArapRow("CreditAMount") = IIf(Val(Trim(.get_TextMatrix(lngRows, 13))) = 0, 0, Val(.get_TextMatrix(lngRows, 13)))
                    madoArapRow("DebitCreditAMount") = .get_TextMatrix(lngRows, 10)
                    ' Unlike the amount columns above, this column and column 18 are stored as raw
                    ' grid text without conversion.
                    madoArapRow("AdjustedAmount") = .get_TextMatrix(lngRows, 14)
                    madoArapRow("DebitBalanceAmount") = IIf(Val(Trim(.get_TextMatrix(lngRows, 16))) = 0, 0, Val(.get_TextMatrix(lngRows, 16)))
                    madoArapRow("CreditBalanceAmount") = IIf(Val(Trim(.get_TextMatrix(lngRows, 15))) = 0, 0, Val(.get_TextMatrix(lngRows, 15)))
                    madoArapRow("Drcr") = .get_TextMatrix(lngRows, 17)
                    madoArapRow("Drcr1") = .get_TextMatrix(lngRows, 19)
                    madoArapRow("Drcr2") = .get_TextMatrix(lngRows, 11)
                    madoArapRow("BalanceAmount") = .get_TextMatrix(lngRows, 18)
                    ' The saved debit adjustment includes the cash discount from column 28. For
                    ' example, 900 adjusted plus a discount of 100 is stored as 1000, and the 100
                    ' is also stored separately under CashDiscount.
                    madoArapRow("AdjustDebitAmount") = IIf(Val(Trim(.get_TextMatrix(lngRows, 20))) = 0, 0, Val(.get_TextMatrix(lngRows, 20))) + IIf(Val(Trim(.get_TextMatrix(lngRows, 28))) = 0, 0, Val(.get_TextMatrix(lngRows, 28)))
                    madoArapRow("AdjustCreditAmount") = IIf(Val(Trim(.get_TextMatrix(lngRows, 21))) = 0, 0, Val(.get_TextMatrix(lngRows, 21)))
                    madoArapRow("Yn") = .get_TextMatrix(lngRows, 22)
                    madoArapRow("CashDiscount") = IIf(Val(Trim(.get_TextMatrix(lngRows, 28))) = 0, 0, Val(.get_TextMatrix(lngRows, 28)))
                    ' A missing column name or a conversion failure raises an exception here. Rows
                    ' added before it remain in the table when the exception is rethrown.
                    madoArapInsertDataRs.Tables(0).Rows.Add(madoArapRow)
                Next
            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class

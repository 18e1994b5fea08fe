Imports BusServices
Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid column positions, starting at 1. The literal indexes used elsewhere map here: 1
    ''' DocumentType, 4 DocID, 15 CreditBalanceAmount, 16 DebitBalanceAmount, 17 DrCr, 20
    ''' AdjustDebitAmount, 21 AdjustCreditAmount, 22 yn. LastColumn comes out as 28.
    ''' </summary>
    Private Enum EnumAttach
        DocumentType = 1
        LOB
        TransactID
        DocID
        TranAccountID
        DocLobID
        DocumentNo
        DocumentDate
        DocDueDate
        DebitCreditAmount
        Drcr2
        DebitAmount
        CreditAmount
        AdjustedAmount
        CreditBalanceAmount
        DebitBalanceAmount
        DrCr
        BalanceAmount
        Drcr1
        AdjustDebitAmount
        AdjustCreditAmount
        yn
        ArapTransactID
        ArapSeqID
        DebitDummy
        CreditDummy
        SeqID

        LastColumn
    End Enum

    ''' <summary>
    ''' Returns True only when the flagged adjustments can be accepted. Every early Exit Function
    ''' leaves the default False. Some branches clear grid entries as a side effect.
    ''' </summary>
    Private Function Validation() As Boolean
        Dim objWsAttachParam As New WsAttach.WsParam
        Dim intOutStdChk As Integer
        Dim dblAttachedDDAmt, dblddValue As Double
        Dim intCnt As Integer
        Dim dblDebit, dblCredit As Double
        Dim intInvCount As Integer
        Dim strInvDocID As String

        Try
            ' For "AT" and "DB" the only rule is a non-negative balance; all later checks are
            ' skipped.
            If (CallArapTrasaction = "AT" Or CallArapTrasaction = "DB") Then
                If Val(txtTotBalanceAmt.Text) < 0 Then
                    MsgBox("Adjusted Cr/Dr Amount should be less than or equal to Invoice Amount.", MsgBoxStyle.Information, "MESSAGE")
                    Exit Function
                Else
                    Validation = True
                    Exit Function
                End If
            End If

            dblAttachedDDAmt = 0
            Validation = False
            strInvDocID = ""
            intInvCount = 0
            ' Totals the adjusted debits (column 20) and credits (column 21) over all rows. It
            ' also counts flagged rows whose type is "Invoice" and remembers the last one's DocID
            ' and row.
            For intCnt = 1 To flxArap.Rows - 1
                If Val(Trim(flxArap.get_TextMatrix(intCnt, 20))) <> 0 Then
                    dblDebit = Val(flxArap.get_TextMatrix(intCnt, 20)) + dblDebit
                End If
                If Val(Trim(flxArap.get_TextMatrix(intCnt, 21))) <> 0 Then
                    dblCredit = Val(flxArap.get_TextMatrix(intCnt, 21)) + dblCredit
                End If
                If Trim(flxArap.get_TextMatrix(intCnt, 1)) = "Invoice" And Trim(flxArap.get_TextMatrix(intCnt, 22)) = "Y" Then
                    intInvCount = intInvCount + 1
                    strInvDocID = Trim(flxArap.get_TextMatrix(intCnt, 4))
                    intOutStdChk = intCnt
                End If
            Next intCnt

            If gblnSingleInvoice = True Then
                If intInvCount > 1 Then
                    MsgBox("Only One Invoice can be Selected at a time.", MsgBoxStyle.Information, "MESSAGE")
                    Exit Function
                Else
                    ' If the single invoice is tied to a cheque or DD, its debit balance (16) must
                    ' equal its adjusted debit (20), meaning it is fully adjusted.
                    If objbsAttach.InvoiceAttached(strInvDocID, objWsAttachParam) = True Then
                        If Val(flxArap.get_TextMatrix(intOutStdChk, 16)) <> Val(flxArap.get_TextMatrix(intOutStdChk, 20)) Then
                            MsgBox("As the Invoice is attached to Cheque/DD." & vbCrLf & "It Should be Completely Adjusted.", MsgBoxStyle.Information, "MESSAGE")
                            Exit Function
                        End If
                    End If
                End If
            End If


            If CallArapFromAmtOrDeduc = "Deductions" Then
                ' A nonzero credit total converts to True, so this check applies only when some
                ' credit was adjusted.
                If dblCredit Then
                    ' The amount plus credits must not exceed the debits. Example: amount 100,
                    ' credit 50, debit 120 gives 30 > 0 and is rejected; with debit 150 the result
                    ' is 0 and passes.
                    If CDbl(LblAmt.Text) + dblCredit - dblDebit > 0 Then
                        MsgBox("Adjusted credit amount should be equal to debit amount.", MsgBoxStyle.Information, "MESSAGE")
                        Exit Function
                    End If
                End If

                ' When the debits alone fit within the amount (for example 100 - 80 = 20 >= 0),
                ' the adjustments and flags on every "Cr" row are cleared.
                If CDbl(LblAmt.Text) - dblDebit >= 0 Then
                    For intCnt = 1 To flxArap.Rows - 1
                        If flxArap.get_TextMatrix(intCnt, 17) = "Cr" Then
                            flxArap.set_TextMatrix(intCnt, 21, "")
                            flxArap.set_TextMatrix(intCnt, 22, "")
                        End If
                    Next
                End If
            ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                ' Mirror of the Deductions rules with debit and credit swapped, this time clearing
                ' "Dr" rows.
                If CallArapTrasaction <> "IN" Then
                    If dblDebit Then
                        If CDbl(LblAmt.Text) + dblDebit - dblCredit > 0 Then
                            MsgBox("Adjusted debit amount should be equal to credit amount.", MsgBoxStyle.Information, "MESSAGE")
                            Exit Function
                        End If
                    End If

                    If CDbl(LblAmt.Text) - dblCredit >= 0 Then
                        For intCnt = 1 To flxArap.Rows - 1
                            If flxArap.get_TextMatrix(intCnt, 17) = "Dr" Then
                                flxArap.set_TextMatrix(intCnt, 20, "")
                                flxArap.set_TextMatrix(intCnt, 22, "")
                            End If
                        Next
                    End If
                Else
                    ' For "IN" these checks run only when debits were adjusted. "B" adds no check
                    ' here, and "D" counts the DD value on the credit side.
                    If dblDebit Then
                        If strBCDD <> "B" And strBCDD <> "D" Then
                            If CDbl(LblAmt.Text) + dblDebit - dblCredit > 0 Then
                                MsgBox("Adjusted debit amount should be equal to credit amount.", MsgBoxStyle.Information, "MESSAGE")
                                Exit Function
                            End If

                            If CDbl(LblAmt.Text) - dblCredit >= 0 Then
                                For intCnt = 1 To flxArap.Rows - 1
                                    If flxArap.get_TextMatrix(intCnt, 17) = "Dr" Then
                                        flxArap.set_TextMatrix(intCnt, 20, "")
                                        flxArap.set_TextMatrix(intCnt, 22, "")
                                    End If
                                Next
                            End If
                        ElseIf strBCDD = "B" Then
                        ElseIf strBCDD = "D" Then
                            dblddValue = objbsAttach.GetDDValue(InvDocId, objWsAttachParam)
                            ' Example: amount 100, debit 50, credit 120, DD 20 gives 100 + 50 -
                            ' 140 = 10 > 0, which is rejected.
                            If CDbl(LblAmt.Text) + dblDebit - (dblCredit + dblddValue) > 0 Then
                                MsgBox("Adjusted debit amount should be equal to credit amount.", MsgBoxStyle.Information, "MESSAGE")
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If

            ' A negative balance is always rejected. The zero-adjustment branch follows, and it
            ' clears columns 20 to 22 without exiting, so Validation still reaches True.
            If Val(txtTotBalanceAmt.Text) < 0 Then
                MsgBox("Balance should not be negative.", MsgBoxStyle.Information, "MESSAGE")
                Exit Function
            ElseIf Val(txtAdjustedAmt.Text) = 0 Then
                If CallArapTrasaction <> "View" And CallArapTrasaction <> "IN" Then
                    MsgBox("No Adjustments has been done.", MsgBoxStyle.Information, "MESSAGE")
                    For intCnt = 1 To flxArap.Rows - 1
                        flxArap.set_TextMatrix(intCnt, 20, "")
                        flxArap.set_TextMatrix(intCnt, 21, "")
                        flxArap.set_TextMatrix(intCnt, 22, "")
                    Next intCnt
                ElseIf strBCDD <> "" Then
                    If CallArapTrasaction = "IN" Then
                        If strBCDD = "B" Then
                            If MsgBox("Total Adjustment will be Done with Cheque ?.", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "MESSAGE") = MsgBoxResult.No Then
                                Exit Function
                            End If
                        ElseIf strBCDD = "D" Then
                            objbsAttach.AttachedDDAmt(Trim(InvDocId), dblAttachedDDAmt, objWsAttachParam)
                            ' Attached DD amount: the DD must cover at least the whole amount
                            ' before the user is asked to confirm.
                            If Val(dblAttachedDDAmt) < Val(LblAmt.Text) Then
                                MsgBox("Since Outstanding was Used while making Invoice.Cant Proceed.", MsgBoxStyle.Information, "MESSAGE")
                                Exit Function
                            Else
                                If MsgBox("Total Adjustment will be Done with DD ?.", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "MESSAGE") = MsgBoxResult.No Then
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                ElseIf objbsAttach.IsMandtoryCD(Trim(AccountID), AccLobID, objWsAttachParam) = False Then
                    MsgBox("No Adjustments has been done.", MsgBoxStyle.Information, "MESSAGE")
                    For intCnt = 1 To flxArap.Rows - 1
                        flxArap.set_TextMatrix(intCnt, 20, "")
                        flxArap.set_TextMatrix(intCnt, 21, "")
                        flxArap.set_TextMatrix(intCnt, 22, "")
                    Next intCnt
                Else
                    MsgBox("Since Outstanding was Used while making Invoice.Cant Proceed.", MsgBoxStyle.Information, "MESSAGE")
                    Exit Function
                End If

            ElseIf CallArapTrasaction = "IN" Then
                If strBCDD <> "" Then
                    If strBCDD = "D" Then
                        objbsAttach.AttachedDDAmt(Trim(InvDocId), dblAttachedDDAmt, objWsAttachParam)
                        If Val(LblAmt.Text) + dblDebit - dblCredit - Val(dblAttachedDDAmt) > 0 Then
                            MsgBox("Since Outstanding was Used while making Invoice.Complete Adjustment is Must.", MsgBoxStyle.Information, "MESSAGE")
                            Exit Function
                        End If
                    End If
                ElseIf objbsAttach.IsMandtoryCD(Trim(AccountID), AccLobID, objWsAttachParam) = False Then
                Else
                    If CDbl(LblAmt.Text) + dblDebit - dblCredit > 0 Then
                        MsgBox("Since Outstanding was Used while making Invoice.Complete Adjustment is Must.", MsgBoxStyle.Information, "MESSAGE")
                        Exit Function
                    End If
                End If
            End If
            Validation = True
        Catch ex As Exception
            ' Rethrows with the form type and the failing method name appended. The original
            ' exception is not kept as an inner exception.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

#Region "Update Arap Data in Rs"
    ''' <summary>
    ''' Appends one row per grid row, flagged or not, to the DataSet's first table and returns that
    ''' same DataSet. Nothing is cleared first, so each call adds another full set of rows.
    ''' </summary>
    Private Function UpdateArapDataIntoRs() As DataSet
        Dim i As Integer
        Dim arapRow As DataRow

        Try


            For i = 1 To flxArap.Rows - 1
                arapRow = madoArapInsertDataRs.Tables(0).NewRow

                ' Blank or whitespace-only IDs are stored as an empty string; any other value is
                ' stored untrimmed.
                arapRow("ArapTransactID") = IIf(Trim(flxArap.get_TextMatrix(i, EnumAttach.ArapTransactID)) = "", "", flxArap.get_TextMatrix(i, EnumAttach.ArapTransactID))
                arapRow("ArapSeqID") = IIf(Trim(flxArap.get_TextMatrix(i, EnumAttach.ArapSeqID)) = "", "", flxArap.get_TextMatrix(i, EnumAttach.ArapSeqID))

                arapRow("TransactID") = flxArap.get_TextMatrix(i, EnumAttach.TransactID)
                arapRow("SeqID") = flxArap.get_TextMatrix(i, EnumAttach.SeqID)
                arapRow("DocID") = flxArap.get_TextMatrix(i, EnumAttach.DocID)
                arapRow("TranAccountID") = flxArap.get_TextMatrix(i, EnumAttach.TranAccountID)
                arapRow("CallArapTrasaction") = CallArapTrasaction
                arapRow("CallArapFromAmtOrDeduc") = CallArapFromAmtOrDeduc

                arapRow("Lob") = flxArap.get_TextMatrix(i, EnumAttach.LOB)
                arapRow("DocLobID") = flxArap.get_TextMatrix(i, EnumAttach.DocLobID)
                arapRow("DocumentType") = flxArap.get_TextMatrix(i, EnumAttach.DocumentType)
                arapRow("DocumentNo") = flxArap.get_TextMatrix(i, EnumAttach.DocumentNo)
                arapRow("DocumentDate") = flxArap.get_TextMatrix(i, EnumAttach.DocumentDate)
                arapRow("DocDueDate") = IIf(Trim(flxArap.get_TextMatrix(i, EnumAttach.DocDueDate)) = "", "", flxArap.get_TextMatrix(i, EnumAttach.DocDueDate))
                ' Amount columns are stored as numbers. Blank or non-numeric text becomes 0,
                ' because Val returns 0 for it.
                arapRow("DebitAmount") = IIf(Val(Trim(flxArap.get_TextMatrix(i, EnumAttach.DebitAmount))) = 0, 0, Val(flxArap.get_TextMatrix(i, EnumAttach.DebitAmount)))
                arapRow("CreditAMount") = IIf(Val(Trim(flxArap.get_TextMatrix(i, EnumAttach.CreditAmount))) = 0, 0, Val(flxArap.get_TextMatrix(i, EnumAttach.CreditAmount)))
                arapRow("DebitCreditAMount") = flxArap.get_TextMatrix(i, EnumAttach.DebitCreditAmount)

                ' AdjustedAmount, DebitCreditAmount, Drcr and BalanceAmount are copied as raw grid
                ' text.
                arapRow("AdjustedAmount") = flxArap.get_TextMatrix(i, EnumAttach.AdjustedAmount)

                arapRow("DebitBalanceAmount") = IIf(Val(Trim(flxArap.get_TextMatrix(i, EnumAttach.DebitBalanceAmount))) = 0, 0, Val(flxArap.get_TextMatrix(i, EnumAttach.DebitBalanceAmount)))
                arapRow("CreditBalanceAmount") = IIf(Val(Trim(flxArap.get_TextMatrix(i, EnumAttach.CreditBalanceAmount))) = 0, 0, Val(flxArap.get_TextMatrix(i, EnumAttach.CreditBalanceAmount)))

                arapRow("Drcr") = flxArap.get_TextMatrix(i, EnumAttach.DrCr)

                arapRow("Drcr1") = flxArap.get_TextMatrix(i, EnumAttach.Drcr1)
                arapRow("Drcr2") = flxArap.get_TextMatrix(i, EnumAttach.Drcr2)

                arapRow("BalanceAmount") = flxArap.get_TextMatrix(i, EnumAttach.BalanceAmount)

                arapRow("AdjustDebitAmount") = IIf(Val(Trim(flxArap.get_TextMatrix(i, EnumAttach.AdjustDebitAmount))) = 0, 0, Val(flxArap.get_TextMatrix(i, EnumAttach.AdjustDebitAmount)))
                arapRow("AdjustCreditAmount") = IIf(Val(Trim(flxArap.get_TextMatrix(i, EnumAttach.AdjustCreditAmount))) = 0, 0, Val(flxArap.get_TextMatrix(i, EnumAttach.AdjustCreditAmount)))

                arapRow("Yn") = flxArap.get_TextMatrix(i, EnumAttach.yn)

                madoArapInsertDataRs.Tables(0).Rows.Add(arapRow)
            Next i

            UpdateArapDataIntoRs = madoArapInsertDataRs

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
#End Region

    Private Sub flxArap_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxArap.KeyPressEvent
        Dim ex As EventArgs
        Try
            ' The space bar toggles the selection the same way a double-click does. The handler
            ' never reads its EventArgs, so passing an unset value is harmless.
            If e.keyAscii = System.Windows.Forms.Keys.Space Then
                flxArap_DblClick(sender, ex)
            End If
        Catch exec As Exception
            MsgBox(exec.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Toggles the yn flag (column 22) of the current row, but only when the yn column is active,
    ''' and then reruns the matching recalculation.
    ''' </summary>
    Private Sub flxArap_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxArap.DblClick
        Try
            If flxArap.Col = EnumAttach.yn Then
                If flxArap.get_TextMatrix(flxArap.Row, EnumAttach.yn) = "" Then
                    If CallArapFromAmtOrDeduc = "Deductions" Then
                        ' With no balance left, selecting a fresh row is ignored. In Deductions
                        ' this applies to rows without a credit balance; in Amount, to rows
                        ' without a debit balance.
                        If (CDbl(txtTotBalanceAmt.Text) = 0) And flxArap.get_TextMatrix(flxArap.Row, 15) = "" Then
                            Exit Sub
                        End If
                    ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                        If (CDbl(txtTotBalanceAmt.Text) = 0) And flxArap.get_TextMatrix(flxArap.Row, 16) = "" Then
                            Exit Sub
                        End If
                    End If
                End If

                ' Credit balance takes precedence: a row with both balances is marked "C".
                If flxArap.get_TextMatrix(flxArap.Row, 15) <> "" Then
                    mstrflxDCRow = "C"
                ElseIf flxArap.get_TextMatrix(flxArap.Row, 16) <> "" Then
                    mstrflxDCRow = "D"
                End If

                ' Unflagging exits straight after the recalculation. Without the Exit Sub, the
                ' block below would see the empty flag and set it back to "Y".
                If flxArap.get_TextMatrix(flxArap.Row, 22) = "Y" Then
                    flxArap.set_TextMatrix(flxArap.Row, 22, "")
                    If CallArapFromAmtOrDeduc = "Amount" Then
                        Adjust_Values_Deductions()
                        Exit Sub
                    ElseIf CallArapFromAmtOrDeduc = "Deductions" Then
                        Adjust_Values()
                        Exit Sub
                    End If
                End If

                If flxArap.get_TextMatrix(flxArap.Row, 22) = "" Then
                    flxArap.set_TextMatrix(flxArap.Row, 22, "Y")
                    ' "Amount" calls Adjust_Values_Deductions and "Deductions" calls
                    ' Adjust_Values, matching the unflagging branch above.
                    If CallArapFromAmtOrDeduc = "Amount" Then
                        Adjust_Values_Deductions()
                    End If

                    If CallArapFromAmtOrDeduc = "Deductions" Then
                        Adjust_Values()
                    End If
                End If

            End If

        Catch ex As Exception
            ' Errors, including those rethrown by the recalculation, are shown to the user rather
            ' than propagated.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class

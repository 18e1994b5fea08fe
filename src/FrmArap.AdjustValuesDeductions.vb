Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class FrmArap
	Inherits System.Windows.Forms.Form
#Region "Adjust_values"

    ''' <summary>
    ''' Only warns and never clears or rejects the typed value, so an amount outside the limits
    ''' stays in the box.
    ''' </summary>
    Private Sub txtDebitAmount_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDebitAmount.Validated
        Try
            'Checks Amount Debit Amount should not be greater than Actual Balance Amount to avoid the User Mistakes
            'if Deductions Document Balanace Amount and Adjust Credit Amount is not Null  then
            If Val(txtDebitAmount.Text) > Val(Replace(flxArap.get_TextMatrix(flxArap.Row, 18), ",", "")) Then
                ' Commas are stripped before Val because Val stops at the first non-numeric
                ' character, so "1,200" would read as 1 instead of 1200.
                MsgBox("Adjusting Debit Amount should not be greater than document balance.", MsgBoxStyle.Information, "Message")
            End If
            'Checks Amount that Debit Amount should not be Less than  CashDiscount 
            '(For CashDiscount need to be reduced from Adjuate Debit Amount)-
            'Which indicates that the  CashDiscount will be adjusted against the Transaction encountered (Payment ) too.
            'in frmaraupdate cash discount is not possible
            'if Deductions Document Cash discount Amount and Debit Amount is  not empty or zero then
            If Val(txtDebitAmount.Text) < Val(Replace(flxArap.get_TextMatrix(flxArap.Row, 28), ",", "")) Then
                ' Both checks run independently, so one entry can raise both messages in turn.
                MsgBox(" Adjusting Debit Amount should not be less Cash Discount.", MsgBoxStyle.Information, "Message")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub
    ''' <summary>
    ''' Same balance check as the debit handler, with no cash discount check; it also only warns.
    ''' </summary>
    Private Sub txtCreditAmount_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCreditAmount.Validated
        Try
            'Checks Amount that Credit Amount should not be greater than document balance Amount to avoid the User Mistakes
            'if credit amt greater than balance amt then
            If Val(txtCreditAmount.Text) > Val(Replace(flxArap.get_TextMatrix(flxArap.Row, 18), ",", "")) Then
                MsgBox("Adjusting Credit Amount should not be greater than document balance.", MsgBoxStyle.Information, "Message")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub


    ''' <summary>
    ''' Example: lblAmt 100, marked debit row with column 16 = 50, marked credit row with column 15
    ''' = 120 and empty column 21. Adjustable becomes 150, the credit row takes 120.00 and the
    ''' balance becomes 30. Debits show 150.00, adjusted 120.00 and balance 30.00.
    ''' </summary>
    Private Sub Adjust_Values_Deductions()
        Dim i As Integer, i1 As Integer
        Dim mDblUsedAdjDebitAmt As Double
        Dim mDblAdjCreditAmt As Double

        DblTotalDebits = 0
        DblTotalCredits = 0
        Try
            Dim ParentForm As Form = Me.ParentForm
            ' An empty label counts as 0. Format rounds to two decimals as text, and with Option
            ' Strict Off that text is converted back to Double.
            DblAdjustableAmt = VB.Format(CDbl(IIf(Trim(lblAmt.Text) = "", 0, lblAmt.Text)), "#0.00")
            'Check Adjustable Amount is Present or Not

            'If Adjustable Amount is not Present.then
            If DblAdjustableAmt = 0 And Not HasMarkedDebitRow() Then
                ' With nothing to adjust, every row's mark and column 21 credit are cleared and
                ' the totals are zeroed, so all earlier selections are dropped.
                For i = 1 To flxArap.Rows - 1
                    'make Adust Debit and Ajust Credit Empty.
                    flxArap.set_TextMatrix(i, 22, "")
                    flxArap.set_TextMatrix(i, 21, "")
                Next i
                txtTotAdjustableAmt.Text = VB.Format((DblAdjustableAmt), "0.00")
                txtAdjustedAmt.Text = 0

                txtTotBalanceAmt.Text = 0
                Exit Sub
            End If
            'Else if Adjustable Amount is present then
            For i = 1 To flxArap.Rows - 1
                'If Adjust Debit is already present and Adjust Amount is also Present 
                If Trim(flxArap.get_TextMatrix(i, 22)) = "Y" And Trim(flxArap.get_TextMatrix(i, 16)) <> "" Then
                    'Adjustable Amount=Document Amount+Ajustable Amount.
                    DblAdjustableAmt = DblAdjustableAmt + Val(flxArap.get_TextMatrix(i, 16))
                End If
                'If Adjust Deit is empty then
                If Trim(flxArap.get_TextMatrix(i, 22)) = "" Then
                    'update adjust debit amount as empty.
                    flxArap.set_TextMatrix(i, 20, "")
                    'updates adjust credit as empty
                    flxArap.set_TextMatrix(i, 21, "")
                End If
            Next i

            ' Rounds once more so the debits added from the grid cannot leave extra decimal
            ' places.
            DblAdjustableAmt = VB.Format(CDbl(DblAdjustableAmt), "0.00")

            mDblAdjCreditAmt = 0
            ' Sums credits already sitting in marked rows so that the balance starts net of them.
            For i1 = 1 To flxArap.Rows - 1
                If Trim(flxArap.get_TextMatrix(i1, 22)) = "Y" And Trim(flxArap.get_TextMatrix(i1, 21)) <> "" Then
                    mDblAdjCreditAmt = mDblAdjCreditAmt + VB.Format(CDbl(flxArap.get_TextMatrix(i1, 21)), "0.00")
                End If
            Next i1

            ' Recorded credits that exceed the adjustable amount are ignored rather than producing
            ' a negative starting balance.
            If mDblAdjCreditAmt > DblAdjustableAmt Then
                mDblAdjCreditAmt = 0
            End If

            mDblBalAmt = CDbl(DblAdjustableAmt) - CDbl(mDblAdjCreditAmt)

            For i = 1 To flxArap.Rows - 1
                'If Deductions is Checked and User double clicks on Adjust Credit and Debit ,
                'Adjustable Amount is less the Adjust Credit Amount  
                'Then Adjust Debit should be Updated based on Adjust Credit Amount 
                If i = 1 And mstrflxDCRow = "D" And Trim(flxArap.get_TextMatrix(flxArap.Row, 22)) = "" And (mDblAdjCreditAmt > DblAdjustableAmt Or mDblAdjCreditAmt = 0) Then
                    ' The condition tests the current grid row, not row i, and is acted on only in
                    ' the first pass, so the balance is spread once.
                    Adjust_Values_Credit_Deductions()
                End If

                'Updates Adjust Debit amount from document Amount if selected 
                If Trim(flxArap.get_TextMatrix(i, 22)) = "Y" And Trim(flxArap.get_TextMatrix(i, 16)) <> "" Then
                    ' A marked debit row's column 16 amount is copied into column 20 so that it is
                    ' counted in the debit total below.
                    flxArap.set_TextMatrix(i, 20, VB.Format(CDbl(flxArap.get_TextMatrix(i, 16)), "0.00"))
                End If
                'Checks Adjust Debit check is present or not
                If Trim(flxArap.get_TextMatrix(i, 22)) = "Y" And Trim(flxArap.get_TextMatrix(i, 15)) <> "" Then
                    ' Whole-fill case: the balance covers the row's full credit amount. Rows with
                    ' an empty column 21 take the full amount. Otherwise only the difference
                    ' between the amount and what is already recorded is taken from the balance.
                    If mDblBalAmt >= CDbl(flxArap.get_TextMatrix(i, 15)) Then
                        If Trim(flxArap.get_TextMatrix(i, 21)) <> Trim(flxArap.get_TextMatrix(i, 15)) Then
                            'if credit amount is not empty
                            If Trim(flxArap.get_TextMatrix(i, 21)) <> "" Then
                                'updatation of Balance amount for calculation purpose
                                mDblBalAmt = VB.Format(CDbl(mDblBalAmt) - (CDbl(flxArap.get_TextMatrix(i, 15)) - CDbl(flxArap.get_TextMatrix(i, 21))), "0.00")
                                'updates adjust credit amount
                                flxArap.set_TextMatrix(i, 21, VB.Format(CDbl(flxArap.get_TextMatrix(i, 15)), "0.00"))
                            Else
                                'updates adjust credit amount
                                flxArap.set_TextMatrix(i, 21, VB.Format(CDbl(flxArap.get_TextMatrix(i, 15)), "0.00"))

                                'updatation of Balance amount for calculation purpose
                                mDblBalAmt = VB.Format(CDbl(mDblBalAmt) - CDbl(flxArap.get_TextMatrix(i, 15)), "0.00")
                            End If
                            'If amt selected fully
                            flxArap.set_TextMatrix(i, 22, "Y")
                        End If
                    ElseIf mDblBalAmt > 0 Then
                        ' Partial fill with an existing credit that would go past the document
                        ' amount: only the shortfall is taken. Example: column 15 = 50, column 21
                        ' = 20, balance 40, so 30 is used, column 21 becomes 50.00 and the balance
                        ' is 10.
                        If Trim(flxArap.get_TextMatrix(i, 21)) <> "" And (Val(flxArap.get_TextMatrix(i, 21)) + Val(mDblBalAmt)) > CDbl(flxArap.get_TextMatrix(i, 15)) Then
                            mDblUsedAdjDebitAmt = Val(flxArap.get_TextMatrix(i, 15)) - Val(flxArap.get_TextMatrix(i, 21))
                            flxArap.set_TextMatrix(i, 21, VB.Format(CDbl(flxArap.get_TextMatrix(i, 21)) + mDblUsedAdjDebitAmt, "0.00"))
                            mDblBalAmt = mDblBalAmt - mDblUsedAdjDebitAmt
                            flxArap.set_TextMatrix(i, 22, "Y")
                        ElseIf Trim(flxArap.get_TextMatrix(i, 21)) <> "" And (Val(flxArap.get_TextMatrix(i, 21)) + Val(mDblBalAmt) <= CDbl(flxArap.get_TextMatrix(i, 15))) Then
                            flxArap.set_TextMatrix(i, 21, VB.Format(CDbl(flxArap.get_TextMatrix(i, 21)) + CDbl(mDblBalAmt), "0.00"))
                            mDblBalAmt = mDblBalAmt - mDblBalAmt
                            flxArap.set_TextMatrix(i, 22, "Y")
                        ElseIf flxArap.get_TextMatrix(i, 22) = "Y" And flxArap.get_TextMatrix(i, 21) <> flxArap.get_TextMatrix(i, 15) Then
                            flxArap.set_TextMatrix(i, 21, VB.Format(mDblBalAmt, "0.00"))
                            mDblBalAmt = mDblBalAmt - mDblBalAmt
                            flxArap.set_TextMatrix(i, 22, "Y")
                        End If
                    End If
                End If

                ' Totals count only marked rows, so rows unmarked by a double-click drop out of
                ' both sums.
                If flxArap.get_TextMatrix(i, 22) = "Y" And flxArap.get_TextMatrix(i, 20) <> "" Then
                    DblTotalDebits = VB.Format(CDbl(flxArap.get_TextMatrix(i, 20)) + CDbl(DblTotalDebits), "0.00")
                End If

                If flxArap.get_TextMatrix(i, 22) = "Y" And flxArap.get_TextMatrix(i, 21) <> "" Then
                    DblTotalCredits = VB.Format(CDbl(flxArap.get_TextMatrix(i, 21)) + CDbl(DblTotalCredits), "0.00")
                End If

            Next i

            ' An empty lblAmt counts as 0 here, as it does for the adjustable amount above.
            txtTotalAdjustDebits.Text = VB.Format((CDbl(DblTotalDebits) + CDbl(IIf(Trim(lblAmt.Text) = "", 0, lblAmt.Text))), "0.00")
            txtTotalAdjustCredits.Text = VB.Format(CDbl(DblTotalCredits), "0.00")
            txtTotAdjustableAmt.Text = VB.Format((CDbl(DblTotalDebits) + CDbl(IIf(Trim(lblAmt.Text) = "", 0, lblAmt.Text))), "0.00")
            ' The adjusted figure is the debit side minus whatever balance remains unspread.
            txtAdjustedAmt.Text = VB.Format((CDbl(DblTotalDebits) + CDbl(IIf(Trim(lblAmt.Text) = "", 0, lblAmt.Text)) - mDblBalAmt), "0.00")
            txtTotBalanceAmt.Text = VB.Format(CDbl(mDblBalAmt), "0.00")

            ParentForm = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Function HasMarkedDebitRow() As Boolean
        Dim i As Integer
        For i = 1 To flxArap.Rows - 1
            If Trim(flxArap.get_TextMatrix(i, EnumGridColumns.yn)) = "Y" And Trim(flxArap.get_TextMatrix(i, EnumGridColumns.DebitBalanceAmount)) <> "" Then
                Return True
            End If
        Next i
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Only double-clicks on column 22 do anything, and the row's current mark decides whether this
    ''' is a select or a deselect.
    ''' </summary>
    Private Sub flxArap_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles flxArap.DblClick
        Try
            Dim ParentForm As Form = Me.ParentForm
            If flxArap.Col = 22 Then
                If Trim(flxArap.get_TextMatrix(flxArap.Row, 22)) = "" Then
                    If CallArapFromAmtOrDeduc = "Deductions" Then
                        ' Marking a new row is ignored when no balance is left and the row has no
                        ' amount in the column that this mode spreads against.
                        If Val(txtTotBalanceAmt.Text) = 0 And Trim(flxArap.get_TextMatrix(flxArap.Row, 15)) = "" Then
                            Exit Sub
                        End If
                    ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                        If Val(txtTotBalanceAmt.Text) = 0 And Trim(flxArap.get_TextMatrix(flxArap.Row, 16)) = "" Then
                            Exit Sub
                        End If
                    End If
                End If
                ' Credit wins when a row somehow has both columns filled.
                If Trim(flxArap.get_TextMatrix(flxArap.Row, 15)) <> "" Then
                    mstrflxDCRow = "C"
                ElseIf Trim(flxArap.get_TextMatrix(flxArap.Row, 16)) <> "" Then
                    mstrflxDCRow = "D"
                End If

                'if Deduction documet is selected.
                If Trim(flxArap.get_TextMatrix(flxArap.Row, 22)) = "Y" Then
                    flxArap.set_TextMatrix(flxArap.Row, 22, "")
                    If CallArapFromAmtOrDeduc = "Amount" Then
                        Adjust_Values_Deductions()
                        ' The Exit Sub is needed because the next block would otherwise see the
                        ' just-cleared mark and set it back to "Y".
                        Exit Sub
                    ElseIf CallArapFromAmtOrDeduc = "Deductions" Then
                        Adjust_Values()
                        Exit Sub
                    End If
                End If
                If Trim(flxArap.get_TextMatrix(flxArap.Row, 22)) = "" Then
                    ' The mark is set before recalculating, because both calculation routines read
                    ' column 22 to decide which rows take part.
                    flxArap.set_TextMatrix(flxArap.Row, 22, "Y")
                    If CallArapFromAmtOrDeduc = "Amount" Then
                        Adjust_Values_Deductions()
                    End If
                    If CallArapFromAmtOrDeduc = "Deductions" Then
                        Adjust_Values()
                    End If
                End If
            End If

            ParentForm = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

End Class

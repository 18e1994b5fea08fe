Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Spreads the label amount plus every ticked column 15 amount over the ticked rows' column 16
    ''' amounts, top row first, writing the applied part to column 20. It then totals both columns
    ''' into the text boxes. Three passes: build the pool and clear unticked rows, sum what column
    ''' 20 already holds, then fill and total row by row.
    ''' </summary>
    Public Sub Adjust_Values()
        Try
            Dim DblPassForCR As Double
            Dim DblBalAmt As Double
            Dim I As Integer
            Dim J As Integer
            Dim K As Integer
            DblTotalDebits = 0 : DblTotalCredits = 0
            DblAdjustableAmt = Format(LblAmt.Text, "0.00")

            ' Zero means nothing to spread: all ticks and column 20 amounts are cleared and the
            ' boxes show zero, while column 21 is left as it is.
            If DblAdjustableAmt = 0 Then 'If no amount to be adjusted
                For I = 1 To flxArap.Rows - 1
                    flxArap.TextMatrix(I, 22) = "" 'Check Box
                    flxArap.TextMatrix(I, 20) = "" 'New Amt when full or partial adjusment is done
                Next
                txtTotAdjustableAmt.Text = Format(DblAdjustableAmt, "0.00")
                txtAdjustedAmt.Text = 0
                txtTotBalanceAmt.Text = 0
                Exit Sub
            Else
                For I = 1 To flxArap.Rows - 1
                    If flxArap.TextMatrix(I, 22) = "Y" And flxArap.TextMatrix(I, 15) <> "" Then 'if check box is ticked in debits and check if Current amt adjusted is not blank
                        DblAdjustableAmt += Val(flxArap.TextMatrix(I, 15)) 'check if it is amount to be adjusted

                    End If
                    ' Unticked rows lose any applied amount, so they drop out of the sums below.
                    If flxArap.TextMatrix(I, 22) = "" Then 'If check box is unticked
                        flxArap.TextMatrix(I, 20) = "" 'New Amt when full or partial adjusment is done
                        flxArap.TextMatrix(I, 21) = "" 'New Amt when full or partial adjusment is done

                    End If
                Next
                ' Rounds the pool to two decimals: Format yields text that converts back to Double
                ' on assignment, so 150.004 becomes 150.
                DblAdjustableAmt = Format(DblAdjustableAmt, "0.00")
                DblPassForCR = 0

                ' DblPassForCR is the amount already applied in column 20 by an earlier pass, so
                ' only the rest of the pool is spread again.
                For J = 1 To flxArap.Rows - 1
                    If flxArap.TextMatrix(J, 22) = "Y" And flxArap.TextMatrix(J, 20) <> "" Then 'If check box is ticked in debits
                        DblPassForCR += Format(CDbl(flxArap.TextMatrix(J, 20)), "0.00")
                    End If
                Next
                ' If earlier applications exceed the pool, the applied sum is dropped and the
                ' whole pool is treated as unspent. In "AT" mode it is kept, so the balance can
                ' start below zero.
                If DblPassForCR > DblAdjustableAmt And CallArapTrasaction <> "AT" Then
                    DblPassForCR = 0
                End If
                ' Example: a label of 100 plus one ticked column 15 value of 50 gives a pool of
                ' 150. With nothing applied yet, the balance starts at 150.
                mDblBalAmt = DblAdjustableAmt - DblPassForCR
                For K = 1 To flxArap.Rows - 1

                    ' Checked in the first pass only, and it tests the grid's current row, not row
                    ' K. When it holds, the helper spreads the shared balance over all ticked rows
                    ' once, before the rows are handled.
                    If K = 1 And mstrflxDCRow = "C" And flxArap.TextMatrix(flxArap.Row, 22) = "" And (DblPassForCR > DblAdjustableAmt Or DblPassForCR = 0) Then
                        Call Adjust_Values_Credit()
                    End If
                    ' Column 21 always gets the row's full column 15 value, never a partial
                    ' amount.
                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 15) <> "" Then 'If check box is ticked
                        flxArap.TextMatrix(K, 21) = Format(CDbl(flxArap.TextMatrix(K, 15)), "0.00") 'New Amt when full or partial adjusment is done
                    End If
                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 16) <> "" Then '  If check box is ticked and Original Balancee is <> ""
                        ' Comparing a Double with grid text is a late-bound numeric comparison. A
                        ' row whose full column 16 amount fits the balance is filled completely,
                        ' and in "AT" mode every ticked row is filled completely even if the
                        ' balance goes below zero.
                        If mDblBalAmt >= flxArap.TextMatrix(K, 16) Or CallArapTrasaction = "AT" Then
                            ' This is a text comparison, so "80" against "80.00" counts as
                            ' different and the row is processed again. Only exactly matching text
                            ' is skipped.
                            If flxArap.TextMatrix(K, 20) <> flxArap.TextMatrix(K, 16) Then
                                If flxArap.TextMatrix(K, 20) <> "" Then
                                    ' A partly filled row is topped up and only the gap is
                                    ' charged. For example, a column 16 of 80 with 30 already
                                    ' applied takes 50 from the balance.
                                    mDblBalAmt = Format(mDblBalAmt - (flxArap.TextMatrix(K, 16) - flxArap.TextMatrix(K, 20)), "0.00")
                                    flxArap.TextMatrix(K, 20) = Format(CDbl(flxArap.TextMatrix(K, 16)), "0.00") 'New Amt when full or partial adjusment is done
                                Else
                                    ' Continuing the example, a row of 80 with nothing applied
                                    ' takes 80 and leaves 70; a following row of 60 leaves 10.
                                    flxArap.TextMatrix(K, 20) = Format(CDbl(flxArap.TextMatrix(K, 16)), "0.00") 'After processing amount for balance cover that is equal to new amount.
                                    mDblBalAmt = Format(mDblBalAmt - CDbl(flxArap.TextMatrix(K, 16)), "0.00")
                                End If
                                flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                            End If
                        Else

                            ' The row's full amount does not fit, so it gets part or all of what
                            ' is left.
                            If mDblBalAmt > 0 Then 'In the next loop mDblBalAmt will be zero
                                ' The existing partial amount plus the balance would overshoot, so
                                ' only the gap up to column 16 is added and the rest stays for
                                ' later rows.
                                If flxArap.TextMatrix(K, 20) <> "" And Val(flxArap.TextMatrix(K, 20)) + Val(mDblBalAmt) > flxArap.TextMatrix(K, 16) Then
                                    DblBalAmt = Val(flxArap.TextMatrix(K, 16)) - Val(flxArap.TextMatrix(K, 20))
                                    flxArap.TextMatrix(K, 20) = Format(CDbl(flxArap.TextMatrix(K, 20)) + DblBalAmt, "0.00") 'New Amt when full or partial adjusment is done
                                    mDblBalAmt = mDblBalAmt - DblBalAmt
                                    flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                                ElseIf flxArap.TextMatrix(K, 20) <> "" And Val(flxArap.TextMatrix(K, 20)) + Val(mDblBalAmt) <= flxArap.TextMatrix(K, 16) Then
                                    flxArap.TextMatrix(K, 20) = Format(CDbl(flxArap.TextMatrix(K, 20)) + mDblBalAmt, "0.00") 'New Amt when full or partial adjusment is done
                                    mDblBalAmt = mDblBalAmt - mDblBalAmt
                                    flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                                ElseIf flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 20) <> flxArap.TextMatrix(K, 16) Then
                                    flxArap.TextMatrix(K, 20) = Format(mDblBalAmt, "0.00")
                                    mDblBalAmt = mDblBalAmt - mDblBalAmt
                                    flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                                End If
                            End If
                        End If
                    End If

                    ' Totals are taken from row K right after it is updated in this pass.
                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 20) <> "" Then ''If check box is ticked and Balance to carry forward <> ""
                        DblTotalDebits = Format(CDbl(flxArap.TextMatrix(K, 20)) + DblTotalDebits, "0.00")
                    End If
                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 21) <> "" Then ''If check box is ticked and Balance to carry forward <> ""
                        DblTotalCredits = Format(CDbl(flxArap.TextMatrix(K, 21)) + DblTotalCredits, "0.00")
                    End If
                Next
                txtTotalAdjustDebits.Text = Format(CDbl(DblTotalDebits), "0.00")
                ' The label amount is added because it is part of the pool. In the example the
                ' credits are 50 + 100 = 150.
                txtTotalAdjustCredits.Text = Format(CDbl(DblTotalCredits + CDbl(LblAmt.Text)), "0.00")
                txtTotAdjustableAmt.Text = Format(CDbl(DblTotalCredits + CDbl(LblAmt.Text)), "0.00")
                ' The adjusted amount is the pool less what is still unspread: 150 - 0 = 150 in
                ' the example, and a balance of 20 would show 130.
                txtAdjustedAmt.Text = Format(CDbl(DblTotalCredits + CDbl(LblAmt.Text) - mDblBalAmt), "0.00")
                txtTotBalanceAmt.Text = Format(CDbl(mDblBalAmt), "0.00")
            End If
        Catch ex As Exception
            ' Rewraps any failure as an ApplicationException whose message carries the original
            ' text plus the form's type name and the name of the method that threw.
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#Region "DEDUCTIONS"
    ''' <summary>
    ''' Mirror of Adjust_Values with the columns swapped. Ticked column 16 amounts join the pool,
    ''' column 21 is filled from column 15, column 20 takes column 16 in full, and the label amount
    ''' counts on the debit side.
    ''' </summary>
    Public Sub Adjust_Values_Deductions()
        Try
            Dim DblPassForCR As Double
            Dim DblBalAmt As Double
            Dim I As Integer
            Dim J As Integer
            Dim K As Integer
            DblTotalDebits = 0 : DblTotalCredits = 0
            ' Val reads the leading number of the label text and gives 0 when there is none, so a
            ' blank label takes the zero branch below.
            DblAdjustableAmt = Val(LblAmt.Text)

            ' Here the zero case clears the ticks and column 21, leaving column 20 as it is; a
            ' ticked debit row still counts as an amount to adjust.
            If DblAdjustableAmt = 0 And Not HasMarkedDebitRow() Then 'If no amount to be adjusted
                For I = 1 To flxArap.Rows - 1
                    flxArap.TextMatrix(I, 22) = "" 'Check Box
                    flxArap.TextMatrix(I, 21) = "" 'New Amt when full or partial adjusment is done
                Next
                txtTotAdjustableAmt.Text = Format(DblAdjustableAmt, "0.00")
                txtAdjustedAmt.Text = 0
                txtTotBalanceAmt.Text = 0
                Exit Sub
            Else
                For I = 1 To flxArap.Rows - 1
                    If flxArap.TextMatrix(I, 22) = "Y" And flxArap.TextMatrix(I, 16) <> "" Then 'if check box is ticked in debits and check if Current amt adjusted is not blank
                        DblAdjustableAmt += Val(flxArap.TextMatrix(I, 16)) 'check if it is amount to be adjusted

                    End If
                    If flxArap.TextMatrix(I, 22) = "" Then 'If check box is unticked
                        flxArap.TextMatrix(I, 20) = "" 'New Amt when full or partial adjusment is done
                        flxArap.TextMatrix(I, 21) = "" 'New Amt when full or partial adjusment is done

                    End If
                Next
                DblAdjustableAmt = Format(DblAdjustableAmt, "0.00")
                DblPassForCR = 0
                ' DblPassForCR here sums column 21, the amounts already applied on this side.
                For J = 1 To flxArap.Rows - 1
                    If flxArap.TextMatrix(J, 22) = "Y" And flxArap.TextMatrix(J, 21) <> "" Then 'If check box is ticked in debits
                        DblPassForCR += Format(CDbl(flxArap.TextMatrix(J, 21)), "0.00")
                    End If
                Next
                ' Same reset as in Adjust_Values: if the amounts already applied exceed the pool,
                ' the pool is treated as unspent, except in "AT" mode.
                If DblPassForCR > DblAdjustableAmt And CallArapTrasaction <> "AT" Then
                    DblPassForCR = 0
                End If
                mDblBalAmt = DblAdjustableAmt - DblPassForCR
                For K = 1 To flxArap.Rows - 1

                    ' Uses "D" and the grid's current row, not row K, to call the helper that
                    ' fills column 21 from column 15, in the first pass only.
                    If K = 1 And mstrflxDCRow = "D" And flxArap.TextMatrix(flxArap.Row, 22) = "" And (DblPassForCR > DblAdjustableAmt Or DblPassForCR = 0) Then
                        Call Adjust_Values_Credit_Deductions()
                    End If
                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 16) <> "" Then 'If check box is ticked
                        flxArap.TextMatrix(K, 20) = Format(CDbl(flxArap.TextMatrix(K, 16)), "0.00") 'New Amt when full or partial adjusment is done
                    End If
                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 15) <> "" Then '  If check box is ticked and Original Balancee is <> ""
                        ' Same fit, top-up and remainder rules as Adjust_Values, applied to column
                        ' 21 against column 15.
                        If mDblBalAmt >= flxArap.TextMatrix(K, 15) Or CallArapTrasaction = "AT" Then
                            If flxArap.TextMatrix(K, 21) <> flxArap.TextMatrix(K, 15) Then
                                If flxArap.TextMatrix(K, 21) <> "" Then
                                    mDblBalAmt = Format(mDblBalAmt - (flxArap.TextMatrix(K, 15) - flxArap.TextMatrix(K, 21)), "0.00")
                                    flxArap.TextMatrix(K, 21) = Format(CDbl(flxArap.TextMatrix(K, 15)), "0.00") 'New Amt when full or partial adjusment is done
                                Else
                                    flxArap.TextMatrix(K, 21) = Format(CDbl(flxArap.TextMatrix(K, 15)), "0.00") 'After processing amount for balance cover that is equal to new amount.
                                    mDblBalAmt = Format(mDblBalAmt - CDbl(flxArap.TextMatrix(K, 15)), "0.00")
                                End If
                                flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                            End If
                        Else
                            If mDblBalAmt > 0 Then 'In the next loop mDblBalAmt will be zero
                                If flxArap.TextMatrix(K, 21) <> "" And Val(flxArap.TextMatrix(K, 21)) + Val(mDblBalAmt) > flxArap.TextMatrix(K, 15) Then
                                    DblBalAmt = Val(flxArap.TextMatrix(K, 15)) - Val(flxArap.TextMatrix(K, 21))
                                    flxArap.TextMatrix(K, 21) = Format(CDbl(flxArap.TextMatrix(K, 21)) + DblBalAmt, "0.00") 'New Amt when full or partial adjusment is done
                                    mDblBalAmt = mDblBalAmt - DblBalAmt
                                    flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                                ElseIf flxArap.TextMatrix(K, 21) <> "" And Val(flxArap.TextMatrix(K, 21)) + Val(mDblBalAmt) <= flxArap.TextMatrix(K, 15) Then
                                    flxArap.TextMatrix(K, 21) = Format(CDbl(flxArap.TextMatrix(K, 21)) + mDblBalAmt, "0.00") 'New Amt when full or partial adjusment is done
                                    mDblBalAmt = mDblBalAmt - mDblBalAmt
                                    flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                                ElseIf flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 21) <> flxArap.TextMatrix(K, 15) Then
                                    flxArap.TextMatrix(K, 21) = Format(mDblBalAmt, "0.00")
                                    mDblBalAmt = mDblBalAmt - mDblBalAmt
                                    flxArap.TextMatrix(K, 22) = "Y" 'Check Box
                                End If
                            End If
                        End If
                    End If

                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 20) <> "" Then ''If check box is ticked and Balance to carry forward <> ""
                        DblTotalDebits = Format(CDbl(flxArap.TextMatrix(K, 20)) + DblTotalDebits, "0.00")
                    End If
                    If flxArap.TextMatrix(K, 22) = "Y" And flxArap.TextMatrix(K, 21) <> "" Then ''If check box is ticked and Balance to carry forward <> ""
                        DblTotalCredits = Format(CDbl(flxArap.TextMatrix(K, 21)) + DblTotalCredits, "0.00")
                    End If
                Next
                ' The label amount is added to the debits because in this mode it sits on the
                ' debit side of the pool.
                txtTotalAdjustDebits.Text = Format(CDbl(DblTotalDebits + CDbl(LblAmt.Text)), "0.00")
                txtTotalAdjustCredits.Text = Format(CDbl(DblTotalCredits), "0.00")
                txtTotAdjustableAmt.Text = Format(CDbl(DblTotalDebits + CDbl(LblAmt.Text)), "0.00")
                txtAdjustedAmt.Text = Format(CDbl(DblTotalDebits + CDbl(LblAmt.Text) - mDblBalAmt), "0.00")
                txtTotBalanceAmt.Text = Format(CDbl(mDblBalAmt), "0.00")
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Function HasMarkedDebitRow() As Boolean
        Dim I As Integer
        For I = 1 To flxArap.Rows - 1
            If flxArap.TextMatrix(I, EnumAttach.yn) = "Y" And flxArap.TextMatrix(I, EnumAttach.DebitBalanceAmount) <> "" Then Return True
        Next
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Fills column 20 of each ticked row from column 16, top first, out of the shared balance. It
    ''' replaces earlier values rather than topping them up. Once the balance is used up, the
    ''' remaining ticked rows are unticked and cleared. Example: a balance of 100 over rows of 70,
    ''' 50 and 40 gives 70, then 30, then the 40 row is unticked.
    ''' </summary>
    Private Sub Adjust_Values_Credit()
        Try
            Dim I As Integer
            If CallArapTrasaction = "AT" Then
                Exit Sub
            End If
            ' With nothing to spread, the routine leaves every tick as it is, since the untick
            ' branch only runs after the balance reaches zero inside the loop.
            If mDblBalAmt = 0 Then Exit Sub
            For I = 1 To flxArap.Rows - 1
                If flxArap.TextMatrix(I, 22) = "Y" And flxArap.TextMatrix(I, 16) <> "" Then 'if check box is ticked in credits and check if Current amt adjusted is not blank
                    If mDblBalAmt >= flxArap.TextMatrix(I, 16) Then
                        flxArap.TextMatrix(I, 20) = Format(CDbl(flxArap.TextMatrix(I, 16)), "0.00")
                        mDblBalAmt = Format(mDblBalAmt - CDbl(flxArap.TextMatrix(I, 20)), "0.00")
                        flxArap.TextMatrix(I, 22) = "Y"
                    ElseIf mDblBalAmt > 0 Then
                        flxArap.TextMatrix(I, 20) = Format(mDblBalAmt, "0.00")
                        mDblBalAmt = mDblBalAmt - mDblBalAmt

                        flxArap.TextMatrix(I, 22) = "Y"
                    Else
                        flxArap.TextMatrix(I, 22) = ""
                        flxArap.TextMatrix(I, 20) = ""
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Adjust_Values_Credit, but it fills column 21 from column 15 and unticks rows once
    ''' the shared balance is used up.
    ''' </summary>
    Private Sub Adjust_Values_Credit_Deductions()
        Try
            Dim I As Integer

            If CallArapTrasaction = "AT" Then
                Exit Sub
            End If
            If mDblBalAmt = 0 Then Exit Sub
            For I = 1 To flxArap.Rows - 1
                If flxArap.TextMatrix(I, 22) = "Y" And flxArap.TextMatrix(I, 15) <> "" Then 'if check box is ticked in credits and check if Current amt adjusted is not blank
                    If mDblBalAmt >= flxArap.TextMatrix(I, 15) Then
                        flxArap.TextMatrix(I, 21) = Format(CDbl(flxArap.TextMatrix(I, 15)), "0.00")
                        mDblBalAmt = Format(mDblBalAmt - CDbl(flxArap.TextMatrix(I, 21)), "0.00")
                        flxArap.TextMatrix(I, 22) = "Y"
                    ElseIf mDblBalAmt > 0 Then
                        flxArap.TextMatrix(I, 21) = Format(mDblBalAmt, "0.00")
                        mDblBalAmt = mDblBalAmt - mDblBalAmt

                        flxArap.TextMatrix(I, 22) = "Y"
                    Else
                        flxArap.TextMatrix(I, 22) = ""
                        flxArap.TextMatrix(I, 21) = ""
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

End Class

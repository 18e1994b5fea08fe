Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form


#Region "VoucherAdjustments"

    Private Sub Adjust_Values()
        Dim rowcnt1 As Integer
        Dim rowcnt2 As Integer

        DblTotalDebits = 0

        DblTotalCredits = 0

        Dim dblValue As Double
        Dim tempval As Double
        Try
            Dim frmHMDI As System.Windows.Forms.Form
            frmHMDI = Me.ParentForm

            ' Format returns text that is converted back to Double here, which rounds the amount
            ' to two decimals; a blank or non-numeric label makes CDbl throw into the Catch below.
            DblAdjustableAmt = Format(CDbl(lblAmt.Text), "0.00")
            ' With nothing to spread, every row loses its mark and its column-20 value, and all
            ' totals show zero.
            If DblAdjustableAmt = 0 Then
                For rowcnt1 = 1 To flxArap.Rows - 1
                    flxArap.TextMatrix(rowcnt1, 22) = ""
                    flxArap.TextMatrix(rowcnt1, 20) = ""
                Next

                txtTotAdjustableAmt.Text = Format(DblAdjustableAmt, "0.00")
                txtAdjustedAmt.Text = 0
                txtTotBalanceAmt.Text = 0

                Exit Sub
            End If

            ' Marked rows add their column-15 amount to the spendable pool; unmarked rows have
            ' columns 20 and 21 cleared so stale values never reach the totals. Example: lblAmt
            ' 1000 and one marked row holding 200 in column 15 give 1200.
            For rowcnt1 = 1 To flxArap.Rows - 1
                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 15)) <> "" Then

                    DblAdjustableAmt = DblAdjustableAmt + Val(flxArap.TextMatrix(rowcnt1, 15))
                End If

                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "" Then
                    flxArap.TextMatrix(rowcnt1, 20) = ""
                    flxArap.TextMatrix(rowcnt1, 21) = ""
                End If
            Next

            DblAdjustableAmt = Format(DblAdjustableAmt, "0.00")
            dblValue = 0

            ' Adds up the column-20 values the marked rows already hold, so that only the rest of
            ' the pool is handed out again.
            For rowcnt2 = 1 To flxArap.Rows - 1
                If Trim(flxArap.TextMatrix(rowcnt2, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt2, 20)) <> "" Then
                    dblValue = dblValue + Format(CDbl(flxArap.TextMatrix(rowcnt2, 20)), "0.00")
                End If
            Next

            ' If the existing values exceed the pool, they are ignored and the whole pool counts
            ' as free. Example: pool 1200, existing 300, balance 900.
            If dblValue > DblAdjustableAmt Then
                dblValue = 0
            End If

            mDblBalAmt = DblAdjustableAmt - dblValue

            For rowcnt1 = 1 To flxArap.Rows - 1

                ' After the reset above, this test holds only when dblValue is zero. It looks at
                ' the grid's current row rather than rowcnt1 and is acted on only in the first
                ' pass, so the balance is spread once.
                If rowcnt1 = 1 And mstrflxDCRow = "C" And Trim(flxArap.TextMatrix(flxArap.Row, 22)) = "" And (dblValue > DblAdjustableAmt Or dblValue = 0) Then
                    Adjust_Values_Credit()
                End If

                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 15)) <> "" Then
                    flxArap.TextMatrix(rowcnt1, 21) = Format(CDbl(flxArap.TextMatrix(rowcnt1, 15)), "0.00")
                End If

                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 16)) <> "" Then

                    ' The balance covers the whole column-16 amount, so only the part not yet held
                    ' in column 20 is charged. Example: balance 900, column 16 500, column 20 200
                    ' gives column 20 500 and balance 600.
                    If mDblBalAmt >= Val(flxArap.TextMatrix(rowcnt1, 16)) Then

                        If Val(flxArap.TextMatrix(rowcnt1, 20)) <> Val(flxArap.TextMatrix(rowcnt1, 16)) Then

                            If flxArap.TextMatrix(rowcnt1, 20) <> "" Then
                                mDblBalAmt = Format(mDblBalAmt - (CDbl(flxArap.TextMatrix(rowcnt1, 16)) - CDbl(flxArap.TextMatrix(rowcnt1, 20))), "0.00")
                                flxArap.TextMatrix(rowcnt1, 20) = Format(CDbl(flxArap.TextMatrix(rowcnt1, 16)), "0.00")
                            Else
                                flxArap.TextMatrix(rowcnt1, 20) = Format(CDbl(flxArap.TextMatrix(rowcnt1, 16)), "0.00")
                                mDblBalAmt = Format(mDblBalAmt - CDbl(flxArap.TextMatrix(rowcnt1, 16)), "0.00")
                            End If

                            flxArap.TextMatrix(rowcnt1, 22) = "Y"
                        End If
                    ElseIf mDblBalAmt > 0 Then
                        If Trim(flxArap.TextMatrix(rowcnt1, 20)) <> "" And Val(flxArap.TextMatrix(rowcnt1, 20)) + Val(mDblBalAmt) > CDbl(flxArap.TextMatrix(rowcnt1, 16)) Then
                            tempval = Val(flxArap.TextMatrix(rowcnt1, 16)) - Val(flxArap.TextMatrix(rowcnt1, 20))
                            flxArap.TextMatrix(rowcnt1, 20) = Format(CDbl(flxArap.TextMatrix(rowcnt1, 20)) + tempval, "0.00")
                            mDblBalAmt = mDblBalAmt - tempval
                            flxArap.TextMatrix(rowcnt1, 22) = "Y"
                        ElseIf Trim(flxArap.TextMatrix(rowcnt1, 20)) <> "" And Val(flxArap.TextMatrix(rowcnt1, 20)) + Val(mDblBalAmt) <= CDbl(flxArap.TextMatrix(rowcnt1, 16)) Then
                            flxArap.TextMatrix(rowcnt1, 20) = Format(CDbl(flxArap.TextMatrix(rowcnt1, 20)) + mDblBalAmt, "0.00")
                            mDblBalAmt = mDblBalAmt - mDblBalAmt
                            flxArap.TextMatrix(rowcnt1, 22) = "Y"
                        ElseIf Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 20) <> flxArap.TextMatrix(rowcnt1, 16)) Then
                            flxArap.TextMatrix(rowcnt1, 20) = Format(mDblBalAmt, "0.00")
                            mDblBalAmt = mDblBalAmt - mDblBalAmt
                            flxArap.TextMatrix(rowcnt1, 22) = "Y"
                        End If

                    End If
                End If

                ' Column 20 sums into the debit total and column 21 into the credit total,
                ' counting only marked rows.
                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 20)) <> "" Then
                    DblTotalDebits = Format(flxArap.TextMatrix(rowcnt1, 20) + DblTotalDebits, "0.00")
                End If
                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 21)) <> "" Then
                    DblTotalCredits = Format(flxArap.TextMatrix(rowcnt1, 21) + DblTotalCredits, "0.00")
                End If
            Next

            txtTotalAdjustDebits.Text = Format(DblTotalDebits, "0.00")
            ' The label amount is added back here because DblTotalCredits holds only the column-21
            ' values. Example: lblAmt 1000, credits 200 and balance 100 show 1200 adjustable and
            ' 1100 adjusted.
            txtTotalAdjustCredits.Text = Format(DblTotalCredits + CDbl(lblAmt.Text), "0.00")
            txtTotAdjustableAmt.Text = Format(DblTotalCredits + CDbl(lblAmt.Text), "0.00")
            txtAdjustedAmt.Text = Format(DblTotalCredits + CDbl(lblAmt.Text) - mDblBalAmt, "0.00")
            txtTotBalanceAmt.Text = Format(mDblBalAmt, "0.00")

            frmHMDI = Nothing
        Catch ex As Exception
            ' Only the message, the form's type name and the failing method's name are passed on
            ' to the caller.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fills column 20 of each marked row from its column-16 amount, in grid order, using
    ''' mDblBalAmt. It overwrites column 20 instead of adding to it. Once the balance is used up,
    ''' later marked rows lose their mark and their column-20 value. Example: balance 700 and rows
    ''' of 500, 400 and 300 give 500, then 200, and the third row is cleared.
    ''' </summary>
    Private Sub Adjust_Values_Credit()
        Dim rowcnt1 As Integer

        If mDblBalAmt = 0 Then
            Exit Sub
        End If
        Try
            Dim frmHMDI As System.Windows.Forms.Form
            frmHMDI = Me.ParentForm

            For rowcnt1 = 1 To flxArap.Rows - 1
                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 16)) <> "" Then
                    If mDblBalAmt >= Val(flxArap.TextMatrix(rowcnt1, 16)) Then
                        flxArap.TextMatrix(rowcnt1, 20) = Format(CDbl(flxArap.TextMatrix(rowcnt1, 16)), "0.00")
                        mDblBalAmt = Format(mDblBalAmt - CDbl(flxArap.TextMatrix(rowcnt1, 20)), "0.00")

                        flxArap.TextMatrix(rowcnt1, 22) = "Y"
                    ElseIf mDblBalAmt > 0 Then
                        flxArap.TextMatrix(rowcnt1, 20) = Format(mDblBalAmt, "0.00")
                        mDblBalAmt = mDblBalAmt - mDblBalAmt
                        flxArap.TextMatrix(rowcnt1, 22) = "Y"
                    Else
                        flxArap.TextMatrix(rowcnt1, 22) = ""
                        flxArap.TextMatrix(rowcnt1, 20) = ""
                    End If
                End If
            Next

            frmHMDI = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Works like Adjust_Values_Credit but on the column-15 amounts, writing to column 21.
    ''' </summary>
    Private Sub Adjust_Values_Credit_Deductions()
        Dim rowcnt1 As Integer

        If mDblBalAmt = 0 Then
            Exit Sub
        End If
        Try
            Dim frmHMDI As System.Windows.Forms.Form
            frmHMDI = Me.ParentForm

            For rowcnt1 = 1 To flxArap.Rows - 1
                If Trim(flxArap.TextMatrix(rowcnt1, 22)) = "Y" And Trim(flxArap.TextMatrix(rowcnt1, 15)) <> "" Then
                    If mDblBalAmt >= Val(flxArap.TextMatrix(rowcnt1, 15)) Then
                        flxArap.TextMatrix(rowcnt1, 21) = Format(CDbl(flxArap.TextMatrix(rowcnt1, 15)), "0.00")
                        mDblBalAmt = Format(mDblBalAmt - CDbl(flxArap.TextMatrix(rowcnt1, 21)), "0.00")

                        flxArap.TextMatrix(rowcnt1, 22) = "Y"
                    ElseIf mDblBalAmt > 0 Then
                        flxArap.TextMatrix(rowcnt1, 21) = Format(mDblBalAmt, "0.00")
                        mDblBalAmt = mDblBalAmt - mDblBalAmt
                        flxArap.TextMatrix(rowcnt1, 22) = "Y"
                    Else
                        flxArap.TextMatrix(rowcnt1, 22) = ""
                        flxArap.TextMatrix(rowcnt1, 21) = ""
                    End If
                End If
            Next

            frmHMDI = Nothing
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' VB's Trim strips spaces, so every character except a space is marked handled and never
    ''' typed, which leaves the box read-only to the keyboard. The handlers below repeat the same
    ''' rule for their own boxes.
    ''' </summary>
    Private Sub txtTotDebitBal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotDebitBal.KeyPress
        If Trim(e.KeyChar) <> "" Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtTotCreditBal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotCreditBal.KeyPress
        If Trim(e.KeyChar) <> "" Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtTotalAdjustDebits_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalAdjustDebits.KeyPress
        If Trim(e.KeyChar) <> "" Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtTotalAdjustCredits_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotalAdjustCredits.KeyPress
        If Trim(e.KeyChar) <> "" Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as above, keeping the computed adjustable total from being edited by hand.
    ''' </summary>
    Private Sub txtTotAdjustableAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotAdjustableAmt.KeyPress
        If Trim(e.KeyChar) <> "" Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtAdjustedAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdjustedAmt.KeyPress
        If Trim(e.KeyChar) <> "" Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtTotBalanceAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTotBalanceAmt.KeyPress
        If Trim(e.KeyChar) <> "" Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only the first visible edit box, checked in the order debit, credit, discount, is written
    ''' back into the grid's current row. Its value lands in column 20, 21 or 28 and the row is
    ''' marked "Y".
    ''' </summary>
    Private Sub flxArap_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxArap.Scroll
        If txtDebitAmount.Visible = True Then
            ' Val reads the leading number of the text, so a zero, blank or non-numeric entry
            ' leaves the row unchanged, but the box is still hidden.
            If Val(txtDebitAmount.Text) > 0 Then
                flxArap.TextMatrix(flxArap.Row, 20) = Val(txtDebitAmount.Text)
                flxArap.TextMatrix(flxArap.Row, 22) = "Y"
            End If
            txtDebitAmount.Visible = False
        ElseIf txtCreditAmount.Visible = True Then
            If Val(txtCreditAmount.Text) > 0 Then
                flxArap.TextMatrix(flxArap.Row, 21) = Val(txtCreditAmount.Text)
                flxArap.TextMatrix(flxArap.Row, 22) = "Y"
            End If
            txtCreditAmount.Visible = False
        ElseIf txtCashDiscount.Visible = True Then
            If Val(txtCashDiscount.Text) > 0 Then
                ' The discount is stored as the raw box text, unlike the debit and credit values,
                ' which go in as the numbers Val parsed.
                flxArap.TextMatrix(flxArap.Row, 28) = txtCashDiscount.Text
                flxArap.TextMatrix(flxArap.Row, 22) = "Y"
            End If
            txtCashDiscount.Visible = False
        End If
    End Sub

#End Region

End Class

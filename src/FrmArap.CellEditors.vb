Imports System.Data.SqlClient
Partial Public Class FrmArap
    Inherits System.Windows.Forms.Form
#Region "Control Sizing and create Runtime Control"

    ''' <summary>
    ''' Matches the box by Control.name, so any other control is left alone; Col and Row must
    ''' already point at the target cell, since CellTop, CellLeft, CellWidth, CellHeight and Text
    ''' all describe the grid's current cell.
    ''' </summary>
    Private Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            If Control.name = "txtDebitAmount" Then
                ' FlexGrid reports cell geometry in twips; dividing by 15 gives pixels at 96 DPI,
                ' e.g. a CellTop of 300 twips places the box 20 pixels below the grid's top edge.
                Me.txtDebitAmount.Top = Me.flxArap.Top + (Me.flxArap.CellTop / 15)
                Me.txtDebitAmount.Left = Me.flxArap.Left + (Me.flxArap.CellLeft / 15)
                Me.txtDebitAmount.Width = Me.flxArap.CellWidth / 15
                Me.txtDebitAmount.Height = Me.flxArap.CellHeight / 15
                Me.txtDebitAmount.Visible = True
                ' When the cell text differs from the box's text this fires
                ' txtDebitAmount_TextChanged, which writes the value back and refreshes the row
                ' balance and totals.
                Me.txtDebitAmount.Text = Me.flxArap.Text

            ElseIf Control.name = "txtCreditAmount" Then
                Me.txtCreditAmount.Top = Me.flxArap.Top + (Me.flxArap.CellTop / 15)
                Me.txtCreditAmount.Left = Me.flxArap.Left + (Me.flxArap.CellLeft / 15)
                Me.txtCreditAmount.Width = Me.flxArap.CellWidth / 15
                Me.txtCreditAmount.Height = Me.flxArap.CellHeight / 15
                Me.txtCreditAmount.Visible = True
                Me.txtCreditAmount.Text = Me.flxArap.Text

            ElseIf Control.name = "txtCashDiscount" Then
                Me.txtCashDiscount.Top = Me.flxArap.Top + (Me.flxArap.CellTop / 15)
                Me.txtCashDiscount.Left = Me.flxArap.Left + (Me.flxArap.CellLeft / 15)
                Me.txtCashDiscount.Width = Me.flxArap.CellWidth / 15
                Me.txtCashDiscount.Height = Me.flxArap.CellHeight / 15
                Me.txtCashDiscount.Visible = True
                Me.txtCashDiscount.Text = Me.flxArap.Text
            ElseIf Control.name = "txtCashDiscPer" Then
                Me.txtCashDiscPer.Top = Me.flxArap.Top + (Me.flxArap.CellTop / 15)
                Me.txtCashDiscPer.Left = Me.flxArap.Left + (Me.flxArap.CellLeft / 15)
                Me.txtCashDiscPer.Width = Me.flxArap.CellWidth / 15
                Me.txtCashDiscPer.Height = Me.flxArap.CellHeight / 15
                Me.txtCashDiscPer.Visible = True
                Me.txtCashDiscPer.Text = Me.flxArap.Text
            End If
        Catch ex As Exception
            ' Rewraps the error with the form's type name and the failing method's name; the
            ' calling event handler shows it in a message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & CType(ex.TargetSite.Name, String))
        End Try
    End Sub
    ''' <summary>
    ''' Opens at most one editor per cell change: debit on column 20 of a "Dr" row, credit on column
    ''' 21 of a "Cr" row, discount or percent on columns 28 and 29 of an "Invoice" row in a "BR"
    ''' transaction with the matching flag set.
    ''' </summary>
    Private Sub flxArap_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxArap.EnterCell
        Try
            ' Hides every overlay first, so a box from the previously edited cell never stays over
            ' the new cell, even when the new cell gets no editor or the grid is view-only.
            Set_ControlVisible(False)
            If ViewArap = True Then
                Exit Sub
            End If

            If Me.flxArap.Col = 20 Then
                If Me.flxArap.TextMatrix(flxArap.Row, 17) = "Dr" Then
                    SetControl(Me.txtDebitAmount, flxArap.Row, 12, flxArap)
                    ' Moving focus sends keystrokes into the box, so typing passes through the
                    ' number-only KeyPress filter rather than the grid.
                    Me.txtDebitAmount.Focus()
                End If
            End If

            If Me.flxArap.Col = 21 Then
                If Me.flxArap.TextMatrix(flxArap.Row, 17) = "Cr" Then
                    SetControl(Me.txtCreditAmount, flxArap.Row, 13, flxArap)
                    Me.txtCreditAmount.Focus()
                End If
            End If

            If Me.flxArap.Col = 28 Then
                If gblnCashDiscountForARAP = True Then
                    If Me.CallArapTrasaction = "BR" Then
                        ' Trim lets a padded row-type text still match "Invoice".
                        If Trim(Me.flxArap.TextMatrix(Me.flxArap.Row, 1)) = "Invoice" Then
                            SetControl(Me.txtCashDiscount, flxArap.Row, 28, flxArap)
                            Me.txtCashDiscount.Focus()
                        End If
                    End If
                End If
            End If

            If Me.flxArap.Col = 29 Then
                If gblnCashDiscPerForARAP = True Then
                    If Me.CallArapTrasaction = "BR" Then
                        If Trim(Me.flxArap.TextMatrix(Me.flxArap.Row, 1)) = "Invoice" Then
                            SetControl(Me.txtCashDiscPer, flxArap.Row, 29, flxArap)
                            Me.txtCashDiscPer.Focus()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides all four overlay boxes together; flxArap_EnterCell calls it with False before
    ''' choosing a new editor.
    ''' </summary>
    Private Sub Set_ControlVisible(ByVal BlnValue As Boolean)
        Try
            Me.txtDebitAmount.Visible = BlnValue
            Me.txtCreditAmount.Visible = BlnValue
            Me.txtCashDiscount.Visible = BlnValue
            Me.txtCashDiscPer.Visible = BlnValue
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & CType(ex.TargetSite.Name, String))
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors the credit box into column 21 of the current row, recomputes that row's remaining
    ''' balance, then re-sums the debit and credit columns of every row to refresh the total boxes.
    ''' </summary>
    Private Sub txtCreditAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditAmount.TextChanged
        Try
            If Me.txtCreditAmount.Text <> "" Then
                Me.flxArap.TextMatrix(Me.flxArap.Row, 21) = Me.txtCreditAmount.Text
                ' "Y" marks the row as having an entry; txtCashDiscount_TextChanged writes a
                ' discount only into rows carrying this mark.
                Me.flxArap.TextMatrix(Me.flxArap.Row, 22) = "Y"
            Else
                Me.flxArap.TextMatrix(Me.flxArap.Row, 21) = ""
                Me.txtCreditAmount.Text = ""
                ' The marker is cleared only when the row's debit column is empty too, so a row
                ' that still has a debit keeps its "Y".
                If Me.txtCreditAmount.Text = "" And Me.flxArap.TextMatrix(Me.flxArap.Row, 20) = "" Then
                    Me.flxArap.TextMatrix(Me.flxArap.Row, 22) = ""
                End If
            End If

            If Me.txtCreditAmount.Text <> "" Or Me.txtCreditAmount.Focused Then
                Dim dblCreditAmount As Double
                Dim dblDebitAmount As Double
                Dim intLoop As Integer
                ' Val stops at the first comma, hence the Replace: with column 18 "1,500" and an
                ' entry of 400, column 30 becomes 1500 - 400 = 1100. CInt rounds the entry and the
                ' result to whole numbers, halves to even, so 400.5 counts as 400.
                Me.flxArap.TextMatrix(Me.flxArap.Row, 30) = CInt(Val(Replace(Me.flxArap.TextMatrix(Me.flxArap.Row, 18), ",", "")) - (CInt(Val(Me.txtCreditAmount.Text))))
                For IntRows = 1 To Me.flxArap.Rows - 1
                    ' Blank or zero cells are skipped; Val returns 0 for empty text.
                    If Val(Trim(Me.flxArap.TextMatrix(IntRows, 21))) <> 0 Then
                        dblCreditAmount = Val(Replace(Me.flxArap.TextMatrix(IntRows, 21), ",", "")) + dblCreditAmount
                    End If
                    If Val(Trim(Me.flxArap.TextMatrix(IntRows, 20))) <> 0 Then
                        dblDebitAmount = Val(Replace(Me.flxArap.TextMatrix(IntRows, 20), ",", "")) + dblDebitAmount
                    End If
                Next IntRows
                ' Deductions: lblAmt "2,000" plus credits of 300 gives a credit total of 2300,
                ' which also becomes the adjustable total; the adjusted total is the debit sum.
                If CallArapFromAmtOrDeduc = "Deductions" Then
                    Me.txtTotalAdjustCredits.Text = dblCreditAmount + CInt(Replace(lblAmt.Text, ",", ""))
                    Me.txtTotalAdjustDebits.Text = dblDebitAmount
                    Me.txtAdjustedAmt.Text = dblDebitAmount
                    Me.txtTotAdjustableAmt.Text = CInt(Me.txtTotalAdjustCredits.Text)
                ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                    Me.txtTotalAdjustCredits.Text = dblCreditAmount
                    Me.txtTotalAdjustDebits.Text = dblDebitAmount + Replace(lblAmt.Text, ",", "")
                    Me.txtAdjustedAmt.Text = dblCreditAmount
                End If

                ' Remaining total is adjustable minus adjusted, e.g. 2300 - 400 = 1900; CInt
                ' throws on empty text, and the error reaches the message box below.
                Me.txtTotBalanceAmt.Text = CInt(Replace(Me.txtTotAdjustableAmt.Text, ",", "")) - CInt(Replace(Me.txtAdjustedAmt.Text, ",", ""))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Debit counterpart of txtCreditAmount_TextChanged; it writes column 20 and also subtracts any
    ''' cash discount already in column 28 from the row balance.
    ''' </summary>
    Private Sub txtDebitAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebitAmount.TextChanged
        Try
            If Me.txtDebitAmount.text <> "" Then
                Me.flxArap.TextMatrix(Me.flxArap.Row, 20) = Me.txtDebitAmount.Text
                Me.flxArap.TextMatrix(Me.flxArap.Row, 22) = "Y"
            Else
                Me.flxArap.TextMatrix(Me.flxArap.Row, 20) = ""
                Me.txtDebitAmount.Text = ""
                If Me.txtDebitAmount.Text = "" And Me.flxArap.TextMatrix(Me.flxArap.Row, 21) = "" Then
                    Me.flxArap.TextMatrix(Me.flxArap.Row, 22) = ""
                End If
            End If

            If Me.txtDebitAmount.Text <> "" Or Me.txtDebitAmount.Focused Then
                Dim dblCreditAmount As Double
                Dim dblDebitAmount As Double
                Dim intLoop As Integer
                ' Example: column 18 "1,500", column 28 "100", debit 400 gives 1500 - (100 + 400)
                ' = 1000; column 28 is read without removing commas.
                Me.flxArap.TextMatrix(Me.flxArap.Row, 30) = CInt(Val(Replace(Me.flxArap.TextMatrix(Me.flxArap.Row, 18), ",", "")) - (Val(Me.flxArap.TextMatrix(Me.flxArap.Row, 28)) + Val(Me.txtDebitAmount.Text)))
                For IntRows = 1 To Me.flxArap.Rows - 1
                    If Val(Trim(Me.flxArap.TextMatrix(IntRows, 20))) <> 0 Then
                        dblDebitAmount = Val(Replace(Me.flxArap.TextMatrix(IntRows, 20), ",", "")) + dblDebitAmount
                    End If
                    If Val(Trim(Me.flxArap.TextMatrix(IntRows, 21))) <> 0 Then
                        dblCreditAmount = Val(Replace(Me.flxArap.TextMatrix(IntRows, 21), ",", "")) + dblCreditAmount
                    End If
                Next IntRows
                ' Deductions builds the same totals as the credit handler, but txtTotAdjustableAmt
                ' keeps its earlier value here.
                If CallArapFromAmtOrDeduc = "Deductions" Then
                    Me.txtTotalAdjustDebits.Text = dblDebitAmount
                    Me.txtTotalAdjustCredits.Text = dblCreditAmount + CInt(Replace(lblAmt.Text, ",", ""))
                    Me.txtAdjustedAmt.Text = dblDebitAmount
                ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                    Me.txtTotalAdjustDebits.Text = dblDebitAmount + Replace(lblAmt.Text, ",", "")
                    Me.txtAdjustedAmt.Text = dblCreditAmount
                    Me.txtTotalAdjustCredits.Text = dblCreditAmount
                    Me.txtTotAdjustableAmt.Text = CInt(Me.txtTotalAdjustDebits.Text)
                End If
                Me.txtTotBalanceAmt.Text = CInt(Replace(Me.txtTotAdjustableAmt.Text, ",", "")) _
                                          - CInt(Replace(Me.txtAdjustedAmt.Text, ",", ""))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Non-empty text is applied only while the box is visible and gblnCashDiscountForARAP is True;
    ''' empty text always clears columns 28 and 30 of the current row.
    ''' </summary>
    Private Sub txtCashDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashDiscount.TextChanged
        Try
            If Me.txtCashDiscount.Text <> "" Then
                If Me.gblnCashDiscountForARAP = True And Me.txtCashDiscount.Visible = True Then
                    If Trim(Me.flxArap.TextMatrix(Me.flxArap.Row, 1)) = "Invoice" Then
                        ' A discount is kept only on an invoice that already has a debit;
                        ' otherwise the cell and box are cleared, the nested handler call clears
                        ' columns 28 and 30, and the step below then rewrites column 30 as the
                        ' full outstanding amount.
                        If Me.flxArap.TextMatrix(Me.flxArap.Row, 20) <> "" Then
                            If Me.txtCashDiscount.Text <> "" Then
                                ' Only rows marked "Y" by a debit or credit entry take the
                                ' discount; other rows keep their old column 28.
                                If Me.flxArap.TextMatrix(Me.flxArap.Row, 22) = "Y" Then
                                    Me.flxArap.TextMatrix(Me.flxArap.Row, 28) = Me.txtCashDiscount.Text
                                End If

                            End If
                        Else
                            Me.flxArap.TextMatrix(Me.flxArap.Row, 28) = ""
                            Me.txtCashDiscount.Text = ""
                        End If
                    End If
                    If Trim(Me.flxArap.TextMatrix(Me.flxArap.Row, 1)) = "Invoice" Then
                        ' Example: outstanding "1,500", debit 400, discount 100 gives 1000; here
                        ' the debit is read with commas removed, and the typed discount, not
                        ' column 28, is subtracted.
                        Me.flxArap.TextMatrix(Me.flxArap.Row, 30) = CInt(Val(Replace(Me.flxArap.TextMatrix(Me.flxArap.Row, 18), ",", "")) - (Val(Replace(Me.flxArap.TextMatrix(Me.flxArap.Row, 20), ",", "")) + Val(Me.txtCashDiscount.Text)))
                    End If
                    Dim dblCreditAmount As Double
                    Dim dblDebitAmount As Double
                    Dim intLoop As Integer

                    For IntRows = 1 To Me.flxArap.Rows - 1
                        ' Val ignores blanks, so no Trim is needed for this zero test.
                        If Val(Me.flxArap.TextMatrix(IntRows, 20)) <> 0 Then
                            dblDebitAmount = Val(Replace(Me.flxArap.TextMatrix(IntRows, 20), ",", "")) + dblDebitAmount
                        End If
                        If Val(Me.flxArap.TextMatrix(IntRows, 21)) <> 0 Then
                            dblCreditAmount = Val(Replace(Me.flxArap.TextMatrix(IntRows, 21), ",", "")) + dblCreditAmount
                        End If
                    Next IntRows
                    ' Deductions: the adjustable total equals the credit total including lblAmt,
                    ' as in the credit handler.
                    If CallArapFromAmtOrDeduc = "Deductions" Then
                        Me.txtTotalAdjustCredits.Text = dblCreditAmount + CInt(Replace(lblAmt.Text, ",", ""))
                        Me.txtTotalAdjustDebits.Text = dblDebitAmount
                        Me.txtAdjustedAmt.Text = dblDebitAmount
                        Me.txtTotAdjustableAmt.Text = CInt(Replace(Me.txtTotalAdjustCredits.Text, ",", ""))
                    ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                        Me.txtTotalAdjustCredits.Text = dblCreditAmount
                        Me.txtTotalAdjustDebits.Text = dblDebitAmount + CInt(Replace(lblAmt.Text, ",", ""))
                        Me.txtAdjustedAmt.Text = dblCreditAmount
                    End If

                    Me.txtTotBalanceAmt.Text = CInt(Replace(Me.txtTotAdjustableAmt.Text, ",", "")) _
                                               - CInt(Replace(Me.txtAdjustedAmt.Text, ",", ""))
                End If
            Else
                ' Emptying the box clears both the discount and the row's remaining balance,
                ' without recalculating the totals.
                Me.flxArap.TextMatrix(Me.flxArap.Row, 28) = ""
                Me.flxArap.TextMatrix(Me.flxArap.Row, 30) = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' All three amount boxes share this pair of checks.
    ''' </summary>
    Private Sub txtCashDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCashDiscount.KeyPress
        Try
            'checks < 0 or > 9 else allows only numbers, backspace and one decimal point
            Call AllowNumbersOnly(e)
            ' IndexOf gives the position of the typed character already in the text, or -1 when
            ' absent, e.g. typing "." into "12.5" passes 2.
            Call CheckDecimalPlaces(e, Me.txtCashDiscount.Text.IndexOf(e.KeyChar))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtCreditAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCreditAmount.KeyPress
        Try
            'checks < 0 or > 9 else allows only numbers, backspace and one decimal point
            Call AllowNumbersOnly(e)
            ' Same filtering as the cash discount box, applied to the credit box's own text.
            Call CheckDecimalPlaces(e, Me.txtCreditAmount.Text.IndexOf(e.KeyChar))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtDebitAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDebitAmount.KeyPress
        Try
            'checks < 0 or > 9 else allows only numbers, backspace and one decimal point
            Call AllowNumbersOnly(e)
            ' Same filtering again, measured against the debit box's text.
            Call CheckDecimalPlaces(e, Me.txtDebitAmount.Text.IndexOf(e.KeyChar))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region 'Control Sizing and create Runtime Control

End Class

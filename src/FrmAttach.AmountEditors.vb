Partial Public Class FrmAttach
    Inherits System.Windows.Forms.Form

#Region "Adjusting start"

    ''' <summary>
    ''' Places txtDebitAmount over column 20 of the current row, preloads it with the cell value and
    ''' selects all of it so typing replaces it; rows not marked "Dr" in column 17 get no editor.
    ''' </summary>
    Private Sub fgSettingAddEdit_Debit()
        Try
            fgrow = flxArap.Row
            Dim i As Integer
            ' Only column 20 is acted on, so a grid with fewer than 21 columns never shows the
            ' debit box.
            For i = 1 To flxArap.Cols - 1
                Select Case i
                    Case 20
                        If flxArap.TextMatrix(flxArap.Row, 17) = "Dr" Then
                            txtDebitAmount.Visible = True
                            txtDebitAmount.Width = (flxArap.ColWidth(i) - 20) / 15

                            txtDebitAmount.Top = Me.flxArap.Top + (40 + flxArap.RowPos(fgrow)) / 15
                            txtDebitAmount.Left = Me.flxArap.Left + (40 + flxArap.ColPos(i)) / 15
                            txtDebitAmount.Text = Format(flxArap.TextMatrix(fgrow, i), ".00")
                            txtDebitAmount.SelectionStart = 0
                            txtDebitAmount.SelectionLength = Len(txtDebitAmount.Text)
                            ' Hides the box when the cell is scrolled partly outside the grid's
                            ' left or right edge, above the first data row, or below the grid's
                            ' bottom, rather than drawing it outside the grid.
                            If txtDebitAmount.Left < Me.flxArap.Left Or _
                               txtDebitAmount.Left + txtDebitAmount.Width > Me.flxArap.Left + Me.flxArap.Width Then
                                txtDebitAmount.Visible = False
                            End If
                            If txtDebitAmount.Top < Me.flxArap.Top + flxArap.RowHeight(0) / 15 Or _
                               txtDebitAmount.Top > Me.flxArap.Top + Me.flxArap.Height - txtDebitAmount.Height Then
                                txtDebitAmount.Visible = False
                            End If
                        Else
                            txtDebitAmount.Visible = False
                        End If
                        ' Keeps only one editor visible at a time.
                        txtCreditAmount.Visible = False
                End Select


            Next i

        Catch ex As Exception
            ' Adds the form type and failing method name to the message; callers catch this and
            ' show it in a message box.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Places txtCreditAmount from the current cell's geometry, sizing it to the cell and copying
    ''' the cell text unformatted; unlike the debit version it does not hide the box when the cell
    ''' is out of view.
    ''' </summary>
    Private Sub fgSettingAddEdit_Credit()
        Try
            fgrow = flxArap.Row
            Dim i As Integer
            For i = 1 To flxArap.Cols - 1
                Select Case i
                    Case 21
                        If flxArap.TextMatrix(flxArap.Row, 17) = "Cr" Then
                            txtCreditAmount.Top = Me.flxArap.Top + flxArap.CellTop / 15
                            txtCreditAmount.Left = Me.flxArap.Left + flxArap.CellLeft / 15

                            txtCreditAmount.Width = flxArap.CellWidth / 15
                            txtCreditAmount.Height = flxArap.CellHeight / 15
                            txtCreditAmount.Visible = True
                            txtCreditAmount.Text = flxArap.Text

                        Else
                            txtCreditAmount.Visible = False
                        End If
                        txtDebitAmount.Visible = False
                End Select


            Next i

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub flxArap_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxArap.ClickEvent
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the editor only for the matching column and sign, and focuses it only if positioning
    ''' left it visible.
    ''' </summary>
    Private Sub flxArap_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxArap.EnterCell
        Try
            If flxArap.Col = 20 And flxArap.TextMatrix(flxArap.Row, 17) = "Dr" Then
                fgSettingAddEdit_Debit()
                If txtDebitAmount.Visible = True Then
                    txtDebitAmount.Select()
                End If
            End If
            If flxArap.Col = 21 And flxArap.TextMatrix(flxArap.Row, 17) = "Cr" Then
                fgSettingAddEdit_Credit()
                If txtCreditAmount.Visible = True Then
                    txtCreditAmount.Select()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Hides the editor and hands focus back to the grid on the debit column.
    ''' </summary>
    Private Sub txtDebitAmount_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebitAmount.LostFocus
        Try
            txtDebitAmount.Visible = False
            flxArap.Col = 20
            flxArap.Select()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtCreditAmount_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditAmount.LostFocus
        Try
            txtCreditAmount.Visible = False
            flxArap.Col = 21
            flxArap.Select()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtDebitAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebitAmount.TextChanged
        Try
            Dim strCost_Debit As Double
            Dim dblTotDebit As Double
            If txtDebitAmount.Text <> "" Then
                ' Any non-empty text marks the row as adjusted in column 22.
                flxArap.TextMatrix(fgrow, 20) = Format(txtDebitAmount.Text, "0.00")
                flxArap.TextMatrix(fgrow, 22) = "Y"
            Else
                flxArap.TextMatrix(fgrow, 20) = ""
                txtDebitAmount.Text = ""
                ' Column 22 is cleared only when neither adjustment column holds a value for this
                ' row.
                If txtDebitAmount.Text = "" And flxArap.TextMatrix(fgrow, 21) = "" Then

                    flxArap.TextMatrix(fgrow, 22) = ""
                End If
            End If

            Dim i As Integer

            ' Re-sums every data row, skipping blank or zero cells; Val reads only the leading
            ' numeric part, so non-numeric text adds 0. Example: debit cells "100.00" and "50"
            ' give 150.
            For i = 1 To flxArap.Rows - 1
                If Not Val(Trim(flxArap.TextMatrix(i, 20))) = 0 Then
                    strCost_Debit = Val(flxArap.TextMatrix(i, 20)) + strCost_Debit
                End If
                If Not Val(Trim(flxArap.TextMatrix(i, 21))) = 0 Then
                    dblTotDebit = Val(flxArap.TextMatrix(i, 21)) + dblTotDebit
                End If
            Next i
            If CallArapFromAmtOrDeduc = "Deductions" Then
                txtTotalAdjustDebits.Text = Format(strCost_Debit, "0.00")
                txtTotalAdjustCredits.Text = Format(dblTotDebit + CDbl(LblAmt.Text), "0.00")

                txtAdjustedAmt.Text = Format(strCost_Debit, "0.00")
            ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                txtTotalAdjustDebits.Text = Format(strCost_Debit + CDbl(LblAmt.Text), "0.00")

                txtAdjustedAmt.Text = Format(dblTotDebit, "0.00")

                'swapped if loop - due to transaction case,total debits in details are less compared to total balance ie. deals charges and credit unapplied,carries forward, so it was necessary to swap the order,due to overwriting of data. proably whenever there is anything in totdebit donot loose other amounts due to overwite,vice versa is not so.
                txtTotalAdjustCredits.Text = Format(dblTotDebit, "0.00")
                txtTotAdjustableAmt.Text = Format(CDbl(txtTotalAdjustDebits.Text), "0.00")
            End If

            ' Continuing the example, 350.00 minus 30.00 gives a balance of 320.00. In Deductions
            ' mode txtTotAdjustableAmt is not set here, so its existing text is used; CDbl of
            ' empty text throws and lands in the Catch.
            txtTotBalanceAmt.Text = Format(CDbl(txtTotAdjustableAmt.Text) - CDbl(txtAdjustedAmt.Text), "0.00")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of the debit handler for column 21; the cell gets the raw text, not a two-decimal
    ''' format.
    ''' </summary>
    Private Sub txtCreditAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditAmount.TextChanged
        Try
            Dim dblTotCredit As Double
            Dim dblQty_debit As Double
            If txtCreditAmount.Text <> "" Then
                flxArap.TextMatrix(fgrow, 21) = txtCreditAmount.Text
                flxArap.TextMatrix(fgrow, 22) = "Y"
            Else
                flxArap.TextMatrix(fgrow, 21) = ""
                txtCreditAmount.Text = ""
                If txtCreditAmount.Text = "" And flxArap.TextMatrix(fgrow, 20) = "" Then
                    flxArap.TextMatrix(fgrow, 22) = ""
                End If
            End If
            Dim i As Integer

            For i = 1 To flxArap.Rows - 1
                If Not Val(Trim(flxArap.TextMatrix(i, 21))) = 0 Then
                    dblTotCredit = Val(flxArap.TextMatrix(i, 21)) + dblTotCredit
                End If

                If Not Val(Trim(flxArap.TextMatrix(i, 20))) = 0 Then
                    dblQty_debit = Val(flxArap.TextMatrix(i, 20)) + dblQty_debit
                End If

            Next i
            ' Deductions mode adds LblAmt to the credits and treats the debit sum as the adjusted
            ' amount.
            If CallArapFromAmtOrDeduc = "Deductions" Then
                'we need to interchange the value of the deductions and amount flexgrid due to flexgrid displaying values in alphbetaoouy ordre.
                txtTotalAdjustCredits.Text = CDbl(dblTotCredit) + CDbl(LblAmt.Text)
                txtTotalAdjustDebits.Text = CDbl(dblQty_debit)
                txtAdjustedAmt.Text = CDbl(dblQty_debit)
                txtTotAdjustableAmt.Text = CDbl(txtTotalAdjustCredits.Text)
            ElseIf CallArapFromAmtOrDeduc = "Amount" Then
                txtTotalAdjustCredits.Text = CDbl(dblTotCredit)
                txtTotalAdjustDebits.Text = CDbl(dblQty_debit) + CDbl(LblAmt.Text)
                txtAdjustedAmt.Text = Math.Round(dblTotCredit, 2)
            End If
            ' Same balance rule as the debit handler: adjustable minus adjusted.
            txtTotBalanceAmt.Text = CDbl(txtTotAdjustableAmt.Text) - CDbl(txtAdjustedAmt.Text)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtDebitAmount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDebitAmount.Validating
        Try
            ' Column 18 is the ceiling; cancelling keeps focus in the box until the amount fits,
            ' and Val treats non-numeric text as 0, which always passes.
            If Val(txtDebitAmount.Text) > Val(flxArap.TextMatrix(fgrow, 18)) Then
                MsgBox("Adjusting Debit Amount should not be greater than document balance.", MsgBoxStyle.Information, "MESSAGE")
                e.Cancel = True
            Else
                e.Cancel = False
                flxArap.Select()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub txtCreditAmount_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCreditAmount.Validating
        Try
            If Val(txtCreditAmount.Text) > Val(flxArap.TextMatrix(fgrow, 18)) Then
                MsgBox("Adjusting Credit Amount should not be greater than document balance.", MsgBoxStyle.Information, "MESSAGE")
                e.Cancel = True
            Else
                e.Cancel = False
                flxArap.Select()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Lets only Escape, Up, Right and Down through; every other key is left to the text box as
    ''' ordinary typing.
    ''' </summary>
    Private Sub txtDebitAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDebitAmount.KeyDown
        If Not e.KeyValue = Keys.Escape And Not e.KeyValue = Keys.Up _
         And Not e.KeyValue = Keys.Right And Not e.KeyValue = Keys.Down Then
            Exit Sub
        End If
        ' Repeats the balance check so arrow keys cannot move the editor while the amount is too
        ' large; the message is shown and the box stays on its row.
        If Val(txtDebitAmount.Text) > Val(flxArap.TextMatrix(fgrow, 18)) Then
            MsgBox("Adjusting Debit Amount should not be greater than document balance.", MsgBoxStyle.Information, "MESSAGE")
        Else
            KeyDown_Debit(e.KeyValue)
        End If

    End Sub
    Private Sub txtCreditAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCreditAmount.KeyDown
        If Not e.KeyValue = Keys.Escape And Not e.KeyValue = Keys.Up _
         And Not e.KeyValue = Keys.Right And Not e.KeyValue = Keys.Down Then
            Exit Sub
        End If
        If Val(txtCreditAmount.Text) > Val(flxArap.TextMatrix(fgrow, 18)) Then
            MsgBox("Adjusting Credit Amount should not be greater than document balance.", MsgBoxStyle.Information, "MESSAGE")
        Else
            KeyDown_Credit(e.KeyValue)
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move the grid row, update fgrow, and reposition the debit box; the other keys do
    ''' nothing here.
    ''' </summary>
    Private Sub KeyDown_Debit(ByVal KEYVALUE As Integer)
        With flxArap
            Select Case KEYVALUE
                Case Keys.Up
                    ' Row 0 is the header row, so Up stops at row 1 and Down stops at the last
                    ' row.
                    If .Row = 1 Then Exit Sub
                    .Row = .Row - 1
                    fgrow = .Row
                    fgSettingAddEdit_Debit()
                Case Keys.Down
                    If .Row = .Rows - 1 Then Exit Sub
                    .Row = .Row + 1
                    fgrow = .Row
                    fgSettingAddEdit_Debit()
                Case Keys.Left
                Case Keys.Right
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Same movement as KeyDown_Debit, repositioning the credit box instead.
    ''' </summary>
    Private Sub KeyDown_Credit(ByVal KEYVALUE As Integer)
        With flxArap
            Select Case KEYVALUE
                Case Keys.Up
                    If .Row = 1 Then Exit Sub
                    .Row = .Row - 1
                    fgrow = .Row
                    fgSettingAddEdit_Credit()
                Case Keys.Down
                    If .Row = .Rows - 1 Then Exit Sub
                    .Row = .Row + 1
                    fgrow = .Row
                    fgSettingAddEdit_Credit()
                Case Keys.Left

                Case Keys.Right

            End Select
        End With

    End Sub
#End Region
End Class

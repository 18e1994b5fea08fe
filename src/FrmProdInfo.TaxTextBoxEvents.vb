Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mirrors txtTax9 into the selected row on every change, so the cell follows each keystroke
    ''' rather than waiting for focus to leave the box.
    ''' </summary>
    Private Sub txtTax9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTax9.TextChanged
        With Me
            ' Trim makes a box holding only spaces clear the cell instead of reaching
            ' FormatNumber, which needs text that converts to a number.
            If Trim(.txtTax9.Text) = "" Then
                .flxTax.set_TextMatrix(.flxTax.RowSel, 33, "")
            ElseIf IsNumeric(.txtTax9.Text) Then
                ' FormatNumber keeps two decimals, so typing 12.5 puts 12.50 in the cell and 3
                ' puts 3.00; the box itself keeps exactly what was typed.
                .flxTax.set_TextMatrix(.flxTax.RowSel, 33, FormatNumber(.txtTax9.Text, 2))
            End If
        End With
    End Sub

    Private Sub txtMinimumQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinimumQty.TextChanged
        With Me
            If Trim(.txtMinimumQty.Text) = "" Then
                .flxTax.set_TextMatrix(.flxTax.RowSel, 6, "")
            Else
                ' Minimum quantity is stored trimmed but unformatted, so 25 stays 25 with no
                ' decimals added, in line with the digits-only filter on this box.
                .flxTax.set_TextMatrix(.flxTax.RowSel, 6, Trim(.txtMinimumQty.Text))
            End If
        End With
    End Sub

    Private Sub txtLocalTax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLocalTax.TextChanged
        With Me
            If Trim(.txtLocalTax.Text) = "" Then
                .flxTax.set_TextMatrix(.flxTax.RowSel, 7, "")
            Else
                ' Unlike the other tax boxes, local tax goes into the grid as trimmed text without
                ' two-decimal formatting, so 5.5 is stored as 5.5, not 5.50.
                .flxTax.set_TextMatrix(.flxTax.RowSel, 7, Trim(.txtLocalTax.Text))
                Dim str As String = .flxTax.get_TextMatrix(.flxTax.RowSel, 7)
            End If
        End With
    End Sub

    Private Sub txtOctroi_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOctroi.TextChanged
        With Me
            If Trim(.txtOctroi.Text) = "" Then
                .flxTax.set_TextMatrix(.flxTax.RowSel, 10, "")
            ElseIf IsNumeric(.txtOctroi.Text) Then
                ' Same two-decimal formatting as the other tax columns: 4 becomes 4.00 in column
                ' 10.
                .flxTax.set_TextMatrix(.flxTax.RowSel, 10, FormatNumber(.txtOctroi.Text, 2))
            End If
        End With
    End Sub

    Private Sub txtCentralTax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCentralTax.TextChanged
        With Me
            If Trim(.txtCentralTax.Text) = "" Then
                .flxTax.set_TextMatrix(.flxTax.RowSel, 8, "")
            ElseIf IsNumeric(.txtCentralTax.Text) Then
                ' Central tax is formatted to two decimals before it reaches column 8.
                .flxTax.set_TextMatrix(.flxTax.RowSel, 8, FormatNumber(.txtCentralTax.Text, 2))
            End If
        End With
    End Sub

    Private Sub txtOldSalesTax_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOldSalesTax.TextChanged
        With Me
            If Trim(.txtOldSalesTax.Text) = "" Then
                .flxTax.set_TextMatrix(.flxTax.RowSel, 9, "")
            ElseIf IsNumeric(.txtOldSalesTax.Text) Then
                ' Old sales tax is formatted to two decimals before it reaches column 9, unlike
                ' local tax in column 7.
                .flxTax.set_TextMatrix(.flxTax.RowSel, 9, FormatNumber(.txtOldSalesTax.Text, 2))
                Dim str As String = .flxTax.get_TextMatrix(.flxTax.RowSel, 9)
            End If
        End With
    End Sub

    Private Sub txtSurcharge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSurcharge.TextChanged
        With Me
            If Trim(.txtSurcharge.Text) = "" Then
                .flxTax.set_TextMatrix(.flxTax.RowSel, 11, "")
            ElseIf IsNumeric(.txtSurcharge.Text) Then
                ' Surcharge is formatted to two decimals before it reaches column 11.
                .flxTax.set_TextMatrix(.flxTax.RowSel, 11, FormatNumber(.txtSurcharge.Text, 2))
            End If
        End With
    End Sub

    Private Sub txtOldTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOldTax.KeyPress
        Try
            ' Unlike the other tax boxes, this one filters keys only while adding or editing.
            ' Otherwise the Else branch marks every character handled, Backspace included, so
            ' nothing can be typed into it.
            If mblnAddFlag = True Or mblnEditFlag = True Then
                ' KeyPress runs before the character is inserted, so the text passed is the value
                ' before this key. Numeric_n_Decimals gets the key's character code, 9999999.99
                ' and 2 decimals. NumericOnly then gets the same event args, so both act on this
                ' one keystroke in that order.
                Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtOldTax.Text, 9999999.99, 2, False)
                NumericOnly(e, Asc(e.KeyChar), "", txtOldTax.Text, "100")
                Exit Sub
            Else
                e.Handled = True
            End If
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtNewTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewTax.KeyPress
        Try
            ' Same add-or-edit gate as txtOldTax: outside those modes every typed character is
            ' swallowed.
            If mblnAddFlag = True Or mblnEditFlag = True Then
                ' Same filter pair and arguments as txtOldTax, applied to the new tax text as it
                ' was before this key.
                Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtNewTax.Text, 9999999.99, 2, False)
                NumericOnly(e, Asc(e.KeyChar), "", txtNewTax.Text, "100")
                Exit Sub
            Else
                e.Handled = True
            End If
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' There is no add or edit check here, so these boxes filter keystrokes the same way in every
    ''' mode. The same pair of calls repeats for txtTax2 to txtTax9, surcharge, old sales tax,
    ''' octroi, local tax and central tax.
    ''' </summary>
    Private Sub txtTax1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax1.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax1.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax1.Text, "100")
        Catch objException As Exception
            ' An exception from either filter is reported in a message box, and the event then
            ' returns with e.Handled as the filters left it.
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax2.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax2.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax2.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax3.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax3.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax3.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax4.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax4.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax4.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax5.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax5.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax5.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax6.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax6.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax6.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax7.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax7.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax7.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax8.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax8.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax8.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtTax9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTax9.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtTax9.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtTax9.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtSurcharge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSurcharge.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtSurcharge.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtSurcharge.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtOldSalesTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOldSalesTax.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtOldSalesTax.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtOldSalesTax.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtOctroi_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOctroi.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtOctroi.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtOctroi.Text, 100)
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtMinimumQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMinimumQty.KeyPress
        Try
            ' Minimum quantity goes through AllowNumbersOnly instead of the decimal filters, which
            ' matches its TextChanged handler storing the value without decimal formatting.
            AllowNumbersOnly(e)
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtLocalTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocalTax.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtLocalTax.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtLocalTax.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtCentralTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCentralTax.KeyPress
        Try
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtCentralTax.Text, 9999999.99, 2, False)
            NumericOnly(e, Asc(e.KeyChar), "", txtCentralTax.Text, "100")
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Part of the Enter chain txtLocalTax, txtOldSalesTax, txtSurcharge, txtTax1, txtTax2. The
    ''' arrow keys instead move the grid's current cell.
    ''' </summary>
    Private Sub txtLocalTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLocalTax.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Me.txtOldSalesTax.Focus()
            End If

            ' After an Enter focus change the handler stops here, since Enter is not among the
            ' keys this test lets through to the grid navigation.
            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Up
                    ' Row 1 is the lowest row Up moves to; from row 1 the Row stays put and fgrow
                    ' keeps its previous value.
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        ' fgrow is updated only by Up and Down; column moves leave it unchanged.
                        fgrow = flxTax.Row
                    End If
                    ' EnterCell runs even when the row did not change, so pressing Up on row 1
                    ' still reruns the cell-entry handling for the current cell.
                    flxTax_EnterCell(sender, e)
                Case Keys.Right
                    ' Col stops at Cols - 1, the last column. Since column 33 is written, the grid
                    ' has at least 34 columns, and with exactly 34, Right from column 33 leaves
                    ' Col at 33.
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Down
                    ' Rows - 1 is the last row: with Rows = 5, Down from row 4 leaves Row at 4 and
                    ' fgrow unchanged, but EnterCell below still runs.
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)
            End Select
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Enter passes focus on to txtSurcharge; the arrow keys move the grid exactly as in
    ''' txtLocalTax_KeyDown.
    ''' </summary>
    Private Sub txtOldSalesTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOldSalesTax.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Me.txtSurcharge.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        ' Keeps fgrow in step with the row reached by the arrow key, as in every
                        ' KeyDown handler here.
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)
            End Select
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Enter passes focus on to txtTax1; the arrow handling is the same bounded Row and Col
    ''' stepping as the other KeyDown handlers.
    ''' </summary>
    Private Sub txtSurcharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSurcharge.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Me.txtTax1.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)
            End Select
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' txtTax1 sends Enter on to txtTax2; the arrow handling matches txtLocalTax_KeyDown, including
    ''' calling EnterCell when the move hits an edge.
    ''' </summary>
    Private Sub txtTax1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Me.txtTax2.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        ' The row reached by Down is recorded only when the move actually
                        ' happened, so at the last row fgrow stays as it was.
                        fgrow = flxTax.Row
                    End If
                    flxTax_EnterCell(sender, e)
            End Select
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

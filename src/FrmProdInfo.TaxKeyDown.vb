Option Strict Off
Option Explicit On
Partial Public Class FrmProdInfo
    Inherits System.Windows.Forms.Form

#Region "Tax Key Down Events"

    ''' <summary>
    ''' Enter passes focus along the chain txtTax2, txtTax3 and so on up to txtTax9; the Enter key
    ''' then fails the guard below and the handler ends.
    ''' </summary>
    Private Sub txtTax2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax2.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtTax3.Focus()
            End If

            ' Only Escape, Left, Up, Right and Down get past this guard; every other key, Enter
            ' included, ends the handler here.
            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                ' Up moves to the previous row unless already on row 1, the first row under the
                ' header; from row 3 the grid goes to row 2 and fgrow becomes 2, while on row 1
                ' nothing changes.
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    ' flxTax_EnterCell runs even when the row did not move, so the current cell is
                    ' entered again at the edge as well.
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    ' Right stops at Cols - 1, the last column; with 17 columns the cursor cannot
                    ' pass column 16.
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    ' Down stops at Rows - 1, the last data row; with Rows = 5 the data rows are 1
                    ' to 4, so Down on row 4 keeps both Row and fgrow unchanged.
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            ' Errors during navigation are shown in a message box and swallowed, so the grid
            ' position and focus stay wherever they had reached.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Same arrow handling as txtTax2_KeyDown; Enter passes focus to txtTax4.
    ''' </summary>
    Private Sub txtTax3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax3.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtTax4.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern; Enter passes focus to txtTax5.
    ''' </summary>
    Private Sub txtTax4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax4.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtTax5.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern; Enter passes focus to txtTax6, and the arrows move the grid cursor and
    ''' re-enter the cell through flxTax_EnterCell.
    ''' </summary>
    Private Sub txtTax5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax5.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtTax6.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    ' Horizontal moves change only Col and never write fgrow; only vertical moves
                    ' record a row.
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern; Enter passes focus to txtTax7.
    ''' </summary>
    Private Sub txtTax6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax6.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtTax7.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern; Enter passes focus to txtTax8.
    ''' </summary>
    Private Sub txtTax7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax7.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtTax8.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Enter here passes focus to txtTax9, the last box in the chain.
    ''' </summary>
    Private Sub txtTax8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax8.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                txtTax9.Focus()
            End If

            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Turns three control characters into the Save, Edit and Cancel actions by calling those
    ''' buttons' Click handlers directly, passing on the key event as their argument.
    ''' </summary>
    Private Sub FrmProdInfo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Saving from the keyboard works only while CmdSave is visible, so the shortcut cannot
            ' save when the button is hidden.
            If Asc(e.KeyChar) = 19 Then
                If CmdSave.Visible Then CmdSave_Click(sender, e)
            ElseIf Asc(e.KeyChar) = 5 Then
                ' Edit and cancel have no visibility check here, so their handlers are called
                ' whatever state the buttons are in.
                CmdEdit_Click(sender, e)
            ElseIf Asc(e.KeyChar) = 18 Then
                CmdCancel_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Has no Enter handling; its arrow navigation has the same bounds as the txtTax editors.
    ''' </summary>
    Private Sub txtCentralTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCentralTax.KeyDown
        Try
            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Arrow navigation only, with the same bounds as the other editors: rows 1 to Rows - 1 and
    ''' columns up to Cols - 1.
    ''' </summary>
    Private Sub txtOctroi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOctroi.KeyDown

        Try
            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Has no Enter handling of its own, so Enter ends the handler at the guard without moving
    ''' focus.
    ''' </summary>
    Private Sub txtTax9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTax9.KeyDown

        Try
            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Acts only in edit mode; outside it, validation of the tax type has no effect here.
    ''' </summary>
    Private Sub cmbTaxType_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTaxType.Validated
        Try
            With Me
                If mblnEditFlag Then
                    ' Any validation in edit mode enables cmdApply, whether or not a tax type was
                    ' chosen.
                    .cmdApply.Enabled = True
                    ' A blank tax type sends control back through flxTax_EnterCell for the current
                    ' cell, while a chosen one calls GridControls(False) instead.
                    If (.cmbTaxType.Text = "") Then
                        Call flxTax_EnterCell(sender, e)
                    Else
                        Call GridControls(False)
                    End If
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    Private Sub flxTax_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxTax.Enter

    End Sub
    ''' <summary>
    ''' Runs on every scroll: SetControlVisible(False) first, then each of the nine txtTax boxes is
    ''' hidden in turn, so none of them is left showing after the grid moves.
    ''' </summary>
    Private Sub flxTax_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxTax.Scroll
        SetControlVisible(False)
        txtTax1.Visible = False
        txtTax2.Visible = False
        txtTax3.Visible = False
        txtTax4.Visible = False
        txtTax5.Visible = False
        txtTax6.Visible = False
        txtTax7.Visible = False
        txtTax8.Visible = False
        txtTax9.Visible = False
    End Sub
    ''' <summary>
    ''' Search runs only when the grid has at least one data row and neither add nor edit mode is
    ''' on, so typing during editing never reaches FlexFind.
    ''' </summary>
    Private Sub flxTax_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles flxTax.KeyPressEvent
        If flxTax.Rows > 1 Then
            If Not mblnAddFlag And Not mblnEditFlag Then
                lblSearch.Visible = True
                lblSearchCriteria.Visible = True
                ' FlexFind gets the grid, the criteria label and the typed key code; the label's
                ' text after the call decides whether lblSearch stays shown.
                Call FlexFind(flxTax, lblSearchCriteria, e.keyAscii)
                ' With empty criteria only lblSearch is hidden; lblSearchCriteria stays visible
                ' with no text.
                If Len(lblSearchCriteria.Text) = 0 Then
                    lblSearch.Visible = False
                End If
            End If
        End If
    End Sub
    Private Sub cmdGetProducts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGetProducts.Click
        Try
        Catch ex As Exception
            Throw New System.ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Changing the division empties the product combo before Fillcombo refills it, then cuts the
    ''' grid back to its header row.
    ''' </summary>
    Private Sub cmbDivision_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDivision.SelectedIndexChanged
        CmbProdName.Text = ""
        CmbProdName.Items.Clear()
        Call Fillcombo()
        ' Rows = 1 drops every data row, which also blocks type-to-search until rows are loaded
        ' again.
        flxTax.Rows = 1
        ' GridControls(False) runs after the grid has shrunk, the same call made when a tax type
        ' is chosen.
        Call GridControls(False)
    End Sub

#Region "Excise Percentage"
    ''' <summary>
    ''' Same arrow navigation as the tax editors, with no Enter handling.
    ''' </summary>
    Private Sub txtExcisePer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtExcisePer.KeyDown
        Try
            If e.KeyCode <> Keys.Escape And e.KeyCode <> Keys.Left And e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Right And e.KeyCode <> Keys.Down Then Exit Sub
            Select Case e.KeyCode
                Case Keys.Left
                    If flxTax.Col <> 1 Then flxTax.Col = flxTax.Col - 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Up
                    If flxTax.Row <> 1 Then
                        flxTax.Row = flxTax.Row - 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Right
                    If flxTax.Col <> flxTax.Cols - 1 Then flxTax.Col = flxTax.Col + 1
                    Call flxTax_EnterCell(sender, e)
                Case Keys.Down
                    If flxTax.Row <> flxTax.Rows - 1 Then
                        flxTax.Row = flxTax.Row + 1
                        fgrow = flxTax.Row
                    End If
                    Call flxTax_EnterCell(sender, e)
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Both calls run on every keystroke; KeyPress fires before the character is inserted, so each
    ''' receives the text as it was before this key.
    ''' </summary>
    Private Sub txtExcisePer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtExcisePer.KeyPress
        Try
            ' Passed 9999999.99 and 2 as its limit arguments, with an empty string and False.
            Call Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtExcisePer.Text, 9999999.99#, 2, False)
            ' Runs after the first call on the same key, passed 100 as its limit argument.
            Call NumericOnly(e, Asc(e.KeyChar), "", txtExcisePer.Text, 100)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Each change is written at once into column 16 of the selected row (RowSel), so the grid
    ''' holds the excise percentage before any save.
    ''' </summary>
    Private Sub txtExcisePer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExcisePer.TextChanged
        ' Text that is blank or all spaces clears the cell instead of being formatted.
        If Trim(txtExcisePer.Text) = "" Then
            flxTax.TextMatrix(flxTax.RowSel, 16) = ""
        ElseIf IsNumeric(txtExcisePer.Text) Then
            ' Stored with exactly two decimals: typing "12.5" stores "12.50", and "7" stores
            ' "7.00".
            flxTax.TextMatrix(flxTax.RowSel, 16) = FormatNumber(txtExcisePer.Text, 2)
        End If
    End Sub
#End Region


    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

End Class

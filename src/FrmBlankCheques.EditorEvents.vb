Imports BL
Partial Public Class FrmBlankCheques
    Inherits System.Windows.Forms.Form

#Region "Control Events"

    ''' <summary>
    ''' Enter in the amount editor finishes the current row. A row is appended only when the cursor
    ''' is on the last row. Each editor is then laid over its column of the current row, and focus
    ''' moves to the first visible editor.
    ''' </summary>
    Private Sub txtChequeAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtChequeAmount.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                blnEnter_Cell = False

                ' Example: with Rows = 3 and Row = 2, Rows becomes 4 and Row becomes 3. With Row =
                ' 1, no row is added and the editors stay on row 1.
                If flxChequeDetails.Rows - 1 = flxChequeDetails.Row Then
                    flxChequeDetails.Rows = flxChequeDetails.Rows + 1
                    flxChequeDetails.Row = flxChequeDetails.Rows - 1
                End If

                ' Each editor is positioned by both helpers, and only the vertical call takes the
                ' column index. The cheque number editor in column 2 is always shown.
                HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 2, txtChqNo)
                txtChqNo.Visible = True

                ' A column of width zero is hidden, so its editor is hidden too. Column 1 below is
                ' tested with > 0 rather than <> 0.
                If flxChequeDetails.ColWidth(3) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpChequeDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 3, DtpChequeDate)
                    DtpChequeDate.Visible = True
                Else
                    DtpChequeDate.Visible = False
                End If

                If flxChequeDetails.ColWidth(4) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpExpDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 4, DtpExpDate)
                    DtpExpDate.Visible = True
                Else
                    DtpExpDate.Visible = False
                End If

                If flxChequeDetails.ColWidth(1) > 0 Then
                    HorizontallyAlignControlOnGrid(cmbLob, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 1, cmbLob)
                    cmbLob.Visible = True
                Else
                    cmbLob.Visible = False
                End If

                ' Both bank editors sit over column 5. chkNewBank decides which one is visible:
                ' free text for a new bank, the list otherwise.
                HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 5, txtBankName)
                HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 5, cmbBankName)

                If chkNewBank.Checked = True Then
                    txtBankName.Visible = True
                    cmbBankName.Visible = False
                Else
                    txtBankName.Visible = False
                    cmbBankName.Visible = True
                End If

                HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, 6, txtBranchName)
                txtBranchName.Visible = True

                If flxChequeDetails.ColWidth(7) <> 0 Then
                    HorizontallyAlignControlOnGrid(txtChequeAmount, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, 7, txtChequeAmount)
                    txtChequeAmount.Visible = True
                Else
                    txtChequeAmount.Visible = False
                End If

                ' Focus goes to the line-of-business list when column 1 is visible, otherwise to
                ' the cheque number.
                blnEnter_Cell = True
                If flxChequeDetails.ColWidth(1) > 0 Then
                    cmbLob.Focus()
                Else
                    txtChqNo.Focus()
                End If
            End If

        Catch ex As Exception
            ' Failures are reported in the information box and a message box, and the row may be
            ' left partly set up.
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the typed cheque number into column 2. A non-blank number also stamps the cheque date
    ''' into column 3 as day/month/year without padding, so day 5 of month 3 gives "5/3/" followed
    ''' by the year.
    ''' </summary>
    Private Sub txtChqNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChqNo.TextChanged
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 2) = txtChqNo.Text
        If Trim(txtChqNo.Text) <> "" Then
            flxChequeDetails.TextMatrix(flxChequeDetails.Row, 3) = DtpChequeDate.Value.Day & "/" & DtpChequeDate.Value.Month & "/" & DtpChequeDate.Value.Year
        End If

    End Sub


    ''' <summary>
    ''' Choosing a listed bank copies col1 into column 5 and fills the branch (col3) and account
    ''' (col2) editors, whose TextChanged handlers then write columns 6 and 8. No selection or an
    ''' empty col1 leaves the row unchanged.
    ''' </summary>
    Private Sub cmbBankName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBankName.SelectedIndexChanged
        If cmbBankName.SelectedItem IsNot Nothing Then
            If cmbBankName.SelectedItem.col1 <> "" Then
                flxChequeDetails.TextMatrix(flxChequeDetails.Row, 5) = cmbBankName.SelectedItem.col1
                txtBranchName.Text = cmbBankName.SelectedItem.col3
                txtAccountNo.Text = cmbBankName.SelectedItem.col2
            End If
        End If

    End Sub


    ''' <summary>
    ''' Shares column 5 with the bank list, so whichever editor changes last wins.
    ''' </summary>
    Private Sub txtBankName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBankName.TextChanged
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 5) = txtBankName.Text
    End Sub

    Private Sub txtBranchName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBranchName.TextChanged
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 6) = txtBranchName.Text
    End Sub

    ''' <summary>
    ''' Remarks are kept in column 13.
    ''' </summary>
    Private Sub txtRemarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 13) = TxtRemarks.Text
    End Sub


    ''' <summary>
    ''' The account number goes to column 8, either typed or filled from the bank list.
    ''' </summary>
    Private Sub txtAccountNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccountNo.TextChanged
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 8) = txtAccountNo.Text
    End Sub

    ''' <summary>
    ''' Leaving the cheque date picker rewrites both column 3 and the expiry date in column 4, using
    ''' the same unpadded day/month/year form.
    ''' </summary>
    Private Sub DtpChequeDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DtpChequeDate.Validating
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 3) = DtpChequeDate.Value.Day & "/" & DtpChequeDate.Value.Month & "/" & DtpChequeDate.Value.Year
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 4) = DtpExpDate.Value.Day & "/" & DtpExpDate.Value.Month & "/" & DtpExpDate.Value.Year

    End Sub

    ''' <summary>
    ''' The amount is stored in column 7 exactly as typed, with no numeric check here.
    ''' </summary>
    Private Sub txtChequeAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChequeAmount.TextChanged
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, 7) = txtChequeAmount.Text
    End Sub


    ''' <summary>
    ''' Enter moves on to the pay-in slip list. Delete clears both the text and the selection.
    ''' </summary>
    Private Sub cmbAccountName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAccountName.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmbPayinslip.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            cmbAccountName.Text = ""
            cmbAccountName.SelectedIndex = -1
        End If

    End Sub
    ''' <summary>
    ''' Enter passes focus to the new-bank check box, continuing the chain started at
    ''' cmbAccountName.
    ''' </summary>
    Private Sub cmbPayinslip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            chkNewBank.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the current row only while its editors are shown. Blanking each editor clears its
    ''' cell through the TextChanged handlers, and column 3 is cleared directly. Remarks and the
    ''' expiry date are left as they are.
    ''' </summary>
    Private Sub cmdClearDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If txtChqNo.Visible Then
                ' The blank text clears column 2 and skips the date stamp, so the clear of column
                ' 3 below is not undone.
                txtChqNo.Text = ""
                flxChequeDetails.TextMatrix(flxChequeDetails.Row, 3) = ""
                cmbBankName.Text = ""
                ' With no selection, the list handler leaves column 5 alone, and blanking
                ' txtBankName next clears that cell.
                cmbBankName.SelectedIndex = -1
                txtBankName.Text = ""
                txtBranchName.Text = ""
                txtAccountNo.Text = ""
                txtChequeAmount.Text = ""
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

#End Region

End Class

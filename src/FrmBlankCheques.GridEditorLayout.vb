Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Math
Imports BusinessServices
Partial Public Class FrmBlankCheques
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Startup states, numbered 0 for browse and 1 for add.
    ''' </summary>
    Private sngPixPerTwip As Single = 15 ' the grid's sizes are in twips, 15 to a pixel
    Private Enum enumStartupState
        StateBrowse = 0
        StateAdd = 1
    End Enum

    ''' <summary>
    ''' Grid column indexes, used both to read and write TextMatrix cells and as the Tag values
    ''' stored on the editors. Lob_id and AccountNo carry data the user does not need to see.
    ''' </summary>
    Private Enum EnumGridColumns
        Lob_id = 0       'to be use as hidden column.
        Lob_Name = 1
        Chqno = 2
        ChequeDate = 3
        ExpDate = 4
        BankName = 5
        BranchName = 6
        ChequeAmount = 7
        AccountNo = 8  'is a hidden column.
        isused = 9
        DocID = 10
        PayInslipId = 11
        PayInslip = 12
        Remarks = 13
        Active = 14
        ''' <summary>
        ''' Columns 0 to 14 make 15 in all, so LastCol equals the column count rather than a real
        ''' column.
        ''' </summary>
        LastCol = 15 'same as the total column above.
    End Enum

    ''' <summary>
    ''' Positions 0 to 3 for cheque number, bank, branch and account number, in that order.
    ''' </summary>
    Private Enum EnumChequeList
        mstrChqNo = 0
        mstrBankName = 1
        mstrBranchName = 2
        mstrAccountNo = 3
    End Enum

    ''' <summary>
    ''' Double-click flips Active on the current row: Y becomes N unless isused is Y, in which case
    ''' a message is shown and the cell is rewritten as Y. N and any other value, including blank,
    ''' become Y, so a new row goes blank to Y to N on successive double-clicks.
    ''' </summary>
    Private Sub flxChequeDetails_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxChequeDetails.DblClick
        If flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) = "Y" Then
            If flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.isused) = "Y" Then
                MsgBox("Cannot InActive The Cheque No : " & Trim(flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Chqno)) & ". This Cheque has Already Been Used", MsgBoxStyle.Information, "Message")
                flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) = "Y"
            Else
                flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) = "N"
            End If
        ElseIf flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) = "N" Then
            flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) = "Y"
        Else
            flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) = "Y"
        End If
    End Sub

    ''' <summary>
    ''' Sends the grid to the shared report printer under a header built from the selected account's
    ''' col1. A non-empty string returned by PrintReport is shown as a critical message. The cursor
    ''' is reset on both the normal and the exception path.
    ''' </summary>
    Private Sub CndDosPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CndDosPrint.Click
        Try
            Dim objsndutl As New Utilities.Utilities
            Dim strOutput As String = ""
            Me.Cursor = Cursors.AppStarting
            ' This throws when no account is selected, because SelectedItem is Nothing; the Catch
            ' block shows that message.
            Dim strHead As String = "Blank Cheque Details " & "For :  " & Trim(CStr((cmbAccountName.SelectedItem).col1)) & " Customer Name : " & (cmbAccountName.SelectedItem).col1 & "."
            strOutput = objsndutl.PrintReport(flxChequeDetails, strHead, "", gstrLOBName, gstrLocationName, "", "", gstrISCompanyName, 66, gstrFilePath_IbisParameter)
            If strOutput <> "" Then
                MsgBox(strOutput, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Message")
            End If
            objsndutl = Nothing
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form in browse layout: hides the pay-in slip panel, stretches the grid to the fixed
    ''' top and height, clears the inputs and resets the cheque date to the login date.
    ''' </summary>
    Private Sub BrowseState()
        Try
            MainFgColName()
            fraPayinSlip.Visible = False
            flxChequeDetails.Top = 48
            flxChequeDetails.Height = 475
            ClearControls()
            DtpChequeDate.Value = gStrLoginDate
            ' The visibility test stops Focus being asked of a hidden combo.
            If cmbAccountName.Visible = True Then cmbAccountName.Focus()
        Catch ex As Exception
            ' Rethrows with the form type and the failing method name appended, so the caller's
            ' message shows where the error arose.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' In ADD mode, empties the grid and re-seats the cheque number, bank and branch editors on the
    ''' first data row.
    ''' </summary>
    Private Sub cmdClearDetails_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearDetails.Click
        Try
            If _StrMode = "ADD" Then
                ' Cutting to one row drops every data row. Growing back to three then gives the
                ' header plus two blank rows, so no old cell text reaches the editors that are
                ' loaded next.
                flxChequeDetails.Rows = 1
                flxChequeDetails.Rows = 3
                chkNewBank.Enabled = True
                If txtChqNo.Visible = True Then txtChqNo.Focus()
                HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.Chqno, txtChqNo)
                HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BankName, txtBankName)
                HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BankName, cmbBankName)
                HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BranchName, txtBranchName)
                txtChqNo.Text = ""
                cmbBankName.SelectedIndex = -1
                txtBankName.Text = ""
                txtBranchName.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checked means a new bank: the bank name is typed freely and the branch is editable.
    ''' Unchecked means the bank is picked from the combo and the branch box is read-only.
    ''' </summary>
    Private Sub chkNewBank_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNewBank.Click
        If chkNewBank.Checked = False Then
            cmbBankName.Visible = True
            txtBankName.Visible = False
            txtBranchName.ReadOnly = True
        Else
            cmbBankName.Visible = False
            txtBankName.Visible = True
            txtBranchName.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Enter on the bank combo completes a row. On the last grid row a new row is appended and made
    ''' current; on an earlier row the editors simply move to the current row. Each editor is then
    ''' loaded from that row's cells.
    ''' </summary>
    Private Sub cmbBankName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBankName.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                blnEnter_Cell = False
                ' Example: with Rows = 3 and the cursor on row 2, Rows becomes 4 and the current
                ' row becomes 3. On row 1 nothing is added.
                If (flxChequeDetails.Rows - 1) = flxChequeDetails.Row Then
                    flxChequeDetails.Rows = flxChequeDetails.Rows + 1
                    flxChequeDetails.Row = flxChequeDetails.Rows - 1
                End If

                'For Check No
                HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.Chqno, txtChqNo)
                txtChqNo.Visible = True

                'For date
                If flxChequeDetails.ColWidth(EnumGridColumns.ChequeDate) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpChequeDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.ChequeDate, DtpChequeDate)
                    DtpChequeDate.Visible = True
                Else
                    DtpChequeDate.Visible = False
                End If

                If flxChequeDetails.ColWidth(EnumGridColumns.ExpDate) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpExpDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.ExpDate, DtpExpDate)
                    DtpExpDate.Visible = True
                Else
                    DtpExpDate.Visible = False
                End If

                If flxChequeDetails.ColWidth(EnumGridColumns.Lob_Name) > 0 Then
                    HorizontallyAlignControlOnGrid(cmbLob, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.Lob_Name, cmbLob)
                    cmbLob.Visible = True
                Else
                    cmbLob.Visible = False
                End If


                'For Bank Name

                HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BankName, txtBankName)

                HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BankName, cmbBankName)


                ' The checkbox decides which of the two bank editors the user sees; both are
                ' aligned either way, so toggling it later needs no repositioning.
                If chkNewBank.Checked = True Then
                    txtBankName.Visible = True
                    cmbBankName.Visible = False
                Else
                    txtBankName.Visible = False
                    cmbBankName.Visible = True

                End If

                'For Branch

                HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BranchName, txtBranchName)
                txtBranchName.Visible = True

                'For Cheque Amount
                If flxChequeDetails.ColWidth(EnumGridColumns.ChequeAmount) <> 0 Then
                    HorizontallyAlignControlOnGrid(txtChequeAmount, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.ChequeAmount, txtChequeAmount)
                    txtChequeAmount.Visible = True
                Else
                    txtChequeAmount.Visible = False
                End If
                HorizontallyAlignControlOnGrid(TxtRemarks, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.Remarks, TxtRemarks)
                ' Set only after every editor is placed, just before focus goes back to the cheque
                ' number for the next entry.
                blnEnter_Cell = True
                txtChqNo.Focus()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same row-advance and editor layout as the bank combo's Enter handler. After the editors are
    ''' loaded from the grid, this one also clears the bank combo selection and the branch text, so
    ''' the new row starts with no bank or branch.
    ''' </summary>
    Private Sub txtBranchName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBranchName.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                blnEnter_Cell = False
                If (flxChequeDetails.Rows - 1) = flxChequeDetails.Row Then
                    flxChequeDetails.Rows = flxChequeDetails.Rows + 1
                    flxChequeDetails.Row = flxChequeDetails.Rows - 1

                End If

                'For Check No
                HorizontallyAlignControlOnGrid(txtChqNo, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.Chqno, txtChqNo)
                txtChqNo.Visible = True

                'For date
                If flxChequeDetails.ColWidth(EnumGridColumns.ChequeDate) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpChequeDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.ChequeDate, DtpChequeDate)
                    DtpChequeDate.Visible = True
                Else
                    DtpChequeDate.Visible = False
                End If


                If flxChequeDetails.ColWidth(EnumGridColumns.ExpDate) <> 0 Then
                    HorizontallyAlignControlOnGrid(DtpExpDate, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.ExpDate, DtpExpDate)
                    DtpExpDate.Visible = True
                Else
                    DtpExpDate.Visible = False
                End If

                If flxChequeDetails.ColWidth(EnumGridColumns.Lob_Name) > 0 Then
                    HorizontallyAlignControlOnGrid(cmbLob, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.Lob_Name, cmbLob)
                    cmbLob.Visible = True
                Else
                    cmbLob.Visible = False
                End If

                'For Bank Name
                HorizontallyAlignControlOnGrid(txtBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BankName, txtBankName)

                HorizontallyAlignControlOnGrid(cmbBankName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BankName, cmbBankName)

                ' This runs after the combo was loaded from the grid cell, so it overrides
                ' whatever that cell held.
                cmbBankName.SelectedIndex = -1

                If chkNewBank.Checked = True Then
                    txtBankName.Visible = True
                    cmbBankName.Visible = False
                Else
                    txtBankName.Visible = False
                    cmbBankName.Visible = True

                End If

                'For Branch

                HorizontallyAlignControlOnGrid(txtBranchName, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.BranchName, txtBranchName)
                txtBranchName.Visible = True
                ' Cleared after alignment has copied the row's branch cell into the box; the grid
                ' cell itself is left as it was.
                txtBranchName.Text = ""

                'For Check Amount
                If flxChequeDetails.ColWidth(EnumGridColumns.ChequeAmount) <> 0 Then
                    HorizontallyAlignControlOnGrid(txtChequeAmount, flxChequeDetails)
                    VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.ChequeAmount, txtChequeAmount)
                    txtChequeAmount.Visible = True
                Else
                    txtChequeAmount.Visible = False
                End If

                HorizontallyAlignControlOnGrid(TxtRemarks, flxChequeDetails)
                VerticallyAlignControlOnGrid(flxChequeDetails, EnumGridColumns.Remarks, TxtRemarks)
                blnEnter_Cell = True
                txtChqNo.Focus()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Numeric_n_Decimals screens the key first. Resetting Handled afterwards lets the upper-case
    ''' letters R, T, G and S through whatever it decided.
    ''' </summary>
    Private Sub txtChqNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChqNo.KeyPress
        Numeric_n_Decimals(e, (Asc(e.KeyChar)), "Smallint", txtChqNo.Text, 9999999, 2, False)
        If e.KeyChar = Char.Parse("R") Or e.KeyChar = Char.Parse("T") Or e.KeyChar = Char.Parse("G") Or e.KeyChar = Char.Parse("S") Then
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Cheque amount keys are screened with the "Double" rule, 9999999 and 2 decimal places,
    ''' passing the box's current text.
    ''' </summary>
    Private Sub txtChequeAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtChequeAmount.KeyPress
        Numeric_n_Decimals(e, (Asc(e.KeyChar)), "Double", txtChequeAmount.Text, 9999999, 2, False)
    End Sub

    ''' <summary>
    ''' Each time the cheque number box is validated, a row with no Active value is set to Y.
    ''' A row already marked Y or N keeps its value.
    ''' </summary>
    Private Sub txtChqNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChqNo.Validated
        If flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) <> "Y" And flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) <> "N" Then
            flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Active) = "Y"
        End If
    End Sub

    ''' <summary>
    ''' Delete empties the account code. Its SelectedIndexChanged then finds no item and clears the
    ''' account name as well.
    ''' </summary>
    Private Sub cmbAccountCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAccountCode.KeyDown
        If e.KeyCode = Keys.Delete Then
            cmbAccountCode.Text = ""
            cmbAccountCode.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Keeps the account name in step with the code: a selected code puts its col3 into the name
    ''' combo's text, and no selection clears it.
    ''' </summary>
    Private Sub cmbAccountCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAccountCode.SelectedIndexChanged
        Try
            If cmbAccountCode.SelectedItem Is Nothing = False Then
                cmbAccountName.Text = CStr((cmbAccountCode.SelectedItem).col3)
            Else
                cmbAccountName.Text = ""
                cmbAccountName.SelectedIndex = -1
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Routes to the account name's Validated handler, so leaving either combo goes through the
    ''' same handling.
    ''' </summary>
    Private Sub cmbAccountCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAccountCode.Validated
        cmbAccountName_Validated(sender, e)
    End Sub

    ''' <summary>
    ''' Sets the editor's Top and Height from the grid's current cell, converting by sngPixPerTwip,
    ''' then loads it from the cell in column Control.Tag of the current row. Tag must already hold
    ''' the column index; callers set it with VerticallyAlignControlOnGrid.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            ' CellTop is relative to the grid, so the grid's own Top is added to place the editor
            ' in form coordinates.
            Control.Top = flx.Top + flx.CellTop / sngPixPerTwip
            Control.Height = (flx.CellHeight) / sngPixPerTwip
            If TypeOf Control Is System.Windows.Forms.TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.Tag)
            ElseIf TypeOf Control Is System.Windows.Forms.ComboBox Then
                ' An empty cell clears the combo's selection instead of setting its text to blank.
                If flx.TextMatrix(flx.Row, Control.Tag) = "" Then
                    Control.SelectedIndex = -1
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.Tag)
                End If
            ElseIf TypeOf Control Is System.Windows.Forms.DateTimePicker Then
                ' A non-empty cell is assigned to Value by late binding, so the text must convert
                ' to a date. An empty cell instead tries to uncheck the picker, and any error from
                ' that is ignored.
                If flx.TextMatrix(flx.Row, Control.Tag) <> "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.Tag)
                Else
                    Try
                        Control.Checked = False
                    Catch ex As Exception
                    End Try

                End If
            End If


        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the editor's Width and Left from the column's width and position, less a 15 margin, and
    ''' stores the column index in Tag for later loading. A column index past the grid's last column
    ''' leaves the editor unchanged, Tag included.
    ''' </summary>
    Private Sub VerticallyAlignControlOnGrid(ByVal flx As AxMSFlexGridLib.AxMSFlexGrid, ByVal EnumValue As Integer, ByVal cntl As Object)
        Try
            If flx.Cols - 1 < EnumValue Then
                Exit Sub
            End If
            cntl.Tag = EnumValue
            cntl.Width = ((flx.ColWidth(EnumValue)) - 15) / sngPixPerTwip
            cntl.Left = flx.Left + (4 + (flx.ColPos(EnumValue) - 15)) / sngPixPerTwip

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When the row has no expiry date yet, the picker defaults to two days after the login date,
    ''' so login day 5 gives day 7. A date already in the cell is kept.
    ''' </summary>
    Private Sub DtpExpDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpExpDate.GotFocus
        If flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.ExpDate) = "" Then
            DtpExpDate.Value = DateAdd(DateInterval.Day, 2, gStrLoginDate)
        End If
    End Sub

    ''' <summary>
    ''' Writes the picker back to the grid as day/month/year without leading zeros: day 7 of month 3
    ''' becomes 7/3/ followed by the year. HorizontallyAlignControlOnGrid later converts this text
    ''' back into the picker's Value.
    ''' </summary>
    Private Sub DtpExpDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DtpExpDate.Validating
        flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.ExpDate) = DtpExpDate.Value.Day & "/" & DtpExpDate.Value.Month & "/" & DtpExpDate.Value.Year

    End Sub

    ''' <summary>
    ''' Copies the chosen line of business into the current row: col1 into the visible name column
    ''' and col2 into hidden column 0. No selection, or an empty col1, leaves both cells as they
    ''' were.
    ''' </summary>
    Private Sub cmbLob_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLob.SelectedIndexChanged
        If cmbLob.SelectedItem Is Nothing = False Then
            If cmbLob.SelectedItem.col1 <> "" Then
                flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Lob_Name) = cmbLob.SelectedItem.col1
                flxChequeDetails.TextMatrix(flxChequeDetails.Row, EnumGridColumns.Lob_id) = cmbLob.SelectedItem.col2

            End If
        End If
    End Sub

End Class

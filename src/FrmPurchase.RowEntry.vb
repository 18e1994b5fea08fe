Imports System.Data.SqlClient

Imports BusServices
Imports System.Xml

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region "Purchase Entry"


    ''' <summary>
    ''' Returns True only if every check on the current row and every pairwise duplicate check
    ''' passes; each failure shows a message and leaves with False.
    ''' </summary>
    Public Function Validate_Row() As Boolean

        Try

            ' Presetting False makes every Exit Function below return False; only falling through
            ' to the end sets True.
            Validate_Row = False
            If Me.gstrTransferMode = "I" Then Return True

            With grdGrn
                ' An empty column 8 (the product text used in every message) means the row has no
                ' product, so it is rejected silently.
                If .get_TextMatrix(grdGrn.Row, 8) = "" Then
                    Exit Function
                End If
                If .get_TextMatrix(grdGrn.Row, 10) = "" Then
                    MessageBox.Show("Enter Batch : Product = " & Trim(grdGrn.get_TextMatrix(grdGrn.Row, 8)), "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If
                ' Both quantity columns are required: column 14 is written from txtRecQty, and
                ' column 13 is the other quantity that feeds the column-36 product.
                If .get_TextMatrix(grdGrn.Row, 13) = "" Or .get_TextMatrix(grdGrn.Row, 14) = "" Then
                    MsgBox("Enter Quantity Details : Product = " & Trim(grdGrn.get_TextMatrix(grdGrn.Row, 8)), MsgBoxStyle.Information, "Message")
                    Exit Function
                End If
                ' Manufacture and expiry columns 11 and 12 are demanded only when column 32 holds
                ' exactly "Y"; any other value, including empty, skips this check.
                If grdGrn.get_TextMatrix(grdGrn.Row, 32) = "Y" Then
                    If .get_TextMatrix(grdGrn.Row, 11) = "" Or .get_TextMatrix(grdGrn.Row, 12) = "" Then
                        MessageBox.Show("Enter Date Details : Product = " & Trim(grdGrn.get_TextMatrix(grdGrn.Row, 8)), "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Function
                    End If
                End If
            End With

            Dim row1 As Integer
            Dim row2 As Integer

            ' With gstrPONoInGRN "TRUE" in mode "P", two rows clash only if columns 3, 6 and 10
            ' all match, so the same product and batch on different column-3 values is allowed;
            ' rows with an empty column 3 are never compared.
            If UCase(gstrPONoInGRN) = "TRUE" And Me.gstrTransferMode = "P" Then
                With grdGrn
                    ' Checks every pair of rows from 1 upward, not just the current row, so n rows
                    ' cost n(n-1)/2 comparisons; row 0 is never checked.
                    For row1 = 1 To grdGrn.Rows - 1

                        For row2 = row1 + 1 To grdGrn.Rows - 1
                            If .get_TextMatrix(row1, 3) <> "" And .get_TextMatrix(row2, 3) <> "" Then
                                If .get_TextMatrix(row1, 3) = .get_TextMatrix(row2, 3) And .get_TextMatrix(row1, 6) = .get_TextMatrix(row2, 6) And .get_TextMatrix(row1, 10) = .get_TextMatrix(row2, 10) Then
                                    MsgBox("Data is duplicated in field - Product of RowNo " & row1 & " and Product of RowNo " & row2, MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            End If
                        Next

                    Next

                End With


            Else


                With grdGrn
                    For row1 = 1 To grdGrn.Rows - 1
                        For row2 = row1 + 1 To grdGrn.Rows - 1

                            ' Rows whose column 6 is empty are skipped, so a blank trailing row
                            ' cannot clash. For example, rows 2 and 5 that both hold the same
                            ' column-6 value and batch "B7" report "RowNo 2 and ... RowNo 5".
                            If .get_TextMatrix(row1, 6) <> "" And .get_TextMatrix(row2, 6) <> "" Then

                                If .get_TextMatrix(row1, 6) = .get_TextMatrix(row2, 6) And .get_TextMatrix(row1, 10) = .get_TextMatrix(row2, 10) Then

                                    MsgBox("Data is duplicated in field - BatchNo of RowNo " & row1 & " and BatchNo of RowNo " & row2, MsgBoxStyle.Information, "Message")
                                    Exit Function
                                End If
                            End If
                        Next
                    Next
                End With
            End If

            ' In mode "N", when the reason is "R000001", the current row's column-12 expiry must
            ' not be later than the login month.
            If gstrTransferMode = "N" Then
                If cmbReason.SelectedValue = "R000001" Then
                    With grdGrn
                        If Trim(.get_TextMatrix(grdGrn.Row, 12)) <> "" Then
                            ' The login date is reduced to MM/yyyy and both sides go through
                            ' CDate, so the comparison works at month level: a batch expiring in
                            ' the login month passes, and one expiring the following month is
                            ' refused.
                            If CDate(gStrLoginDate.ToString("MM/yyyy")) < CDate(Trim(.get_TextMatrix(grdGrn.Row, 12))) Then
                                MsgBox(" The Batch in the Row: " & grdGrn.Row & " is not Expired hence can't be returned as " & Trim(cmbReason.Text), MsgBoxStyle.Information, "Message")
                                Exit Function
                            End If
                        End If
                    End With
                End If
            End If

        Catch ex As Exception
            ' Any runtime error is rethrown with the form type and the failing method name
            ' appended, so callers get an exception rather than False.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
        Validate_Row = True

    End Function
    Private Sub dtpExpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpExpDate.ValueChanged
        ' Writes the expiry as month "/" year without zero padding (month 3 gives "3/" followed by
        ' the year); Validate_Row later parses this text from column 12.
        grdGrn.set_TextMatrix(grdGrn.Row, 12, CStr(Me.dtpExpDate.Value.Month) + "/" + CStr(Me.dtpExpDate.Value.Year))
    End Sub

    Private Sub txtDcQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDcQty.KeyPress
        Try
            AllowNumbersOnly(e)
            Dim result As Boolean
            If Not e.Handled Then
                ' Val of empty text or "0" is 0, so a "0" key is swallowed while the box is empty
                ' or zero, which prevents leading zeros.
                result = Val(txtDcQty.Text) = 0 And e.KeyChar = "0"
                If result Then e.Handled = True
            End If
            ' Decimals are allowed only when gstrAllowDecimalInQty is "TRUE"; otherwise
            ' DoNotAllowDecimal handles the key. All three quantity boxes share this rule.
            If UCase(gstrAllowDecimalInQty) = "TRUE" Then
                Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtDcQty.Text, 99999999.0, 2, False)
            Else
                DoNotAllowDecimal(e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtRecQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRecQty.KeyDown
        Try
            ' Right arrow or Enter commits the received quantity to column 14, but only when the
            ' DC quantity text is numeric; focus then moves on either way.
            If e.KeyCode = Keys.Right Or e.KeyCode = Keys.Return Then
                If txtDcQty.Text <> "" And IsNumeric(txtDcQty.Text) Then
                    grdGrn.set_TextMatrix(grdGrn.Row, 14, txtRecQty.Text)

                    With grdGrn
                        ' Column 36 = (col13 - col16) * col22, and Val treats blank cells as 0:
                        ' for example, 10, 2 and 5.5 give 44. The value just written to column 14
                        ' does not take part.
                        grdGrn.set_TextMatrix(grdGrn.Row, 36, ((Val(.get_TextMatrix(.Row, 13))) - (Val(.get_TextMatrix(.Row, 16)))) * (Val(.get_TextMatrix(.Row, 22))))

                    End With
                End If
                txtFreeQty.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub txtRecQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRecQty.KeyPress
        AllowNumbersOnly(e)
        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtRecQty.Text, 99999999.0, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If
    End Sub
    Private Sub txtFreeQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFreeQty.KeyDown
        Try
            ' Enter advances rows only when gstrCartonsInGRN is "FALSE"; any other value,
            ' including empty, leaves Enter with no effect here.
            If UCase(gstrCartonsInGRN) = "FALSE" Then
                If e.KeyCode = Keys.Enter Then
                    If Validate_Row() Then
                        If ValidateFree() Then
                            ' On the last row ClearGridCnt runs before a row is appended and made
                            ' current; on earlier rows the cursor just moves down one row.
                            If grdGrn.Rows - 1 = grdGrn.Row Then
                                ClearGridCnt()
                                grdGrn.Rows = grdGrn.Rows + 1
                                grdGrn.Row = grdGrn.Rows - 1
                            Else
                                grdGrn.Row = grdGrn.Row + 1
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub txtFreeQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeQty.KeyPress
        AllowNumbersOnly(e)

        Dim strText As String

        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtFreeQty.Text, 99999999.0, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If

        ' The free-quantity ceiling applies only to keys the digit and decimal filters let
        ' through, and only when gstrMasterAsPerSYTENIA is "FALSE".
        If Not e.Handled Then
            If UCase(gstrMasterAsPerSYTENIA) = "FALSE" Then
                strText = txtFreeQty.Text
                ' The candidate value is the current text with the key appended at the end; the
                ' caret position and any selection are ignored.
                strText = strText & e.KeyChar

                ' With "FALSE" the free quantity must stay strictly below both the received and
                ' the DC quantity, and with any other value it may equal them. With received 10
                ' and DC 12, typing "0" after "1" gives 10: refused under the first rule, accepted
                ' under the second. An empty quantity box counts as 0.
                If UCase(gstrAllowhundredPercentInFreeQty) = "FALSE" Then
                    If Val(strText) >= Val(txtRecQty.Text) Or Val(strText) >= Val(txtDcQty.Text) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                Else
                    If Val(strText) > Val(txtRecQty.Text) Or Val(strText) > Val(txtDcQty.Text) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub txtBatchId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBatchId.KeyDown
        Try
            ' Delete clears the batch, quantity, rate and date columns of the selected row
            ' (RowSel, not Row) and empties the three quantity boxes. Product columns 6 to 9 are
            ' kept, unlike the product-combo Delete.
            If e.KeyCode = Keys.Delete Then
                With Me.grdGrn
                    .set_TextMatrix(.RowSel, 10, "")
                    .set_TextMatrix(.RowSel, 13, "")
                    .set_TextMatrix(.RowSel, 12, "")
                    .set_TextMatrix(.RowSel, 16, "")
                    .set_TextMatrix(.RowSel, 37, "")
                    .set_TextMatrix(.RowSel, 2, "")
                    .set_TextMatrix(.RowSel, 41, "")
                    .set_TextMatrix(.RowSel, 11, "")
                    .set_TextMatrix(.RowSel, 38, "")
                    .set_TextMatrix(.RowSel, 19, "")

                    .set_TextMatrix(.RowSel, 42, "")
                    .set_TextMatrix(.RowSel, 18, "")

                    .set_TextMatrix(.RowSel, 1, "")
                    .set_TextMatrix(.RowSel, 36, "")
                    .set_TextMatrix(.RowSel, 22, "")

                    .set_TextMatrix(.RowSel, 23, "")
                    .set_TextMatrix(.RowSel, 25, "")
                    .set_TextMatrix(.RowSel, 26, "")
                    .set_TextMatrix(.RowSel, 27, "")
                    .set_TextMatrix(.RowSel, 28, "")
                    .set_TextMatrix(.RowSel, 29, "")
                    .set_TextMatrix(.RowSel, 30, "")
                    .set_TextMatrix(.RowSel, 31, "")

                    .set_TextMatrix(.RowSel, 14, "")
                    .set_TextMatrix(.RowSel, 21, "")
                    .set_TextMatrix(.RowSel, 39, "")
                    .set_TextMatrix(.RowSel, 20, "")
                End With

                txtDcQty.Text = ""
                txtRecQty.Text = ""
                txtFreeQty.Text = ""

            ElseIf e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Then
                ' Enter or Tab looks up the batch through FillRate. If both date columns are then
                ' filled, the date pickers are skipped and focus goes to bill or DC quantity,
                ' depending on gstrMasterAsPerSYTENIA.
                Me.Cursor = Cursors.AppStarting
                FillRate(txtBatchId.Text)
                If grdGrn.get_TextMatrix(grdGrn.Row, 11) <> "" And grdGrn.get_TextMatrix(grdGrn.Row, 12) <> "" Then

                    If UCase(gstrMasterAsPerSYTENIA) = "TRUE" Then
                        txtBillQty.Focus()
                    Else
                        txtDcQty.Focus()
                    End If
                Else
                    dtpMfgDate.Focus()
                End If
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtRecQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRecQty.Validating
        ' Also commits column 14 when focus leaves by mouse or Tab, which the KeyDown handler does
        ' not cover.
        grdGrn.set_TextMatrix(grdGrn.Row, 14, txtRecQty.Text)
    End Sub

    ''' <summary>
    ''' Shipper counts accept whole numbers only.
    ''' </summary>
    Private Sub txtShippers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShippers.KeyPress
        AllowNumbersOnly(e)
        DoNotAllowDecimal(e)
    End Sub
    Private Sub txtStnValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStnValue.KeyPress
        AllowNumbersOnly(e)
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' pblnAccess is always True here, so Add and Find follow mblnCanAdd and mblnCanFind alone,
        ' and Save stays disabled until another handler enables it.
        Dim pblnAccess As Boolean = True
        Try
            ClearForm()
            cmdAdd.Enabled = pblnAccess And mblnCanAdd
            cmdFind.Enabled = pblnAccess And mblnCanFind
            CmdSave.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub grdGrn_KeyDownEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles grdGrn.KeyDownEvent
        ' Any key pressed on the grid sends focus to the product combo, so cells are never typed
        ' into directly.
        cmbProduct.Focus()
    End Sub

    ''' <summary>
    ''' Declared without a return type and never assigns a result; its only effect is ClearForm,
    ''' with any error wrapped like the others.
    ''' </summary>
    Public Function callFromTax()
        Try
            ClearForm()
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function


    Private Sub txtBatchId_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatchId.Validated

    End Sub

    Private Sub txtBatchId_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBatchId.Validating

        Try

            Dim mobjbsMisc As New bsMiscelleanous
            ' The batch is looked up only when the box has text and a product is selected.
            If txtBatchId.Text <> "" And Me.cmbProduct.SelectedItem IsNot Nothing Then
                Me.Cursor = Cursors.AppStarting
                ' FillRate needs a real selection whose col2 and col3 are both set; otherwise the
                ' lookup is skipped.
                If Me.cmbProduct.SelectedIndex <> -1 And Me.cmbProduct.SelectedItem.col2 IsNot Nothing And Me.cmbProduct.SelectedItem.col3 IsNot Nothing Then
                    FillRate(txtBatchId.Text)
                    Me.Cursor = Cursors.Default
                End If

                ' If the batch column is still blank after the lookup, the box is emptied and
                ' focus is kept there, so the user cannot leave with an unmatched batch.
                If grdGrn.get_TextMatrix(grdGrn.Row, 10) = "" Then
                    txtBatchId.Text = ""
                    txtBatchId.Select(0, txtBatchId.Text.Length)
                    e.Cancel = True
                End If

                Me.Cursor = Cursors.Default
                mobjbsMisc = Nothing
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbProduct.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then

                ' Delete on the product clears the combo, the batch and quantity boxes, and the
                ' product, batch and quantity columns of the current row (.Row).
                Me.cmbProduct.Text = ""
                Me.cmbProduct.SelectedIndex = -1
                txtDcQty.Clear()
                txtRecQty.Clear()
                txtFreeQty.Clear()
                txtBatchId.Text = ""

                With grdGrn
                    .set_TextMatrix(.Row, 13, "")
                    .set_TextMatrix(.Row, 14, "")
                    .set_TextMatrix(.Row, 16, "")
                    .set_TextMatrix(.Row, 36, "")
                    .set_TextMatrix(.Row, 10, "")
                    .set_TextMatrix(.Row, 22, "")
                    .set_TextMatrix(.Row, 19, "")
                    .set_TextMatrix(.Row, 9, "")
                    .set_TextMatrix(.Row, 8, "")
                    .set_TextMatrix(.Row, 6, "")
                    .set_TextMatrix(.Row, 7, "")

                End With

            End If
        Catch ex As Exception
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub FrmPurchase_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            ' Errors from removing the temporary files are shown rather than propagated, so
            ' closing still completes.
            DeleteFile()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Public Sub DeleteFile()
        Try
            Dim FilePath As String

            ' The file names are appended directly to this path, so it must already end with a
            ' directory separator.
            FilePath = gstrFilePath_IbisParameter

            If System.IO.File.Exists(FilePath & "ProductGRN.xml") Then
                System.IO.File.Delete(FilePath & "ProductGRN.xml")
            End If

            If System.IO.File.Exists(FilePath & "Barcode.xml") Then
                System.IO.File.Delete(FilePath & "Barcode.xml")
            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    Private Sub cmbProduct_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.GotFocus
        Me.txtInformation.Text = "Select Products"
    End Sub


    Private Sub FrmPurchase_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl plus a letter arrives as a control character whose code is the letter's alphabet
        ' position: A=1, F=6, R=18, S=19.
        Select Case Asc(e.KeyChar)

            Case Is = 1 ' Ctrl+A
                If Me.cmdAdd.Visible = True Then
                    cmdAdd_Click(sender, e)
                End If

            Case Is = 19 ' Ctrl+S
                ' Save has no visibility check, unlike Add and Find.
                CmdSave_Click(sender, e)

            Case Is = 6 ' Ctrl+F
                If Me.cmdFind.Visible = True Then
                    cmdFind_Click(sender, e)
                End If


            Case Is = 18 ' Ctrl+R
                CmdCancel_Click(sender, e)

            Case Is = 2 ' Ctrl+B: the batch barcodes (FrmBarcode writes Barcode.xml, BarcodeEntry fills the grid from it)
                If mblnAddFlag Then
                    Call New FrmBarcode().ShowDialog()
                    BarcodeEntry()
                End If

        End Select
    End Sub


    Private Sub txtRefNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRefNo.Validating
        ' In mode "T", leaving a filled reference number sends focus straight to the View button.
        If Me.gstrTransferMode = "T" Then
            If txtRefNo.Text <> "" Then
                cmdView.Focus()
            End If
        End If
    End Sub

    Private Sub dtpLrDte_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpLrDte.Validated
        Try


            ' Runs only while the LR date box is checked. DateDiff counts days from the GRN date
            ' to the LR date: an LR date three days earlier gives -3, and an LR date two days
            ' later gives 2, which the first branch negates to -2.
            If dtpLrDte.Checked = True Then
                If dtpLrDte.Value > dtpGrnDate.Value Then
                    txtTranDays.Text = -DateDiff(DateInterval.Day, dtpGrnDate.Value, dtpLrDte.Value)
                Else
                    txtTranDays.Text = DateDiff(DateInterval.Day, dtpGrnDate.Value, dtpLrDte.Value)
                End If


            End If

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub


#End Region

End Class

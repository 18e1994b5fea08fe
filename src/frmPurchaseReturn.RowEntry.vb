Partial Public Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves an editor over flx's current row and loads it from the cell whose column index is
    ''' stored in the editor's Tag. Control is typed Object, so Top, Height, Text and Tag are
    ''' resolved late-bound at run time. Only the vertical position and height are set here.
    ''' </summary>
    Private Sub HorizontallyAlignControlOnGrid(ByVal Control As Object, ByVal flx As AxMSFlexGridLib.AxMSFlexGrid)
        Try
            'Aligning Text Box
            Control.Top = flx.Top + flx.CellTop / 15
            Control.Height = flx.CellHeight / 15
            ' Each editor kind takes the cell text in its own way; a control of any other type is
            ' moved but its content is left as it was.
            If TypeOf (Control) Is TextBox Then
                Control.Text = flx.TextMatrix(flx.Row, Control.tag)
            ElseIf TypeOf (Control) Is ComboBox Then
                ' An empty cell clears both the selection and the text, so a combo does not keep
                ' the previous row's choice.
                If flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.SelectedIndex = -1
                    Control.text = ""
                Else
                    Control.Text = flx.TextMatrix(flx.Row, Control.tag)
                End If
            ElseIf TypeOf (Control) Is DateTimePicker Then
                If Not flx.TextMatrix(flx.Row, Control.tag) = "" Then
                    Control.value = flx.TextMatrix(flx.Row, Control.tag)
                Else
                    ' An empty date cell unticks the picker; any error from doing so is ignored so
                    ' the load still completes.
                    Try
                        Control.Checked = False
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            ' Rethrows with the message, the form's type name and the failing method's name; the
            ' same pattern is used by the other helpers, so the error reaches the calling event
            ' handler.
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fires whenever the current cell changes; only in "ADD" mode do the editors follow the row
    ''' and become visible.
    ''' </summary>
    Private Sub FgDet_EnterCell(ByVal sender As Object, ByVal e As EventArgs) Handles FgDet.EnterCell
        If _StrMode = "ADD" Then

            HorizontallyAlignAllControlsOnGrid()
            Set_ControlVisible(True)
        End If
    End Sub
    ''' <summary>
    ''' Enter on the reason combo commits the current line: it validates the editors, recalculates
    ''' values, moves to the next row (appending one when on the last), then clears and realigns the
    ''' editors for that row.
    ''' </summary>
    Private Sub cmbReason_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbReason.KeyDown
        Dim intRow As Integer
        Try
            If e.KeyCode = Keys.Enter Then
                If ValidateGridRowData() = False Then Exit Sub
                blnIsInEnterCell = False
                CalcluateValue()
                ' Rows includes the fixed header row, so the last data row index is Rows - 1; with
                ' Rows = 3 and Row = 2 a fourth row is added and Row becomes 3.
                If FgDet.Rows - 1 = FgDet.Row Then
                    FgDet.Rows += 1
                    FgDet.Row = FgDet.Rows - 1
                Else
                    FgDet.Row += 1
                End If

                ' The editors are emptied before realignment; CmbGRN's items are cleared too, so
                ' GRN numbers of the previous line are not offered until CmdView loads them again.
                cmbProduct.Text = ""
                CmbGRN.Text = ""
                TxtGRNQty.Text = ""
                TxtGRNFree.Text = ""
                TxtRetFree.Text = ""
                TxtRetQty.Text = ""
                cmbReason.Text = ""
                CmbGRN.Items.Clear()
                intRow = FgDet.Row
                HorizontallyAlignAllControlsOnGrid()
                ' If the product combo still has a selection after realignment, its col2 and col3
                ' are written into columns 4 and 3 of the new row.
                If Not cmbProduct.SelectedItem Is Nothing Then
                    If cmbProduct.SelectedItem.COL1 <> "" Then
                        FgDet.TextMatrix(intRow, 4) = cmbProduct.SelectedItem.COL2
                        FgDet.TextMatrix(intRow, 3) = cmbProduct.SelectedItem.COL3
                    End If
                End If

                Set_ControlVisible(True)
                blnIsInEnterCell = True
                cmbProduct.Focus()
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the current line's editors in a fixed order and stops at the first failure, showing a
    ''' message and focusing the offending control. Product, batch and reason each need a selected
    ''' item with a non-empty col1. Val turns blank or non-numeric text into 0, so empty numeric
    ''' boxes fail the greater-than-zero checks.
    ''' </summary>
    Private Function ValidateGridRowData() As Boolean
        Try
            ' Assigning the function name sets the return value up front; every failing branch
            ' sets it to False before Exit Function, and reaching the end returns True.
            ValidateGridRowData = True
            If cmbProduct.SelectedItem IsNot Nothing Then
                If cmbProduct.SelectedItem.col1 = "" Then
                    MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    cmbProduct.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                cmbProduct.Focus()
                Exit Function
            End If

            If cmbBatch.SelectedItem IsNot Nothing Then
                If cmbBatch.SelectedItem.col1 = "" Then
                    MsgBox("Batch Number Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    cmbBatch.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Batch Number Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                cmbBatch.Focus()
                Exit Function
            End If

            If Val(TxtRetQty.Text) <= 0 Then
                MsgBox("Return Quantity Should Be Greater Than Zero.", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                TxtRetQty.Focus()
                Exit Function
            End If
            ' The return quantity may equal but not exceed TxtGRNQty; with a GRN quantity of 10, a
            ' return of 10 passes and 12 is rejected.
            If Val(TxtRetQty.Text) > Val(TxtGRNQty.Text) Then
                MsgBox("Invoice Qty Cannot Be Greater Than Returned Qty.", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                TxtRetQty.Focus()
                Exit Function
            End If

            If Val(TxtMrp.Text) <= 0 Then
                MsgBox("MRP Should Be Greater Than Zero.", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                TxtMrp.Focus()
                Exit Function
            End If

            If Val(TxtPrice.Text) <= 0 Then
                MsgBox("Price Should Be Greater Than Zero.", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                TxtPrice.Focus()
                Exit Function
            End If

            ' Price may equal MRP: a price of 50 with an MRP of 50 passes, while 51 is rejected.
            If Val(TxtPrice.Text) > Val(TxtMrp.Text) Then
                MsgBox("MRP of a batch should be greater then Price.", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                TxtPrice.Focus()
                Exit Function
            End If

            ' TxtValue is filled by CalcluateValue, which TxtRetQty_TextChanged runs on every
            ' quantity edit, so this check sees the value computed from the row's current columns.
            If Val(TxtValue.Text) <= 0 Then
                MsgBox("Price Should Be Greater Than Zero.", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                TxtRetQty.Focus()
                Exit Function
            End If

            If cmbReason.SelectedItem IsNot Nothing Then
                If cmbReason.SelectedItem.col1 = "" Then
                    MsgBox("Reason Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    cmbReason.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Reason Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                cmbReason.Focus()
                Exit Function
            End If


        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function
    ''' <summary>
    ''' Computes the current row's value as (column 17 - column 16) * column 21, shows it in
    ''' TxtValue and stores it in column 26. It then sums column 26 over every data row into
    ''' txtPurchaseReturnValue. For example, 10 in column 17, 2 in column 16 and 12.5 in column 21
    ''' give 8 * 12.5 = 100. Only the current row's value is recomputed; other rows add whatever
    ''' column 26 already holds, and a non-numeric cell adds 0.
    ''' </summary>
    Private Sub CalcluateValue()
        Dim dbl As Double
        Try
            dbl = 0

            ' The loop starts at 1 to skip the fixed header row.
            For i As Integer = 1 To FgDet.Rows - 1
                TxtValue.Text = (Val(FgDet.TextMatrix(FgDet.Row, 17)) - Val(FgDet.TextMatrix(FgDet.Row, 16))) * Val(FgDet.TextMatrix(FgDet.Row, 21))
                FgDet.TextMatrix(FgDet.Row, 26) = Val(TxtValue.Text)
                dbl = dbl + Val(FgDet.TextMatrix(i, 26))
            Next
            ' FormatNumber rounds to two decimals and inserts group separators. The commas are
            ' then removed so the total parses again: Val("1,234.50") stops at the comma and gives
            ' 1, whereas "1234.50" gives 1234.5.
            txtPurchaseReturnValue.Text = FormatNumber(dbl, 2)
            txtPurchaseReturnValue.Text = Replace(txtPurchaseReturnValue.Text, ",", "")
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub
    ''' <summary>
    ''' AllowNumbersOnly filters the key first. The key is then passed either to Numeric_n_Decimals
    ''' with the current text, when gstrAllowDecimalInQty equals "TRUE" in any letter case, or to
    ''' DoNotAllowDecimal for any other value.
    ''' </summary>
    Private Sub TxtRetQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRetQty.KeyPress
        AllowNumbersOnly(e)
        If UCase(gstrAllowDecimalInQty) = "TRUE" Then
            Numeric_n_Decimals(e, Asc(e.KeyChar), "", TxtRetQty.Text, 99999999, 2, False)
        Else
            DoNotAllowDecimal(e)
        End If
    End Sub

    ''' <summary>
    ''' Each edit stores the numeric return quantity in column 17 and recalculates, so the line
    ''' value and the total follow typing; clearing the box stores 0.
    ''' </summary>
    Private Sub TxtRetQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRetQty.TextChanged
        FgDet.TextMatrix(FgDet.Row, 17) = Val(TxtRetQty.Text)
        CalcluateValue()
    End Sub

    Private Sub txtDBNTNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDBNTNo.TextChanged

    End Sub

    ''' <summary>
    ''' Loads the GRN numbers for the chosen product (col3), batch (col1) and supplier (col3) into
    ''' CmbGRN. The combo is cleared before validation, so a failed validation leaves it empty.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click

        Dim obj As New BusServices.bsPurchaseReturn
        Dim obju As New Utilities.Utilities
        Dim dsGrns As New DataSet
        Dim drw As DataRow

        Try
            CmbGRN.Items.Clear()
            If ValidateControlData() = False Then Exit Sub
            Me.Cursor = Cursors.AppStarting
            dsGrns = obj.OpenGRNNos(cmbProduct.SelectedItem.col3, cmbBatch.SelectedItem.col1, CmbCustName.SelectedItem.col3, gStrLocCode, gStrCompCode, gStrLOBCode)
            If dsGrns IsNot Nothing Then
                ' A row with "GRN" in USER_DOC_NO and DOC_ID is appended before filling; only
                ' these two fields are set, and since the row is always added, the count check
                ' below passes whenever a dataset was returned.
                drw = dsGrns.Tables(0).NewRow
                drw("USER_DOC_NO") = "GRN"
                drw("DOC_ID") = "GRN"
                dsGrns.Tables(0).Rows.Add(drw)
                If Not dsGrns.Tables(0).Rows.Count <= 0 Then
                    Dim strCols() As String = {"USER_DOC_NO", "DOC_ID", "DOC_DATE"}
                    obju.Fill_IBISCombo(CmbGRN, dsGrns, strCols)
                    ' The width "200;0;0;0" shows only the first column, USER_DOC_NO, in the
                    ' drop-down.
                    CmbGRN.ColumnWidth = "200;0;0;0"
                    CmbGRN.DropDownWidth = "100"
                End If
            End If
            Me.Cursor = Cursors.Default
            obj = Nothing
            obju = Nothing
            dsGrns = Nothing
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            obj = Nothing
            obju = Nothing
            dsGrns = Nothing
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Uses the same first-failure pattern as ValidateGridRowData, for supplier, product and batch:
    ''' the three selections OpenGRNNos reads.
    ''' </summary>
    Private Function ValidateControlData() As Boolean
        Try
            ValidateControlData = True

            If CmbCustName.SelectedItem IsNot Nothing Then
                If CmbCustName.SelectedItem.col1 = "" Then
                    MsgBox("Supplier Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateControlData = False
                    CmbCustName.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Supplier Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateControlData = False
                CmbCustName.Focus()
                Exit Function
            End If
            If cmbProduct.SelectedItem IsNot Nothing Then
                If cmbProduct.SelectedItem.col1 = "" Then
                    MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateControlData = False
                    cmbProduct.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateControlData = False
                cmbProduct.Focus()
                Exit Function
            End If

            If cmbBatch.SelectedItem IsNot Nothing Then
                If cmbBatch.SelectedItem.col1 = "" Then
                    MsgBox("Batch Number Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateControlData = False
                    cmbBatch.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Batch Number Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateControlData = False
                cmbBatch.Focus()
                Exit Function
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Function

    Private Sub cmbProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbProduct.KeyDown
        ' Delete clears the product selection (only when one exists) and then clears the row
        ' through ClearRow.
        If e.KeyCode = Keys.Delete Then
            If cmbProduct.SelectedItem IsNot Nothing Then
                cmbProduct.SelectedIndex = -1
            End If
            ClearRow(Me.cmbProduct)
        End If
    End Sub

    ''' <summary>
    ''' When the product changes, the row is cleared only if the new product's col3 differs from
    ''' column 3. Its col3, col1, col2 and col4 are then copied into columns 3, 5, 4 and 33, and the
    ''' batch list is reloaded for that product; with no selection these columns are blanked and
    ''' column 33 is set to 0.
    ''' </summary>
    Private Sub cmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectedIndexChanged
        Try
            Dim objbat As New BusServices.bsBatch
            Dim dsbatch As New DataSet
            Dim obj As New Utilities.Utilities
            Dim strCols() As String
            ' The batch list is cleared first, so with no product, or no batches returned,
            ' cmbBatch stays empty.
            cmbBatch.Items.Clear()
            Dim strBatch As String
            If cmbProduct.SelectedItem IsNot Nothing Then
                ' For example, if column 3 holds "P01" and "P02" is picked, the row is cleared;
                ' picking "P01" again keeps the row's entries.
                If FgDet.TextMatrix(FgDet.Row, 3) <> cmbProduct.SelectedItem.col3 Then
                    ClearRow(cmbProduct)
                End If

                FgDet.TextMatrix(FgDet.Row, 3) = cmbProduct.SelectedItem.col3
                FgDet.TextMatrix(FgDet.Row, 5) = cmbProduct.SelectedItem.col1
                FgDet.TextMatrix(FgDet.Row, 4) = cmbProduct.SelectedItem.col2
                FgDet.TextMatrix(FgDet.Row, 33) = cmbProduct.SelectedItem.col4
            Else
                FgDet.TextMatrix(FgDet.Row, 3) = ""
                FgDet.TextMatrix(FgDet.Row, 5) = ""
                FgDet.TextMatrix(FgDet.Row, 4) = ""
                FgDet.TextMatrix(FgDet.Row, 33) = 0
            End If
            cmbBatch.ColumnWidth = "200;0;0;0"
            cmbBatch.DropDownWidth = "100"
            If Not cmbProduct.SelectedItem Is Nothing Then
                ' The product code is passed to GetAvailBatchs enclosed in single quotes.
                strBatch = "'" & cmbProduct.SelectedItem.col3 & "'"
                dsbatch = objbat.GetAvailBatchs(gStrCompCode, gStrLocCode, True, False, True, strBatch, gStrLOBCode, "%", "%")
                If Not dsbatch Is Nothing Then
                    If Not dsbatch.Tables(0).Rows.Count <= 0 Then
                        ' The batch combo is filled from BATCH_ID, MFG_DATE and EXP_DATE; its
                        ' widths, set above, show only the first column.
                        strCols = {"BATCH_ID", "MFG_DATE", "EXP_DATE"}
                        Call obj.Fill_IBISCombo(cmbBatch, dsbatch, strCols)
                    End If
                End If
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message + vbCrLf + TypeName(Me) + ":" + ex.TargetSite.Name)
        End Try
    End Sub

End Class

Imports IBISComboBox
Imports BusServices
Partial Public Class FrmRGA
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks every filled grid row before saving. It stops at the first failing row, shows a
    ''' message and selects that row. When all rows pass, it works out the LR date window from the
    ''' batches and writes the rounded total into txtRgaValue. A row failure returns False.
    ''' Exceptions are noted in txtInformation and rethrown as ApplicationException with the method
    ''' name.
    ''' </summary>
    Private Function ValidateGrdData() As Boolean
        Dim dblGrdTotalRgaValue As Double
        Try
            ValidateGrdData = False
            Dim strBatchNo As String = ""

            ' Row 0 is the header, so data rows start at 1. Val turns blank or non-numeric cells
            ' into 0, so a row with no column 1 text or a zero return quantity in column 17 is
            ' skipped.
            For IntRows = 1 To fgDet.Rows - 1
                If fgDet.TextMatrix(IntRows, 1) <> "" And Val(fgDet.TextMatrix(IntRows, 17)) > 0 Then
                    ' The limits against invoiced free and invoiced quantity apply only to rows
                    ' whose column 7 is not "Inv". For example, a row with invoice qty 10 in
                    ' column 15 and return qty 12 in column 17 fails.
                    If Trim(fgDet.TextMatrix(IntRows, 7)) <> "Inv" Then
                        If Val(fgDet.TextMatrix(IntRows, 18)) > Val(fgDet.TextMatrix(IntRows, 16)) Then
                            MsgBox("Return Free Qty Cannot Be Greater Than Inv Free Qty In Row No " & IntRows & ".", MsgBoxStyle.Information, "Message")
                            fgDet.Row = IntRows
                            Exit Function
                        End If
                    End If
                    If Trim(fgDet.TextMatrix(IntRows, 7)) <> "Inv" Then
                        If Val(fgDet.TextMatrix(IntRows, 17)) > Val(fgDet.TextMatrix(IntRows, 15)) Then
                            MsgBox("Return Qty Cannot Be Greater Than Invoice Qty In Row No " & IntRows & ".", MsgBoxStyle.Information, "Message")
                            fgDet.Row = IntRows
                            Exit Function
                        End If
                    End If
                    ' Zero passes here; only a negative MRP or price is rejected. The single-entry
                    ' check in ValidateGridRowData rejects zero as well.
                    If Val(fgDet.TextMatrix(IntRows, 19)) < 0 Then
                        MsgBox("MRP Should Be Greater Than Zero In Row No " & IntRows & ".", MsgBoxStyle.Information, "Message")
                        fgDet.Row = IntRows
                        Exit Function
                    End If
                    If Val(fgDet.TextMatrix(IntRows, 20)) < 0 Then
                        MsgBox("Price Should Be Greater Than Zero In Row No " & IntRows & ".", MsgBoxStyle.Information, "Message")
                        fgDet.Row = IntRows
                        Exit Function
                    End If
                    ' When gblnMRPgreaterthenPTS is on, price in column 20 may equal the MRP in
                    ' column 19 but not exceed it. Price 50 with MRP 45 fails.
                    If gblnMRPgreaterthenPTS = True Then
                        If Val(fgDet.TextMatrix(IntRows, 20)) > Val(fgDet.TextMatrix(IntRows, 19)) Then
                            MsgBox("MRP of a batch should be greater then Price In Row No " & IntRows & ".", MsgBoxStyle.Information, "Message")
                            fgDet.Row = IntRows
                            Exit Function
                        End If
                    End If
                   
                    If Trim(fgDet.TextMatrix(IntRows, 29)) = "" Then
                        MsgBox("Reason Cannot Be Blank In Row No " & IntRows & ".", MsgBoxStyle.Information, "Message")
                        fgDet.Row = IntRows
                        Exit Function
                    End If

                    ' Each non-blank column 30 value is quoted and put in front of the list.
                    ' Values A then B give "'B','A',", and the trailing comma is trimmed after the
                    ' loop, leaving a quoted list for GetMaxLRDate.
                    If Trim(fgDet.TextMatrix(IntRows, 30)) <> "" Then
                        strBatchNo = "'" & fgDet.TextMatrix(IntRows, 30) & "'" & "," & strBatchNo
                    End If

                    ' In the grid, column 36 holds the legacy flag and column 7 the "Inv" marker
                    ' checked against it.
                    If UCase(gstrAllowLegacySaleableReturn) = "FALSE" Then
                        If Trim(fgDet.TextMatrix(IntRows, 36)) = "Y" And Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                            MsgBox("Legacy Return can't be taken as Saleable In Row No " & IntRows, MsgBoxStyle.Information, "Message")
                            fgDet.Row = IntRows
                            Exit Function
                        End If
                    End If

                    ' Rows marked "Inv" skip the date checks. For all other rows CDate parses
                    ' column 8, and text that is not a date throws into the Catch block.
                    If Trim(fgDet.TextMatrix(IntRows, 7)) = "Inv" Then
                    Else
                        ' The LR date and the reference date chosen on the form must not be
                        ' earlier than any such row's date in column 8. The first row that breaks
                        ' this moves focus to the picker concerned.
                        If CDate(fgDet.TextMatrix(IntRows, 8)) > DtpLRDate.Value Then
                            MsgBox("Customers LR Date should not be less than Invoice Date " & CDate(fgDet.TextMatrix(IntRows, 8)), MsgBoxStyle.Information, "Message")
                            fgDet.Row = IntRows
                            DtpLRDate.Focus()
                            Exit Function
                        End If
                        If CDate(fgDet.TextMatrix(IntRows, 8)) > DtpRefDate.Value Then
                            MsgBox("Customers Ref Date should not be less than Invoice Date " & CDate(fgDet.TextMatrix(IntRows, 8)), MsgBoxStyle.Information, "Message")
                            fgDet.Row = IntRows
                            DtpRefDate.Focus()
                            Exit Function
                        End If

                    End If
                End If
            Next

            If strBatchNo <> "" Then
                strBatchNo = strBatchNo.TrimEnd(",")
            End If
            Dim obj As New bsRGA
            Dim dtmInvLRMaxDate As Date
            Dim dtmLRMinDate As Date

            ' When no batch values were collected, the login date is used as the latest LR date,
            ' so the window counts back from it.
            If Trim(strBatchNo) <> "" Then
                dtmInvLRMaxDate = obj.GetMaxLRDate(strBatchNo)
            Else
                dtmInvLRMaxDate = gStrLoginDate
            End If
            dtmLRMinDate = DateAdd("d", -gintInTransitRGALRDateDiff, dtmInvLRMaxDate)

            obj = Nothing

            ValidateGrdData = True
            ' The LR date may not be later than the login date. This is checked once for the whole
            ' form, after all rows have passed.
            If DtpLRDate.Value > gStrLoginDate Then
                MsgBox("Customers LR Date should be less than  " & gStrLoginDate, MsgBoxStyle.Information, "Message")
                ValidateGrdData = False
                fgDet.Row = fgDet.Rows - 1
                DtpLRDate.Focus()
                Exit Function
            End If

            DtpLRDate.Focus()

            ' The total adds column 25 for every row, including rows the checks above skipped,
            ' whose blank cells count as 0. A total of 12.346 is shown as 12.35.
            For IntRows = 1 To fgDet.Rows - 1
                dblGrdTotalRgaValue = dblGrdTotalRgaValue + Val(fgDet.TextMatrix(IntRows, 25))
            Next
            txtRgaValue.Text = CStr(Math.Round(dblGrdTotalRgaValue, 2))
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbNewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Checks the one entry being edited in the floating controls before it is committed to the
    ''' grid. The result starts as True and becomes False at the first failing field, which gets the
    ''' focus. The order is product, batch, quantities, MRP, price, reason, legacy rule, then
    ''' cartons.
    ''' </summary>
    Private Function ValidateGridRowData() As Boolean
        Try
            ValidateGridRowData = True
            ' A combo with nothing selected and a selected item with an empty col1 both count as
            ' no product and give the same message.
            If CmbProduct.SelectedItem IsNot Nothing Then
                If CmbProduct.SelectedItem.col1 = "" Then
                    MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    CmbProduct.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                CmbProduct.Focus()
                Exit Function
            End If

            If Trim(txtBatchNumber.Text) = "" Then
                MsgBox("Batch Number Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                txtBatchNumber.Focus()
                Exit Function
            End If

            If Val(TxtRetQty.Text) <= 0 Then
                MsgBox("Return Quantity Should Be Greater Than Zero.", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                TxtRetQty.Focus()
                Exit Function
            End If

            ' The free-quantity and return-quantity limits apply only when an invoice is selected.
            ' With no invoice, the return quantity only has to be above zero.
            If Not CmbInvoice.SelectedItem Is Nothing Then
                If Val(TxtRetFree.Text) > Val(TxtInvFree.Text) Then
                    MsgBox("Return Free Qty Cannot Be Greater Than Invoice Free Qty.", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    TxtRetFree.Focus()
                    Exit Function
                End If
            End If

            If Not CmbInvoice.SelectedItem Is Nothing Then
                If Val(TxtRetQty.Text) > Val(TxtInvQty.Text) Then
                    MsgBox("Return Qty Cannot Be Greater Than Invoice Qty.", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    TxtRetQty.Focus()
                    Exit Function
                End If
            End If

            ' Unlike the grid-wide check, this rejects an MRP or price of zero.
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
            If gblnMRPgreaterthenPTS = True Then

                If Val(TxtPrice.Text) > Val(TxtMrp.Text) Then
                    MsgBox("MRP of a batch should be greater then Price.", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    TxtPrice.Focus()
                    Exit Function
                End If
            End If

            If Not CmbReason.SelectedItem Is Nothing Then
                If CmbReason.SelectedItem.col1 = "" Then
                    MsgBox("Reason Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    CmbReason.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Reason Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateGridRowData = False
                CmbReason.Focus()
                Exit Function
            End If

            ' Relies on CmbReason.SelectedItem being set, which the reason check above guarantees.
            ' A reason whose COL3 is "Y" may not be used with an invoice item whose col1 is "Inv".
            If UCase(gstrAllowLegacySaleableReturn) = "FALSE" Then
                If Not CmbInvoice.SelectedItem Is Nothing Then
                    If CmbReason.SelectedItem.COL3 = "Y" And CmbInvoice.SelectedItem.col1 = "Inv" Then
                        MsgBox("Legacy Return can't be taken as Saleable", MsgBoxStyle.Information, "Message")
                        ValidateGridRowData = False
                        CmbReason.Focus()
                        Exit Function
                    End If
                End If
            End If

            ' The carton fields are tested for exactly empty text, so a value made only of spaces
            ' passes.
            If UCase(gstrCartonDetailsMandatory) = "TRUE" And UCase(gstrCartonDetailsinRGA) = "TRUE" Then
                If txtProductCartonNo.Text = "" Then
                    MsgBox("Enter No. of Cartons", MsgBoxStyle.Information, "Message")
                    txtProductCartonNo.Focus()
                    ValidateGridRowData = False
                    Exit Function
                End If

                If txtProductCartonRefNo.Text = "" Then
                    MsgBox("Enter Carton Reference No.", MsgBoxStyle.Information, "Message")
                    ValidateGridRowData = False
                    txtProductCartonRefNo.Focus()
                    Exit Function
                End If
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Pressing Enter on the reason combo commits the current entry. It validates, runs
    ''' CalcluateValue, moves to the next grid row, clears the entry controls and lines them up over
    ''' the new row. Other keys do nothing. Errors are shown in a message box instead of being
    ''' rethrown, because this handler is where the call starts.
    ''' </summary>
    Private Sub CmbReason_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbReason.KeyDown
        Dim IntProductRow As Int32
        Try
            If e.KeyCode = Keys.Enter Then
                ' When validation fails, the row and all entered values stay as they are, so the
                ' user can correct the field that got focus.
                If ValidateGridRowData() = False Then Exit Sub
                blnIsInEnterCell = False

                CalcluateValue()

                ' On the last row a new row is added and selected. Otherwise the next existing row
                ' is selected and its cells are kept.
                If fgDet.Rows - 1 = fgDet.Row Then
                    fgDet.Rows = fgDet.Rows + 1
                    fgDet.Row = fgDet.Rows - 1
                Else
                    fgDet.Row = fgDet.Row + 1
                End If
                CmbProduct.Text = ""
                CmbInvoice.Text = ""
                TxtInvFree.Text = ""
                TxtInvQty.Text = ""
                TxtRetFree.Text = ""
                TxtRetQty.Text = ""

                ' The invoice list is emptied so the next entry starts without the previous
                ' product's invoice choices.
                CmbInvoice.Items.Clear()

                ' The row is read after the move. Any product still selected in CmbProduct is
                ' therefore written into columns 1 and 2 of the new row, not the row just
                ' committed.
                IntProductRow = fgDet.Row
                HorizontallyAlignAllControlsOnGrid()
                If CmbProduct.SelectedItem IsNot Nothing Then
                    If CmbProduct.SelectedItem.COL1 <> "" Then
                        fgDet.TextMatrix(IntProductRow, 2) = CmbProduct.SelectedItem.COL2
                        fgDet.TextMatrix(IntProductRow, 1) = CmbProduct.SelectedItem.COL3
                    End If
                End If
                Set_ControlVisible(True)
                blnIsInEnterCell = True
                CmbProduct.Focus()
            Else
            End If
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message(), MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checks the header fields: customer, product and batch. Each blank field gets the focus.
    ''' Returns True when all three are present; errors are noted in txtInformation and rethrown as
    ''' ApplicationException.
    ''' </summary>
    Private Function ValidateControlData() As Boolean
        Try
            ValidateControlData = True

            If Not CmbCustName.SelectedItem Is Nothing Then
                If CmbCustName.SelectedItem.col1 = "" Then
                    MsgBox("Customer Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateControlData = False
                    CmbCustName.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Customer Name Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateControlData = False
                CmbCustName.Focus()
                Exit Function
            End If

            If Not CmbProduct.SelectedItem Is Nothing Then
                If CmbProduct.SelectedItem.col1 = "" Then
                    MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                    ValidateControlData = False
                    CmbProduct.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Product Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateControlData = False
                CmbProduct.Focus()
                Exit Function
            End If

            If Trim(txtBatchNumber.Text) = "" Then
                MsgBox("Batch Number Cannot Be Blank", MsgBoxStyle.Information, "Message")
                ValidateControlData = False
                txtBatchNumber.Focus()
                Exit Function
            End If

        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            Throw New ApplicationException(ex.Message & vbNewLine & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
End Class

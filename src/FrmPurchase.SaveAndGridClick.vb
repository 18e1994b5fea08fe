Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports BusServices

Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region "Form Events"

    ''' <summary>
    ''' Shows a Yes/No prompt, and on Yes builds the receipt from the grid and header controls and
    ''' inserts it through bsPurchaseGrn.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim strTransferToLoc As String
        Dim strToLoc As String
        Dim myGrn As bsPurchaseGrn
        Dim mstrResult As String
        Dim mstrReasonCode As String
        Dim mdsttax As DataSet
        Dim strLocColName As String
        ' Because the button is disabled at the start of a save, this check also turns away repeat
        ' clicks while a save is running.
        If mblnCanSave = False Or CmdSave.Enabled = False Then
            Exit Sub
        End If
        Try
            Select Case MsgBox("Save ?", MsgBoxStyle.YesNo)
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' In this method the button is re-enabled on the validation-failure, failed-save
                    ' and error paths.
                    CmdSave.Enabled = False
                    Me.Cursor = Cursors.AppStarting
                    Dim mdstDetail As New DataSet
                    'Validate and update the fields
                    'Get all the Details of the GRN
                    mdstDetail = AddgrdToDataset(grdGrn)
                    myGrn = New bsPurchaseGrn
                    mdsttax = New DataSet
                    'Check the validations before insering the records.
                    If ValidateField() = False Then
                        Me.Cursor = Cursors.Default
                        CmdSave.Enabled = True
                        Exit Sub
                    End If
                    mblnAddFlag = False
                    strLocColName = myGrn.GetLocationColumn(gStrCompCode, gStrLocCode, "LOC_ACC_ID")
                    ' Transfer mode takes the combo's Text and ValueMember; other modes read col1
                    ' of the selected item as the location and col2 as its account id.
                    If gstrTransferMode = "T" Then
                        strTransferToLoc = cmbSource.Text
                        strToLoc = cmbSource.ValueMember  'Get the Accid(Account Code) to which account we transfer stock

                    Else
                        strTransferToLoc = cmbSource.SelectedItem.col1
                        'get the accid of the location
                        strToLoc = cmbSource.SelectedItem.col2
                    End If
                    ' Copying the set, rather than passing dstTaxDetails itself, leaves the form's
                    ' tax data apart from what InsertGrn receives.
                    If dstTaxDetails.Tables.Contains("Taxdetails") Then
                        If dstTaxDetails.Tables("Taxdetails").Rows.Count > 0 Then
                            mdsttax = dstTaxDetails.Copy
                        End If

                    End If
                    ' Only mode "N" assigns a reason code: no selection gives an empty string, and
                    ' other modes pass the unassigned variable, which is Nothing.
                    If gstrTransferMode = "N" Then
                        If cmbReason.SelectedItem Is Nothing Then
                            mstrReasonCode = ""
                        Else
                            mstrReasonCode = cmbReason.SelectedValue
                        End If
                    End If
                    ' The arguments are positional and must follow InsertGrn's parameter order;
                    ' CDbl fails on a non-numeric receipt value and sends control to the Catch
                    ' block.
                    mstrResult = myGrn.InsertGrn(gstrTransferMode, gblnLocalsap, gDocType, "GR", False, gStrLocCode, strTransferToLoc, gStrCompCode, gStrLOBCode, gStrLOBYear, gStrLoginDate, gstrUserId, dtpGrnDate.Value, txtRemark.Text, txtRefNo.Text, dtpRefDte.Value, txtGpNo.Text, dtpGpDte.Value, CDbl(txtGrnValue.Text), txtLrNo.Text, dtpLrDte.Value, txtStnValue.Text, txtShippers.Text, txtTransporter.Text, mdstDetail, txtTaxablecharges.Text, txtUnloadingRate.Text, txtOtherCharges.Text, mdsttax, strToLoc, strLocColName, CStr(txtRefNo.Tag), gstrCurrency, gstrExchangeRate, mstrReasonCode)
                    ' Success is recognised only by a result whose first three characters are
                    ' "GRN"; that text is shown as is. Any other result is written into
                    ' txtInformation, and the form is cleared only on success.
                    If Mid(mstrResult, 1, 3) = "GRN" Then
                        MsgBox(mstrResult, MsgBoxStyle.Information, "Message")
                        ClearForm()
                    Else
                        MsgBox("Failed to save Records", MsgBoxStyle.Information, "Message")
                        txtInformation.Text = mstrResult
                        mblnAddFlag = True
                        CmdSave.Enabled = True
                    End If
                    myGrn = Nothing
                    mdstDetail = Nothing
                    mdsttax = Nothing
                    Me.Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            mblnAddFlag = True
            CmdSave.Enabled = True
            txtInformation.Text = ex.Message
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub grdFind_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFind.GotFocus
        txtInformation.Text = ""
    End Sub

    Private Sub grdFind_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles grdFind.MouseDownEvent
        grdFind.CellForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Selects the cell through Row and Col, which also moves the grid's current cell, then
    ''' converts its twip position and size to pixels by dividing by 15. For example, CellTop 300
    ''' puts the control 20 pixels below the grid's top. Late binding lets any control with Top,
    ''' Left, Width and Height be placed.
    ''' </summary>
    Public Sub SetControl(ByVal Control As Object, ByVal iRow As Integer, ByVal iCol As Integer, ByRef flx As Object)
        Try
            ' Cleared on every call; SetGridControl and the transfer branch of the click handler
            ' set it back to True when they finish.
            blnIsInEnterCell = False
            flx.Row = iRow
            flx.Col = iCol
            Control.Top = flx.top + (flx.CellTop / 15)
            Control.Left = flx.left + (flx.CellLeft / 15)
            Control.Width = flx.CellWidth / 15
            Control.Height = flx.CellHeight / 15
        Catch ex As Exception
            ' Rethrows with the form type and failing method name added, so the caller's handler
            ' can show where positioning failed.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' A checked picker writes the month and year with no zero padding: month 3 gives "3/" followed
    ''' by the year. An unchecked picker empties column 11 but stays visible.
    ''' </summary>
    Private Sub dtpMfgDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpMfgDate.Validating
        If dtpMfgDate.Checked = True Then
            grdGrn.set_TextMatrix(grdGrn.Row, 11, dtpMfgDate.Value.Month & "/" & dtpMfgDate.Value.Year)
            dtpMfgDate.Visible = False
        ElseIf dtpMfgDate.Checked = False Then
            grdGrn.set_TextMatrix(grdGrn.Row, 11, "")
            dtpMfgDate.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Like the manufacturing picker, an unchecked expiry picker empties column 12 but stays
    ''' visible.
    ''' </summary>
    Private Sub dtpExpDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpExpDate.Validating
        If dtpExpDate.Checked = True Then
            grdGrn.set_TextMatrix(grdGrn.Row, 12, dtpExpDate.Value.Month & "/" & dtpExpDate.Value.Year)
            dtpExpDate.Visible = False
        Else
            grdGrn.set_TextMatrix(grdGrn.Row, 12, "")
        End If
    End Sub

    ''' <summary>
    ''' Outside transfer mode, a click opens editors only on a non-empty cell in column 8, 10, 11,
    ''' 12, 13, 14, 34 or 35. A click on an empty cell only repositions the editors, and only if the
    ''' gate is set.
    ''' </summary>
    Private Sub grdGrn_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrn.ClickEvent

        If mblnAddFlag = False Then Exit Sub
        Try
            If gstrTransferMode <> "T" Then
                ' ColSel is read from grdGrn while the text is read from sender; the handler is
                ' wired only to grdGrn, so both refer to the same grid.
                If sender.get_TextMatrix(sender.Row, sender.ColSel) <> "" Then
                    If grdGrn.ColSel = 12 Then
                        SetGridControl(sender.Row)
                        AssignGridValue(sender)
                    End If
                    If grdGrn.ColSel = 11 Then
                        SetGridControl(sender.Row)
                        AssignGridValue(sender)
                    End If
                    If grdGrn.ColSel = 13 Then
                        SetGridControl(sender.Row)
                        AssignGridValue(sender)
                    End If
                    If grdGrn.ColSel = 14 Then
                        SetGridControl(sender.Row)
                        AssignGridValue(sender)
                    End If
                    If grdGrn.ColSel = 10 Then
                        ' A blank BatchCntl value counts as batch-controlled, so the batch editor
                        ' opens.
                        If sender.get_TextMatrix(sender.Row, FrmPurchase.EnumProductDetails.BatchCntl) = "Y" Or sender.get_TextMatrix(sender.Row, FrmPurchase.EnumProductDetails.BatchCntl) = "" Then
                            SetGridControl(sender.Row)
                            AssignGridValue(sender)
                        Else
                            txtBatchId.Visible = False
                        End If
                    End If
                    If grdGrn.ColSel = 8 Then
                        SetGridControl(sender.row)
                        AssignGridValue(sender)
                    End If
                    If grdGrn.ColSel = 34 Then
                        SetGridControl(sender.row)
                        AssignGridValue(sender)
                    End If
                    If grdGrn.ColSel = 35 Then
                        SetGridControl(sender.row)
                        AssignGridValue(sender)
                    End If

                Else
                    If blnIsInEnterCell = True Then
                        SetGridControl(sender.row)
                    End If
                End If
            Else
                ' In transfer mode only the received-quantity box, at column 14, is placed, and
                ' the gate is restored by hand after SetControl clears it.
                If blnIsInEnterCell = True Then
                    blnIsInEnterCell = False
                    txtRecQty.ReadOnly = False
                    SetControl(txtRecQty, sender.row, 14, grdGrn)
                    txtRecQty.Text = CStr(sender.get_TextMatrix(sender.Row, FrmPurchase.EnumProductDetails.Rec_Qty))
                    blnIsInEnterCell = True
                    If gblnRecQtyEditableInGRN = False Then
                        txtRecQty.Visible = False
                    Else
                        txtRecQty.Visible = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Places every editor for the row at once. Batch, date, carton and batch-combo editors appear
    ''' only when that row's flags or settings allow them, and the rest are hidden.
    ''' </summary>
    Public Sub SetGridControl(ByVal iRow As Integer)
        Try
            If blnIsInEnterCell = True Then
                blnIsInEnterCell = False
                SetControl(cmbProduct, iRow, FrmPurchase.EnumProductDetails.Prod_Name, grdGrn)
                SetControl(txtRecQty, iRow, FrmPurchase.EnumProductDetails.Rec_Qty, grdGrn)
                SetControl(txtBillQty, iRow, FrmPurchase.EnumProductDetails.BILL_QTY, grdGrn)
                ' Uses literal columns: a "Y" in column 32, or an empty column 10, gets the batch
                ' textbox.
                If grdGrn.get_TextMatrix(iRow, 32) = "Y" Or grdGrn.get_TextMatrix(iRow, 10) = "" Then
                    SetControl(txtBatchId, iRow, FrmPurchase.EnumProductDetails.Batch_No, grdGrn)
                Else
                    txtBatchId.Visible = False
                End If
                SetControl(txtDcQty, iRow, FrmPurchase.EnumProductDetails.DC_QTY, grdGrn)
                SetControl(txtFreeQty, iRow, FrmPurchase.EnumProductDetails.Free_Qty, grdGrn)
                SetControl(txtDiscRate, iRow, FrmPurchase.EnumProductDetails.DISC_RATE, grdGrn)
                ' Rows that are not date-controlled get both pickers unchecked and hidden, so no
                ' month and year is written for them.
                If grdGrn.get_TextMatrix(iRow, FrmPurchase.EnumProductDetails.BatchCntl) = "Y" Then
                    SetControl(dtpExpDate, iRow, FrmPurchase.EnumProductDetails.Exp_Date, grdGrn)
                    dtpExpDate.Visible = True
                    SetControl(dtpMfgDate, iRow, FrmPurchase.EnumProductDetails.MFG_DATE, grdGrn)
                    dtpMfgDate.Visible = True
                Else
                    dtpMfgDate.Checked = False
                    dtpExpDate.Checked = False
                    dtpMfgDate.Visible = False
                    dtpExpDate.Visible = False
                End If
                If UCase(gstrCartonsInGRN) = "TRUE" Then
                    SetControl(txtCartons, iRow, EnumProductDetails.Cartons, grdGrn)
                    SetControl(txtLooses, iRow, EnumProductDetails.Looses, grdGrn)
                Else
                    txtCartons.Visible = False
                    txtLooses.Visible = False
                End If
                ' Runs after the textbox step above, so for mode "P" it overrides it and the combo
                ' takes the batch cell.
                If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                    SetControl(cmbBatch, iRow, EnumProductDetails.Batch_No, grdGrn)
                    txtBatchId.Visible = False
                End If
                If mblnAddFlag = False Then
                    SetControl(cmdViewProductwiseTax, iRow, EnumProductDetails.ViewProductTax, grdGrn)
                End If
                ' Restored only here, after all SetControl calls succeed; an exception in between
                ' leaves the gate False.
                blnIsInEnterCell = True
            End If
        Catch ex As Exception
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Sub

#End Region

End Class

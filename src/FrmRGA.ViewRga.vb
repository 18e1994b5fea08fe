Partial Public Class FrmRGA
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

#Region "Controls"
#End Region

    ''' <summary>
    ''' Keeps the code combo in step with the name combo. The code is read from the name combo's
    ''' source table at the selected index, so the table's row order must match the item order.
    ''' </summary>
    Private Sub CmbCustName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbCustName.SelectedIndexChanged
        Try
            ' In ADD mode, a customer change after a code is already present discards the detail
            ' lines entered so far.
            If _StrMode = "ADD" Then
                If CmbCustCode.Text <> "" Then
                    ' Setting Rows to 1 keeps only the header row. Setting it back to 2 then adds
                    ' one fresh, empty line for entry.
                    fgDet.Rows = 1
                    fgDet.Rows = 2
                    ClearGrdControl()
                    ' The editing controls are hidden while they are realigned over the grid
                    ' cells, then shown again.
                    Set_ControlVisible(False)
                    HorizontallyAlignAllControlsOnGrid()
                    Set_ControlVisible(True)
                End If
            End If
            ' With no name selected, both the code text and its index are cleared, so the two
            ' combos cannot show different customers.
            If CmbCustName.SelectedItem Is Nothing = False Then
                CmbCustCode.Text = CmbCustName.SourceDataTable.Rows(CmbCustName.SelectedIndex)("ACC_CODE")
            Else
                CmbCustCode.Text = ""
                CmbCustCode.SelectedIndex = -1
            End If

        Catch ex As System.Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The Delete key empties the code combo. With no selected item left, the code selection
    ''' handler, when it runs, blanks the name as well.
    ''' </summary>
    Private Sub CmbCustCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbCustCode.KeyDown
        If e.KeyCode = Keys.Delete Then
            CmbCustCode.Text = ""
            CmbCustCode.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the name handler. It reads the name from the code combo's own source table at the
    ''' selected index, using the citywise flag to pick the column.
    ''' </summary>
    Private Sub CmbCustCode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbCustCode.SelectedIndexChanged
        Try
            If CmbCustCode.SelectedItem Is Nothing = False Then
                If gblnCustomerCitywise = False Then

                    CmbCustName.Text = CmbCustCode.SourceDataTable.Rows(CmbCustCode.SelectedIndex)("ACC_NAME")
                Else
                    CmbCustName.Text = CmbCustCode.SourceDataTable.Rows(CmbCustCode.SelectedIndex)("ACC_NAME_CITY")

                End If
            Else
                CmbCustName.Text = ""
                CmbCustName.SelectedIndex = -1
            End If
        Catch ex As System.Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Runs a search from whatever header fields are filled in. Blank text becomes "", freight of
    ''' zero or less becomes 0, and unchecked dates become a fixed placeholder date. A document-date
    ''' range is mandatory and is sent as a text fragment. Results fill the list grid, and the form
    ''' then switches to the list tab.
    ''' </summary>
    Private Sub cmdViewRGA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewRGA.Click


        ' bln is set True and never changed, so the button states after a search depend only on
        ' the permission flags.
        Dim bln As Boolean
        ' dblAmount is never assigned, so the search always receives 0 for it.
        Dim dblAmount As Double
        Dim dsDataSet As DataSet
        Dim dtRGADate As Date
        Dim dtReturnedDate As Date
        Dim dtRefDate As Date
        Dim dtLRDate As Date
        Dim BuscRGA As BusServices.bsRGA
        Dim utils As Utilities.Utilities
        Dim StrAccCode As String
        Dim StrSQL As String
        Dim curFreight As Double
        Dim strRGANo As String
        Dim strRefNo As String
        Dim strLRNo As String
        Dim strRemarks As String

        bln = True

        ' The empty Then branch means nothing at all happens unless finding is both permitted and
        ' the Find button is enabled.
        If Not (mblnCanFind And CmdFind.Enabled) Then
        Else
            Try
                Me.Cursor = Cursors.AppStarting
                txtInformation.Text = "Finding Records... Please Wait"
                ' The mode becomes FIND before validation, so it stays FIND even when a missing
                ' date ends the search early.
                _StrMode = "FIND"
                BuscRGA = New BusServices.bsRGA
                utils = New Utilities.Utilities
                dsDataSet = New DataSet

                If Trim(txtRgaNo.Text) <> "" Then
                    strRGANo = Trim(txtRgaNo.Text)
                Else
                    strRGANo = ""
                End If
                ' The RGA date counts only when its picker is both checked and enabled. The same
                ' value is sent as both the RGA date and the returned date.
                If DtpRGADate.Checked = True And DtpRGADate.Enabled = True Then
                    dtRGADate = DtpRGADate.Value
                    dtReturnedDate = DtpRGADate.Value
                Else
                    ' An unchecked picker sends this fixed date in place of a real value. The same
                    ' rule applies to the reference and LR dates below.
                    dtRGADate = "01/01/1899"
                    dtReturnedDate = "01/01/1899"
                End If
                ' The code is taken only when a name is selected and its first column is not
                ' empty. Otherwise the customer filter is "".
                If CmbCustName.SelectedItem Is Nothing = False Then
                    If CmbCustName.SelectedItem.col1 <> "" Then
                        StrAccCode = CmbCustCode.SelectedItem.col2
                    Else
                        StrAccCode = ""
                    End If
                Else
                    StrAccCode = ""
                End If
                If Trim(TxtRefNo.Text) <> "" Then
                    strRefNo = Trim(TxtRefNo.Text)
                Else
                    strRefNo = ""
                End If
                If DtpRefDate.Checked = True Then
                    dtRefDate = DtpRefDate.Value
                Else
                    dtRefDate = "01/01/1899"
                End If
                If Trim(txtLRNo.Text) <> "" Then
                    strLRNo = Trim(txtLRNo.Text)
                Else
                    strLRNo = ""
                End If
                If DtpLRDate.Checked = True Then
                    dtLRDate = DtpLRDate.Value
                Else
                    dtLRDate = "01/01/1899"
                End If
                If Trim(txtRemarks.Text) <> "" Then
                    strRemarks = Trim(txtRemarks.Text)
                Else
                    strRemarks = ""
                End If
                ' Val reads only the leading number. For example, "150kg" gives 150, while "abc"
                ' or "-5" ends up as 0.
                If Val(TxtFrieght.Text) > 0 Then
                    curFreight = Val(TxtFrieght.Text)
                Else
                    curFreight = 0
                End If

                ' Dates are formatted month first, so day 5 of month 3 becomes 03/05 followed by
                ' the year. The fragment opens with " AND", so it is appended to a longer
                ' condition.
                If dtpFromDate.Checked = True Then
                    StrSQL = "  AND SndDocument.DOC_DATE BETWEEN '" & Format(dtpFromDate.Value, "MM/dd/yyyy") & "'"
                Else
                    ' Missing From date: the user is told and focused on the picker, and the
                    ' search stops. Because Exit Sub is inside Try, the Finally block still
                    ' restores the cursor.
                    MsgBox("Select From Date", MsgBoxStyle.Information, "Message")
                    dtpFromDate.Focus()
                    Exit Sub
                End If

                If dtpToDate.Checked = True Then
                    ' Appends the upper bound, completing the BETWEEN, so both ends of the range
                    ' are inclusive.
                    StrSQL = StrSQL & " AND '" & Format(dtpToDate.Value, "MM/dd/yyyy") & "'"
                Else
                    MsgBox("Select To Date", MsgBoxStyle.Information, "Message")
                    dtpToDate.Focus()
                    Exit Sub
                End If
                ' "RG" and "RGAN" are fixed arguments. Every collected criterion and the date
                ' fragment are passed by position, so the argument order must match the service
                ' signature.
                dsDataSet = BuscRGA.CmdFind_Click(gStrLocCode, gStrLOBCode, gStrCompCode, "RG", "RGAN", strRGANo, dtRGADate, StrAccCode, strRefNo, dtRefDate, dblAmount, dtReturnedDate, strRemarks, strLRNo, dtLRDate, curFreight, StrSQL, blnRGARequest)


                ' Only a Nothing result counts as no data. When that happens, the list grid is cut
                ' back to its header row.
                If dsDataSet Is Nothing = False Then
                    Fill_Grd(dsDataSet)
                    ' The bulk button is only ever made visible here. A later search for another
                    ' menu item does not hide it.
                    If strMnuItem = "mnuRGA" Then
                        cmdCreditNoteBulk.Visible = True
                    End If
                Else
                    MsgBox("No Data Available", MsgBoxStyle.Information, "Message")
                    flxList.Rows = 1
                End If

                CmdAdd.Enabled = bln And mblnCanAdd
                ' Save stays disabled after a search. The other buttons follow the permission
                ' flags, and Print and Cancel are always enabled.
                CmdSave.Enabled = False
                CmdDelete.Enabled = bln And mblnCanDelete
                CmdFind.Enabled = bln And mblnCanFind
                CmdPrint.Enabled = True
                CmdCancel.Enabled = True
                txtInformation.Text = "RGA Details..."
                sstabMain.SelectedTab = sstabList
                Me.Cursor = Cursors.Default

            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Finally
                ' Restores the cursor on every exit path, including exceptions and the early
                ' date-validation returns.
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the batch combo for one product by one of two routes. Institution LOBs look the
    ''' product up and take batches from the first other LOB whose row has INV='Y'. All other LOBs
    ''' take batches with quantity and rate for the current LOB. If no rows come back, the combo is
    ''' left as it was.
    ''' </summary>
    Private Sub FillBatch(ByVal strPROD_ID As String)
        Dim oBizBatch As BusServices.bsBatch
        Dim dsMiscInst As DataSet
        Dim dsDataSet As DataSet
        Dim bizMisc As New BusServices.bsMiscelleanous
        Dim lstrArrFields As String()

        dsMiscInst = New DataSet
        dsDataSet = New DataSet
        Dim utils As New Utilities.Utilities
        oBizBatch = New BusServices.bsBatch
        Try
            If InStr(gstrInstitutionLobs, gStrLOBCode) > 0 Then
                dsMiscInst = bizMisc.FillProducts(strPROD_ID, gStrLocCode, "%", CStr(IIf(UCase(gstrActiveProductsinRGA) = "TRUE", "Y", "%")), "Y", "%", gStrCompCode, "", "")
                If dsMiscInst.Tables(0).Rows.Count > 0 Then
                    ' The filter keeps product rows from a LOB other than the current one that
                    ' have INV set to 'Y'.
                    dsMiscInst.Tables(0).DefaultView.RowFilter = " INV='Y' and LOB_ID <> '" & gStrLOBCode & "'"
                    If dsMiscInst.Tables(0).DefaultView.Count > 0 Then

                        ' Only the first matching view row's LOB is used. Batches from any further
                        ' matching LOBs are never offered.
                        dsDataSet = oBizBatch.GetAvailBatchs(gStrCompCode, gStrLocCode, False, False, False, "", dsMiscInst.Tables(0).DefaultView(0).Item("LOB_ID"), strPROD_ID, "%")
                        If dsDataSet.Tables(0).Rows.Count > 0 Then

                            ' BATCH_ID supplies both displayed columns, so col1 of a selected item
                            ' is the batch id itself.
                            lstrArrFields = New String() {"BATCH_ID", "BATCH_ID", "", ""}
                            utils.Fill_IBISCombo(cmbBatchNo, dsDataSet, lstrArrFields)
                        End If
                    End If
                End If
            Else
                dsMiscInst = bizMisc.FillProducts(strPROD_ID, gStrLocCode, "%", "Y", "Y", "%", gStrCompCode, "", "")

                dsDataSet = oBizBatch.GetBatchesQtyRate(gStrLocCode, gStrLOBCode, gStrCompCode, strPROD_ID, "%", "Y", gStrLocState, False, False)
                If dsDataSet.Tables(0).Rows.Count > 0 Then
                    lstrArrFields = New String() {"BATCH_ID", "BATCH_ID", "", ""}
                    utils.Fill_IBISCombo(cmbBatchNo, dsDataSet, lstrArrFields)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen batch into the text box. It also writes the batch, upper-cased and
    ''' trimmed, into column 5 of the current detail row.
    ''' </summary>
    Private Sub cmbBatchNo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBatchNo.SelectedIndexChanged
        Try
            If cmbBatchNo.SelectedItem Is Nothing = False Then
                txtBatchNumber.Text = cmbBatchNo.SelectedItem.col1
                fgDet.set_TextMatrix(fgDet.Row, 5, UCase(Trim(txtBatchNumber.Text)))
            End If
        Catch ex As System.Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' After focus leaves the batch combo, the batch text is normalised. Every field that depends
    ''' on it is then cleared and disabled, and the invoice list is emptied, so nothing from a
    ''' previous batch is left behind.
    ''' </summary>
    Private Sub cmbBatchNo_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBatchNo.Validated
        Try
            If cmbBatchNo.SelectedItem Is Nothing = False Then
                txtBatchNumber.Text = cmbBatchNo.SelectedItem.col1
            End If
            ' Upper-casing also applies to a batch typed by hand, not only to one chosen from the
            ' list.
            txtBatchNumber.Text = UCase(Trim(txtBatchNumber.Text))
            TxtInvFree.Text = ""
            TxtInvQty.Text = ""
            TxtMrp.Text = ""
            TxtPrice.Text = ""
            TxtInvFree.Enabled = False
            TxtInvQty.Enabled = False
            TxtMrp.Enabled = False
            TxtPrice.Enabled = False

            TxtValue.Enabled = False
            ' The value box is reset to 0 rather than blank, unlike the quantity and price boxes
            ' above.
            TxtValue.Text = 0
            CmbInvoice.Items.Clear()
        Catch ex As System.Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtSpDisc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSpDisc.KeyPress
        ' Key filtering is delegated to AllowNumbersOnly, the same routine used for the cash
        ' discount box.
        AllowNumbersOnly(eventArgs)
    End Sub

    Private Sub txtCashdisc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCashdisc.KeyPress
        AllowNumbersOnly(eventArgs)
    End Sub

    Private Sub fgDet_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fgDet.Scroll

    End Sub

    Private Sub txtSpDisc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSpDisc.TextChanged
        ' Every edit writes straight into column 23 of the current detail row. Val turns "12.5%"
        ' into 12.5 and an empty box into 0.
        fgDet.set_TextMatrix(fgDet.Row, 23, Val(txtSpDisc.Text))
    End Sub

    Private Sub txtCashdisc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCashdisc.TextChanged
        ' Same as the special discount, but written to column 22 of the current row.
        fgDet.set_TextMatrix(fgDet.Row, 22, Val(txtCashdisc.Text))

    End Sub

    ''' <summary>
    ''' Loads the selected product's batches, using col3 of the product combo, and keeps only those
    ''' with an expiry date between the two pickers, inclusive. With no product selected, reading
    ''' SelectedItem throws, and the error is shown in the information box.
    ''' </summary>
    Private Sub cmdGetBatches_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdGetBatches.Click
        Try
            Dim objBatch As New BusServices.WsRetGoodAdv.WsRetGoodAdv
            Dim ds As New DataSet
            ds = objBatch.GetBatches(gStrCompCode, gStrLocCode, gStrLOBCode, CmbProduct.SelectedItem.col3)
            ' The picker dates are joined into the filter as text in the current culture's date
            ' format, so they must parse the same way the Exp Date column does.
            ds.Tables(0).DefaultView.RowFilter = "[Exp Date] >= '" & dtpExpFromDate.Value & "' AND [Exp Date] <='" & dtpExpToDate.Value & "'"

            If ds.Tables(0).DefaultView.Count > 0 Then
                ' A bound DataTable shows its DefaultView. The expiry filter set above therefore
                ' applies only when "batch" is the same table as Tables(0).
                dgvBatch.DataSource = ds.Tables("batch")
                ' The key columns stay in the data but are hidden. Column 0 is narrowed to 20 and
                ' the visible columns get fixed widths.
                dgvBatch.Columns("COM_ID").Visible = False
                dgvBatch.Columns("LOC_ID").Visible = False
                dgvBatch.Columns("LOB_ID").Visible = False
                dgvBatch.Columns("PROD_ID").Visible = False

                dgvBatch.Columns(0).Width = 20
                dgvBatch.Columns("Product Code").Width = 70
                dgvBatch.Columns("Product Name").Width = 150
                dgvBatch.Columns("Batch No").Width = 75
                dgvBatch.Columns("Mfg Date").Width = 70
                dgvBatch.Columns("Exp Date").Width = 70

            Else
                ' When no batch falls in the expiry range, the grid is unbound, so batches from an
                ' earlier search are not left showing.
                dgvBatch.DataSource = Nothing
            End If


        Catch ex As Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Try
            ' Only hides the batch panel. Any choice has already been copied into txtBatchNumber
            ' by the cell click handler.
            grpBatch.Visible = False
        Catch ex As System.Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgvBatch_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBatch.CellClick
        Try
            ' A click anywhere in a row takes that row's Batch No into the batch text box. It is
            ' not written to the detail grid here.
            txtBatchNumber.Text = dgvBatch.Rows(dgvBatch.CurrentRow.Index).Cells("Batch No").Value

        Catch ex As System.Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub dgvBatch_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBatch.CellContentClick
        Try
        Catch ex As System.Exception
            txtInformation.Text = "ERROR : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

End Class

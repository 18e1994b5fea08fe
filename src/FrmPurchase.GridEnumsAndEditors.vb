Imports BusServices
Imports BusServices.WsPurchaseGrn
Partial Public Class FrmPurchase
    Inherits System.Windows.Forms.Form

#Region " Variable Declaration "

#End Region

    ''' <summary>
    ''' Column indexes of grdFind starting at 1; LastColumn (9) is used as the Cols count, so it is
    ''' not a data column itself and a new column must go before it.
    ''' </summary>
    Private Enum EnumFindGrn

        FromLocation = 1
        DocumentID = 2
        GrnNo = 3
        DocumentDate = 4
        STNNo = 5
        STNDate = 6
        GRNValue = 7
        Print = 8
        LastColumn = 9
    End Enum

    ''' <summary>
    ''' Column indexes of grdGrn. Only Prod_Uom has an explicit value (1); every later member takes
    ''' the previous value plus one, which makes Rate 22, Cartons 34 and LastColumn 46. Inserting or
    ''' reordering a member shifts every column after it.
    ''' </summary>
    Public Enum EnumProductDetails

        Prod_Uom = 1
        Indent_No
        PO_ID
        PO_NO
        PO_QTY
        Prod_No
        Prod_ShortName
        Prod_Name
        Lob_Code
        Batch_No
        MFG_DATE
        EXP_DATE
        DC_Qty
        Rec_Qty
        Bill_Qty
        Free_Qty
        DISC_RATE
        nrp
        MRP
        UED
        TRF
        Rate
        Rate1
        Rate2
        Rate3
        Rate4
        Rate5
        Rate6
        Rate7
        Rate8
        Rate9
        BatchCntl
        Doc_Id
        Cartons
        Looses
        Prod_Val
        GRA_Units
        Mfg_Name
        UCP
        LOB_ID
        IsBarcode
        newBatch
        StandardId
        ViewProductTax
        CONV_FACTOR
        LastColumn
    End Enum

    ''' <summary>
    ''' Enter accepts the row only when Validate_Row passes. On the last row it clears the editors
    ''' and appends a new row; otherwise it moves down one row. txtRate_KeyDown repeats this logic,
    ''' so the two must be kept in step.
    ''' </summary>
    Private Sub txtLooses_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLooses.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If Validate_Row() Then
                    blnIsInEnterCell = True
                    ' Rows counts the fixed header row, so Rows - 1 is the index of the last data
                    ' row.
                    If grdGrn.Rows - 1 = grdGrn.Row Then
                        ClearGridCnt()
                        grdGrn.Rows = grdGrn.Rows + 1
                        grdGrn.Row = grdGrn.Rows - 1
                    Else
                        grdGrn.Row = grdGrn.Row + 1
                        ' The product list is cleared only when both flags are set in "P" mode,
                        ' because in that case it depends on the PO chosen for each row.
                        If UCase(gstrPONoInGRN) = "TRUE" And UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                            cmbProduct.Items.Clear()
                        End If
                        If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                            cmbBatch.Items.Clear()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtCartons_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCartons.KeyDown
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Keystrokes are filtered through AllowNumbersOnly, which is the same filter txtLooses uses.
    ''' </summary>
    Private Sub txtCartons_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCartons.KeyPress
        AllowNumbersOnly(e)
    End Sub
    Private Sub txtLooses_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLooses.KeyPress
        AllowNumbersOnly(e)
    End Sub

    ''' <summary>
    ''' Cartons reach the grid only when the box loses focus, but looses are written on every text
    ''' change.
    ''' </summary>
    Private Sub txtCartons_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCartons.Validating
        grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Cartons) = txtCartons.Text
    End Sub

    Private Sub txtLooses_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLooses.TextChanged
        grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Looses) = txtLooses.Text
    End Sub

    Private Sub txtLooses_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLooses.Validating
    End Sub

    ''' <summary>
    ''' Scrolling moves cells out from under the overlaid editors, so GridControls and GridDate are
    ''' called with False and the enter-cell flag is set.
    ''' </summary>
    Private Sub grdGrn_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrn.Scroll
        GridControls(False)
        GridDate(False)
        blnIsInEnterCell = True
    End Sub
    Private Sub cmbPONo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPONo.Validated
        ' This only acts in "P" mode with PO-in-GRN set; otherwise choosing a PO does not touch
        ' the grid.
        If UCase(gstrPONoInGRN) = "TRUE" And gstrTransferMode = "P" Then
            If cmbPONo.SelectedItem IsNot Nothing Or cmbPONo.SelectedIndex <> -1 Then
                ' col2 supplies the PO ID and col1 the PO number shown in the row.
                grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.PO_ID) = cmbPONo.SelectedItem.col2
                grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.PO_NO) = cmbPONo.SelectedItem.col1
                ' A PO number of "FREE" fills the product list through FillProduct instead of
                ' FillPOProduct.
                If cmbPONo.SelectedItem.col1 = "FREE" Then
                    FillProduct()
                Else
                    FillPOProduct()
                End If
            End If
        End If
    End Sub
    Private Sub cmbPONo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPONo.SelectedIndexChanged
    End Sub
    Private Sub cmbProduct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProduct.SelectedIndexChanged
    End Sub
    Private Sub cmbBatch_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBatch.Validated

    End Sub

    Private Sub cmbBatch_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbBatch.Validating
        Dim dblBalanceQty As Double
        Dim dstBalnceQty As DataSet
        Try
            ' The batch lookup runs only when batches come from the PO in "P" mode.
            If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                If cmbBatch.SelectedItem IsNot Nothing And cmbProduct.SelectedItem IsNot Nothing Then
                    ' Batch number col1 is written to the grid and to txtBatchId, and then
                    ' txtBatchId_Validating runs with the same arguments, so its checks apply to a
                    ' batch picked from the combo too.
                    grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Batch_No) = cmbBatch.SelectedItem.col1
                    txtBatchId.Text = cmbBatch.SelectedItem.col1
                    txtBatchId_Validating(sender, e)
                    If grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.PO_NO) <> "FREE" Then
                        dstBalnceQty = New DataSet
                        ' ProductGRN.xml is read again from disk on every batch validation;
                        ' nothing is cached.
                        dstBalnceQty.ReadXml(gstrFilePath_IbisParameter & "ProductGRN.xml")
                        ' Filters on product col3 and batch col2. For example, product "P01" and
                        ' batch "7" give PROD_ID = 'P01' AND STANDARDID='7'; if the first match
                        ' has a BalanceQty of 12, PO_QTY becomes "12". With no match, PO_QTY and
                        ' StandardId keep their old values.
                        dstBalnceQty.Tables(0).DefaultView.RowFilter = "PROD_ID = '" & cmbProduct.SelectedItem.col3 & "' AND STANDARDID='" & cmbBatch.SelectedItem.col2 & "'"
                        If dstBalnceQty.Tables(0).DefaultView.Count > 0 Then
                            dblBalanceQty = dstBalnceQty.Tables(0).DefaultView.Item(0)("BalanceQty")
                            grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.PO_QTY) = CStr(dblBalanceQty)
                            grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.StandardId) = cmbBatch.SelectedItem.col2
                        End If
                    Else
                        ' A FREE line has no PO balance, so both PO_QTY and StandardId are set to
                        ' 0.
                        grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.PO_QTY) = CStr(0)
                        grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.StandardId) = CStr(0)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtBillQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBillQty.KeyDown
        Try

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtBillQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBillQty.KeyPress
        Try
            ' Digits only and no decimal point. While the current value is 0, which includes an
            ' empty box, a typed "0" is also refused. So "10" can be typed, but "0" cannot be
            ' typed as the first character.
            AllowNumbersOnly(e)
            DoNotAllowDecimal(e)
            If Not e.Handled Then
                If Val(txtBillQty.Text) = 0 And e.KeyChar = "0" Then
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtBillQty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBillQty.Validating
        ' A zero or non-numeric entry leaves the grid unchanged. When it is accepted, Prod_Val =
        ' (Bill_Qty - Free_Qty) * Rate; for example, bill 10, free 2 and rate 5.5 give 44.
        If Val(txtBillQty.Text) <> 0 And IsNumeric(txtBillQty.Text) Then
            grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Bill_Qty) = txtBillQty.Text
            With grdGrn
                grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Prod_Val) = CStr((Val(.TextMatrix(.Row, EnumProductDetails.Bill_Qty)) - Val(.TextMatrix(.Row, EnumProductDetails.Free_Qty))) * Val(.TextMatrix(.Row, EnumProductDetails.Rate)))
            End With
        End If
        ' An empty box stores 0 in Bill_Qty but does not recalculate Prod_Val.
        If txtBillQty.Text = "" Then
            grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Bill_Qty) = CStr(0)
        End If
    End Sub

    Private Sub txtRecQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRecQty.TextChanged
    End Sub
    Private Sub txtFreeQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFreeQty.TextChanged
    End Sub
    Private Sub cmdViewGRN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewGRN.Click
        Try
            Dim bsGrn As New BusServices.bsPurchaseGrn
            Dim strSql As String
            ' Both pickers must be checked. The two halves build " AND SndDocument.DOC_DATE
            ' BETWEEN 'MM/dd/yyyy' AND 'MM/dd/yyyy'", which OpenGrn receives as an extra filter. A
            ' missing date shows a message, focuses that picker and stops.
            If dtpFromDate.Checked = True Then
                strSql = "  AND SndDocument.DOC_DATE BETWEEN '" & Format(dtpFromDate.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select From Date", MsgBoxStyle.Information, "Message")
                dtpFromDate.Focus()
                Exit Sub
            End If
            If dtpToDate.Checked = True Then
                strSql = strSql & " AND '" & Format(dtpToDate.Value, "MM/dd/yyyy") & "'"
            Else
                MsgBox("Select To Date", MsgBoxStyle.Information, "Message")
                dtpToDate.Focus()
                Exit Sub
            End If
            dstOpenGrn = bsGrn.OpenGrn(gDocType, gStrLocCode, gStrCompCode, gStrLOBYear, CStr(gblnLocalsap), gstrTransferMode, strSql)
            ' Only a non-empty result switches to the find tab; an empty result just writes a
            ' notice to txtInformation and leaves grdFind as it was.
            If dstOpenGrn.Tables("OpenGrn").Rows.Count > 0 Then
                mblnAddFlag = False
                tbGrn.SelectedTab = tbFind

                With grdFind
                    .Cols = EnumFindGrn.LastColumn
                    SetColWidth()
                    SetColHeader()
                    setColAlignment()
                    ' Merging is enabled on the grid, and MergeCol limits it to the FromLocation
                    ' column, so repeated source locations appear as one cell.
                    .MergeCells = 3
                    grdFind.MergeCol(EnumFindGrn.FromLocation) = True
                    FillFindGrid(dstOpenGrn)
                    tbFind.BringToFront()
                    tbFind.Focus()
                End With
            Else
                txtInformation.Text = "No records are present"
            End If
            bsGrn = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim intConfirm As MsgBoxResult
        Dim strRefNo As String

        Try
            Dim objected As New BusServices.WsPurchaseGrn.WsPurchaseGrn

            ' Only Cancel and Yes have branches; No falls through and returns without doing
            ' anything.
            Select Case MsgBox("Reverse GRN ? ", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Message")
                Case MsgBoxResult.Cancel
                    Exit Sub
                Case MsgBoxResult.Yes
                    Me.Cursor = Cursors.AppStarting
                    Dim objSndGrn As New BusServices.WsPurchaseGrn.WsPurchaseGrn
                    Me.Cursor = Cursors.Default
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdViewProductwiseTax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdViewProductwiseTax.Click
        Try

            mShowProductTax = True
            Me.Cursor = Cursors.AppStarting
            Dim SNDActualGrn As New BusServices.WsPurchaseGrn.WsPurchaseGrn
            ' The product and batch sent to the service are read from the current row.
            ' The receipt is identified by txtRefNo.Tag, together with the current row's Prod_No
            ' and Batch_No.
            dstTaxDetails = SNDActualGrn.GetGRNProductwiseTax(CStr(txtRefNo.Tag), grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Prod_No), grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Batch_No))
            Me.Cursor = Cursors.AppStarting
            Dim objTaxDetails As New FrmTaxDetails
            objTaxDetails.gstrTransferMode = gstrTransferMode
            objTaxDetails.gDocType = gDocType
            objTaxDetails.GRNTaxDetails = dstTaxDetails
            objTaxDetails.mShowProductTax = mShowProductTax
            Me.Cursor = Cursors.Default
            ' ShowDialog blocks until the tax form closes, and only then is mShowProductTax reset.
            objTaxDetails.ShowDialog()
            mShowProductTax = False
            objTaxDetails.Dispose()
            objTaxDetails = Nothing
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            txtInformation.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    Private Sub txtDiscRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDiscRate.KeyPress
        ' Uses the same helper as txtRate, but passes 100 where txtRate passes 99999.
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtDiscRate.Text, 100, 2)
    End Sub

    Private Sub txtDiscRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDiscRate.Validating
        ' The discount is copied into the grid as typed, and Prod_Val is not recalculated.
        grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.DISC_RATE) = txtDiscRate.Text
    End Sub

    Private Sub txtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRate.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If Validate_Row() Then
                    blnIsInEnterCell = True
                    If grdGrn.Rows - 1 = grdGrn.Row Then
                        ClearGridCnt()
                        grdGrn.Rows = grdGrn.Rows + 1
                        grdGrn.Row = grdGrn.Rows - 1
                    Else
                        grdGrn.Row = grdGrn.Row + 1
                        If UCase(gstrPONoInGRN) = "TRUE" And UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                            cmbProduct.Items.Clear()
                        End If
                        If UCase(gstrBatchesFromPO) = "TRUE" And gstrTransferMode = "P" Then
                            cmbBatch.Items.Clear()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub txtRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRate.KeyPress
        ' Rate entry goes through Numeric_n_Decimals with 99999 and 2.
        Numeric_n_Decimals(e, Asc(e.KeyChar), "", txtRate.Text, 99999, 2)
    End Sub

    Private Sub txtRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRate.Validating
        ' This computes Prod_Val from DC_Qty rather than Bill_Qty, so whichever editor validates
        ' last sets the value. For example, DC 12, free 2 and rate 5 give 50 here, while the
        ' bill-quantity path with bill 10 gives 40.
        If Val(txtRate.Text) <> 0 And IsNumeric(txtRate.Text) Then
            grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Rate) = txtRate.Text
            With grdGrn
                grdGrn.TextMatrix(grdGrn.Row, EnumProductDetails.Prod_Val) = CStr((Val(.TextMatrix(.Row, EnumProductDetails.DC_Qty)) - Val(.TextMatrix(.Row, EnumProductDetails.Free_Qty))) * Val(.TextMatrix(.Row, EnumProductDetails.Rate)))
            End With
        End If
    End Sub
End Class

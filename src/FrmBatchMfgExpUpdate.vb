''' <summary>
''' Form that lists the batches of one product at one location in dgView, overlays mskMfgDate or
''' mskExpDate on the date cell being edited, and sends only the rows whose dates differ from their
''' OLD_ columns to the batch web service.
''' </summary>
Public Class FrmBatchMfgExpUpdate
    ''' <summary>
    ''' Menu item key passed to SetRightsAndlabels1 during Load, so it must be set before the form
    ''' is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' These rights flags are all passed to SetRightsAndlabels1 in Load; afterwards only
    ''' mblnCanSave and mblnCanFind are read, to enable Update and View Batches.
    ''' </summary>
    Dim mblnCanAdd As Boolean
    Dim mblnCanEdit As Boolean
    Dim mblnCanSave As Boolean
    Dim mblnCanFind As Boolean
    Dim mblnCanDelete As Boolean
    Dim mblnCanRefresh As Boolean
    Dim mblnCanPrint As Boolean
    ''' <summary>
    ''' Location the grid's batches were loaded from by View Batches; Update sends it as LOC_ID.
    ''' </summary>
    Dim mobjViewLocId As Object

    ''' <summary>
    ''' Runs however the form is closed, handing this form to EnableMenus.
    ''' </summary>
    Private Sub FrmBatchMfgExpUpdate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        EnableMenus(Me)
    End Sub

    ''' <summary>
    ''' Fills the location combo and both product combos, then enables the buttons from the user's
    ''' rights; any exception is shown and the rest of the setup is skipped.
    ''' </summary>
    Private Sub FrmBatchMfgExpUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsprod As DataSet
        Try
            Dim objLoginData As New BusServices.bsLoginData
            Dim strLoccat As String()
            Dim ObjUtlity As New Utilities.Utilities
            Dim objBatchMaster As BusServices.bsBatchMaster
            Dim strProdCode() As String
            Dim strProdName() As String
            Dim dsLoc As New DataSet
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            ' If no locations come back the combo stays empty, and View Batches later stops at
            ' "Select Location".
            dsLoc = objLoginData.GetLocationInfo(gStrCompCode, "%")
            If dsLoc.Tables(0).Rows.Count > 0 Then
                ' The second name, LOC_ID, is the column that btnView and btnUpdate read back as
                ' col2 of the selected location.
                ReDim strLoccat(3)
                strLoccat(0) = "Loc_Name"
                strLoccat(1) = "LOC_ID"
                strLoccat(2) = ""
                strLoccat(3) = ""
                ObjUtlity.Fill_IBISCombo(cmbLOC, dsLoc, strLoccat)
            End If
            ' Outside HDOF the location is fixed to the login location's name and the combo is
            ' disabled, so the user can only work on their own location.
            If gStrLocCode <> "HDOF" Then
                cmbLOC.Text = gstrLocationName
                cmbLOC.Enabled = False
            End If
            objBatchMaster = New BusServices.bsBatchMaster
            dsprod = New DataSet
            dsprod = objBatchMaster.FillComboData
            cmbprod_name.Text = ""
            cmbProd_code.Text = ""
            cmbprod_name.Items.Clear()
            cmbProd_code.Items.Clear()

            ' Sorting the default view before ToTable gives each combo its own order: names
            ' alphabetically here, codes below.
            If dsprod.Tables(0).DefaultView.Count > 0 Then
                dsprod.Tables(0).DefaultView.Sort = "PROD_NAME"
                ' Column order matters: col2 is PROD_ID, which btnView sends to OpenBatches, and
                ' col3 is PROD_CODE, which cmbprod_name_SelectedIndexChanged copies into the code
                ' combo.
                ReDim strProdName(4)
                strProdName(0) = "PROD_NAME"
                strProdName(1) = "PROD_ID"
                strProdName(2) = "PROD_CODE"
                strProdName(3) = "BATCH_ITEM"
                strProdName(4) = "PROD_EXP_MONTH"
                ObjUtlity.Fill_IBISCombo(cmbprod_name, dsprod.Tables(0).DefaultView.ToTable, strProdName)
            End If

            If dsprod.Tables(0).DefaultView.Count > 0 Then
                dsprod.Tables(0).DefaultView.Sort = "PROD_CODE"
                ' Mirror of the name list: col3 here is PROD_NAME, copied into the name combo when
                ' a code is chosen.
                ReDim strProdCode(4)
                strProdCode(0) = "PROD_CODE"
                strProdCode(1) = "PROD_ID"
                strProdCode(2) = "PROD_NAME"
                strProdCode(3) = "BATCH_ITEM"
                strProdCode(4) = "PROD_EXP_MONTH"
                ObjUtlity.Fill_IBISCombo(cmbProd_code, dsprod.Tables(0).DefaultView.ToTable, strProdCode)
            End If

            btnUpdate.Enabled = mblnCanSave
            btnView.Enabled = mblnCanFind
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected product's batches at the selected location into the grid; both a location
    ''' and a product name must be selected first.
    ''' </summary>
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Dim dsBatch As DataSet
        Dim i As Integer
        Try
            If cmbLOC.SelectedItem Is Nothing Then
                MsgBox("Select Location", MsgBoxStyle.Information, "Message")
                cmbLOC.Focus()
                Exit Sub
            End If
            If cmbprod_name.SelectedItem Is Nothing Then
                MsgBox("Select Product Name", MsgBoxStyle.Information, "Message")
                cmbprod_name.Focus()
                Exit Sub
            End If
            Dim objBatchmaster As New BusServices.bsBatchMaster
            dsBatch = New DataSet
            dsBatch = objBatchmaster.OpenBatches(cmbLOC.SelectedItem.col2, cmbprod_name.SelectedItem.col2, "", gStrCompCode, "%")
            mobjViewLocId = cmbLOC.SelectedItem.col2

            ' Only the batch id and the current and old date columns are shown, 100 pixels wide
            ' with underscores turned into spaces (OLD_MFG_DATE becomes "OLD MFG DATE"). Other
            ' columns stay in the bound table hidden, and btnUpdate still reads PROD_ID from them.
            If dsBatch.Tables(0).Rows.Count > 0 Then
                dgView.DataSource = dsBatch.Tables(0)
                For i = 0 To dgView.ColumnCount - 1
                    If dgView.Columns(i).Name = "BATCH_ID" Or dgView.Columns(i).Name = "MFG_DATE" Or dgView.Columns(i).Name = "EXP_DATE" Or dgView.Columns(i).Name = "OLD_MFG_DATE" Or dgView.Columns(i).Name = "OLD_EXP_DATE" Then
                        dgView.Columns(i).Width = 100
                        dgView.Columns(i).HeaderText = Replace(dgView.Columns(i).HeaderText, "_", " ")
                    Else
                        dgView.Columns(i).Visible = False
                    End If
                    ' Header-click sorting is turned off for every column, hidden or not.
                    dgView.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            Else
                ' With no batches the grid is unbound, so an earlier product's rows are not left
                ' on screen.
                dgView.DataSource = Nothing
            End If
            ' Hides and clears both date editors so none is left over the new rows.
            mskExpDate.Text = "__/__/____"
            mskExpDate.Visible = False
            mskMfgDate.Text = "__/__/____"
            mskMfgDate.Visible = False
        Catch ex As Exception
            dgView.DataSource = Nothing
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the matching masked box over the date cell just entered and loads it with the cell's
    ''' value. Both the grid and the boxes sit in Panel2, so the cell rectangle, which is relative
    ''' to the grid, is shifted by the grid's offset. With dgView at (5, 9), a cell at (100, 22)
    ''' puts the box at (105, 31). The Left offset uses a literal 5, which equals dgView.Left.
    ''' </summary>
    Private Sub dgView_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgView.CellEnter
        Try
            If e.ColumnIndex = dgView.Columns("MFG_DATE").Index Then
                mskMfgDate.Text = "__/__/____"
                mskMfgDate.Visible = False
                mskMfgDate.Top = dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Top + dgView.Top
                mskMfgDate.Left = dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Left + 5
                mskMfgDate.Size = dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Size
                mskMfgDate.Visible = True
                mskMfgDate.Text = dgView.Rows(e.RowIndex).Cells("MFG_DATE").Value
                ' Focus fires GotFocus, which applies the date mask; selecting all ten characters
                ' lets typing replace the whole date.
                mskMfgDate.Focus()
                mskMfgDate.Select(0, 10)
            ElseIf e.ColumnIndex = dgView.Columns("EXP_DATE").Index Then
                mskExpDate.Text = "__/__/____"
                mskExpDate.Visible = False
                mskExpDate.Top = dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Top + dgView.Top
                mskExpDate.Left = dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Left + 5
                mskExpDate.Size = dgView.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True).Size
                mskExpDate.Visible = True
                mskExpDate.Text = dgView.Rows(e.RowIndex).Cells("EXP_DATE").Value
                mskExpDate.Focus()
                mskExpDate.Select(0, 10)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The mask "##/##/####" is applied each time the box gets focus: two digits, two digits and
    ''' four digits.
    ''' </summary>
    Private Sub mskExpDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskExpDate.GotFocus
        mskExpDate.Mask = "##/##/####"
    End Sub

    Private Sub mskMfgDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskMfgDate.GotFocus
        mskMfgDate.Mask = "##/##/####"
    End Sub


    Private Sub mskExpDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskExpDate.LostFocus
    End Sub

    Private Sub mskMfgDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskMfgDate.LostFocus
        Try
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the box text into MFG_DATE of the grid's current row whenever the box's Modified flag
    ''' changes, but only when IsDate accepts the text as a full date.
    ''' </summary>
    Private Sub mskMfgDate_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskMfgDate.ModifiedChanged
        Try
            If IsDate(mskMfgDate.Text) Then
                dgView.Rows(dgView.CurrentRow.Index).Cells("MFG_DATE").Value = mskMfgDate.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mskExpDate_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskExpDate.ModifiedChanged
        Try
            If IsDate(mskExpDate.Text) Then
                dgView.Rows(dgView.CurrentRow.Index).Cells("EXP_DATE").Value = mskExpDate.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Checks every changed row before building anything, so one bad batch stops the whole save and
    ''' nothing is sent.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim dsUpdown As DataSet
        Dim dtCust As DataTable
        Dim i As Integer
        Dim objUpdateBatch As BusServices.WsBatchMaster.WsBatchMaster
        Dim strStatus As String
        Dim drow As DataRow
        Try
            dsUpdown = New DataSet
            dtCust = New DataTable
            objUpdateBatch = New BusServices.WsBatchMaster.WsBatchMaster
            For i = 0 To dgView.Rows.Count - 1
                With dgView
                    ' A row counts as changed when either date differs from its OLD_ value.
                    ' Unchanged rows are neither checked nor sent.
                    If dgView.Rows(i).Cells("EXP_DATE").Value <> dgView.Rows(i).Cells("OLD_EXP_DATE").Value Or dgView.Rows(i).Cells("MFG_DATE").Value <> dgView.Rows(i).Cells("OLD_MFG_DATE").Value Then

                        ' For example, MFG_DATE 10/05/2024 with EXP_DATE 09/05/2024 shows this
                        ' message naming the batch and ends the save.
                        If dgView.Rows(i).Cells("EXP_DATE").Value < dgView.Rows(i).Cells("MFG_DATE").Value Then
                            MsgBox("Manufacturing Date can't be more than Expiry Date For Batch " & dgView.Rows(i).Cells("BATCH_ID").Value, MsgBoxStyle.Information, "Message")
                            Exit Sub
                        End If

                    End If
                End With
            Next
            ' Every column is a string, so the dates go to the service as formatted text rather
            ' than as date values.
            dtCust.Columns.Add("COM_ID", System.Type.GetType("System.String"))
            dtCust.Columns.Add("LOC_ID", System.Type.GetType("System.String"))
            dtCust.Columns.Add("PROD_ID", System.Type.GetType("System.String"))
            dtCust.Columns.Add("BATCH_ID", System.Type.GetType("System.String"))
            dtCust.Columns.Add("MFG_DATE", System.Type.GetType("System.String"))
            dtCust.Columns.Add("EXP_DATE", System.Type.GetType("System.String"))
            dsUpdown.Tables.Add(dtCust)
            For i = 0 To dgView.Rows.Count - 1
                With dgView
                    If dgView.Rows(i).Cells("EXP_DATE").Value <> dgView.Rows(i).Cells("OLD_EXP_DATE").Value Or dgView.Rows(i).Cells("MFG_DATE").Value <> dgView.Rows(i).Cells("OLD_MFG_DATE").Value Then
                        drow = dsUpdown.Tables(0).NewRow
                        drow.Item("COM_ID") = gStrCompCode
                        ' The location is the one the batches were loaded from by View Batches,
                        ' not whatever the combo shows at save time.
                        drow.Item("LOC_ID") = mobjViewLocId
                        drow.Item("PROD_ID") = .Rows(i).Cells("PROD_ID").Value
                        drow.Item("BATCH_ID") = .Rows(i).Cells("BATCH_ID").Value
                        ' Dates are formatted month first, so 25 March 2024 becomes 03/25/2024.
                        drow.Item("MFG_DATE") = Format(.Rows(i).Cells("MFG_DATE").Value, "MM/dd/yyyy")
                        drow.Item("EXP_DATE") = Format(.Rows(i).Cells("EXP_DATE").Value, "MM/dd/yyyy")
                        dsUpdown.Tables(0).Rows.Add(drow)
                    End If
                End With
            Next

            ' If no row changed, the service is not called and no message appears.
            If dsUpdown.Tables(0).Rows.Count > 0 Then
                strStatus = objUpdateBatch.UpdateMfgExpDateOfBatch(dsUpdown, gstrUserId, gStrCompCode, gStrLocCode)
                ' A non-empty status counts as success: it is shown and the grid and editors are
                ' cleared, so View Batches must be run again to see the saved dates. An empty
                ' status is shown as a critical message.
                If strStatus <> "" Then
                    MsgBox(strStatus, MsgBoxStyle.Information, "Message")
                    ' Mono's grid counts the hidden columns when it scrolls to a cell and keeps
                    ' that scroll when unbound, then throws while painting: the first cell,
                    ' shown, made current scrolls it back.
                    dgView.Columns(0).Visible = True : dgView.CurrentCell = dgView(0, 0)
                    dgView.DataSource = Nothing
                    mskExpDate.Visible = False
                    mskMfgDate.Visible = False
                Else
                    MsgBox(strStatus, MsgBoxStyle.Critical, "Message")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the two product combos in step: picking a code puts its PROD_NAME into the name combo,
    ''' and clearing the code clears the name selection. The handler below does the reverse.
    ''' </summary>
    Private Sub cmbProd_code_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProd_code.SelectedIndexChanged
        If cmbProd_code.SelectedItem Is Nothing Then
            cmbprod_name.SelectedIndex = -1
        Else
            cmbprod_name.Text = cmbProd_code.SelectedItem.col3
        End If
    End Sub

    Private Sub cmbprod_name_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbprod_name.SelectedIndexChanged
        If cmbprod_name.SelectedItem Is Nothing Then
            cmbProd_code.SelectedIndex = -1
        Else
            cmbProd_code.Text = cmbprod_name.SelectedItem.col3
        End If
    End Sub

    Private Sub mskExpDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskExpDate.TextChanged

    End Sub

    ''' <summary>
    ''' Writes the final text to the grid only when IsDate accepts it. Otherwise the cell keeps
    ''' whatever ModifiedChanged last wrote.
    ''' </summary>
    Private Sub mskExpDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskExpDate.Validated
        Try
            If IsDate(mskExpDate.Text) Then
                dgView.Rows(dgView.CurrentRow.Index).Cells("EXP_DATE").Value = mskExpDate.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for the manufacturing date: text that IsDate rejects does not reach MFG_DATE from
    ''' here.
    ''' </summary>
    Private Sub mskMfgDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskMfgDate.Validated
        Try
            If IsDate(mskMfgDate.Text) Then
                dgView.Rows(dgView.CurrentRow.Index).Cells("MFG_DATE").Value = mskMfgDate.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub
End Class

''' <summary>
''' Lets a user list invoices for a location, division, document type and date range, edit their
''' issue, dispatch and e-way bill fields, and post the changes back through the
''' WsDispatchConfirmation service. Load fetches the combo data, applies rights, resets the screen
''' through CmdCancel and hides the invoice tab. View binds the service's DispatchInfo table to
''' dgrdDispatch and locks the filters. Edit unlocks four grid columns and enables Save, which sends
''' a trimmed copy of that table with TxtNewGatePassNo. The rights flags and strDocSubType are
''' shared across these handlers, and double-clicking a Details cell swaps the dispatch tab for the
''' invoice tab until Cancel or Exit swaps them back.
''' </summary>
Public Class FrmDispatchConfirmation
    ''' <summary>
    ''' Rights flags passed to SetRightsAndlabels1 at load; of these, mblnCanFind drives View,
    ''' mblnCanEdit drives Edit and mblnCanSave gates Save.
    ''' </summary>
    Private mblnCanAdd As Boolean
    Private mblnCanEdit As Boolean
    Private mblnCanSave As Boolean
    Private mblnCanFind As Boolean
    Private mblnCanDelete As Boolean
    Private mblnCanRefresh As Boolean
    Private mblnCanPrint As Boolean
    ''' <summary>
    ''' Read once at load and handed to SetRightsAndlabels1, so it needs to be assigned before the
    ''' form is shown.
    ''' </summary>
    Public strMnuItem As String
    ''' <summary>
    ''' Filled from the DocSubType column of the selected document type row each time View runs, and
    ''' sent to the service alongside the type itself.
    ''' </summary>
    Private strDocSubType As String
    Private Sub FrmDispatchConfirmation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Ctrl+letter keys arrive as control characters (A=1, E=5, R=18, S=19). The shortcuts
        ' check only Visible, while the Edit and Save handlers recheck Enabled themselves; Ctrl+R
        ' runs Cancel without any such check.
        If Asc(e.KeyChar) = 1 Then
            ''''Ctrl+A'''''
            Exit Sub
        ElseIf Asc(e.KeyChar) = 5 Then
            ''''Ctrl+E''''''
            If CmdEdit.Visible = True Then CmdEdit_Click(sender, e)


        ElseIf Asc(e.KeyChar) = 19 Then
            ''''Ctrl+S'''
            If CmdSave.Visible = True Then CmdSave_Click(sender, e)

        ElseIf Asc(e.KeyChar) = 18 Then
            ''''Ctrl+R'''
            If CmdCancel.Visible = True Then CmdCancel_Click(sender, e)

        End If
    End Sub

    Private Sub FrmDispatchConfirmation_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Re-enables the main menus when this screen closes.
        Main.EnableMenus(Me)
    End Sub

    Private Sub FrmDispatchConfirmation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objCombo As New BusServices.bsMiscelleanous
        Dim objDispatch As New BusServices.WsDispatchConfirmation.WsDispatchConfirmation
        Dim dstData As New DataSet
        Try
            ' The combo data has to be fetched before FillCombos binds it.
            dstData = objDispatch.FrmDispatchConfirmation_Load(gStrLocCode)
            Call SetRightsAndlabels1(strMnuItem, Me, mblnCanAdd, mblnCanEdit, mblnCanSave, mblnCanFind, mblnCanDelete, mblnCanRefresh, mblnCanPrint)
            Call FillCombos(dstData)
            ' Runs Clearform and resets button states; it must follow FillCombos because Clearform
            ' selects index 0 in the location combo, which would fail on an unbound, empty list.
            CmdCancel.PerformClick()
            ' The invoice tab stays hidden until a Details cell is double-clicked.
            tbMain.TabPages.Remove(tbInvoiceDetails)
        Catch ex As Exception
            ' Any load failure is only shown; the form still opens.
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Expects tables named Location, LoB and DocType in the load dataset. Only the division is
    ''' cleared here; Clearform later clears the document type and sets the location.
    ''' </summary>
    Private Sub FillCombos(ByVal dstData As DataSet)
        With cmbLocation
            .DataSource = dstData.Tables("Location")
            .ValueMember = "LOC_ID"
            .DisplayMember = "LOC_NAME"
        End With

        With cmbLob
            .DataSource = dstData.Tables("LoB")
            .ValueMember = "LOB_ID"
            .DisplayMember = "LOB_NAME"
            .SelectedIndex = -1
        End With
        With cmbDocType
            .DataSource = dstData.Tables("DocType")
            .ValueMember = "DocType"
            .DisplayMember = "Description"
        End With


    End Sub
    Sub Clearform()
        dgrdDispatch.Columns.Clear()
        dgrdDispatch.DataSource = Nothing
        ' For the HDOF login the location is left blank for the user to pick. Otherwise the name
        ' is typed in and then index 0 is selected, so the first row wins even if its name
        ' differs.
        If UCase(gStrLocCode) = UCase("HDOF") Then
            cmbLocation.Text = ""
            cmbLocation.SelectedIndex = -1
        Else
            cmbLocation.Text = gstrLocationName
            cmbLocation.SelectedIndex = 0
        End If
        cmbDocType.SelectedIndex = -1
        cmbLob.SelectedIndex = -1
        chkShowAll.Checked = False
        ' Both pickers are set to the login date, so the default range covers a single day.
        dtpFromDate.Value = gStrLoginDate
        dtpUpToDate.Value = gStrLoginDate
        txtInformation.Text = ""
        TxtNewGatePassNo.Text = ""
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Call Clearform()
            CmdEdit.Enabled = False
            CmdSave.Enabled = False
            CmdCancel.Enabled = True
            ' View is available only to users with find rights.
            cmdView.Enabled = mblnCanFind
            cmbLocation.Enabled = True
            cmbDocType.Enabled = True
            chkShowAll.Enabled = True
            dtpFromDate.Enabled = True
            dtpUpToDate.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, 16, "Error")
            Exit Sub
        End Try
    End Sub
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Try
            Cursor = Cursors.AppStarting
            Dim objDispatch As New BusServices.WsDispatchConfirmation.WsDispatchConfirmation
            Dim dstData As New DataSet
            Dim strPartyname As String = ""
            Dim blnGatepassNoStr As Boolean
            ' With no document type chosen SelectedIndex is -1, so Rows(-1) throws and the catch
            ' below reports it.
            strDocSubType = CType(cmbDocType.DataSource, DataTable).Rows(cmbDocType.SelectedIndex).Item("DocSubType")
            If chkGatePassNo.Checked = True Then
                blnGatepassNoStr = True
            Else
                blnGatepassNoStr = False
            End If
            ' The two calls differ only in the sixth argument, which carries the Show All choice.
            If chkShowAll.Checked = True Then
                dstData = objDispatch.cmdView_Click(cmbLocation.SelectedValue, cmbDocType.SelectedValue, strDocSubType, dtpFromDate.Value, dtpUpToDate.Value, True, cmbLob.SelectedValue, blnGatepassNoStr)
            Else
                dstData = objDispatch.cmdView_Click(cmbLocation.SelectedValue, cmbDocType.SelectedValue, strDocSubType, dtpFromDate.Value, dtpUpToDate.Value, False, cmbLob.SelectedValue, blnGatepassNoStr)
            End If

            ' The result must contain every column named below; a missing one makes Columns(name)
            ' return Nothing and the next line throws.
            dgrdDispatch.DataSource = dstData.Tables("DispatchInfo")
            With dgrdDispatch
                .Columns("DOC_ID").Visible = False
                .Columns("chk").HeaderText = "Select Invoice"
                ' Until Edit is pressed, only the selection checkbox and Details columns accept
                ' input.
                .Columns("chk").ReadOnly = False
                .Columns("DOC_NO").HeaderText = "Inv. No."
                .Columns("DOC_NO").ReadOnly = True
                .Columns("DOC_DATE").HeaderText = "Inv. Date"
                .Columns("DOC_DATE").ReadOnly = True
                .Columns("LR_NO").HeaderText = "Lr. No."
                .Columns("LR_NO").ReadOnly = True
                .Columns("LR_DT").HeaderText = "Lr. Date"
                .Columns("LR_DT").ReadOnly = True
                .Columns("ACC_NAME").HeaderText = "Customer Name"
                .Columns("ACC_NAME").ReadOnly = True
                .Columns("ISSUE_DATE").HeaderText = "Issue Date"
                .Columns("ISSUE_DATE").ReadOnly = True
                .Columns("DISPATCH_DATE").HeaderText = "Dispatch_Date"
                .Columns("DISPATCH_DATE").ReadOnly = True
                .Columns("EWAY_NO").HeaderText = "Eway Bill No"
                .Columns("EWAY_NO").ReadOnly = True
                .Columns("EWAY_DATE").HeaderText = "Eway Bill Date"
                .Columns("EWAY_DATE").ReadOnly = True
                .Columns("Details").HeaderText = "Details"
                .Columns("Details").ReadOnly = False
            End With

            dgrdDispatch.AllowUserToAddRows = False
            dgrdDispatch.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            ' The filters are locked so the grid always matches the query that filled it; Cancel
            ' is the only way to unlock them.
            CmdEdit.Enabled = mblnCanEdit
            CmdSave.Enabled = False
            cmbDocType.Enabled = False
            cmbLocation.Enabled = False
            dtpFromDate.Enabled = False
            dtpUpToDate.Enabled = False
            cmdView.Enabled = False
            chkShowAll.Enabled = False
            Cursor = Cursors.Default
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
        ' Repeated outside the Try so the cursor is restored after an error too.
        Cursor = Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' This guard matters because Ctrl+S calls the handler directly, bypassing the button's own
        ' Enabled state.
        If mblnCanSave = False Or CmdSave.Enabled = False Then Exit Sub
        Try
            ' Yes validates and saves, No discards the edits through Cancel, and Cancel leaves the
            ' grid as it is.
            Select Case MsgBox("Do You Wish to update Data?", MsgBoxStyle.YesNoCancel, "Message")
                Case MsgBoxResult.Yes
                    If ValidateField() = True Then
                        Dim objInward As New BusServices.WsDispatchConfirmation.WsDispatchConfirmation
                        Dim dstData As New DataSet
                        Dim strMsg As String
                        Dim dtrUpdated As DataTable
                        ' Copy keeps the bound grid table intact while the display-only columns
                        ' are dropped; DOC_ID, chk and the editable columns go to the service.
                        dtrUpdated = CType(dgrdDispatch.DataSource, DataTable).Copy
                        dtrUpdated.Columns.Remove("DOC_NO")
                        dtrUpdated.Columns.Remove("DOC_DATE")
                        dtrUpdated.Columns.Remove("LR_NO")
                        dtrUpdated.Columns.Remove("LR_DT")
                        dtrUpdated.Columns.Remove("ACC_NAME")
                        dstData.Tables.Add(dtrUpdated)
                        ' The gate pass number is sent even when blank, which happens when gate
                        ' pass mode is off.
                        strMsg = objInward.CmdSave_Click(dstData, TxtNewGatePassNo.Text)
                        MsgBox(strMsg, MsgBoxStyle.Information, "Message")
                        ' Success is recognised only by this phrase in the returned text; any
                        ' other reply keeps the edits on screen.
                        If strMsg.Contains("Data Updated Successfully.") = True Then
                            CmdCancel.PerformClick()
                        End If
                    End If
                Case MsgBoxResult.No
                    CmdCancel.PerformClick()
                Case MsgBoxResult.Cancel
                    Exit Try
            End Select
        Catch ex As Exception
            txtInformation.Text = "ERROR Occured : " & ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns False only when gate pass mode is on and no number has been generated yet.
    ''' </summary>
    Function ValidateField() As Boolean
        Dim objCompany As New BusServices.bsMiscelleanous
        Dim objWSMisc As New BusServices.WSMisc.WSMisc
        Try
            ValidateField = False
            If chkGatePassNo.Checked = True Then
                If TxtNewGatePassNo.Text = "" Then
                    MsgBox("Please Genarate Gate Pass No", MsgBoxStyle.Information, "Message")
                    CmdGenerateGatePassNo.Focus()
                    Exit Function
                End If
            End If
            ValidateField = True
        Catch ex As Exception
            Cursor = Cursors.Arrow
            txtInformation.Text = ex.Message
            ' Rethrown with the form and method name appended; CmdSave's catch shows it.
            Throw New ApplicationException(ex.Message & vbCrLf & TypeName(Me) & ":" & ex.TargetSite.Name)
        End Try
    End Function
    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        If mblnCanEdit = False Or CmdEdit.Enabled = False Then Exit Sub
        ' These four columns become editable; View resets them to read-only on the next query.
        dgrdDispatch.Columns("ISSUE_DATE").ReadOnly = False
        dgrdDispatch.Columns("DISPATCH_DATE").ReadOnly = False
        dgrdDispatch.Columns("EWAY_NO").ReadOnly = False
        dgrdDispatch.Columns("EWAY_DATE").ReadOnly = False
        CmdEdit.Enabled = False
        CmdSave.Enabled = True

    End Sub

    Private Sub dgrdDispatch_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdDispatch.CellDoubleClick
        Try

            ' Only the Details column opens the invoice view; the tabs are swapped before the
            ' service call, so a failed fetch still leaves the invoice tab showing.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = dgrdDispatch.Columns("Details").Index Then
                Dim objInward As New BusServices.WsDispatchConfirmation.WsDispatchConfirmation
                Dim dstData As New DataSet
                tbMain.TabPages.Add(tbInvoiceDetails)
                tbMain.TabPages.Remove(tbdispatch)

                ' Invoice details are fetched by the selected location, company and the hidden
                ' DOC_ID of the clicked row.
                dstData = objInward.GetInvoiceDetails(cmbLocation.SelectedValue, gStrCompCode, dgrdDispatch.Rows(e.RowIndex).Cells("DOC_ID").Value)
                ' Emptiness is judged on the first table, while the header fields are then read
                ' from InvoiceHeader by name.
                If dstData.Tables(0).Rows.Count > 0 Then

                    With dstData.Tables("InvoiceHeader").Rows(0)
                        TxtCustName.Text = .Item("ACC_NAME").ToString
                        TxtInvoiceNo.Text = .Item("USER_DOC_NO").ToString
                        TxtInvoiceDate.Text = .Item("DOC_DATE").ToString
                        TxtLrNo.Text = .Item("LR_NO").ToString
                        TxtLRDate.Text = .Item("LR_DT").ToString
                    End With

                    ' Cleared first so the grid regenerates its columns for the new table.
                    dgrdInvDetails.DataSource = Nothing
                    dgrdInvDetails.DataSource = dstData.Tables("InvoiceDetails")
                    With dgrdInvDetails
                        .Columns("PROD_ID").Visible = False
                        .Columns("PROD_CODE").Width = 50
                        .Columns("PROD_CODE").HeaderText = "Product Code"
                        .Columns("PROD_NAME").Width = 130
                        .Columns("PROD_NAME").HeaderText = "Product Name"
                        .Columns("BATCH_ID").Width = 65
                        .Columns("BATCH_ID").HeaderText = "Batch"
                        .Columns("RATE").Width = 65
                        .Columns("RATE").HeaderText = "Rate"
                    End With
                Else
                    dgrdInvDetails.DataSource = Nothing
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Clears the invoice fields and re-adds the dispatch tab; nothing is sent to the service here.
    ''' </summary>
    Private Sub CmdSaveGetPassNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSaveGetPassNo.Click
        Try
            Dim objInward As New BusServices.WsDispatchConfirmation.WsDispatchConfirmation
            Dim dstData As New DataSet
            ClearInvDetails()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Try
            ClearInvDetails()
            tbMain.TabPages.Remove(tbInvoiceDetails)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Also re-adds the dispatch tab, so callers must have removed it before, as the Details
    ''' double-click does.
    ''' </summary>
    Sub ClearInvDetails()

        dgrdInvDetails.DataSource = Nothing
        TxtCustName.Text = ""
        TxtInvoiceDate.Text = ""
        TxtInvoiceNo.Text = ""
        TxtLrNo.Text = ""
        TxtLRDate.Text = ""
        TxtExistsGatePassNo.Text = ""
        TxtNewGatePassNo_1.Text = ""
        tbMain.TabPages.Add(tbdispatch)
    End Sub

    ''' <summary>
    ''' Uses the login location and LoB codes rather than the combos, and prefixes the location
    ''' code, so location ABC with counter 15 shows ABC15.
    ''' </summary>
    Private Sub CmdGenerateGatePassNo_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGenerateGatePassNo_1.Click
        Try
            Dim dstData As New DataSet
            Dim objCust As New BusServices.WsDispatchConfirmation.WsDispatchConfirmation
            Dim strGatePassNo As String
            Dim strExitsGatePassNo As String
            dstData = objCust.Get_GatePassNo(gStrLocCode, gStrCompCode, gStrLOBYear, gStrLoginDate, gStrLOBCode)
            strGatePassNo = dstData.Tables("Counter").Rows(0)("NewGatePassNo").ToString()
            strExitsGatePassNo = dstData.Tables("OldCounter").Rows(0)("srno").ToString()
            strGatePassNo = gStrLocCode + strGatePassNo
            strExitsGatePassNo = gStrLocCode + strExitsGatePassNo
            TxtNewGatePassNo_1.Text = strGatePassNo
            TxtExistsGatePassNo.Text = strExitsGatePassNo
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' After any cell edit, every row is rescanned and Generate is enabled if any chk cell equals
    ''' TRUE; this handler never disables it again.
    ''' </summary>
    Private Sub dgrdDispatch_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdDispatch.CellEndEdit
        Try
            For i As Integer = 0 To dgrdDispatch.RowCount - 1

                If dgrdDispatch.Rows(i).Cells("chk").Value = "TRUE" Then
                    CmdGenerateGatePassNo.Enabled = True
                End If

            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub CmdGenerateGatePassNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGenerateGatePassNo.Click
        Dim blnChk As Boolean

        Try
            Dim dstData As New DataSet
            Dim objCust As New BusServices.WsDispatchConfirmation.WsDispatchConfirmation
            Dim strGatePassNo As String
            Dim strExitsGatePassNo As String
            For Each dr As DataGridViewRow In dgrdDispatch.Rows
                ' Reads the first cell of each row, so the chk column must remain first in the
                ' query result.
                If dr.Cells(0).Value = "True" Then
                    blnChk = True
                    Exit For
                End If
            Next
            If blnChk = False Then
                MsgBox("Please Select atleast One Invoice to Generate Gate Pass No ", MsgBoxStyle.Information, "Message")
                Exit Sub
            End If

            ' Uses the chosen location and division, with no location prefix; the number goes into
            ' TxtNewGatePassNo, which ValidateField checks and Save sends.
            dstData = objCust.Get_GatePassNo(cmbLocation.SelectedValue, gStrCompCode, gStrLOBYear, gStrLoginDate, cmbLob.SelectedValue)
            strGatePassNo = dstData.Tables("Counter").Rows(0)("NewGatePassNo").ToString()
            strExitsGatePassNo = dstData.Tables("OldCounter").Rows(0)("srno").ToString()
            TxtNewGatePassNo.Text = strGatePassNo
            TxtExistsGatePassNo.Text = strExitsGatePassNo
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Returns to the dispatch tab without clearing the invoice fields.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        tbMain.TabPages.Add(tbdispatch)
        tbMain.TabPages.Remove(tbInvoiceDetails)
    End Sub

    ''' <summary>
    ''' Shows or hides the gate pass label, box and button together with the checkbox; View also
    ''' sends this flag to the service.
    ''' </summary>
    Private Sub chkGatePassNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGatePassNo.CheckedChanged
        Try

            If chkGatePassNo.Checked = True Then
                lblGatePass.Visible = True
                TxtNewGatePassNo.Visible = True
                CmdGenerateGatePassNo.Visible = True

            Else
                lblGatePass.Visible = False
                TxtNewGatePassNo.Visible = False
                CmdGenerateGatePassNo.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
  
End Class
